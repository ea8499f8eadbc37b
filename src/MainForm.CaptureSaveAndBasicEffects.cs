/*
 * Opens an image named on the command line, or captures the screen or part of it, then saves,
 * prints, copies and recolours the picture shown in picScreen. A capture runs in two steps. A menu
 * handler stores the area in w, h, x and y, hides the form and starts timer_Capture_Normal, and
 * the tick copies the screen into bmp and shows the form again. bmp keeps the unedited picture.
 * Each effect pushes a copy of the shown image onto col_undo and shows an edited copy, and Undo
 * and Redo move images between col_undo and col_redo. Loading, capturing and clearing each reset
 * the menus, bool_cap, the history and the title through shared fields.
 */
using System;
using System.Drawing;
using System.IO;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace CaptureScreen
{
	public partial class MainForm : Form
	{
		/// <summary>
		/// Windows Forms and the clipboard need a single-threaded apartment. The first argument, if
		/// given, becomes selectedFile after construction but before Run, which is when the Load
		/// event fires; further arguments are ignored.
		/// </summary>
		[STAThread]
        public static void Main(string[] args)
        {
            string prm_selectedFile = "";            
            if (args.Length>0) {
                prm_selectedFile = args[0];
            }      
		Application.EnableVisualStyles();
		Application.SetCompatibleTextRenderingDefault(false);
		MainForm mainform = new MainForm();      
            mainform.selectedFile = prm_selectedFile;
		Application.Run(mainform);
		}
		
		/// <summary>
		/// Does nothing unless a file was given on the command line. Otherwise it opens the file as
		/// the picture, enables the picture menus, clears the undo history, and sizes and centres
		/// the window on the primary monitor.
		/// </summary>
		void MainFormLoad(object sender, System.EventArgs e)
		{				
			if (selectedFile != "") {		
				try {											
                    // Any earlier picture is released before i is replaced.
                    if (i != null) i.Dispose();
                    int h_desk = SystemInformation.PrimaryMonitorSize.Height;
                    int w_desk = SystemInformation.PrimaryMonitorSize.Width;   
                    
					// Image.FromFile keeps the file open until the image is disposed. The picture is
					// kept as a 32 bpp copy, which libgdiplus paints whatever the file's depth.
					using (Image loaded = System.Drawing.Image.FromFile(selectedFile)) i = new Bitmap(loaded);
                    // bmp and i refer to the same bitmap, which menu_None_Click later shows again
                    // as the unedited picture.
                    bmp = (Bitmap)i;
                    
					if (i != null)
						{										
							h = i.Height;
							w = i.Width;												
							picScreen.Image = i;												
							picScreen.SizeMode = PictureBoxSizeMode.Normal;
							
							// In transparent mode the configured opacity is kept; otherwise a
							// shown picture is fully opaque.
							if (menu_Transparent.Checked == false) 							
							{								
								Opacity = 1;	
							}							
							
							menu_CaptureandMix.Enabled = true;
		                    menu_OpenandMix.Enabled = true;
		                    menuSave.Enabled = true;
		                    menuPrint.Enabled = true;
		                    // With bool_cap true, MainForm_Resize stops updating w, h and the
		                    // title while a picture is shown.
		                    bool_cap = true;
		                    menu_Thumbnail.Enabled = true;                                                       
		                    menu_Effects.Enabled = true; 
		                    menu_Copy.Enabled = true; 
		                    // A newly opened picture starts with empty undo and redo history.
		                    bp_undo = null;
		           			col_undo.Clear(); 		           			
		           			col_redo.Clear();                                                       		                
		                    
		           			this.Cursor = System.Windows.Forms.Cursors.Default;
		           			menu_selection.Enabled = true;
		           			menu_selection.Checked = false;
		           			
		           			open_strFileName = selectedFile;
		            	    this.Text = Path.GetFileName(selectedFile) + " - " + string_Text;
		  					temp_Text = this.Text;
		  					menu_Show_Size.Checked = false;  		
		  					
		  					// The size menus stay disabled while a picture is shown and are
		  					// enabled again by menu_Clear_Click.
		  					menu_Size1.Enabled = false;
		           			menu_Size2.Enabled = false;
		           			menu_Size3.Enabled = false;
		           			menu_Size4.Enabled = false;
		           			menu_Size5.Enabled = false;		           						
		           			menu_Set_Size.Enabled = false;
		  								           			
						}
					else
						MessageBox.Show("Cannot open the file: " + selectedFile, "CaptureScreen");  
					
					// A dimension is set to the image size only when it fits within the screen
					// less 40 pixels of height or 8 of width. With a sizable border, border_h and
					// border_w are added to the height and twice border_w to the width. Oversize
					// images are handled below.
					if (FormBorderStyle == FormBorderStyle.Sizable ) {
				        if (i.Height <= h_desk-40) {
					        this.Height = i.Height+border_h+border_w;                        
				        }
				        if (i.Width <= w_desk-8) {
					        this.Width = i.Width+2*border_w;                        						
 				        }	
 				     } else {
 				     	if (i.Height <= h_desk-40) {					        
 				     	    this.Height = i.Height;        
				        }
 				     	if (i.Width <= w_desk-8) {					        
 				     	    this.Width = i.Width;        						
 				        }
 				     }
 				
					// A larger image gets a window with its aspect ratio and is stretched. On a
					// 1920x1080 monitor a 3000x2000 image gets Width 1912 and Height
					// (int)(1912*0.6667) = 1274, capped to 1030 without narrowing the width. A
					// 1500x2500 image gets Height 1030 and Width (int)(1030/1.6667) = 618.
					if (i.Height > h_desk-40 || i.Width > w_desk-8) {
						// Image is too big larger than the screen
						double aspect_ratio = (double) i.Height / i.Width;
						if (i.Height > i.Width) {  
							this.Height = h_desk-50;
							this.Width = (int) (this.Height / aspect_ratio);
						} else {							
							this.Width = w_desk-8;
							this.Height = (int) (this.Width * aspect_ratio);
							if (this.Height > h_desk-50) {
						        this.Height = h_desk-50;
					        }
						}
						// The stretched window size is kept in width_stretch and height_stretch.
						width_stretch = this.Width;
						height_stretch = this.Height;    
						// Centred horizontally and in the screen height less 30, so the 1912x1030
						// window above sits at (4, 10).
						this.Location = new System.Drawing.Point((w_desk-this.Width)/2, (h_desk-30-this.Height)/2);
						picScreen.SizeMode = PictureBoxSizeMode.StretchImage;						
						// A stretched picture turns off Capture and Mix and selection, and resets
						// the selection.
						menu_CaptureandMix.Enabled = false;						
						menu_selection.Enabled = false;
						menu_selection.Checked = false;
						this.Cursor = System.Windows.Forms.Cursors.Default;
						
						select_rect = new Rectangle(0,0,0,0);
				        select_point = new Point(0,0);
					} 
					else {
						// A fitting image is centred by its own size with 70 pixels taken off the
						// height: 800x600 on 1920x1080 lands at (560, 205).
						this.Location = new System.Drawing.Point((w_desk-i.Width)/2, (h_desk-70-i.Height)/2);						
					}
				toolTip1.SetToolTip(picScreen,"");
				} catch (OutOfMemoryException) {
						MessageBox.Show("The file does not have a valid image format: " + selectedFile, "CaptureScreen");				
				} catch (FileNotFoundException) {
						MessageBox.Show("The specified file does not exist: " + selectedFile, "CaptureScreen");				
				} catch (Exception ex) {
						MessageBox.Show("Cannot open the file: " + selectedFile + "\r\n\r\n" + ex.Message, "CaptureScreen");
				}
			}
		}
        
		/// <summary>
		/// Second step of a capture, started by menuCapture_Click or menu_FullScreen_Click after
		/// the form has been hidden. It copies the w by h screen area at (x, y) into bmp and shows
		/// it. The finally block turns the timer off and restores the form and menus even if the
		/// copy fails.
		/// </summary>
		void timer_Capture_Normal_Tick(object sender, System.EventArgs e) {                        
			// The previous shown picture and bmp are released before bmp is replaced.
			if (picScreen.Image!=null) picScreen.Image.Dispose();
			if (bmp!=null) bmp.Dispose();				

            try {
            
				// Create a bitmap of the appropriate size to receive the screenshot.
				bmp = new Bitmap(w,h,System.Drawing.Imaging.PixelFormat.Format32bppArgb);

				// Draw the screenshot into our bitmap.
				IntPtr p1 = GetDesktopWindow();  /* Get window handle */
				// These calls get a device context for the whole desktop and a memory context
				// compatible with it. A w by h bitmap is selected into the memory context so
				// BitBlt writes into it. p5 keeps the object the memory context held before.
				IntPtr p2 = GetWindowDC(p1);  /* Create Device Context from window */
				IntPtr p3 = CreateCompatibleDC(p2);  /* Create compatible DC with window */
				IntPtr p4 = CreateCompatibleBitmap(p2,w,h);  /* Create Compatible Bitmap */
				IntPtr p5 = SelectObject(p3, p4);  /* Select Bitmap into DC */
				// SourceCopy copies pixels unchanged, and CaptureBlt also includes layered windows
				// in the copy.
				bool retval = BitBlt(p3, 0, 0, w, h, 
				                	p2, x, y, CopyPixelOperation.SourceCopy | CopyPixelOperation.CaptureBlt);  /* Cut it out and put into bitmap */

				bmp.Dispose();
				// FromHbitmap builds a GDI+ bitmap from the GDI bitmap, so the GDI handles can be
				// freed afterwards.
				bmp = Image.FromHbitmap(p4);		                    
	
			  	// Cleanup runs in reverse order of creation. The old object is put back into the
			  	// memory context before p4 is deleted, then the memory context is deleted and the
			  	// desktop context released.
			  	SelectObject(p3, p5);
		      	DeleteObject(p4);
		      	DeleteDC(p3);
		      	ReleaseDC(p1,p2);	
			    
			    picScreen.Image = bmp;
            } catch { }
            finally {
            	// Turning the timer off makes each menu command capture once. ResumeLayout pairs
            	// with the SuspendLayout in the handler that started the capture.
            	timer_Capture_Normal.Enabled=false;
            	toolTip1.Active = true;                        
				foreach (MenuItem mnuItem in this.contextMenu1.MenuItems) {
       	         mnuItem.Visible = true;
       			}
       			
				// The text of menu_full_menu decides which menu set is shown again.
				if (menu_full_menu.Text=="Show All") Menus_visible_false();
				else Menus_visible_true();
				
			    this.ResumeLayout();	
			    this.Refresh();        
			    this.Visible = true; 
			}
		}
        
		/// <summary>
		/// First step of a capture of the area the picture box covers. It stores the size and
		/// screen origin in w, h, x and y, hides the form and menus, updates the menu state, and
		/// starts the timer whose tick does the copy.
		/// </summary>
		void menuCapture_Click(object sender, System.EventArgs e) {
			toolTip1.SetToolTip(picScreen,"");
            w = picScreen.Width; h = picScreen.Height;
			if (FormBorderStyle == FormBorderStyle.Sizable) {
				// With a sizable border the capture starts where the picture box sits on screen.
				x= picScreen.PointToScreen(Point.Empty).X; y= picScreen.PointToScreen(Point.Empty).Y;
			} else if (FormBorderStyle == FormBorderStyle.None) {
				// Without a border, the form's own location is the capture origin. Other border
				// styles keep the x and y from the previous capture.
				x= this.Location.X; y= Location.Y;
			}
			
            // The form is hidden here and the copy runs on a later timer tick, so the window
            // itself is not in the captured pixels.
            this.SuspendLayout();
			this.Visible = false; toolTip1.Active=false;
			foreach (MenuItem mnuItem in this.contextMenu1.MenuItems) {
       	         mnuItem.Visible = false;
       		}
			// A capture is shown at its real size, not stretched.
			picScreen.SizeMode = PictureBoxSizeMode.Normal;
			
			if (menu_Transparent.Checked == false) 
			{								
				Opacity = 1;	
			}	
			
  			menu_CaptureandMix.Enabled = true;
		    menu_OpenandMix.Enabled = true;
		    menuSave.Enabled = true;
		    menuPrint.Enabled = true;
		    bool_cap = true;
		    menu_Thumbnail.Enabled = true;    
		    menu_Effects.Enabled = true;       
		    menu_Copy.Enabled = true;
		    // A new capture starts with empty undo and redo history.
		    bp_undo = null;
           	col_undo.Clear(); 		           			
           	col_redo.Clear();      
		    
			menu_selection.Enabled = true;	
			
			// With Show Size on, the title shows the captured size, such as "640 x 480 - "
			// followed by string_Text.
			temp_Text = string_Text;
			if (menu_Show_Size.Checked) 
			{
				this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				temp_Text = string_Text;
			} 
			else this.Text = string_Text;
			
			menu_Size1.Enabled = false;
		    menu_Size2.Enabled = false;
		    menu_Size3.Enabled = false;
		    menu_Size4.Enabled = false;
		    menu_Size5.Enabled = false;		           						
		    menu_Set_Size.Enabled = false;
		                   
			timer_Capture_Normal.Enabled=true; 
						
		}		
		
		/// <summary>
		/// Disposes the shown picture and every working bitmap, setting each field to null. It then
		/// returns the menus, opacity, selection and title to their no-picture state; errors while
		/// disposing are ignored.
		/// </summary>
		void menu_Clear_Click(object sender, System.EventArgs e)
		{	
			try {
				if (picScreen.Image != null) {
					picScreen.Image.Dispose();
					picScreen.Image = null;
					// With no picture, w and h follow the picture box size again.
					w = picScreen.Width; 
					h = picScreen.Height;
				}
				if (bmp != null) {
					bmp.Dispose();
					bmp = null;
				}
				if (bp != null) {
					bp.Dispose();
					bp = null;
				}
				if (bp2 != null) {
					bp2.Dispose();
					bp2 = null;
				}
				if (bp_undo != null) {
					bp_undo.Dispose();
					bp_undo = null;  
					col_undo.Clear();
					col_redo.Clear();
				}	
				if (i != null) {
					i.Dispose();
					i = null;
				}
			} catch {}        	

			// Without a picture the window goes back to the configured opacity.
			Opacity=opacity;   
					   			           			
  			menu_CaptureandMix.Enabled = false;
		    menu_OpenandMix.Enabled = false;
		    menuSave.Enabled = false;
		    menuPrint.Enabled = false;
		    // With bool_cap false, MainForm_Resize updates w, h and the title again.
		    bool_cap = false;
		    menu_Thumbnail.Enabled = false;            
		    menu_Effects.Enabled = false; 
		    menu_Copy.Enabled = false;
		    bp_undo = null;
           	col_undo.Clear(); 		           			
           	col_redo.Clear();           		    
        
		    menu_selection.Enabled = false;	
		    menu_selection.Checked = false;
           	this.Cursor = System.Windows.Forms.Cursors.Default;
           	
           	select_rect = new Rectangle(0,0,0,0);
	        select_point = new Point(0,0);	           	
           	
			temp_Text = string_Text;
			if (menu_Show_Size.Checked) 
			{
				this.Text = picScreen.Width.ToString() + " x " + picScreen.Height.ToString() + " - " + string_Text;
				
			} 
			else this.Text = string_Text;

			// The size menus can only be used when no picture is shown.
			menu_Size1.Enabled = true;
		    menu_Size2.Enabled = true;
		    menu_Size3.Enabled = true;
		    menu_Size4.Enabled = true;
		    menu_Size5.Enabled = true;		           						
		    menu_Set_Size.Enabled = true;
		                      		    
		}

		/// <summary>
		/// Application.Exit closes the forms and ends the message loop started in Main.
		/// </summary>
		void menu_Exit_Click(object sender, System.EventArgs e)
		{
			Application.Exit();
		}
					
		/// <summary>
		/// Asks for a file name and writes picScreen.Image in the format chosen by the file's
		/// extension. After a successful save, the file name becomes the title and the default for
		/// the next save.
		/// </summary>
		void menuSave_Click(object sender, System.EventArgs e)
		{		
			
			try {
				// The dialog starts at the folder and name of the last save. If these path calls
				// throw, the error is shown and nothing is saved.
				saveFileDialog1.InitialDirectory = Path.GetDirectoryName(save_strFileName);
				saveFileDialog1.FileName = Path.GetFileNameWithoutExtension(save_strFileName);
				// AddExtension appends the selected filter's extension when the typed name has
				// none.
				saveFileDialog1.AddExtension = true;
				saveFileDialog1.Filter = "Portable Network Graphics (*.png)|*.png"
	                	+ "|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif"
	            		+ "|Windows Bitmap (*.bmp)|*.bmp"
	            		+ "|Graphics Interchange Format (*.gif)|*.gif"
	            		+ "|Tagged Imaged File Format (*.tif)|*.tif;*.tiff"		                
		                + "";
			} catch (Exception ex) {
                // TopMost is off while the message box is up, then restored from topMost with
                // menu_Top kept in step.
                this.TopMost = false;
		        MessageBox.Show(ex.Message, this.Text);
                this.TopMost = topMost;
				menu_Top.Checked = topMost;  
            	return;  	                
            }
	                
			if (saveFileDialog1.ShowDialog() == DialogResult.OK) {	
			
   	            try {
				
				save_strFileName = saveFileDialog1.FileName;
				
				// The shown image is saved, so any applied effects are included.
				Bitmap currbitmap = (Bitmap) picScreen.Image;
				// The extension is lowercased, so ".PNG" and ".png" take the same branch.
				string str_extension = System.IO.Path.GetExtension(saveFileDialog1.FileName).ToLower();
				
				// Save as Bmp format	
				if (str_extension == ".bmp") currbitmap.Save(saveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Bmp);
					
				// Save as Gif format	
				else if (str_extension == ".gif") currbitmap.Save(saveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Gif);

				// Save as Jpg format	
				else if (str_extension == ".jpg" || str_extension == ".jpeg" || str_extension == ".jfif") {
						// JPEG is written through an explicit codec so the jpg_quality setting can
						// be passed.
						System.Drawing.Imaging.ImageCodecInfo myImageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg);
					    VaryQualityLevel(currbitmap, saveFileDialog1.FileName, myImageCodecInfo, jpg_quality);        			         			
				}
				// Save as Png format	
				else if (str_extension == ".png") currbitmap.Save(saveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png);   		

				// Save as Tif format	
				else if (str_extension == ".tif" || str_extension == ".tiff") currbitmap.Save(saveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Tiff);	

				// Any other extension writes nothing, and is reported as an error.
				else throw new ArgumentException("Invalid File Type: " + str_extension);

	      	} catch (Exception ex) {
                // Any save error, including an unknown extension, is shown and leaves the title
                // unchanged.
                this.TopMost = false;
		        MessageBox.Show(ex.Message, this.Text);
                this.TopMost = topMost;
				menu_Top.Checked = topMost;  
            	return;  	                
            }	
							
			this.Text = Path.GetFileName(save_strFileName) + " - " + string_Text;
			temp_Text = this.Text;
			menu_Show_Size.Checked=false;
			}
		}
		
		/// <summary>
		/// Saves the image with codec ici and a single Quality encoder parameter. For JPEG, a
		/// higher value in 0 to 100 means less compression.
		/// </summary>
		private void VaryQualityLevel(System.Drawing.Image image, string szFileName, System.Drawing.Imaging.ImageCodecInfo ici, long quality)
        {
            System.Drawing.Imaging.Encoder myEncoder = System.Drawing.Imaging.Encoder.Quality;
            System.Drawing.Imaging.EncoderParameters myEncoderParameters = new System.Drawing.Imaging.EncoderParameters(1);
            // The Quality parameter takes the long overload of EncoderParameter.
            System.Drawing.Imaging.EncoderParameter myEncoderParameter = new System.Drawing.Imaging.EncoderParameter(myEncoder, quality);
            
            myEncoderParameters.Param[0] = myEncoderParameter;
            image.Save(szFileName, ici, myEncoderParameters);
        }
		
        /// <summary>
        /// Returns the first codec in the decoder list whose FormatID equals the format's Guid, or
        /// null when none matches. VaryQualityLevel passes the result to Image.Save.
        /// </summary>
        private System.Drawing.Imaging.ImageCodecInfo GetEncoder(ImageFormat format)
        {
            System.Drawing.Imaging.ImageCodecInfo[] codecs = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders();
            foreach (System.Drawing.Imaging.ImageCodecInfo codec in codecs)
			{
				if (codec.FormatID == format.Guid)
				{
				return codec;
				}
			}
			return null;
		}
		
		
		/// <summary>
		/// Draws the shown image at the page's top-left corner. HasMorePages stays false, so one
		/// page is printed and anything beyond its edge is not.
		/// </summary>
		void printDocument1_PrintPage(object sender, PrintPageEventArgs e)
		{
			e.Graphics.DrawImage(picScreen.Image,0,0);
		}
		
		void menuPrint_Click(object sender, System.EventArgs e)
		{
			try {
				// TopMost is off while the print dialog is open, and finally restores it even if
				// printing throws.
				TopMost = false;
				printDialog1.Document = printDocument1;     
				if (printDialog1.ShowDialog() == DialogResult.OK) {
					printDocument1.Print();
				}
			} 
			catch (Exception ex) {
				MessageBox.Show(ex.Message, this.Text);
			}
			finally {
				TopMost = topMost;
				menu_Top.Checked = topMost;							
			}
		}	
		
		/// <summary>
		/// Starts a capture of the whole primary monitor. It sets w and h to the monitor size and
		/// the origin to (0, 0), hides the form, and lets the timer do the copy, as
		/// menuCapture_Click does.
		/// </summary>
		void menu_FullScreen_Click(object sender, System.EventArgs e) {
			toolTip1.SetToolTip(picScreen,"");
			Size screenSize = SystemInformation.PrimaryMonitorSize;
			w = screenSize.Width; 
			h = SystemInformation.PrimaryMonitorSize.Height; 
			
			x = 0; y = 0;
			
			this.SuspendLayout();
			this.Visible=false; toolTip1.Active=false;
			foreach (MenuItem mnuItem in this.contextMenu1.MenuItems) {
       	         mnuItem.Visible = false;
       		}
			// The full-screen picture is stretched to fit the window instead of shown at real
			// size.
			picScreen.SizeMode = PictureBoxSizeMode.StretchImage;
			
			if (menu_Transparent.Checked == false) 
			{								
				Opacity = 1;	
			}			
			
  			// A stretched picture turns off Capture and Mix and selection, as MainFormLoad does
  			// for an oversize file.
  			menu_CaptureandMix.Enabled = false;				
		    menu_OpenandMix.Enabled = true;
		    menuSave.Enabled = true;
		    menuPrint.Enabled = true;
		    bool_cap = true;
		    menu_Thumbnail.Enabled = true;    
		    menu_Effects.Enabled = true;
		    menu_Copy.Enabled = true;	
		    bp_undo = null;
           	col_undo.Clear(); 		           			
           	col_redo.Clear(); 
           		    
			menu_selection.Enabled = false;	
			menu_selection.Checked = false;
			this.Cursor = System.Windows.Forms.Cursors.Default;
			
			select_rect = new Rectangle(0,0,0,0);
	        select_point = new Point(0,0);				
			
			temp_Text = string_Text;
			if (menu_Show_Size.Checked) 
			{
				this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				
			} 
			else this.Text = string_Text;
			
			menu_Size1.Enabled = false;
		    menu_Size2.Enabled = false;
		    menu_Size3.Enabled = false;
		    menu_Size4.Enabled = false;
		    menu_Size5.Enabled = false;		           						
		    menu_Set_Size.Enabled = false;
		                    
			timer_Capture_Normal.Enabled=true;
			

			// width_stretch and height_stretch take the current window size; the form is hidden
			// here but keeps its size.
			width_stretch = this.Width;
			height_stretch = this.Height;
		}
		
		void menu_About_Click(object sender, System.EventArgs e) {
		this.TopMost = false;
			About AboutBox = new About();
  			AboutBox.ShowDialog();
  			TopMost = topMost;
			menu_Top.Checked = topMost;	  			
  		}
		
		/// <summary>
		/// While no picture is shown, w and h follow the picture box. With Show Size on, the title
		/// shows that size, unless the width or height is zero.
		/// </summary>
		void MainForm_Resize(object sender, System.EventArgs e)
		{
			
			if (bool_cap) return;
			
			w = picScreen.Width; h = picScreen.Height;
               
				
			if (menu_Show_Size.Checked)
				{
					if (picScreen.Width != 0 && picScreen.Height != 0) 
					this.Text = picScreen.Width.ToString() + " x " + picScreen.Height.ToString() + " - " + string_Text;
			
				}
				else this.Text = string_Text;
		}
		
		/// <summary>
		/// Toggles transparent mode and sets the background and opacity to match.
		/// </summary>
		void menu_Transparent_Click(object sender, System.EventArgs e)
		{
			menu_Transparent.Checked = !menu_Transparent.Checked;
			
			if (menu_Transparent.Checked) 
			{
				// When checked, the picture box background is transparent and the form takes the
				// configured opacity.
				picScreen.BackColor = Color.Transparent;
				Opacity = opacity;
			}
			else 
			{
				// When unchecked, the background depends on the no-border mode. Full opacity
				// returns only when a picture is shown, so an empty window keeps its opacity.
				if (menu_No_Border_Mode.Checked != true) picScreen.BackColor = Color.GhostWhite;
				else picScreen.BackColor = Color.Gainsboro;
				if(picScreen.Image != null) Opacity = 1;
			}
			          
		}

		/// <summary>
		/// Opens the Thumb dialog with bp set to a copy of the shown image. ok is cleared before
		/// the modal dialog, so a true value afterwards was set while it was open. In that case the
		/// title drops the file name and Show Size is unchecked.
		/// </summary>
		void menu_Thumbnail_Click(object sender, System.EventArgs e)
		{
			this.TopMost = false;
			ok=false;	
			
			bp = new Bitmap(picScreen.Image, picScreen.Image.Size);		
			
			Thumb thumb = new Thumb();   
  			thumb.ShowDialog();
  			
  			if (ok == true){
  				this.Text = string_Text;
  				menu_Show_Size.Checked=false;
  			}
  			
  			TopMost = topMost;
			menu_Top.Checked = topMost;	
		}

		/* Effects Menu */
		void menu_None_Click(object sender, System.EventArgs e)
		{
		 // Shows bmp, the picture as loaded or captured, which drops every effect and the undo and
		 // redo history.
		 try {
		 		if (menu_Show_Size.Checked) {
				  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				  	temp_Text = string_Text;
				} else this.Text = string_Text;

				bp_undo = null;
  				col_undo.Clear();
				col_redo.Clear();
				picScreen.Image = bmp;

			} catch { }  	
		}
		
		/// <summary>
		/// Turns the shown image, or only the selected part, to grey. A copy of the current image
		/// is pushed onto col_undo first. A second copy in bp is edited through LockBits and then
		/// shown.
		/// </summary>
		void menu_GrayScale_Click(object sender, System.EventArgs e)
		{
		bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
		col_undo.Add(bp_undo);
		bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
		
		try{
			// Lock the bitmap's bits. 
		    Rectangle rec = new Rectangle(0, 0, bp.Width, bp.Height);
		    // Locking as Format32bppArgb gives four bytes per pixel, whatever the source format.
		    System.Drawing.Imaging.BitmapData bmpstruct = bp.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

		    // Get the address of the first line.
		    IntPtr imgPtr = bmpstruct.Scan0;

		    // Declare an array to hold the bytes of the bitmap.
		    int stride = bmpstruct.Stride;
		    // offset is the padding after each row's last pixel. It is added after each row so k
		    // lands on the next row's first pixel; for 32-bit rows it is normally 0.
		    int offset = stride - bp.Width*4;		    
		    // bytes covers every row including padding. The whole buffer is copied out, edited in
		    // managed memory and copied back.
		    int bytes = stride * bp.Height;
		    byte[] imgrgb_values = new byte[bytes];

		    // Copy the RGB values into the array.
		    Marshal.Copy(imgPtr, imgrgb_values, 0, bytes);
		    			
		    // left imgrgb_values+0	 blue	
		    // left imgrgb_values+1	 green	
		    // left imgrgb_values+2	 red
		    // left imgrgb_values+3	 alpha	
		    		    
		    byte red, green, blue;   	
			// k indexes the blue byte of pixel (i, j). The loop's i is a local int that hides the
			// image field i.
			int k = 0;		
  			for (int j = 0; j < bp.Height; j++) 
			{						
		    for (int i = 0; i < bp.Width; i++)	
			{								
				blue = imgrgb_values[k]; 
				green = imgrgb_values[k+1]; 
				red = imgrgb_values[k+2];
				
				// A pixel changes when selection mode is off, when select_rect has zero width and
				// zero height, or when PointInSelectRect accepts its image coordinates (i, j).
				if (menu_selection.Checked == false 
				|| (select_rect.Width == 0 && select_rect.Height == 0)
				|| (menu_selection.Checked && PointInSelectRect(i, j)) ) 
				{					
		    		// The weights sum to 1, so the result stays within 0 to 255 and is truncated.
		    		// Red 200, green 100 and blue 50 give 59.8 + 58.7 + 5.7 = 124.2, so all three
		    		// bytes become 124. Alpha is left unchanged.
		    		imgrgb_values[k] = imgrgb_values[k+1] = imgrgb_values[k+2] = (byte) (0.299*red + 0.587*green + 0.114*blue);
				}
				
				k += 4;			
				
			}
			k += offset;
			}

		    // Copy the RGB values back to the bitmap
		    Marshal.Copy(imgrgb_values, 0, imgPtr, bytes);

		    // Unlock the bits.
		    bp.UnlockBits(bmpstruct);		    
		    
		    if (bp!=null) {				
		    	// write to picturebox
				picScreen.Image = bp;
				
				// The title is rebuilt without any file name; with Show Size on, it shows w x h.
				if (menu_Show_Size.Checked) {
				  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				  	temp_Text = string_Text;
				} else this.Text = string_Text;
			}
			
			} catch { }  		
		}	
		
		/// <summary>
		/// Inverts the colour channels of the shown image or selected part, using the same undo,
		/// copy and LockBits steps as menu_GrayScale_Click.
		/// </summary>
		void menu_Invert_Click(object sender, System.EventArgs e)
		{
		bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
		col_undo.Add(bp_undo);			
		bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
		
		try{
			// Lock the bitmap's bits. 
		    Rectangle rec = new Rectangle(0, 0, bp.Width, bp.Height);
		    System.Drawing.Imaging.BitmapData bmpstruct = bp.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

		    // Get the address of the first line.
		    IntPtr imgPtr = bmpstruct.Scan0;

		    // Declare an array to hold the bytes of the bitmap.
		    int stride = bmpstruct.Stride;
		    int offset = stride - bp.Width * 4;		    
		    int bytes = stride * bp.Height;
		    byte[] imgrgb_values = new byte[bytes];

		    // Copy the RGB values into the array.
		    Marshal.Copy(imgPtr, imgrgb_values, 0, bytes);
		    			
		    // left imgrgb_values+0	 blue	
		    // left imgrgb_values+1	 green	
		    // left imgrgb_values+2	 red
		    // left imgrgb_values+3	 alpha	
		    		    		    
		    int k = 0;		
  			for (int j = 0; j < bp.Height; j++) 
			{						
		    for (int i = 0; i < bp.Width; i++)	
			{								
				
				if (menu_selection.Checked == false || 
					(select_rect.Width == 0 && select_rect.Height == 0) ||
					(menu_selection.Checked && PointInSelectRect(i, j)) ) 
				{
					// Each colour byte becomes 255 minus itself, so 30 becomes 225, and inverting
					// twice restores the original. Alpha is kept.
					imgrgb_values[k] = (byte)(255-imgrgb_values[k]);   
		    		imgrgb_values[k+1] = (byte)(255-imgrgb_values[k+1]);
		    		imgrgb_values[k+2] = (byte)(255-imgrgb_values[k+2]);
				}				
				
				k += 4;			
				
			}
			k += offset;
			}

		    // Copy the RGB values back to the bitmap
		    Marshal.Copy(imgrgb_values, 0, imgPtr, bytes);

		    // Unlock the bits.
		    bp.UnlockBits(bmpstruct);		    
		    
		    if (bp!=null) {				
		    	// write to picturebox
				picScreen.Image = bp;
				
				if (menu_Show_Size.Checked) {
				  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				  	temp_Text = string_Text;
				} else this.Text = string_Text;
			}
			} catch { }  	
		}		
		
		/// <summary>
		/// col_undo and col_redo work as stacks with the top at the end. After two effects,
		/// col_undo holds [original, after first] and the second result is shown. Undo then shows
		/// the first result, leaving col_undo as [original] and col_redo as [after second].
		/// </summary>
		void menu_Undo_Click(object sender, System.EventArgs e)
		{	
			try {
					
				// An empty undo list changes nothing.
				int count = col_undo.Count;
				if (count != 0) {				
					if (menu_Show_Size.Checked) {
					  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
					  	temp_Text = string_Text;
					} else this.Text = string_Text;
						 					  
	 				col_redo.Add((Bitmap)picScreen.Image);	  
	  				picScreen.Image = col_undo[count-1];
	  				col_undo.RemoveAt(count - 1); 
				}	  					
			} catch { } 
		}
		
		/// <summary>
		/// Mirrors menu_Undo_Click: the shown image goes onto col_undo, and the last col_redo entry
		/// is shown and removed.
		/// </summary>
		void menu_Redo_Click(object sender, System.EventArgs e)
		{	
			try {	
				
				int count = col_redo.Count;
				if (count != 0) {						
					if (menu_Show_Size.Checked) {
					  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
					  	temp_Text = string_Text;
					} else this.Text = string_Text;
					   						  						
   					col_undo.Add((Bitmap)picScreen.Image);	
    				picScreen.Image = col_redo[count - 1];
    				col_redo.RemoveAt(count - 1); 	
				}		  					
			} catch { } 
		}

		/// <summary>
		/// Like menu_Invert_Click, but each channel is subtracted from b_Psychedelic1,
		/// g_Psychedelic1 or r_Psychedelic1 instead of 255.
		/// </summary>
		void menu_Psychedelic1_Click(object sender, System.EventArgs e)
		{
		bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
		col_undo.Add(bp_undo);		
		bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
		
		try{
			// Lock the bitmap's bits. 
		    Rectangle rec = new Rectangle(0, 0, bp.Width, bp.Height);
		    System.Drawing.Imaging.BitmapData bmpstruct = bp.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

		    // Get the address of the first line.
		    IntPtr imgPtr = bmpstruct.Scan0;

		    // Declare an array to hold the bytes of the bitmap.
		    int stride = bmpstruct.Stride;
		    int offset = stride - bp.Width*4;		    
		    int bytes = stride * bp.Height;
		    byte[] imgrgb_values = new byte[bytes];

		    // Copy the RGB values into the array.
		    Marshal.Copy(imgPtr, imgrgb_values, 0, bytes);
		    			
		    // left imgrgb_values+0	 blue	
		    // left imgrgb_values+1	 green	
		    // left imgrgb_values+2	 red
		    // left imgrgb_values+3	 alpha	

		    int k = 0;		
  			for (int j = 0; j < bp.Height; j++) 
			{						
		    for (int i = 0; i < bp.Width; i++)	
			{ 	
				if (menu_selection.Checked == false || 
					(select_rect.Width == 0 && select_rect.Height == 0) ||
					(menu_selection.Checked && PointInSelectRect(i, j)) ) 
				{ 												
					// For integer values the byte cast keeps the low 8 bits, so a difference below
					// zero wraps: 128 - 200 = -72 is stored as 184.
					imgrgb_values[k] = (byte)(b_Psychedelic1-imgrgb_values[k]); 
		    		imgrgb_values[k+1] = (byte)(g_Psychedelic1-imgrgb_values[k+1]);
		    		imgrgb_values[k+2] = (byte)(r_Psychedelic1-imgrgb_values[k+2]);
				}
				
				k += 4;			
				
			}
			k += offset;
			}

		    // Copy the RGB values back to the bitmap
		    Marshal.Copy(imgrgb_values, 0, imgPtr, bytes);

		    // Unlock the bits.
		    bp.UnlockBits(bmpstruct);		    
		    
		    if (bp!=null) {				
		    	// write to picturebox
				picScreen.Image = bp;
				
				if (menu_Show_Size.Checked) {
				  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				  	temp_Text = string_Text;
				} else this.Text = string_Text;
			}
			} catch { }  		
		}	
		
		/// <summary>
		/// Same steps as menu_Psychedelic1_Click, using the b_, g_ and r_Psychedelic2 values.
		/// </summary>
		void menu_Psychedelic2_Click(object sender, System.EventArgs e)
		{
		bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
		col_undo.Add(bp_undo);			
		bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
		
		try{
			// Lock the bitmap's bits. 
		    Rectangle rec = new Rectangle(0, 0, bp.Width, bp.Height);
		    System.Drawing.Imaging.BitmapData bmpstruct = bp.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

		    // Get the address of the first line.
		    IntPtr imgPtr = bmpstruct.Scan0;

		    // Declare an array to hold the bytes of the bitmap.
		    int stride = bmpstruct.Stride;
		    int offset = stride - bp.Width * 4;		    
		    int bytes = stride * bp.Height;
		    byte[] imgrgb_values = new byte[bytes];

		    // Copy the RGB values into the array.
		    Marshal.Copy(imgPtr, imgrgb_values, 0, bytes);
		    			
		    // left imgrgb_values+0	 blue	
		    // left imgrgb_values+1	 green	
		    // left imgrgb_values+2	 red
		    // left imgrgb_values+3	 alpha	

		    int k = 0;		
  			for (int j = 0; j < bp.Height; j++) 
			{						
		    for (int i = 0; i < bp.Width; i++)	
			{ 													
				if (menu_selection.Checked == false || 
					(select_rect.Width == 0 && select_rect.Height == 0) ||
					(menu_selection.Checked && PointInSelectRect(i, j)) ) 
				{ 												
					// A channel equal to its value becomes 0. With wrapping, applying the same
					// subtraction twice gives back the original byte.
					imgrgb_values[k] = (byte)(b_Psychedelic2-imgrgb_values[k]);   
		    		imgrgb_values[k+1] = (byte)(g_Psychedelic2-imgrgb_values[k+1]);
		    		imgrgb_values[k+2] = (byte)(r_Psychedelic2-imgrgb_values[k+2]);
				}
				
				k += 4;			
				
			}
			k += offset;
			}

		    // Copy the RGB values back to the bitmap
		    Marshal.Copy(imgrgb_values, 0, imgPtr, bytes);

		    // Unlock the bits.
		    bp.UnlockBits(bmpstruct);		    
		    
		    if (bp!=null) {				
		    	// write to picturebox
				picScreen.Image = bp;
				
				if (menu_Show_Size.Checked) {
				  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				  	temp_Text = string_Text;
				} else this.Text = string_Text;
			}
			} catch { }  		
		}	
		void menu_Copy_Click(object sender, System.EventArgs e)
		{
        	try {
					// The clipboard gets a copy of the picture as currently shown, including effects,
					// which stays when the shown picture is replaced and disposed.
					Clipboard.SetImage(new Bitmap(picScreen.Image));
				} catch { }
  
		}
		
		/// <summary>
		/// Third variant of the same subtraction, using the b_, g_ and r_Psychedelic3 values.
		/// </summary>
		void menu_Psychedelic3_Click(object sender, System.EventArgs e)
		{
		bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
		col_undo.Add(bp_undo);		
		bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
		
		try{
			// Lock the bitmap's bits. 
		    Rectangle rec = new Rectangle(0, 0, bp.Width, bp.Height);
		    System.Drawing.Imaging.BitmapData bmpstruct = bp.LockBits(rec, System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

		    // Get the address of the first line.
		    IntPtr imgPtr = bmpstruct.Scan0;

		    // Declare an array to hold the bytes of the bitmap.
		    int stride = bmpstruct.Stride;
		    int offset = stride - bp.Width * 4;		    
		    int bytes = stride * bp.Height;
		    byte[] imgrgb_values = new byte[bytes];

		    // Copy the RGB values into the array.
		    Marshal.Copy(imgPtr, imgrgb_values, 0, bytes);
		    			
		    // left imgrgb_values+0	 blue	
		    // left imgrgb_values+1	 green	
		    // left imgrgb_values+2	 red
		    // left imgrgb_values+3	 alpha	

		    int k = 0;		
  			for (int j = 0; j < bp.Height; j++) 
			{						
		    for (int i = 0; i < bp.Width; i++)	
			{ 	
				if (menu_selection.Checked == false || 
					(select_rect.Width == 0 && select_rect.Height == 0) ||
					(menu_selection.Checked && PointInSelectRect(i, j)) ) 
				{ 		
					// Only the colour bytes at k, k+1 and k+2 change; the alpha byte at k+3 is
					// passed over by the k += 4 step.
					imgrgb_values[k] = (byte)(b_Psychedelic3-imgrgb_values[k]);   
		    		imgrgb_values[k+1] = (byte)(g_Psychedelic3-imgrgb_values[k+1]);
		    		imgrgb_values[k+2] = (byte)(r_Psychedelic3-imgrgb_values[k+2]);
				}
								
				k += 4;			
				
			}
			k += offset;
			}

		    // Copy the RGB values back to the bitmap
		    Marshal.Copy(imgrgb_values, 0, imgPtr, bytes);

		    // Unlock the bits.
		    bp.UnlockBits(bmpstruct);		    
		    
		    // The result replaces the shown image but leaves bmp untouched, so menu_None_Click can
		    // still return to the unedited picture.
		    if (bp!=null) {				
		    	// write to picturebox
				picScreen.Image = bp;
				
				if (menu_Show_Size.Checked) {
				  	this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
				  	temp_Text = string_Text;
				} else this.Text = string_Text;
			}
			
			} catch { }  		
		}	
		
	}
}
