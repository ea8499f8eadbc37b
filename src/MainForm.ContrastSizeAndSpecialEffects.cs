/*
 * Applies pixel effects to the picture in picScreen, and also handles window-size presets, the
 * size shown in the title, colour picking by double-click and opening the help page. Each effect
 * works in the same order. It pushes a copy of the current image onto col_undo, then copies a
 * fresh Bitmap and locks it as 32-bit ARGB. It copies the bytes into a managed array, rewrites
 * them at index (blue), index+1 (green), index+2 (red) and index+3 (alpha), copies them back and
 * unlocks. Only then is the bitmap assigned to picScreen.Image. The colour-pick effects take two
 * steps: a menu handler arms a flag together with color_dbclic, and picScreen_DoubleClick reads
 * the pixel, applies the armed effect and disarms it. Size presets live in sizeCol as width and
 * height string pairs, and the five size menu items read them.
 */
#region Using Directives


using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

#endregion

namespace CaptureScreen {
	public partial class MainForm : Form {	    
			
		//EventHandler
		void menu_Contrast_plus_Click(object sender, EventArgs e)
		{
			//Store bitmap for Undo
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			// The undo copy is taken and added before the try block, so col_undo holds the image
			// as it was before this effect even when the pixel work below is caught.
			col_undo.Add(bp_undo);

			// bp is a separate copy of the displayed image. Its pixels are changed in place, and
			// it replaces picScreen.Image only after every row has been processed.
			bp = new Bitmap(picScreen.Image, picScreen. Image.Size);
			try
			{
				//Specify a pixel format
				Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
				// Locking with Format32bppArgb gives four bytes per pixel whatever the source
				// format. In memory they lie as blue, green, red, alpha, which is the order the
				// loops below index.
				BitmapData bmpData =
				bp.LockBits(rect, ImageLockMode.ReadWrite,
				PixelFormat.Format32bppArgb);
	
				//Get an address of the first line
				IntPtr ptr = bmpData.Scan0;
			
				//Put the byte array
				int stride = bmpData.Stride;

				// Stride can be larger than Width * 4 because rows may be padded. The loops skip
				// this many bytes at the end of each row so that index stays on the first pixel of
				// the next row.
				int offset = stride - (bp.Width * 4);
			
				// bytes covers whole rows including their padding, so the managed array mirrors
				// the locked buffer exactly and goes back in one Marshal.Copy call.
				int bytes = stride * bp.Height;

				byte[] argbValues = new byte[bytes];
				System.Runtime.InteropServices.Marshal.Copy(ptr,
				argbValues,
				0,
				bytes);
				
				// The factor is the percentage step divided by 100. A factor of 1 maps each value
				// back to about itself, above 1 spreads values away from mid-gray, and below 1
				// pulls them toward it.
				double contrast_max = step_Contrast_plus / 100.0;	
				double c;
				int cred;
			    int cgreen;
			    int cblue;
				
				c = 0;
				int index=0;           
				
				for (int y = 0; y < bp.Height; y++){
					            
					for (int x = 0; x < bp.Width; x++){	
						
						// A pixel is changed when selection mode is off, when the selection
						// rectangle is 0 by 0, or when PointInSelectRect accepts its x, y. The
						// same test guards each effect in this file.
						if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(x, y))) {

							cblue = argbValues[index];
							cgreen = argbValues[index + 1];
							cred = argbValues[index + 2];
							
							// Contrast is stretched around mid-gray: the channel is scaled to
							// 0..1, shifted so 0.5 becomes zero, multiplied by the factor, shifted
							// back and scaled to 0..255. With a factor of 1.2, red 200 gives
							// ((0.784 - 0.5) * 1.2 + 0.5) * 255 = 214.5.
							c = cred / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							// Clamping keeps strong factors inside the byte range. With 1.2, red
							// 250 gives about 274.5 and is cut to 255, and red 5 gives about -19.5
							// and becomes 0. The cast then drops the fraction, so 214.5 is stored
							// as 214.
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 2] = (byte)c;
							
							// Green and blue go through the same steps. All three originals were
							// read into cred, cgreen and cblue first, so writing red back cannot
							// change what green or blue start from.
							c = cgreen / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 1] = (byte)c;
							
							c = cblue / 255.0;
							c = (c - 0.5);		
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index] = (byte)c;
						}
	
