/*
 * Handles the image window's mouse drags, the transparency menu flags, window size and title, and
 * opening images, either as the new picture or as an equal-size second picture combined pixel by
 * pixel into the current one. A left-button drag with selection on builds select_rect from the
 * anchor select_point; otherwise a drag moves the form. The four combining handlers share one
 * path: copy the current image into bp, load the file into bp2, reject a size or depth mismatch,
 * lock both as 32 bpp ARGB, copy them to byte arrays, rewrite bp's bytes, copy back and show bp.
 * menu_Open clears undo and redo history and, for an image larger than the screen, switches to a
 * stretched view with selection disabled.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using Microsoft.Win32;
using System.IO;
using System.Runtime.InteropServices;
using System.Drawing.Printing;
using System.Drawing.Imaging;

namespace CaptureScreen
{
	public partial class MainForm : System.Windows.Forms.Form
	{
        private void picScreen_MouseMove(object sender, MouseEventArgs e)
		{
			// With selection on, a left-button drag sets select_rect. The four branches normalise
			// it so X,Y is the top-left corner and width and height are never negative, whichever
			// side of select_point the cursor is on. For example, anchor (100,50) and cursor
			// (60,80) take the second branch and give (60,50,40,30).
			if (menu_selection.Enabled && menu_selection.Checked && e.Button == MouseButtons.Left)
			{
				if (e.X - select_point.X >= 0 && e.Y - select_point.Y >= 0)
				{
					select_rect = new Rectangle(select_point.X, select_point.Y, e.X - select_point.X, e.Y - select_point.Y);
				}
				else if (e.X - select_point.X < 0 && e.Y - select_point.Y >= 0)
				{
					select_rect = new Rectangle(e.X, select_point.Y, select_point.X - e.X, e.Y - select_point.Y);
				}
				else if (e.X - select_point.X >= 0 && e.Y - select_point.Y < 0)
				{
					select_rect = new Rectangle(select_point.X, e.Y, e.X - select_point.X, select_point.Y - e.Y);
				}
				else if (e.X - select_point.X < 0 && e.Y - select_point.Y < 0)
				{
					select_rect = new Rectangle(e.X, e.Y, select_point.X - e.X, select_point.Y - e.Y);
				}
				// Requests a repaint of picScreen after every change to select_rect.
				picScreen.Invalidate();
			}
			else
			{
				// Without a left-button selection drag, the move only happens while mouseDown is
				// set.
				if (!mouseDown) return;
				// A drag that picScreen_MouseDown started moves the whole form by the cursor's
				// offset from lastPoint.
				Location = new Point(Left - (lastPoint.X - e.X), Top - (lastPoint.Y - e.Y));
			}
		}

        /// <summary>
        /// Ends a form drag, and lastPoint takes the release position in picScreen coordinates.
        /// </summary>
        private void picScreen_MouseUp(object sender, MouseEventArgs e)
		{
			mouseDown = false;
			lastPoint = new Point(e.X, e.Y);
		}

		/// <summary>
		/// Does nothing while the image is stretched. click_CT is true only while the optional
		/// ColorSelect dialog is open. The handler changes no pixels itself; it only sets
		/// color_dbclic and colorToTransparent.
		/// </summary>
		private void menu_ColorToTransparent_Click(object sender, System.EventArgs e)
		{
			if (picScreen.SizeMode == PictureBoxSizeMode.StretchImage) return;
			click_CT = true;
			if (show_ColorSelect_CT && selectColor_msg)
			{
				ColorSelect cs = new ColorSelect();
				cs.ShowDialog();
				// A form shown with ShowDialog is not disposed when it closes, so it is disposed
				// here once the dialog returns.
				cs.Dispose();
			}
			color_dbclic=true;
			colorToTransparent = true;
			click_CT = false;
		}

		/// <summary>
		/// Follows the same steps as the color-to-transparent handler, but uses click_ST,
		/// show_ColorSelect_ST and selectiveTransparent.
		/// </summary>
		private void menu_Selective_Transparent_Click(object sender, System.EventArgs e)
		{
			if (picScreen.SizeMode == PictureBoxSizeMode.StretchImage) return;
			click_ST = true;
			if (show_ColorSelect_ST && selectColor_msg)
			{
				ColorSelect cs = new ColorSelect();
				cs.ShowDialog();
				cs.Dispose();
			}
			color_dbclic=true;
			selectiveTransparent = true;
			click_ST = false;
		}

		/// <summary>
		/// Fills each fully transparent pixel (alpha 0) of the current image with the color of the
		/// same pixel in a chosen file and makes that pixel opaque. Every other pixel keeps its
		/// bytes, and the selection is not consulted.
		/// </summary>
		private void Merge_Alpha()
		{
			if (picScreen.Image == null) return;
			try
			{
				string wh = picScreen.Image.Width.ToString() + " x " + picScreen.Image.Height.ToString();
				openFileDialog1.FileName = "";
				openFileDialog1.Filter = "All Image Files|*.bmp;*.ico;*.gif;*.jpeg;*.jpg;*.jfif;*.png;*.tif;*.tiff|Windows Bitmap (*.bmp)|*.bmp|Windows Icon (*.ico)|*.ico|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif|Portable Network Graphics (*.png)|*.png|Tag Image File Format (*.tif)|*.tif;*.tiff";
				openFileDialog1.Title = "Open an Image File (" + wh + ") To Fill the Transparent Areas";
				if (openFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
				{
					bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp2 = (Bitmap)Bitmap.FromFile(openFileDialog1.FileName);
					// Both checks return before any bits are locked, and finally still disposes
					// bp2.
					if (bp2.Size != picScreen.Image.Size)
					{
						MessageBox.Show("Invalid Image Size.\r\nRequired Size: " + wh, "CaptureScreen");
						return;
					}
	                // Only 24 and 32 bpp files pass, so indexed and 16 bpp formats are rejected.
	                if (bp2.PixelFormat != PixelFormat.Format24bppRgb && bp2.PixelFormat != PixelFormat.Format32bppArgb && bp2.PixelFormat != PixelFormat.Format32bppPArgb && bp2.PixelFormat != PixelFormat.Format32bppRgb)
					{
						MessageBox.Show("Invalid Color Depth.\r\nRequired Color Depth: 24 or 32 bits per pixel.", "CaptureScreen");
						return;
					}
					Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
					Rectangle rect2 = new Rectangle(0, 0, bp2.Width, bp2.Height);
					// Locking both bitmaps as Format32bppArgb gives each the same B, G, R, A byte
					// layout per pixel, so one index addresses the same pixel in both arrays.
					// Because the sizes matched above, bp's stride and byte count also serve for
					// bp2.
					BitmapData bmpData = bp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					BitmapData bmpData2 = bp2.LockBits(rect2, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					IntPtr ptr = bmpData.Scan0;
					IntPtr ptr2 = bmpData2.Scan0;
					int lSourceStride = bmpData.Stride;
					// These are the padding bytes at the end of each row, which are skipped after
					// every row. For 32 bpp rows the stride is width * 4, so this is normally 0.
					int lSourceOffset = lSourceStride - bp.Width * 4;
					int numOfBytes = lSourceStride * bp.Height;
					byte[] rgbValues = new byte[numOfBytes];
					byte[] rgb_Overlap = new byte[numOfBytes];
					Marshal.Copy(ptr, rgbValues, 0, numOfBytes);
					Marshal.Copy(ptr2, rgb_Overlap, 0, numOfBytes);
					int sourceIndex = 0;
					for (int i = 0; i < bp.Height; i++)
					{
						for (int j = 0; j < bp.Width; j++)
						{
							// Offset 3 within each pixel is alpha.
							if (rgbValues[sourceIndex + 3] == 0) 
							{
								rgbValues[sourceIndex] = rgb_Overlap[sourceIndex];
								rgbValues[sourceIndex + 1] = rgb_Overlap[sourceIndex + 1];
								rgbValues[sourceIndex + 2] = rgb_Overlap[sourceIndex + 2];
								rgbValues[sourceIndex + 3] = 255;
							}
							sourceIndex += 4;
						}	
						sourceIndex += lSourceOffset;
					}	
					Marshal.Copy(rgbValues, 0, ptr, numOfBytes);
					bp.UnlockBits(bmpData);
					bp2.UnlockBits(bmpData2);
					picScreen.Image = bp;
					if (this.menu_Show_Size.Checked == true)
					{
						// Rebuilds the title from w, h and string_Text when menu_Show_Size is
						// checked, or from string_Text alone otherwise.
						this.Text = w + " x " + h + " - " + string_Text;
						temp_Text = string_Text;
					}
					else this.Text = string_Text;
				}
			}
			catch (System.Exception ex)
			{
				// TopMost is dropped before the message box is shown, and finally restores it from
				// topMost.
				this.TopMost = false;
				MessageBox.Show(ex.Message, "CaptureScreen");
			}
			finally
			{
				// The loaded file is released on every path.
				if (bp2 != null) { bp2.Dispose(); bp2 = null; }
				this.TopMost = topMost;
				menu_Top.Checked = topMost;
			}
		}

		/// <summary>
		/// In stretched mode this restores the size menu_Open computed. Otherwise it fits the form
		/// to the image, either alone in no-border mode or with the frame (2 * border_w across,
		/// border_w + border_h down). Any exception is ignored.
		/// </summary>
		private void menu_Show_Entire_Image_Click(object sender, System.EventArgs e)
		{
			if (picScreen.Image == null) return;
			try
			{
				if (picScreen.SizeMode == PictureBoxSizeMode.StretchImage)
				{
					this.Width = width_stretch;
					this.Height = height_stretch;
				}
				else
				{
					if (menu_No_Border_Mode.Checked == true)
					{
						this.Width = picScreen.Image.Width;
						this.Height = picScreen.Image.Height;
					}
					else
					{
						this.Width = picScreen.Image.Width + 2 * border_w;
						this.Height = picScreen.Image.Height + border_w + border_h;
					}
				}
			}
			catch
			{}
		}

		private void menu_Set_Window_Title_Click(object sender, System.EventArgs e)
		{
			this.TopMost = false;
			// ok is cleared first so the title changes only if ok is true after the dialog closes.
			ok = false;
			SetWindowTitle swt = new SetWindowTitle();
			swt.ShowDialog();
			if (ok)
			{
				temp_Text = string_Text;
				if (this.menu_Show_Size.Checked == true) this.Text = w + " x " + h + " - " + string_Text;
				else this.Text = string_Text;
			}
			this.TopMost = topMost;
			menu_Top.Checked = topMost;
		}

		private void menu_Top_Click(object sender, System.EventArgs e)
		{
			// topMost mirrors the menu check so handlers that drop TopMost around dialogs can
			// restore it.
			menu_Top.Checked = !menu_Top.Checked;
			this.TopMost = menu_Top.Checked;
			topMost = menu_Top.Checked;
		}

		private void menu_EffectsSettings_Click(object sender, System.EventArgs e)
		{
			// Any settings window opened earlier from here is closed first, so this handler keeps
			// at most one open.
			if (es != null) es.Close();
			es = new EffectsSettings();
			es.Show();
		}

		/// <summary>
		/// Loads a file as the new picture, clears undo and redo history, enables the editing menus
		/// and sizes the form to the image. If the image exceeds the primary screen less a margin,
		/// the form gets a scaled, stretched view instead.
		/// </summary>
		private void menu_Open_Click(object sender, System.EventArgs e)
		{
			openFileDialog1.Filter = "All Image Files|*.bmp;*.ico;*.gif;*.jpeg;*.jpg;*.jfif;*.png;*.tif;*.tiff|Windows Bitmap (*.bmp)|*.bmp|Windows Icon (*.ico)|*.ico|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif|Portable Network Graphics (*.png)|*.png|Tag Image File Format (*.tif)|*.tif;*.tiff";
            openFileDialog1.FileName = "";
			openFileDialog1.Title = "Open an Image File";
			if (openFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
			{
				try
				{
					// The previous image is disposed once the new one has loaded, so a failed open
					// keeps it. The file is read into a 32 bpp copy (libgdiplus paints that whatever
					// the file's depth) and is not kept open.
					Image old = i;
					// Fitting limits are the primary monitor size less 40 pixels of height and 8
					// of width.
					int mh = SystemInformation.PrimaryMonitorSize.Height;
					int mw = SystemInformation.PrimaryMonitorSize.Width;
					using (Image loaded = Image.FromFile(openFileDialog1.FileName)) i = new Bitmap(loaded);
					if (old != null) old.Dispose();
					bmp = (Bitmap)i;
					if (i != null)
					{
						h = i.Height;
						w = i.Width;
						picScreen.Image = i;
						picScreen.SizeMode = PictureBoxSizeMode.Normal;
						if (!this.menu_Transparent.Checked) Opacity=1;
						menu_CaptureandMix.Enabled = true;
						menu_OpenandMix.Enabled = true;
						menuSave.Enabled = true;
						menuPrint.Enabled = true;
						bool_cap = true;
						menu_Copy.Enabled = true;
						menu_Thumbnail.Enabled = true;
						menu_Effects.Enabled = true;
						// History for the previous image is discarded, so undo cannot bring it
						// back.
						bp_undo = null;
						col_undo.Clear();
						col_redo.Clear();
						this.Cursor = Cursors.Default;
						menu_selection.Enabled = true;
						menu_selection.Checked = false;
						open_strFileName = openFileDialog1.FileName;
						this.Text = Path.GetFileName(open_strFileName) + " - " + string_Text;
						temp_Text = this.Text;
						// The size display and the preset size items are turned off for an opened
						// file.
						menu_Show_Size.Checked = false;
						menu_Size1.Enabled=false;
						menu_Size2.Enabled=false;
						menu_Size3.Enabled=false;
						menu_Size4.Enabled=false;
						menu_Size5.Enabled=false;
						menu_Set_Size.Enabled=false;
					}
					else return;
					// A sizable form adds the frame: 2 * border_w across and border_h + border_w
					// down. Each dimension is set only if it fits, so an image that fits one way
					// only gets that side set here, and both sides are overwritten below.
					if (this.FormBorderStyle == FormBorderStyle.Sizable)
					{
						if (i.Height <= mh - 40) this.Height = i.Height + border_h + border_w;
						if (i.Width <= mw - 8) this.Width = i.Width + 2 * border_w;
					}
					else
					{
						if (i.Height <= mh - 40) this.Height = i.Height;
						if (i.Width <= mw - 8) this.Width = i.Width;
					}
					if (i.Height > mh - 40 || i.Width > mw - 8)
					{
						// r is height over width. On a 1920 x 1080 monitor, a 4000 x 2000 image
						// takes the else branch: Width is 1912 and Height is (int)(1912 * 0.5) =
						// 956, which stays under the 1030 cap. A 1000 x 3000 image gets Height
						// 1030 and Width (int)(1030 / 3.0) = 343.
						double r = (double)i.Height / i.Width;
						if (i.Height > i.Width)
						{
							this.Height = mh - 50;
							this.Width = (int)(this.Height / r);
						}
						else
						{
							this.Width = mw - 8;
							this.Height = (int)(this.Width * r);
							if (this.Height > mh - 50) this.Height = mh - 50;
						}
						// Saved for menu_Show_Entire_Image_Click, which restores this size in
						// stretched mode.
						width_stretch = this.Width;
						height_stretch = this.Height;
						// Stretched mode turns off selection and capture-and-mix and resets
						// select_rect and select_point.
						picScreen.SizeMode = PictureBoxSizeMode.StretchImage;
						menu_CaptureandMix.Enabled = false;
						menu_selection.Enabled = false;
						menu_selection.Checked = false;
						this.Cursor = Cursors.Default;
						select_rect = new Rectangle(0, 0, 0, 0);
						select_point = new Point(0, 0);
					}
					toolTip1.SetToolTip(picScreen, "");
				}
				catch (OutOfMemoryException)
				{
					MessageBox.Show("The file does not have a valid image format: " + openFileDialog1.FileName, "CaptureScreen");
				}
				catch (FileNotFoundException)
				{
					MessageBox.Show("The specified file does not exist: " + openFileDialog1.FileName, "CaptureScreen");
				}
				catch (Exception ex)
				{
					MessageBox.Show("Cannot open the file: " + openFileDialog1.FileName + "\r\n\r\n" + ex.Message, "CaptureScreen");
				}
			}
		}

		/// <summary>
		/// Blends a chosen file of the same size into the image, byte by byte for B, G and R. The
		/// file gets weight a = om_transparency / 100 and the image gets 1 - a.
		/// </summary>
		private void menu_Open_Dissolving_Click(object sender, System.EventArgs e)
		{
			if (picScreen.Image == null) return;
			try
			{
				string wh = picScreen.Image.Width.ToString() + " x " + picScreen.Image.Height.ToString();
				openFileDialog1.FileName = "";
				openFileDialog1.Filter = "All Image Files|*.bmp;*.ico;*.gif;*.jpeg;*.jpg;*.jfif;*.png;*.tif;*.tiff|Windows Bitmap (*.bmp)|*.bmp|Windows Icon (*.ico)|*.ico|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif|Portable Network Graphics (*.png)|*.png|Tag Image File Format (*.tif)|*.tif;*.tiff";
				openFileDialog1.Title = "Open an Image File (" + wh + ") To Mix";
				if (openFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
				{
					// The pre-blend image goes on col_undo only once the file has passed the size
					// and depth checks, so a rejection leaves no undo entry.
					bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp2 = (Bitmap)Bitmap.FromFile(openFileDialog1.FileName);
					if (bp2.Size != picScreen.Image.Size)
					{
						MessageBox.Show("Invalid Image Size.\r\nRequired Size: " + wh, "CaptureScreen");
						return;
					}
	                if (bp2.PixelFormat != PixelFormat.Format24bppRgb && bp2.PixelFormat != PixelFormat.Format32bppArgb && bp2.PixelFormat != PixelFormat.Format32bppPArgb && bp2.PixelFormat != PixelFormat.Format32bppRgb)
					{
						MessageBox.Show("Invalid Color Depth.\r\nRequired Color Depth: 24 or 32 bits per pixel.", "CaptureScreen");
						return;
					}
					col_undo.Add(bp_undo);
					Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
					Rectangle rect2 = new Rectangle(0, 0, bp2.Width, bp2.Height);
					BitmapData bmpData = bp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					BitmapData bmpData2 = bp2.LockBits(rect2, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					IntPtr ptr = bmpData.Scan0;
					IntPtr ptr2 = bmpData2.Scan0;
					int lSourceStride = bmpData.Stride;
					int lSourceOffset = lSourceStride - bp.Width * 4;
					int numOfBytes = lSourceStride * bp.Height;
					byte[] rgbValues = new byte[numOfBytes];
					byte[] rgb_Overlap = new byte[numOfBytes];
					Marshal.Copy(ptr, rgbValues, 0, numOfBytes);
					Marshal.Copy(ptr2, rgb_Overlap, 0, numOfBytes);
					int sourceIndex = 0;
					double blue = 0, green = 0, red = 0;
					// With om_transparency 25, a is 0.25, so an image byte of 100 and a file byte
					// of 203 give 75 + 50.75 = 125.75, stored as 125.
					double a = om_transparency / 100.0;
					// Here i is the local row counter, which hides the image field i, and j is the
					// column.
					for (int i = 0; i < bp.Height; i++)
					{
						for (int j = 0; j < bp.Width; j++)
						{
							// A pixel is changed if selection is off, or the selection is empty
							// (width and height both 0), or PointInSelectRect(j, i) accepts it.
							// Otherwise the pixel is left as it is.
							if (!menu_selection.Checked || 
								((select_rect.Width == 0 && select_rect.Height == 0) || 
								(menu_selection.Checked &&	PointInSelectRect(j, i))))
							{
								// Alpha is left as it is. The cast to byte truncates, so 170.9
								// becomes 170.
								blue = (1 - a) * rgbValues[sourceIndex] + a * rgb_Overlap[sourceIndex];	//Blue
								green = (1 - a) * rgbValues[sourceIndex + 1] + a * rgb_Overlap[sourceIndex + 1];	//Green
								red = (1 - a) * rgbValues[sourceIndex + 2] + a * rgb_Overlap[sourceIndex + 2];	//Red
								rgbValues[sourceIndex] = (byte)(blue);
								rgbValues[sourceIndex + 1] = (byte)(green);
								rgbValues[sourceIndex + 2] = (byte)(red);
							}
							sourceIndex += 4;
						}	
						sourceIndex += lSourceOffset;
					}	
					Marshal.Copy(rgbValues, 0, ptr, numOfBytes);
					bp.UnlockBits(bmpData);
					bp2.UnlockBits(bmpData2);
					picScreen.Image = bp;
					if (this.menu_Show_Size.Checked == true)
					{
						this.Text = w + " x " + h + " - " + string_Text;
						temp_Text = string_Text;
					}
					else this.Text = string_Text;
				}
			}
			catch (System.Exception ex)
			{
				this.TopMost = false;
				MessageBox.Show(ex.Message, "CaptureScreen");
			}
			finally
			{
				// The loaded file is released on every path.
				if (bp2 != null) { bp2.Dispose(); bp2 = null; }
				this.TopMost = topMost;
				menu_Top.Checked = topMost;
			}
		}

		/// <summary>
		/// Copies the file's enabled channels into pixels chosen by comparing brightness with the
		/// file's pixel, limited to the selection in the same way as the blend. Equal brightness
		/// leaves a pixel unchanged.
		/// </summary>
		private void menu_Open_Mix1_Click(object sender, System.EventArgs e)
		{
			if (picScreen.Image == null) return;
			try
			{
				string wh = picScreen.Image.Width.ToString() + " x " + picScreen.Image.Height.ToString();
				openFileDialog1.FileName = "";
				openFileDialog1.Filter = "All Image Files|*.bmp;*.ico;*.gif;*.jpeg;*.jpg;*.jfif;*.png;*.tif;*.tiff|Windows Bitmap (*.bmp)|*.bmp|Windows Icon (*.ico)|*.ico|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif|Portable Network Graphics (*.png)|*.png|Tag Image File Format (*.tif)|*.tif;*.tiff";
				openFileDialog1.Title = "Open an Image File (" + wh + ") To Mix";
				if (openFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
				{
					bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp2 = (Bitmap)Bitmap.FromFile(openFileDialog1.FileName);
					if (bp2.Size != picScreen.Image.Size)
					{
						MessageBox.Show("Invalid Image Size.\r\nRequired Size: " + wh, "CaptureScreen");
						return;
					}
	                if (bp2.PixelFormat != PixelFormat.Format24bppRgb && bp2.PixelFormat != PixelFormat.Format32bppArgb && bp2.PixelFormat != PixelFormat.Format32bppPArgb && bp2.PixelFormat != PixelFormat.Format32bppRgb)
					{
						MessageBox.Show("Invalid Color Depth.\r\nRequired Color Depth: 24 or 32 bits per pixel.", "CaptureScreen");
						return;
					}
					col_undo.Add(bp_undo);
					Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
					Rectangle rect2 = new Rectangle(0, 0, bp2.Width, bp2.Height);
					BitmapData bmpData = bp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					BitmapData bmpData2 = bp2.LockBits(rect2, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					IntPtr ptr = bmpData.Scan0;
					IntPtr ptr2 = bmpData2.Scan0;
					int lSourceStride = bmpData.Stride;
					int lSourceOffset = lSourceStride - bp.Width * 4;
					int numOfBytes = lSourceStride * bp.Height;
					byte[] rgbValues = new byte[numOfBytes];
					byte[] rgb_Overlap = new byte[numOfBytes];
					Marshal.Copy(ptr, rgbValues, 0, numOfBytes);
					Marshal.Copy(ptr2, rgb_Overlap, 0, numOfBytes);
					int sourceIndex = 0;
					for (int i = 0; i < bp.Height; i++)
					{
						for (int j = 0; j < bp.Width; j++)
						{
							if (!menu_selection.Checked || 
								((select_rect.Width == 0 && select_rect.Height == 0) || 
								(menu_selection.Checked &&	PointInSelectRect(j, i))))
							{

								int b=rgbValues[sourceIndex];
								int g=rgbValues[sourceIndex+1];
								int r=rgbValues[sourceIndex+2];
								Color c = Color.FromArgb(r, g, b);
								// GetBrightness is HSL lightness, (max + min) / 2 scaled to 0..1,
								// and alpha plays no part in it. For example, (200,200,200) gives
								// about 0.78 and (50,50,50) about 0.20.
								float cb = c.GetBrightness();
								int b2 = rgb_Overlap[sourceIndex];
								int g2 = rgb_Overlap[sourceIndex + 1];
								int r2 = rgb_Overlap[sourceIndex + 2];
								Color c2 = Color.FromArgb(r2, g2, b2);
								float cb2 = c2.GetBrightness();
								// When om_lum_sup is set, the file's channels replace a pixel only
								// where the image is brighter, so the darker pixel is kept.
								// Otherwise they replace it only where the image is darker.
								if (om_lum_sup)
								{
									if (cb > cb2)
									{
										if (om_blue_channel) rgbValues[sourceIndex] = rgb_Overlap[sourceIndex];
										if (om_green_channel) rgbValues[sourceIndex + 1] = rgb_Overlap[sourceIndex + 1];
										if (om_red_channel) rgbValues[sourceIndex + 2] = rgb_Overlap[sourceIndex + 2];
										if (om_alpha_channel) rgbValues[sourceIndex + 3] = rgb_Overlap[sourceIndex + 3];
									}
								}
								else
								{
									if (cb < cb2)
									{
										if (om_blue_channel) rgbValues[sourceIndex] = rgb_Overlap[sourceIndex];
										if (om_green_channel) rgbValues[sourceIndex + 1] = rgb_Overlap[sourceIndex + 1];
										if (om_red_channel) rgbValues[sourceIndex + 2] = rgb_Overlap[sourceIndex + 2];
										if (om_alpha_channel) rgbValues[sourceIndex + 3] = rgb_Overlap[sourceIndex + 3];
									}
								}
							}
							sourceIndex += 4;
						}	
						sourceIndex += lSourceOffset;
					}	
					Marshal.Copy(rgbValues, 0, ptr, numOfBytes);
					bp.UnlockBits(bmpData);
					bp2.UnlockBits(bmpData2);
					picScreen.Image = bp;
					if (this.menu_Show_Size.Checked == true)
					{
						this.Text = w + " x " + h + " - " + string_Text;
						temp_Text = string_Text;
					}
					else this.Text = string_Text;
				}
			}
			catch (System.Exception ex)
			{
				this.TopMost = false;
				MessageBox.Show(ex.Message, "CaptureScreen");
			}
			finally
			{
				// The loaded file is released on every path.
				if (bp2 != null) { bp2.Dispose(); bp2 = null; }
				this.TopMost = topMost;
				menu_Top.Checked = topMost;
			}
		}

		/// <summary>
		/// Combines the file into the image channel by channel with the operator named in
		/// om_select_operator. Only channels whose om_*_channel flag is set are touched, and only
		/// within the selection rule used by the blend.
		/// </summary>
		private void menu_Open_Mix2_Click(object sender, System.EventArgs e)
		{
			if (picScreen.Image == null) return;
			try
			{
				string wh = picScreen.Image.Width.ToString() + " x " + picScreen.Image.Height.ToString();
				openFileDialog1.FileName = "";
				openFileDialog1.Filter = "All Image Files|*.bmp;*.ico;*.gif;*.jpeg;*.jpg;*.jfif;*.png;*.tif;*.tiff|Windows Bitmap (*.bmp)|*.bmp|Windows Icon (*.ico)|*.ico|Graphics Interchange Format (*.gif)|*.gif|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif|Portable Network Graphics (*.png)|*.png|Tag Image File Format (*.tif)|*.tif;*.tiff";
				openFileDialog1.Title = "Open an Image File (" + wh + ") To Mix";
				if (openFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
				{
					bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
					bp2 = (Bitmap)Bitmap.FromFile(openFileDialog1.FileName);
					if (bp2.Size != picScreen.Image.Size)
					{
						MessageBox.Show("Invalid Image Size.\r\nRequired Size: " + wh, "CaptureScreen");
						return;
					}
	                if (bp2.PixelFormat != PixelFormat.Format24bppRgb && bp2.PixelFormat != PixelFormat.Format32bppArgb && bp2.PixelFormat != PixelFormat.Format32bppPArgb && bp2.PixelFormat != PixelFormat.Format32bppRgb)
					{
						MessageBox.Show("Invalid Color Depth.\r\nRequired Color Depth: 24 or 32 bits per pixel.", "CaptureScreen");
						return;
					}
					col_undo.Add(bp_undo);
					Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
					Rectangle rect2 = new Rectangle(0, 0, bp2.Width, bp2.Height);
					BitmapData bmpData = bp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					BitmapData bmpData2 = bp2.LockBits(rect2, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
					IntPtr ptr = bmpData.Scan0;
					IntPtr ptr2 = bmpData2.Scan0;
					int lSourceStride = bmpData.Stride;
					int lSourceOffset = lSourceStride - bp.Width * 4;
					int numOfBytes = lSourceStride * bp.Height;
					byte[] rgbValues = new byte[numOfBytes];
					byte[] rgb_Overlap = new byte[numOfBytes];
					Marshal.Copy(ptr, rgbValues, 0, numOfBytes);
					Marshal.Copy(ptr2, rgb_Overlap, 0, numOfBytes);
					int sourceIndex = 0;
					for (int i = 0; i < bp.Height; i++)
					{
						for (int j = 0; j < bp.Width; j++)
						{
							if (!menu_selection.Checked || 
								((select_rect.Width == 0 && select_rect.Height == 0) || 
								(menu_selection.Checked &&	PointInSelectRect(j, i))))
							{

								// The NOT step inverts the file's enabled channels in the
								// rgb_Overlap array before the operator runs; bp2 itself is not
								// changed.
								if (om_not_operator)
								{
									if (om_blue_channel) rgb_Overlap[sourceIndex] = (byte)(255 - rgb_Overlap[sourceIndex]);
									if (om_green_channel) rgb_Overlap[sourceIndex + 1] = (byte)(255 - rgb_Overlap[sourceIndex + 1]);
									if (om_red_channel) rgb_Overlap[sourceIndex + 2] = (byte)(255 - rgb_Overlap[sourceIndex + 2]);
									if (om_alpha_channel) rgb_Overlap[sourceIndex + 3] = (byte)(255 - rgb_Overlap[sourceIndex + 3]);
								}
								// An operator string that matches none of these names leaves every
								// pixel unchanged.
								if (om_select_operator == "AND") 
								{
									if (om_blue_channel) rgbValues[sourceIndex] = (byte)(rgbValues[sourceIndex] & rgb_Overlap[sourceIndex]);
									if (om_green_channel) rgbValues[sourceIndex + 1] = (byte)(rgbValues[sourceIndex + 1] & rgb_Overlap[sourceIndex + 1]);
									if (om_red_channel) rgbValues[sourceIndex + 2] = (byte)(rgbValues[sourceIndex + 2] & rgb_Overlap[sourceIndex + 2]);
									if (om_alpha_channel) rgbValues[sourceIndex + 3] = (byte)(rgbValues[sourceIndex + 3] & rgb_Overlap[sourceIndex + 3]);
								}
								else if (om_select_operator == "OR") 
								{
									if (om_blue_channel) rgbValues[sourceIndex] = (byte)(rgbValues[sourceIndex] | rgb_Overlap[sourceIndex]);
									if (om_green_channel) rgbValues[sourceIndex + 1] = (byte)(rgbValues[sourceIndex + 1] | rgb_Overlap[sourceIndex + 1]);
									if (om_red_channel) rgbValues[sourceIndex + 2] = (byte)(rgbValues[sourceIndex + 2] | rgb_Overlap[sourceIndex + 2]);
									if (om_alpha_channel) rgbValues[sourceIndex + 3] = (byte)(rgbValues[sourceIndex + 3] | rgb_Overlap[sourceIndex + 3]);
								}
								else if (om_select_operator == "XOR") 
								{
									if (om_blue_channel) rgbValues[sourceIndex] = (byte)(rgbValues[sourceIndex] ^ rgb_Overlap[sourceIndex]);
									if (om_green_channel) rgbValues[sourceIndex + 1] = (byte)(rgbValues[sourceIndex + 1] ^ rgb_Overlap[sourceIndex + 1]);
									if (om_red_channel) rgbValues[sourceIndex + 2] = (byte)(rgbValues[sourceIndex + 2] ^ rgb_Overlap[sourceIndex + 2]);
									if (om_alpha_channel) rgbValues[sourceIndex + 3] = (byte)(rgbValues[sourceIndex + 3] ^ rgb_Overlap[sourceIndex + 3]);
								}
								else if (om_select_operator == "PLUS") 
								{
									// Byte compound assignment wraps modulo 256, so 200 + 100
									// stores 44.
									if (om_blue_channel) rgbValues[sourceIndex] += rgb_Overlap[sourceIndex];
									if (om_green_channel) rgbValues[sourceIndex + 1] += rgb_Overlap[sourceIndex + 1];
									if (om_red_channel) rgbValues[sourceIndex + 2] += rgb_Overlap[sourceIndex + 2];
									if (om_alpha_channel) rgbValues[sourceIndex + 3] += rgb_Overlap[sourceIndex + 3];
								}
								else if (om_select_operator == "MINUS") 
								{
									// Subtraction wraps too, so 50 - 100 stores 206.
									if (om_blue_channel) rgbValues[sourceIndex] -= rgb_Overlap[sourceIndex];
									if (om_green_channel) rgbValues[sourceIndex + 1] -= rgb_Overlap[sourceIndex + 1];
									if (om_red_channel) rgbValues[sourceIndex + 2] -= rgb_Overlap[sourceIndex + 2];
									if (om_alpha_channel) rgbValues[sourceIndex + 3] -= rgb_Overlap[sourceIndex + 3];
								}
								else if (om_select_operator == "MULTIPLICATION") 
								{
									// Multiplication keeps only the low byte, so 16 * 20 = 320
									// stores 64.
									if (om_blue_channel) rgbValues[sourceIndex] *= rgb_Overlap[sourceIndex];
									if (om_green_channel) rgbValues[sourceIndex + 1] *= rgb_Overlap[sourceIndex + 1];
									if (om_red_channel) rgbValues[sourceIndex + 2] *= rgb_Overlap[sourceIndex + 2];
									if (om_alpha_channel) rgbValues[sourceIndex + 3] *= rgb_Overlap[sourceIndex + 3];
								}
								else if (om_select_operator == "DIVISION") 
								{
									// This is integer division that drops the remainder, so 200 /
									// 3 stores 66. A zero byte in the file leaves that channel as
									// it is.
									if ((rgb_Overlap[sourceIndex] != 0) && om_blue_channel) rgbValues[sourceIndex] /= rgb_Overlap[sourceIndex];
									if ((rgb_Overlap[sourceIndex + 1] != 0) && om_green_channel) rgbValues[sourceIndex + 1] /= rgb_Overlap[sourceIndex + 1];
									if ((rgb_Overlap[sourceIndex + 2] != 0) && om_red_channel) rgbValues[sourceIndex + 2] /= rgb_Overlap[sourceIndex + 2];
									if ((rgb_Overlap[sourceIndex + 3] != 0) && om_alpha_channel) rgbValues[sourceIndex + 3] /= rgb_Overlap[sourceIndex + 3];
								}
							}
							sourceIndex += 4;
						}	
						sourceIndex += lSourceOffset;
					}	
					Marshal.Copy(rgbValues, 0, ptr, numOfBytes);
					bp.UnlockBits(bmpData);
					bp2.UnlockBits(bmpData2);
					picScreen.Image = bp;
					if (this.menu_Show_Size.Checked == true)
					{
						this.Text = w + " x " + h + " - " + string_Text;
						temp_Text = string_Text;
					}
					else this.Text = string_Text;
				}
			}
			catch (System.Exception ex)
			{
				this.TopMost = false;
				MessageBox.Show(ex.Message, "CaptureScreen");
			}
			finally
			{
				// The loaded file is released on every path.
				if (bp2 != null) { bp2.Dispose(); bp2 = null; }
				this.TopMost = topMost;
				menu_Top.Checked = topMost;
			}
		}
	}
}