						// Advance to the next pixel whether or not this one was changed, so the
						// index stays in step with x.
						index += 4;
					}				
					// This moves index past the padding to the first byte of row y+1. With no
					// padding, offset is 0.
					index += offset;					
				}
	
				//Release an address of the array
				System.Runtime.InteropServices.Marshal.Copy(argbValues,
				0,
				ptr,
				bytes);
			
				// UnlockBits comes after the array has been copied back into the locked region.
				bp.UnlockBits(bmpData);
		
        		// The title is refreshed. With the size option on, it shows w x h before
        		// string_Text, and temp_Text is reset to string_Text, so unchecking the option
        		// later always brings back the plain title.
        		picScreen.Image = bp;
        		if (menu_Show_Size.Checked)
				{
					Text = w + " x " + h + " - " + string_Text;
        			temp_Text = string_Text;
					}
					else
					{
	        			Text = string_Text;
				};	       					            
		}
		catch {		} 					
		}	
		
		/// <summary>
		/// Same pipeline as menu_Contrast_plus_Click, except that the percentage comes from
		/// step_Contrast_minus. With 80 the factor is 0.8, so red 200 gives ((0.784 - 0.5) * 0.8 +
		/// 0.5) * 255 = 185.5 and is stored as 185.
		/// </summary>
		void menu_Contrast_minus_Click(object sender, EventArgs e)
		{
			//Store bitmap for Undo
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
			try
			{
				//Specify a pixel format
				Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
				BitmapData bmpData =
				bp.LockBits(rect, ImageLockMode.ReadWrite,
				PixelFormat.Format32bppArgb);
	
				//Get an address of the first line
				IntPtr ptr = bmpData.Scan0;
			
				//Put the byte array
				int stride = bmpData.Stride;

				int offset = stride - (bp.Width * 4);
			
				int bytes = stride * bp.Height;

				byte[] argbValues = new byte[bytes];
				System.Runtime.InteropServices.Marshal.Copy(ptr,
				argbValues,
				0,
				bytes);
				
				double contrast_max = step_Contrast_minus / 100.0;	
				double c;
				int cred;
			    int cgreen;
			    int cblue;
				
				c = 0;
				int index=0;                
				
				for (int y = 0; y < bp.Height; y++){
					            
					for (int x = 0; x < bp.Width; x++){ 
						
						if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(x, y))) {
							
							cblue = argbValues[index];
							cgreen = argbValues[index + 1];
							cred = argbValues[index + 2];
							
							c = cred / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 2] = (byte)c;

							c = cgreen / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 1] = (byte)c;
							
							c = cblue / 255.0;
							c = (c - 0.5);		
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index] = (byte)c;
						}
	
						index += 4;
					}				
					index += offset;					
				}
	
				//Release an address of the array
				System.Runtime.InteropServices.Marshal.Copy(argbValues,
				0,
				ptr,
				bytes);
			
				bp.UnlockBits(bmpData);
		
        		picScreen.Image = bp;	
        		if (menu_Show_Size.Checked)
				{
					Text = w + " x " + h + " - " + string_Text;
        			temp_Text = string_Text;
					}
					else
					{
	        			Text = string_Text;
				};		       					            
		}
		catch {		} 					
		}
		
		/// <summary>
		/// Toggles the size display in the title. On checking, the current title is saved in
		/// temp_Text. The size then comes from w and h when bool_cap is set, and otherwise from the
		/// picture box's own width and height.
		/// </summary>
		void menu_Show_Size_Click(object sender, EventArgs e)
		{
			menu_Show_Size.Checked = !menu_Show_Size.Checked;
			if (menu_Show_Size.Checked){
				temp_Text = Text;
				if (bool_cap){
        			Text = w + " x " + h + " - " + string_Text;
        			}else{
        				Text = picScreen.Width + " x " + picScreen.Height + " - " + string_Text;
        				};
			} else {
					// On unchecking, a saved title that is still the current one, or that itself
					// carries a size (contains " x "), is replaced by the plain string_Text, so no
					// size survives the uncheck. Any other saved title is put back as it was.
					if (Text == temp_Text || temp_Text.Contains(" x ")){
				        temp_Text = string_Text;
	        			Text = string_Text;
	        		}else{
	        			Text = temp_Text;
	        			}	
			};					
		}		
		
		/// <summary>
		/// Applies the first stored preset, where sizeCol[0] is the width and sizeCol[1] the
		/// height. Outside no-border mode the form grows by two border_w across and by border_h
		/// plus one border_w down, so the stored numbers exclude the frame. A missing entry or an
		/// unparsable string throws, and the catch leaves the size as it was.
		/// </summary>
		void menu_Size1_Click(object sender, EventArgs e)
		{
			try{
				if (!menu_No_Border_Mode.Checked){
					Width = int.Parse(sizeCol[0]) + 2 * border_w;
        			Height = int.Parse(sizeCol[1]) + border_h + border_w;
        		} else {
        			Width = int.Parse(sizeCol[0]);
        			Height = int.Parse(sizeCol[1]);
        		}
			} catch	{}
			
		}
		
		/// <summary>
		/// Preset 2 reads the pair at sizeCol[2] and sizeCol[3], with the same border handling as
		/// menu_Size1_Click. Presets 3, 4 and 5 use the pairs starting at 4, 6 and 8.
		/// </summary>
		void menu_Size2_Click(object sender, EventArgs e)
		{
			try{
				if (!menu_No_Border_Mode.Checked){
					Width = int.Parse(sizeCol[2]) + 2 * border_w;
        			Height = int.Parse(sizeCol[3]) + border_h + border_w;
        		} else {
        			Width = int.Parse(sizeCol[2]);
        			Height = int.Parse(sizeCol[3]);
        		}
			} catch	{}
		}
		
		void menu_Size3_Click(object sender, EventArgs e)
		{
			try{
				if (!menu_No_Border_Mode.Checked){
					Width = int.Parse(sizeCol[4]) + 2 * border_w;
        			Height = int.Parse(sizeCol[5]) + border_h + border_w;
				} else {
					Width = int.Parse(sizeCol[4]);
        			Height = int.Parse(sizeCol[5]);
				}
			} catch	{}
		}
		
		void menu_Size4_Click(object sender, EventArgs e)
		{
			try{
				if (!menu_No_Border_Mode.Checked){
					Width = int.Parse(sizeCol[6]) + 2 * border_w;
        			Height = int.Parse(sizeCol[7]) + border_h + border_w;
        		} else {
        			Width = int.Parse(sizeCol[6]);
        			Height = int.Parse(sizeCol[7]);
        		}
			} catch	{}
		}
		
		/// <summary>
		/// menu_Set_Size_Click adds pairs only while sizeCol holds fewer than ten entries and
		/// otherwise shifts, so once the list is full this pair is the newest one.
		/// </summary>
		void menu_Size5_Click(object sender, EventArgs e)
		{
			try{
				if (!menu_No_Border_Mode.Checked){
					Width = int.Parse(sizeCol[8]) + 2 * border_w;
					Height = int.Parse(sizeCol[9]) + border_h + border_w;
				} else {
					Width = int.Parse(sizeCol[8]);
					Height = int.Parse(sizeCol[9]);
				}
			} catch	{}
		}			
		
		void menu_Set_Size_Click(object sender, EventArgs e)
		{	
			// TopMost is turned off while the modal dialog is up. The finally block restores it
			// from topMost and resyncs menu_Top, and it also runs on the early return for a
			// duplicate size.
			TopMost = false;		    	
			// SetSize sets ok when the user confirms a size; only then is the size applied.
			ok = false;
			
			// ShowDialog blocks until SetSize closes, so ok, setSize_w and setSize_h are read only
			// after the user has finished with the dialog.
			SetSize setSize = new SetSize();
			setSize.ShowDialog();		
			setSize.Dispose();

			try{
			if (ok == true)
        	{	
        		// The form is resized before the preset list is touched, so even a size that is
        		// already stored is applied.
        		if (!menu_No_Border_Mode.Checked){
        			Width = setSize_w + 2 * border_w;
					Height = setSize_h + border_h + border_w;
				} else {
					Width = setSize_w;
					Height = setSize_h;
				}	

				// Pairs are compared as strings, two entries at a time. A size already in the list
				// is applied but not stored a second time.
				int iLines = sizeCol.Count;

				for (int i = 0; i < iLines; i = i + 2){
					if (sizeCol[i] == setSize_w.ToString() && sizeCol[i + 1] == setSize_h.ToString())
						return;
				}
        				       		
	       	   	// Up to five pairs are kept. When the list is full, the oldest pair at 0 and 1 is
	       	   	// dropped by shifting every pair down two places, and the new pair goes into 8 and
	       	   	// 9, so the list stays ordered oldest first.
	       	   	if (sizeCol.Count < 10){
	        		sizeCol.Add(setSize_w.ToString());
	        		sizeCol.Add(setSize_h.ToString());
				} else {

					sizeCol[0] = sizeCol[2];        				
					sizeCol[1] = sizeCol[3];
					sizeCol[2] = sizeCol[4];
	        		sizeCol[3] = sizeCol[5];
	        		sizeCol[4] = sizeCol[6];
	        		sizeCol[5] = sizeCol[7];
	        		sizeCol[6] = sizeCol[8];
	        		sizeCol[7] = sizeCol[9];
	        		
					sizeCol[8] = setSize_w.ToString();
        			sizeCol[9] = setSize_h.ToString();
				}

				// The menu items are relabelled from the list. The last pair goes to the item
				// matching the current count, and earlier pairs go to the items before it. With
				// six entries, menu_Size3 shows pair 4, 5, menu_Size2 pair 2, 3 and menu_Size1
				// pair 0, 1, and menu_Size3 is made visible. menu_Size1 is only relabelled here,
				// never made visible.
				iLines = sizeCol.Count;
				if (iLines == 2 ){
        			menu_Size1.Text = sizeCol[iLines - 2] + " x " + sizeCol[iLines - 1];
				} else if (iLines == 4) {
				    menu_Size2.Text = sizeCol[iLines - 2] + " x " + sizeCol[iLines - 1];
				    menu_Size1.Text = sizeCol[iLines - 4] + " x " + sizeCol[iLines - 3];
					menu_Size2.Visible = true;
				} else if (iLines == 6) {
				 	menu_Size3.Text = sizeCol[iLines - 2] + " x " + sizeCol[iLines - 1];

				    menu_Size2.Text = sizeCol[iLines - 4] + " x " + sizeCol[iLines - 3];
				    menu_Size1.Text = sizeCol[iLines - 6] + " x " + sizeCol[iLines - 5];
					menu_Size3.Visible = true;
				} else if (iLines == 8) {
				    menu_Size4.Text = sizeCol[iLines - 2] + " x " + sizeCol[iLines - 1];

				    menu_Size3.Text = sizeCol[iLines - 4] + " x " + sizeCol[iLines - 3];
				    menu_Size2.Text = sizeCol[iLines - 6] + " x " + sizeCol[iLines - 5];
				    menu_Size1.Text = sizeCol[iLines - 8] + " x " + sizeCol[iLines - 7];
					menu_Size4.Visible = true;
				} else if (iLines == 10) {
				    menu_Size5.Text = sizeCol[iLines - 2] + " x " + sizeCol[iLines - 1];

				    menu_Size4.Text = sizeCol[iLines - 4] + " x " + sizeCol[iLines - 3];
				    menu_Size3.Text = sizeCol[iLines - 6] + " x " + sizeCol[iLines - 5];
				    menu_Size2.Text = sizeCol[iLines - 8] + " x " + sizeCol[iLines - 7];
				    menu_Size1.Text = sizeCol[iLines - 10] + " x " + sizeCol[iLines - 9];
					menu_Size5.Visible = true;
				}

        	}
			}catch{} finally {
			TopMost = topMost;				
			menu_Top.Checked = topMost;
			}	
		}	
		
		/// <summary>
		/// Makes a high-contrast black-and-white image in two passes over the same byte array. The
		/// first pass turns each selected pixel gray. The second stretches that gray around
		/// mid-gray by contrast_BW_max, which is used as the factor itself, not divided by 100 like
		/// the menu steps.
		/// </summary>
		void menu_BWmax_Click(object sender, EventArgs e)
		{
			//Store bitmap for Undo
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen. Image.Size);
			try
			{
				//Specify a pixel format
				Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
				BitmapData bmpData =
				bp.LockBits(rect, ImageLockMode.ReadWrite,
				PixelFormat.Format32bppArgb);
	
				//Get an address of the first line
				IntPtr ptr = bmpData.Scan0;
			
				//Put the byte array
				int stride = bmpData.Stride;

				int offset = stride - (bp.Width * 4);
			
				int bytes = stride * bp.Height;

				byte[] argbValues = new byte[bytes];
				System.Runtime.InteropServices.Marshal.Copy(ptr,
				argbValues,
				0,
				bytes);
				byte blue;
				byte green;
				byte red;

				int index =0;	
				
				for (int y = 0; y < bp.Height; y++){				
					for (int x = 0; x < bp.Width; x++){
						if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(x, y))) {
							blue = argbValues[index];
							green = argbValues[index + 1];
							red = argbValues[index + 2];
							// Gray uses the BT.601 luma weights 0.299, 0.587 and 0.114 for red,
							// green and blue, so pure red 255, 0, 0 becomes 76. All three channels
							// receive the same value, and alpha is left alone.
							argbValues[index] =
							argbValues[index+1] =
							argbValues[index+2] =
							(byte)(0.29900 * red + 0.58700 * green + 0.11400 * blue);
						}
						index +=4; 
					}
					index +=offset;
				}					
				
				// Because the three channels are now equal, the contrast step moves them together
				// and the pixel stays gray. A large factor pushes most values to 0 or 255.
				double contrast_max = contrast_BW_max;	
				double c;
				int cred;
			    int cgreen;
			    int cblue;
				
				c = 0;
				// index is reset because the second pass walks the buffer from the start again.
				index = 0;
				
				for (int y = 0; y < bp.Height; y++){
					            
					for (int x = 0; x < bp.Width; x++){
						if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(x, y))) {
							
							cblue = argbValues[index];
							cgreen = argbValues[index + 1];
							cred = argbValues[index + 2];
							
							c = cred / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 2] = (byte)c;
							
							c = cgreen / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 1] = (byte)c;
							
							c = cblue / 255.0;
							c = (c - 0.5);		
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index] = (byte)c;
						}	
	
						index += 4;
					}				
					index += offset;					
				}
	
				//Release an address of the array
				System.Runtime.InteropServices.Marshal.Copy(argbValues,
				0,
				ptr,
				bytes);
			
				bp.UnlockBits(bmpData);
		
        		picScreen.Image = bp;	
        		if (menu_Show_Size.Checked)
				{
					Text = w + " x " + h + " - " + string_Text;
        			temp_Text = string_Text;
					}
					else
					{
	        			Text = string_Text;
				};					            
		}
		catch {}
		}		
				
		/// <summary>
		/// Works like menu_BWmax_Click but with contrast_UniColor_max. Afterwards, pixels that end
		/// up dark enough are replaced by a colour the user picks. Cancelling the colour dialog
		/// returns before the undo copy, so col_undo is not touched.
		/// </summary>
		void menu_UniColormax_Click(object sender, EventArgs e)
		{				
		    // TopMost is forced on while the colour dialog is open, and it is set back to topMost
		    // in both outcomes.
		    TopMost=true;			
			if (colorDialog1.ShowDialog() == DialogResult.OK){
				red_user = colorDialog1.Color.R;
				green_user = colorDialog1.Color.G;
				blue_user = colorDialog1.Color.B;							
				TopMost = topMost;
			} else {				
				TopMost = topMost;		
				return;
			};
			
			//Store bitmap for Undo
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen. Image.Size);
			try
			{
				//Specify a pixel format
				Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
				BitmapData bmpData =
				bp.LockBits(rect, ImageLockMode.ReadWrite,
				PixelFormat.Format32bppArgb);
	
				//Get an address of the first line
				IntPtr ptr = bmpData.Scan0;
			
				//Put the byte array
				int stride = bmpData.Stride;

				int offset = stride - (bp.Width * 4);
			
				int bytes = stride * bp.Height;

				byte[] argbValues = new byte[bytes];
				System.Runtime.InteropServices.Marshal.Copy(ptr,
				argbValues,
				0,
				bytes);
				byte blue;
				byte green;
				byte red;

				int index = 0;				
				
				for (int y = 0; y < bp.Height; y++){				
					for (int x = 0; x < bp.Width; x++){
						if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(x, y))) {
							blue = argbValues[index];
							green = argbValues[index + 1];
							red = argbValues[index + 2];
							argbValues[index] =
							argbValues[index+1] =
							argbValues[index+2] =
							(byte)(0.29900 * red + 0.58700 * green + 0.11400 * blue);
						}
						index +=4; 
					}
					index +=offset;
				}				
				
				double contrast_max = contrast_UniColor_max;	
				double c;
				int cred;
			    int cgreen;
			    int cblue;
				
				c = 0;				
				index = 0;
				
				for (int y = 0; y < bp.Height; y++){
					            
					for (int x = 0; x < bp.Width; x++){
						if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(x, y))) {
							
							cblue = argbValues[index];
							cgreen = argbValues[index + 1];
							cred = argbValues[index + 2];
							
							c = cred / 255.0;
							c = (c - 0.5);							
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 2] = (byte)c;
							
							c = cgreen / 255.0;
							c = (c - 0.5);								
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index + 1] = (byte)c;
							
							c = cblue / 255.0;
							c = (c - 0.5);		
							c *= contrast_max;												
							c = (c + 0.5);
							c *= 255;
							
							if (c < 0)
								c = 0;
							if (c > 255)
								c = 255;

							argbValues[index] = (byte)c;
							
							// Gray is measured again after the contrast step, so the threshold
							// below compares the stretched value rather than the original.
							blue = argbValues[index];
							green = argbValues[index + 1];
							red = argbValues[index + 2];
							
							double gray = 0.299 * red + 0.587 * green + 0.114 * blue;
							
							// The cut-off rises with the factor. Below 10, only gray under 100 is
							// recoloured; from 10 up to under 20 the limit is 200; from 20 on it
							// is 220. With a factor of 15, a stretched gray of 150 becomes the
							// picked colour while 230 stays gray. Alpha is kept either way.
							if (contrast_UniColor_max < 10){
								if (gray < 100){
									argbValues[index] = (byte)blue_user;
									argbValues[index + 1] = (byte)green_user;
									argbValues[index + 2] = (byte)red_user;
								}
							} else if (contrast_UniColor_max >= 10 && contrast_UniColor_max < 20){
								if (gray < 200){
									argbValues[index] = (byte)blue_user;
									argbValues[index + 1] = (byte)green_user;
									argbValues[index + 2] = (byte)red_user;
								}
							} else if (contrast_UniColor_max >= 20 ){
								if (gray < 220){
									argbValues[index] = (byte)blue_user;
									argbValues[index + 1] = (byte)green_user;
									argbValues[index + 2] = (byte)red_user;
								}
							}
						}
	
						index += 4;
					}				
					index += offset;					
				}
					
				//Release an address of the array
				System.Runtime.InteropServices.Marshal.Copy(argbValues,
				0,
				ptr,
				bytes);
			
				bp.UnlockBits(bmpData);
		
        		picScreen.Image = bp;
				if (menu_Show_Size.Checked)
				{
					Text = w + " x " + h + " - " + string_Text;
        			temp_Text = string_Text;
					}
					else
					{
	        			Text = string_Text;
				};				        						            
		}
		catch {		} 							
		}		
				
		/// <summary>
		/// Arms selective grayscale. After an optional ColorSelect dialog it sets color_dbclic and
		/// selective_GrayScale, so the next double-click on the picture picks the colour to keep
		/// and runs the effect.
		/// </summary>
		void menu_Selective_GrayScale_Click(object sender, EventArgs e)
		{	
			// Stretched display is refused, because picScreen_DoubleClick reads the mouse position
			// as a pixel position in the image, and that only lines up when the image is not
			// stretched.
			if (picScreen.SizeMode == PictureBoxSizeMode.StretchImage)
				return;
			
			click_SG = true;
			if (show_ColorSelect_SG == true)
			{
				// The ColorSelect dialog appears only when both show_ColorSelect_SG and
				// selectColor_msg are set. click_SG is true just for the span of this handler.
				if (selectColor_msg == true){
					ColorSelect colorselect = new ColorSelect();
					colorselect.ShowDialog();
					colorselect.Dispose();
				}
			}

			color_dbclic = true;
			selective_GrayScale = true;
			click_SG = false;			
		} 
		
		/// <summary>
		/// Completes an armed colour pick. It reads the colour under the mouse into red_user,
		/// green_user and blue_user, then runs the first armed effect in the order selective
		/// grayscale, colour to transparent, selective transparency. Each effect clears
		/// color_dbclic and its own flag in finally, so a pick is used once. With no effect armed,
		/// only the picked colour is stored.
		/// </summary>
		void picScreen_DoubleClick(object sender, EventArgs e)
		{
			mouseDown = false;
			// Nothing happens without an image, or when no handler has armed color_dbclic.
			if (picScreen.Image == null || color_dbclic == false)
				return;
			
			int x; //The position of a mouse
			int y;
			
			try {
				// The pixel position in the picture: outside no-border mode the picture maps the
				// screen position itself, in no-border mode it is the position less the form's.
				if (!menu_No_Border_Mode.Checked){
					x = picScreen.PointToClient(System.Windows.Forms.Control.MousePosition).X;
					y = picScreen.PointToClient(System.Windows.Forms.Control.MousePosition).Y;
				} else {
					x = System.Windows.Forms.Control.MousePosition.X - Location.X;
					y = System.Windows.Forms.Control.MousePosition.Y - Location.Y;				
				}
				
				// A temporary copy is read and disposed at once; only the three colour values are
				// kept from it.
				bp = new Bitmap(picScreen.Image, picScreen. Image.Size);
				// GetPixel throws when the point lies outside the image. The catch then ends the
				// handler: no effect runs, and the pick stays armed for the next double-click.
				Color c = bp.GetPixel(x, y);
				
				red_user = c.R;
				green_user = c.G;
				blue_user = c.B;
								
				if (bp != null){
			    	bp.Dispose();
			    	bp = null;
				};
			} catch { return; }
			
		    
			if (selective_GrayScale == true)
			{
				// The picked colour is turned into a hue in degrees plus saturation and brightness
				// between 0 and 1, and every pixel is compared on those three measures. alpha_user
				// has no effect on them. For a gray pick GetHue returns 0, so grays and reds both
				// pass the hue test and saturation and brightness decide.
				color_user = Color.FromArgb(alpha_user, red_user, green_user, blue_user);
				float h1_user, s1_user, b1_user; //selected hue
				h1_user = color_user.GetHue();
				s1_user = color_user.GetSaturation();
				b1_user = color_user.GetBrightness();
										
				//d= difference for pixel-by-pixel comparison
				float d = 0;
				float ds, db; //Differences of Saturation and Brightness

				//Store bitmap for Undo
				bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
				col_undo.Add(bp_undo);

				bp = new Bitmap(picScreen.Image, picScreen. Image.Size);
				try
				{
					//Specify a pixel format
					Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
					BitmapData bmpData =
					bp.LockBits(rect, ImageLockMode.ReadWrite,
					PixelFormat.Format32bppArgb);
		
					//Get an address of the first line
					IntPtr ptr = bmpData.Scan0;
				
					//Put the byte array
					int stride = bmpData.Stride;

					int offset = stride - (bp.Width * 4);
				
					int bytes = stride * bp.Height;

					byte[] argbValues = new byte[bytes];
					System.Runtime.InteropServices.Marshal.Copy(ptr,
					argbValues,
					0,
					bytes);
					byte blue2;
					byte green2;
					byte red2;

					int index =0;

					for (int j = 0; j < bp.Height; j++){					
						for (int i = 0; i < bp.Width; i++){ 
							blue2 = argbValues[index];
							green2 = argbValues[index + 1];
							red2 = argbValues[index + 2];
							
							// Hue, saturation and brightness are worked out for every pixel before
							// the selection test, although only selected pixels use them.
							Color c2 = Color.FromArgb(red2, green2, blue2);
							float h2, s2, b2;
							h2 = c2.GetHue();
							s2 = c2.GetSaturation();
							b2 = c2.GetBrightness();

							// Hue is circular. A difference above 180 degrees is folded back, so
							// 350 against 10 gives 340, which becomes 20.
							d = Math.Abs(h1_user - h2);
					        if(d > 180.0f) d = 360.0f - d;

					        ds = Math.Abs(s1_user -s2);
					        db = Math.Abs(b1_user -b2);

							if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(i, j))) {
								
								// A pixel close enough to the picked colour on all three measures
								// (at most the tolerance) keeps its colour. hue_SG is in degrees;
								// saturation_SG and brightness_SG are percentages, hence the divide
								// by 100.
								if (d <= hue_SG && ds <= saturation_SG/100.0f && db <= brightness_SG/100.0f) { 
									// continue skips the shared index += 4 below, so the index is
									// advanced here.
									index +=4;
									continue;							
								};

								// Gray scale
								argbValues[index] =
								argbValues[index+1] =
								argbValues[index+2] =
								(byte)(0.29900 * red2 + 0.58700 * green2 + 0.11400 * blue2);
								}
							index +=4;
						}
						index +=offset;
					}					
				
					//Release an address of the array
					System.Runtime.InteropServices.Marshal.Copy(argbValues,
					0,
					ptr,
					bytes);
				
					bp.UnlockBits(bmpData);
			
	        		picScreen.Image = bp;
					if (menu_Show_Size.Checked)
					{
						Text = w + " x " + h + " - " + string_Text;
		    			temp_Text = string_Text;
						}
						else
						{
			      			Text = string_Text;
						};	        						            
				}
				catch {}
				finally{
					// The finally block disarms the pick whether or not the effect succeeded, so
					// the next pick needs a new menu choice.
					color_dbclic = false;					
					selective_GrayScale = false;			//ColorToGray		
				}
			}
			else if (colorToTransparent == true) //Transparent
			{
					//Store bitmap for Undo
					bp_undo = new Bitmap(picScreen.Image, picScreen. Image.Size);
					col_undo.Add(bp_undo);
	
					bp = new Bitmap(picScreen.Image, picScreen. Image.Size);
					try
					{
						//Specify a pixel format
						Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
						BitmapData bmpData =
						bp.LockBits(rect, ImageLockMode.ReadWrite,
						PixelFormat.Format32bppArgb);
			
						//Get an address of the first line
						IntPtr ptr = bmpData.Scan0;
					
						//Put the byte array
						int stride = bmpData.Stride;
	
						int offset = stride - (bp.Width * 4);
					
						int bytes = stride * bp.Height;
	
						byte[] argbValues = new byte[bytes];
						System.Runtime.InteropServices.Marshal.Copy(ptr,
						argbValues,
						0,
						bytes);
			
						int index =0;
	
						for (int j = 0; j < bp.Height; j++){
							for (int i = 0; i < bp.Width; i++){
								if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(i, j))) {
									// Colour to transparent needs an exact match: only pixels
									// whose blue, green and red bytes all equal the picked colour
									// get alpha 0. A neighbour that differs by 1 in any channel
									// stays opaque.
									if (argbValues[index]     == blue_user &&
					                    argbValues[index + 1] == green_user &&
					                    argbValues[index + 2] == red_user) {
										argbValues[index + 3] = 0;
									};
								}
								index +=4;
							}
							index +=offset;
						}					
					
						//Release an address of the array
						System.Runtime.InteropServices.Marshal.Copy(argbValues,
						0,
						ptr,
						bytes);
					
						bp.UnlockBits(bmpData);
				
		        		picScreen.Image = bp;	
						if (menu_Show_Size.Checked)
						{
							Text = w + " x " + h + " - " + string_Text;
			    			temp_Text = string_Text;
							}
							else
							{
				      			Text = string_Text;
							};				        						            
		        		// Merge_Alpha runs only after picScreen.Image already holds the bitmap
		        		// with the new alpha values.
		        		Merge_Alpha();
					}
					catch {}
					finally{
						color_dbclic = false;						
						colorToTransparent = false;			//ColorToTransparent
					}
			}
			else if (selectiveTransparent == true)
			{
				// Uses the same hue, saturation and brightness tolerance test as selective
				// grayscale, but with the hue_ST, saturation_ST and brightness_ST limits and the
				// other way round: matching pixels lose their alpha and the rest are left alone.
				// Here the three measures are computed only for selected pixels.
				color_user = Color.FromArgb(alpha_user, red_user, green_user, blue_user);
				float h1_user, s1_user, b1_user; //selected hue
				h1_user = color_user.GetHue();
				s1_user = color_user.GetSaturation();
				b1_user = color_user.GetBrightness();				
				
					//d= difference for pixel-by-pixel comparison
					float d = 0;
					float ds, db; //Differences of Saturation and Brightness
	
					//Store bitmap for Undo
					bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
					col_undo.Add(bp_undo);
	
					bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
					try
					{
						//Specify a pixel format
						Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);				
						BitmapData bmpData =
						bp.LockBits(rect, ImageLockMode.ReadWrite,
						PixelFormat.Format32bppArgb);
			
						//Get an address of the first line
						IntPtr ptr = bmpData.Scan0;
					
						//Put the byte array
						int stride = bmpData.Stride;
	
						int offset = stride - (bp.Width * 4);
					
						int bytes = stride * bp.Height;
	
						byte[] argbValues = new byte[bytes];
						System.Runtime.InteropServices.Marshal.Copy(ptr,
						argbValues,
						0,
						bytes);
						byte blue2;
						byte green2;
						byte red2;

						int index =0;
	
						for (int j = 0; j < bp.Height; j++){					
							for (int i = 0; i < bp.Width; i++){ 
								if (menu_selection.Checked == false
				                    || (select_rect.Width == 0 && select_rect.Height == 0)
				                    || (menu_selection.Checked == true && PointInSelectRect(i, j))) {
									blue2 = argbValues[index];
									green2 = argbValues[index + 1];
									red2 = argbValues[index + 2];

									Color c2 = Color.FromArgb(red2, green2, blue2);
									float h2, s2, b2;
									h2 = c2.GetHue();
									s2 = c2.GetSaturation();
									b2 = c2.GetBrightness();

									d = Math.Abs(h1_user - h2);
							        if(d > 180.0f) d = 360.0f - d;

							        ds = Math.Abs(s1_user -s2);
							        db = Math.Abs(b1_user -b2);
							        
							        
									// A picked hue of 120 with hue_ST 15 accepts hues from 105 to
									// 135. brightness_ST 10 allows a brightness within 0.10 of the
									// pick.
									if (d <= hue_ST && ds <= saturation_ST/100.0f && db <= brightness_ST/100.0f)
										argbValues[index + 3] = 0;  //Transparency
									}
								index +=4;
							}
							index +=offset;
						}					
					
						//Release an address of the array
						System.Runtime.InteropServices.Marshal.Copy(argbValues,
						0,
						ptr,
						bytes);
					
						bp.UnlockBits(bmpData);
				
		        		picScreen.Image = bp;
						if (menu_Show_Size.Checked)
						{
							Text = w + " x " + h + " - " + string_Text;
			    			temp_Text = string_Text;
							}
							else
							{
				      			Text = string_Text;
							};				        						            
		        		// As with exact colour to transparent, Merge_Alpha follows the update of
		        		// the image and the title. The finally block below then disarms
		        		// selectiveTransparent.
		        		Merge_Alpha();
					}
					catch {}
					finally{
						color_dbclic = false;						
						selectiveTransparent = false;
					}
			}
		}		
		
		
		void picScreen_MouseClick(object sender, MouseEventArgs e)
		{	
			if (e.Button == MouseButtons.Right){
				
				// A right-click disarms a pending colour pick with the effect it armed, and records
				// the point where the context menu was opened.
				color_dbclic = false;
				selective_GrayScale = colorToTransparent = selectiveTransparent = false;
				
				lastPoint_context = new Point(e.X, e.Y);
				
			}
			
		}
		
		/// <summary>
		/// Shows the help page. A running process named iexplore whose main window title starts
		/// with "CaptureScreen Help" is reused; otherwise the browser is started on CS_Help.html.
		/// Any exception ends in a message box, shown with TopMost lowered and then restored
		/// together with menu_Top.
		/// </summary>
		void menu_Help_Click(object sender, System.EventArgs e)
		{
			try{
			   	System.Diagnostics.Process[] pros = System.Diagnostics.Process.GetProcessesByName("iexplore");
    			foreach (System.Diagnostics.Process p in pros)  {
		        	// Only the first matching window is handed to ShowWindow, and returning there
		        	// keeps a second browser from being started.
		        	if (p.MainWindowTitle.StartsWith("CaptureScreen Help")) {
	            		ShowWindow(p.MainWindowHandle, 1);
	            		return;
        			}
   				}						

	        	// The help page is expected in the application folder as CS_Help.html. The path is
	        	// quoted, so that a folder name with spaces (or Mono's argument parsing) keeps it whole.
	        	string path = Application.StartupPath;
	        	System.Diagnostics.Process.Start("iexplore.exe", "\"" + path + "\\CS_Help.html\"");
	        	
	        }catch{
				TopMost = false;
		    	MessageBox.Show("Unable to Open Help File (CS_Help.html).", "CaptureScreen");
				TopMost = topMost;
				menu_Top.Checked = topMost;
	        }
		}		
	}
}
