/*
 * Resizes the shared capture bitmap MainForm.bp to a thumbnail or enlargement, shows the resulting
 * size, previews it, and writes it to an image file. Each Validated handler parses one text box
 * and stores an accepted value in the fields thW, thH, ratio1 or ratio2, or flags the box on the
 * ErrorProvider. Preview and save read only those fields, so a rejected entry leaves the last
 * accepted value in force. The Free and Ratio checkboxes are kept opposite by their CheckedChanged
 * handlers, and each state enables one group of boxes. Save copies the active settings back to
 * MainForm, renders with bicubic drawing or Image.GetThumbnailImage, and picks the encoder from
 * the chosen file's extension.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;

namespace CaptureScreen
{
	/// <summary>
	/// Dialog that scales MainForm.bp by a free width and height or by the ratio ratio1:ratio2,
	/// previews the result and saves it to a file. Save writes the settings back to MainForm; the
	/// constructor may already cap MainForm.ratio1.
	/// </summary>
	public class Thumb : System.Windows.Forms.Form
	{
		/// <summary>
		/// Bitmap rendered by Button_SaveClick and written to disk; that method's finally block
		/// disposes it.
		/// </summary>
		private System .Drawing .Bitmap thumb;
		private System.ComponentModel.IContainer components;

		private System.Windows.Forms.RadioButton radioButton_Method1;
		private System.Windows.Forms.RadioButton radioButton_Method2;
		private System.Windows.Forms.Label label_ShowSize;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.ErrorProvider errorProvider1;
		private System.Windows.Forms.TextBox textBox_Ratio2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.TextBox textBox_Ratio1;
		private System.Windows.Forms.CheckBox checkBox_Ratio;
		private System.Windows.Forms.CheckBox checkBox_Free;
		private System.Windows.Forms.SaveFileDialog saveFileDialog1;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.TextBox textBox_Width;
		private System.Windows.Forms.TextBox textBox_Height;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Button button_Cancel;
		private System.Windows.Forms.Button button_Save;
		private System.Windows.Forms.Label label_ShowSize_Thumb;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.Button button_Preview;
		/// <summary>
		/// Working copies of the MainForm settings. The handlers change only these, and MainForm
		/// sees them only when Save is clicked.
		/// </summary>
		private int thW = MainForm.thW;
		private int thH = MainForm.thH;
 		private int ratio1 = MainForm.ratio1;
		private int ratio2 = MainForm.ratio2;
		/// <summary>
		/// The constructor replaces this with MainForm.jpg_quality. It is used only as the JPEG
		/// encoder's Quality parameter.
		/// </summary>
		private long jpg_quality = 90L;
 
		public Thumb()
		{
			InitializeComponent();
			System.Diagnostics.Process[] myProcesses;
			try
			{		
				// When more than one process has this name, the title gets the
				// MainForm.string_Text prefix. Any failure while listing processes is ignored, so
				// the designer title stays.
				myProcesses =System.Diagnostics.Process.GetProcessesByName("CaptureScreen");
				if (myProcesses.Length>1)
				{
					this.Text = MainForm.string_Text + " Thumbnail / Enlargement";
				}
				else
				{
					this.Text = "Thumbnail / Enlargement";
				}
			}
			catch{}
			jpg_quality = MainForm.jpg_quality;
			textBox_Width.Text = MainForm.thW.ToString();
			textBox_Height.Text = MainForm.thH.ToString();
			// Caps the factor so that the scaled longer side fits 3000 wide or 2250 high. For an
			// 800x600 capture with ratio1 5, 5*800 = 4000 > 3000, so ratio1 becomes 3000/800 = 3
			// by integer division. The write goes to the static, so it stays even if the dialog is
			// cancelled.
			if (MainForm.bp.Width > MainForm.bp.Height)
			{
				if ((MainForm.ratio1 * MainForm.bp.Width) > 3000)
				{
					MainForm.ratio1 = 3000 / MainForm.bp.Width;
				}
			}
			else
			{
				if ((MainForm.ratio1 * MainForm.bp.Height) > 2250)
				{
					MainForm.ratio1 = 2250 / MainForm.bp.Height;
				}
			}
			// A capture wider than 3000 gives 3000/4000 = 0 by integer division, so the factor
			// falls back to 1.
			if (MainForm.ratio1 == 0)
			{
				MainForm.ratio1 = 1;
			}
			// The field initializer read ratio1 before the cap, so it is copied again here.
			ratio1 = MainForm.ratio1;
			textBox_Ratio1.Text = MainForm.ratio1.ToString();
			textBox_Ratio2.Text = MainForm.ratio2.ToString();
			// In the designer state Free is unchecked and Ratio is checked. Setting true therefore
			// raises CheckBox_FreeCheckedChanged, which switches the controls to free mode.
			// Setting false raises nothing because the designer state already matches.
			checkBox_Free.Checked = MainForm.free;
			label_ShowSize.Text = MainForm.bp.Width.ToString() + " x " + MainForm.bp.Height.ToString();
			if (checkBox_Free.Checked)
			{
				label_ShowSize_Thumb.Text = thW.ToString() + " x " + thH.ToString();
			}
			else
			{
				// Scaled size is round(side*ratio1/ratio2), clamped to at least 1. An 800x600
				// capture at 1:4 gives 200 x 150. Math.Round rounds midpoints to even, so 802/4 =
				// 200.5 gives 200. A 3-pixel side at 1:100 gives 0 and becomes 1.
				int w = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
				if (w == 0)
				{
					w = 1;
				}
				int h = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
				if (h == 0)
				{
					h = 1;
				}
				label_ShowSize_Thumb.Text = w.ToString() + " x " + h.ToString();
			}
			toolTip1.SetToolTip(this.label1, "Thumbnail width from 1 to 3000 pixels");
			toolTip1.SetToolTip(this.textBox_Width, "Thumbnail width from 1 to 3000 pixels");
			toolTip1.SetToolTip(this.label2, "Thumbnail height from 1 to 2250 pixels");
			toolTip1.SetToolTip(this.textBox_Height, "Thumbnail height from 1 to 2250 pixels");
			toolTip1.SetToolTip(this.button_Save, "Save Thumbnail");
			toolTip1.SetToolTip(this.button_Cancel, "Cancel");
			toolTip1.SetToolTip(this.button_Preview, "Thumbnail Preview");
			toolTip1.SetToolTip(this.checkBox_Free, "Choose a size freely");
			toolTip1.SetToolTip(this.checkBox_Ratio, "Choose a ratio: e.g. 1:4 or 4:1");
			// Same upper bound for ratio1 that TextBox_Ratio1Validated enforces with Math.Max(1,
			// ...), shown in the tooltip.
			int v;
			if (MainForm.bp.Width > MainForm.bp.Height)
			{
				v = 3000 / MainForm.bp.Width;
			}
			else
			{
				v = 2250 / MainForm.bp.Height;
			}
			if (v == 0)
			{
				v = 1;
			}
			toolTip1.SetToolTip(this.textBox_Ratio1, "Value from 1 to " + v);
			toolTip1.SetToolTip(this.textBox_Ratio2, "Value from 1 to 100");
			toolTip1.SetToolTip(this.radioButton_Method1, "First method to get the thumbnail");
			toolTip1.SetToolTip(this.radioButton_Method2, "Second method to get the thumbnail");
		}
		/// <summary>
		/// Saving needs both the dialog confirmation and a successful write. Settings are written
		/// to MainForm before rendering, so they persist even when the file dialog is cancelled or
		/// the render fails.
		/// </summary>
		private void Button_SaveClick(object sender, System.EventArgs e)
		{
			// Only the boxes of the active mode are checked, so an error left on a disabled box
			// does not block saving.
			if ((checkBox_Free.Checked && (errorProvider1.GetError (textBox_Height) != "" || 
				errorProvider1.GetError (textBox_Width) != "")) ||
				(!checkBox_Free.Checked && (errorProvider1.GetError (textBox_Ratio1) != "" ||
				errorProvider1.GetError (textBox_Ratio2) != "")))
			{				
				return;
			}
			int newWidth;
			int newHeight;
			if (checkBox_Free.Checked)
			{
				MainForm.free = true;
				MainForm.thW = thW;
				MainForm.thH = thH;
				newWidth = thW;
				newHeight = thH;
			}
			else
			{
				MainForm.free = false;
				MainForm.ratio1 = ratio1;
				MainForm.ratio2 = ratio2;
				newWidth = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
				if (newWidth == 0)
				{
					newWidth = 1;
				}
				newHeight = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
				if (newHeight == 0)
				{
					newHeight = 1;
				}
			}
			bool ok = false;
			try 
			{			
				// Method 1 draws the whole capture into a new bitmap with high-quality bicubic
				// interpolation. Method 2 lets GDI+ build the image through GetThumbnailImage.
				if (radioButton_Method1.Checked)
				{			
					Bitmap result = new System.Drawing.Bitmap(newWidth, newHeight);
					Graphics g = Graphics.FromImage(result);
					g.InterpolationMode =   InterpolationMode.HighQualityBicubic;
					g.DrawImage(MainForm.bp, 0, 0, newWidth, newHeight);
					thumb = result;
					g.Dispose();
				}
				else
				{
					Image.GetThumbnailImageAbort callback = new Image.GetThumbnailImageAbort(ThumbnailCallback);			
					// GetThumbnailImage returns an Image, which is cast to Bitmap for the thumb
					// field. The callback and zero data pointer are what the API signature
					// requires.
					thumb = (Bitmap) MainForm.bp.GetThumbnailImage(newWidth, newHeight, callback, new IntPtr());
				}
				// Starts in the last saved file's folder with its base name. The extension is
				// dropped so the dialog can add one to match the file type.
				saveFileDialog1.InitialDirectory = Path.GetDirectoryName(MainForm.save_strFileName);
				saveFileDialog1.FileName = Path.GetFileNameWithoutExtension(MainForm.save_strFileName);
				saveFileDialog1.AddExtension = true;
				saveFileDialog1.Filter = "Portable Network Graphics (*.png)|*.png|JPEG File Interchange Format (*.jpg)|*.jpg;*.jpeg;*.jfif|Windows Bitmap (*.bmp)|*.bmp|Graphics Interchange Format (*.gif)|*.gif|Tagged Imaged File Format (*.tif)|*.tif;*.tiff";
				if (saveFileDialog1.ShowDialog() == DialogResult.OK)
				{
					// Set as soon as the user confirms. The finally block then marks MainForm.ok
					// and closes the form.
					ok = true;
					try 
					{
						// The branch follows the final file name's extension, in any case, not the
						// selected filter.
						string ext = Path.GetExtension(saveFileDialog1.FileName).ToLower();
						if (ext == ".bmp")
						{				
							thumb.Save(saveFileDialog1.FileName, ImageFormat.Bmp); 			
						}
						else if (ext == ".gif")	
						{
							thumb.Save(saveFileDialog1.FileName, ImageFormat.Gif);
						}
						else if (ext == ".jpg" || ext ==".jpeg" || ext ==".jfif")
						{
							ImageCodecInfo ici = GetEncoder(ImageFormat.Jpeg);
							VaryQualityLevel(thumb, saveFileDialog1.FileName, ici, jpg_quality);
						}
						else if (ext == ".png")
						{
							thumb.Save(saveFileDialog1.FileName, ImageFormat.Png);
						}
						else if (ext == ".tif" || ext ==".tiff")
						{
							thumb.Save(saveFileDialog1.FileName, ImageFormat.Tiff);
						}
						// Any other extension writes nothing, and takes the failed write's path.
						else
						{
							throw new ArgumentException("Invalid File Type: " + ext);
						}
					}				
					catch (Exception ex)
					{
						// The finally block still runs after this return, so thumb is disposed
						// there.
						System.Windows.Forms.MessageBox.Show(ex.Message, "CaptureScreen");
						Close();
						return;
					}			
					// The path is remembered only after a successful write, and the next save
					// starts from it.
					MainForm.save_strFileName = saveFileDialog1.FileName;
				}
			}
			catch (Exception ex)
			{
				// Catches failures while rendering or showing the dialog, such as a size GDI+
				// rejects. If ok is still false, the form stays open.
				System.Windows.Forms.MessageBox.Show(ex.Message, "CaptureScreen");
			}
			finally
			{	
				// thumb is set only after a successful render, so it is null only if no render has
				// ever succeeded.
				if (thumb != null)
				{
					thumb.Dispose();
				}	
				if (ok)
				{
					MainForm.ok = true;
					Close();
				}
			}
		}
		/// <summary>
		/// Saves through the given codec with a single encoder parameter, Quality, passed as a
		/// long, which is the type GDI+ expects for it.
		/// </summary>
		private void VaryQualityLevel(System.Drawing.Image image, string szFileName, ImageCodecInfo ici, long quality )
		{
			System.Drawing.Imaging.Encoder  qualityEncoder = System.Drawing.Imaging.Encoder.Quality;
			EncoderParameters ep= new EncoderParameters(1);            
			EncoderParameter qualityParam= new EncoderParameter( qualityEncoder, quality ); 
			ep.Param[0]= qualityParam;            
			image.Save( szFileName, ici, ep );
		}
		/// <summary>
		/// Searches the installed codec list from GetImageDecoders for the entry whose FormatID
		/// equals the format's Guid, and returns null if none matches.
		/// </summary>
		private ImageCodecInfo GetEncoder(ImageFormat format)
		{
			ImageCodecInfo[] codecs = ImageCodecInfo.GetImageDecoders();

			foreach (ImageCodecInfo codec in codecs) 
			{
				if (codec.FormatID == format.Guid)
				{
					return codec;
				}
			}
			return null;
		}
		/// <summary>
		/// Abort delegate for GetThumbnailImage. Returning false lets the thumbnail finish.
		/// </summary>
		public bool ThumbnailCallback() 
		{
			return false;
		}	  
		private void Button_CancelClick(object sender, System.EventArgs e)
		{
			Close();
		}
		/// <summary>
		/// int.Parse accepts surrounding spaces and leading zeros, so " 0200" is rewritten as
		/// "200", even when out of range. Outside 1..3000 thW keeps its previous value. Text that
		/// is not a number or overflows throws and is flagged the same way.
		/// </summary>
		private void TextBox_WidthValidated(object sender, System.EventArgs e)
		{
			try 
			{
				int i = int.Parse(textBox_Width.Text);
				textBox_Width.Text = i.ToString();		
				if ((i > 3000)||(i < 1))
				{	
					errorProvider1.SetError (textBox_Width, "Invalid input");
				}
				else
				{						
					thW = i;
					errorProvider1.SetError (textBox_Width, "");
					label_ShowSize_Thumb.Text = thW.ToString() + " x " + thH.ToString() ;
				}
			}
			catch
			{
				errorProvider1.SetError (textBox_Width, "Invalid input");					
			}		
		}
		/// <summary>
		/// Same as the width handler, with a height range of 1..2250, updating thH.
		/// </summary>
		private void TextBox_HeightValidated(object sender, System.EventArgs e)
		{
			try 
			{
				int i = int.Parse(textBox_Height.Text);
				textBox_Height.Text = i.ToString();		
				if ((i > 2250)||(i < 1))
				{
					errorProvider1.SetError (textBox_Height, "Invalid input");
				}
				else
				{
					thH = i;
					errorProvider1.SetError (textBox_Height, "");
					label_ShowSize_Thumb.Text = thW.ToString() + " x " + thH.ToString() ;
				}			
			}
			catch
			{
				errorProvider1.SetError (textBox_Height, "Invalid input");					
			}		
		}
		/// <summary>
		/// Setting the partner checkbox raises its handler, which sets this box to the value it
		/// already has. Nothing more fires, so the pair settles after one round. The ratio size
		/// label is refreshed by CheckBox_RatioCheckedChanged.
		/// </summary>
		private void CheckBox_FreeCheckedChanged(object sender, System.EventArgs e)
		{
			if (checkBox_Free.Checked)
			{
				textBox_Height.Enabled = true;
				textBox_Width.Enabled = true;
				checkBox_Ratio.Checked = false;
				textBox_Ratio1.Enabled = false;
				textBox_Ratio2.Enabled = false;
				label_ShowSize_Thumb.Text = thW.ToString() + " x " + thH.ToString() ;
			}
			else
			{
				textBox_Height.Enabled = false;
				textBox_Width.Enabled = false;
				checkBox_Ratio.Checked = true;
				textBox_Ratio1.Enabled = true;
				textBox_Ratio2.Enabled = true;	
			}
		}
		/// <summary>
		/// Mirror of CheckBox_FreeCheckedChanged. It recomputes the size label with the same
		/// formula as the constructor from the current ratio fields.
		/// </summary>
		private void CheckBox_RatioCheckedChanged(object sender, System.EventArgs e)
		{
			if (checkBox_Ratio.Checked)
			{
				checkBox_Free.Checked = false;
				textBox_Height.Enabled = false;
				textBox_Width.Enabled = false;
				textBox_Ratio1.Enabled = true;
				textBox_Ratio2.Enabled = true;
				int w = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
				if (w == 0)
				{
					w = 1;
				}
				int h = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
				if (h == 0)
				{
					h = 1;
				}
				label_ShowSize_Thumb.Text = w.ToString() + " x " + h.ToString();		
			}
			else
			{
				checkBox_Free.Checked = true;
				textBox_Height.Enabled = true;
				textBox_Width.Enabled = true;
				textBox_Ratio1.Enabled = false;
				textBox_Ratio2.Enabled = false;	
			}
		}
		/// <summary>
		/// The limit depends on the longer side; a square capture uses the height branch. For
		/// 800x600 the bound is 3000/800 = 3, so 1..3 is accepted. For a 4000-wide capture
		/// 3000/4000 = 0, and Math.Max keeps 1 allowed.
		/// </summary>
		private void TextBox_Ratio1Validated(object sender, System.EventArgs e)
		{
			try 
			{
				int i = int.Parse(textBox_Ratio1.Text);
				textBox_Ratio1.Text = i.ToString();	
				if (MainForm.bp.Width > MainForm.bp.Height)
				{
					if ((i > Math.Max(1, 3000 / MainForm.bp.Width))||(i < 1))
					{
						errorProvider1.SetError (textBox_Ratio1, "Invalid input");
					}
					else
					{
						ratio1 = i;
						errorProvider1.SetError (textBox_Ratio1, "");
						int w = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
						if (w == 0)
						{
							w = 1;
						}
						int h = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
						if (h == 0)
						{
							h = 1;
						}
						label_ShowSize_Thumb.Text = w.ToString() + " x " + h.ToString();	
					}
				}
				else
				{
					if ((i > Math.Max(1, 2250 / MainForm.bp.Height))||(i < 1))
					{
						errorProvider1.SetError (textBox_Ratio1, "Invalid input");
					}
					else
					{
						ratio1 = i;
						errorProvider1.SetError (textBox_Ratio1, "");
						int w = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
						if (w == 0)
						{
							w = 1;
						}
						int h = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
						if (h == 0)
						{
							h = 1;
						}
						label_ShowSize_Thumb.Text = w.ToString() + " x " + h.ToString();
					}
				}
			}
			catch
			{
				errorProvider1.SetError (textBox_Ratio1, "Invalid input");					
			}		
		}
		/// <summary>
		/// ratio2 is the divisor, accepted from 1 to 100. At 1:100 an 800x600 capture becomes 8 x
		/// 6.
		/// </summary>
		private void TextBox_Ratio2Validated(object sender, System.EventArgs e)
		{
			try 
			{
				int i = int.Parse(textBox_Ratio2.Text);
				textBox_Ratio2.Text = i.ToString();	
				if ((i > 100)||(i < 1))
				{
					errorProvider1.SetError (textBox_Ratio2, "Invalid input");
				}
				else
				{
					ratio2 = i;
					errorProvider1.SetError (textBox_Ratio2, "");
					int w = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
					if (w == 0)
					{
						w = 1;
					}
					int h = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
					if (h == 0)
					{
						h = 1;
					}
					label_ShowSize_Thumb.Text = w.ToString() + " x " + h.ToString();		
				}		
			}
			catch
			{
				errorProvider1.SetError (textBox_Ratio2, "Invalid input");					
			}		
		}
		/// <summary>
		/// Uses the same size rules as Save but writes nothing to MainForm. Exceptions are
		/// swallowed, so a failed render leaves the previous preview showing. The picture box keeps
		/// its designer size of 200x150, so larger results are cut off.
		/// </summary>
		private void button_Preview_Click(object sender, System.EventArgs e)
		{
			int newWidth;
			int newHeight;
			if (checkBox_Free.Checked)
			{
				newWidth = thW;
				newHeight = thH;
			}
			else
			{
				newWidth = (int)Math.Round((MainForm.bp.Width * ratio1) / (Double)ratio2);
				if (newWidth == 0)
				{
					newWidth = 1;
				}
				newHeight = (int)Math.Round((MainForm.bp.Height * ratio1) / (Double)ratio2);
				if (newHeight == 0)
				{
					newHeight = 1;
				}
			}
			try
			{
				// The previous preview is released once the new one is shown.
				Image old = pictureBox1.Image;
				if (radioButton_Method1.Checked)
				{
					Bitmap result = new System.Drawing.Bitmap(newWidth, newHeight);
					Graphics g = Graphics.FromImage(result);
					g.InterpolationMode =   InterpolationMode.HighQualityBicubic;
					g.DrawImage(MainForm.bp, 0, 0, newWidth, newHeight);
					pictureBox1.Image = result;
					g.Dispose();
				}
				else
				{
					Image.GetThumbnailImageAbort callback = new Image.GetThumbnailImageAbort(ThumbnailCallback);					
					pictureBox1.Image = MainForm.bp.GetThumbnailImage(newWidth, newHeight, callback, new IntPtr());
				}
				if (old != null) old.Dispose();
			}
			catch {}
		}		
		/// <summary>
		/// components holds toolTip1 and errorProvider1, which were created with it. The base Form
		/// disposes the child controls.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		/// <summary>
		/// The designer state is ratio mode, width and height boxes disabled, Method 1 selected and
		/// ratio text 1:4. The constructor then overwrites the text boxes and labels from MainForm.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Thumb));
			this.button_Save = new System.Windows.Forms.Button();
			this.button_Cancel = new System.Windows.Forms.Button();			
			this.label2 = new System.Windows.Forms.Label();
			this.label1 = new System.Windows.Forms.Label();
			this.textBox_Height = new System.Windows.Forms.TextBox();
			this.textBox_Width = new System.Windows.Forms.TextBox();			
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
			this.checkBox_Free = new System.Windows.Forms.CheckBox();
			this.checkBox_Ratio = new System.Windows.Forms.CheckBox();
			this.textBox_Ratio1 = new System.Windows.Forms.TextBox();
			this.textBox_Ratio2 = new System.Windows.Forms.TextBox();
			this.label3 = new System.Windows.Forms.Label();
			this.errorProvider1 = new System.Windows.Forms.ErrorProvider(this.components);
			this.label4 = new System.Windows.Forms.Label();
			this.label_ShowSize = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.label_ShowSize_Thumb = new System.Windows.Forms.Label();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();			
			this.button_Preview = new System.Windows.Forms.Button();
			this.radioButton_Method1 = new System.Windows.Forms.RadioButton();
			this.radioButton_Method2 = new System.Windows.Forms.RadioButton();
			((System.ComponentModel.ISupportInitialize)(this.errorProvider1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
			this.SuspendLayout();
			// 
			// button_Save
			// 
			this.button_Save.BackColor = System.Drawing.Color.WhiteSmoke;
			this.button_Save.Location = new System.Drawing.Point(13, 193);
			this.button_Save.Name = "button_Save";
			this.button_Save.Size = new System.Drawing.Size(75, 23);
			this.button_Save.TabIndex = 0;
			this.button_Save.Text = "Save";
			this.button_Save.UseVisualStyleBackColor = false;
			this.button_Save.Click += new System.EventHandler(this.Button_SaveClick);
			// 
			// button_Cancel
			// 
			this.button_Cancel.BackColor = System.Drawing.Color.WhiteSmoke;
			this.button_Cancel.Location = new System.Drawing.Point(323, 193);
			this.button_Cancel.Name = "button_Cancel";
			this.button_Cancel.Size = new System.Drawing.Size(75, 23);
			this.button_Cancel.TabIndex = 10;
			this.button_Cancel.Text = "Cancel";
			this.button_Cancel.UseVisualStyleBackColor = false;
			this.button_Cancel.Click += new System.EventHandler(this.Button_CancelClick);
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(-1, 54);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(52, 23);
			this.label2.TabIndex = 3;
			this.label2.Text = "Height:";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(-1, 28);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(52, 23);
			this.label1.TabIndex = 1;
			this.label1.Text = "Width:";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// textBox_Height
			// 
			this.textBox_Height.Enabled = false;
			this.textBox_Height.Location = new System.Drawing.Point(58, 56);
			this.textBox_Height.Name = "textBox_Height";
			this.textBox_Height.Size = new System.Drawing.Size(30, 20);
			this.textBox_Height.TabIndex = 4;
			this.textBox_Height.Text = "150";
			this.textBox_Height.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.textBox_Height.Validated += new System.EventHandler(this.TextBox_HeightValidated);
			// 
			// textBox_Width
			// 
			this.textBox_Width.Enabled = false;
			this.textBox_Width.Location = new System.Drawing.Point(58, 30);
			this.textBox_Width.Name = "textBox_Width";
			this.textBox_Width.Size = new System.Drawing.Size(30, 20);
			this.textBox_Width.TabIndex = 2;
			this.textBox_Width.Text = "200";
			this.textBox_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.textBox_Width.Validated += new System.EventHandler(this.TextBox_WidthValidated);
			// 
			// saveFileDialog1
			// 
			this.saveFileDialog1.Title = "Save Thumbnail";
			// 
			// checkBox_Free
			// 
			this.checkBox_Free.Location = new System.Drawing.Point(28, 3);
			this.checkBox_Free.Name = "checkBox_Free";
			this.checkBox_Free.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.checkBox_Free.Size = new System.Drawing.Size(60, 24);
			this.checkBox_Free.TabIndex = 5;
			this.checkBox_Free.Text = "Free";
			this.checkBox_Free.UseVisualStyleBackColor = true;
			this.checkBox_Free.CheckedChanged += new System.EventHandler(this.CheckBox_FreeCheckedChanged);
			// 
			// checkBox_Ratio
			// 
			this.checkBox_Ratio.Checked = true;
			this.checkBox_Ratio.CheckState = System.Windows.Forms.CheckState.Checked;
			this.checkBox_Ratio.Location = new System.Drawing.Point(323, 26);
			this.checkBox_Ratio.Name = "checkBox_Ratio";
			this.checkBox_Ratio.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.checkBox_Ratio.Size = new System.Drawing.Size(75, 24);
			this.checkBox_Ratio.TabIndex = 6;
			this.checkBox_Ratio.Text = "Ratio";
			this.checkBox_Ratio.UseVisualStyleBackColor = true;
			this.checkBox_Ratio.CheckedChanged += new System.EventHandler(this.CheckBox_RatioCheckedChanged);
			// 
			// textBox_Ratio1
			// 
			this.errorProvider1.SetIconAlignment(this.textBox_Ratio1, System.Windows.Forms.ErrorIconAlignment.MiddleLeft);
			this.textBox_Ratio1.Location = new System.Drawing.Point(323, 56);
			this.textBox_Ratio1.Name = "textBox_Ratio1";
			this.textBox_Ratio1.Size = new System.Drawing.Size(30, 20);
			this.textBox_Ratio1.TabIndex = 7;
			this.textBox_Ratio1.Text = "1";
			this.textBox_Ratio1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.textBox_Ratio1.Validated += new System.EventHandler(this.TextBox_Ratio1Validated);
			// 
			// textBox_Ratio2
			// 
			this.textBox_Ratio2.Location = new System.Drawing.Point(368, 56);
			this.textBox_Ratio2.Name = "textBox_Ratio2";
			this.textBox_Ratio2.Size = new System.Drawing.Size(30, 20);
			this.textBox_Ratio2.TabIndex = 9;
			this.textBox_Ratio2.Text = "4";
			this.textBox_Ratio2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.textBox_Ratio2.Validated += new System.EventHandler(this.TextBox_Ratio2Validated);
			// 
			// label3
			// 
			this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.label3.Location = new System.Drawing.Point(355, 57);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(10, 23);
			this.label3.TabIndex = 8;
			this.label3.Text = ":";
			// 
			// errorProvider1
			// 
			this.errorProvider1.ContainerControl = this;
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(-1, 113);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(89, 29);
			this.label4.TabIndex = 11;
			this.label4.Text = "Size of current Capture:";
			this.label4.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// label_ShowSize
			// 
			this.label_ShowSize.ForeColor = System.Drawing.Color.OrangeRed;
			this.label_ShowSize.Location = new System.Drawing.Point(0, 142);
			this.label_ShowSize.Name = "label_ShowSize";
			this.label_ShowSize.Size = new System.Drawing.Size(89, 16);
			this.label_ShowSize.TabIndex = 12;
			this.label_ShowSize.Text = "400 x 300";
			this.label_ShowSize.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(320, 113);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(88, 29);
			this.label5.TabIndex = 13;
			this.label5.Text = "Size of Thumbnail:";
			this.label5.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// label_ShowSize_Thumb
			// 
			this.label_ShowSize_Thumb.ForeColor = System.Drawing.Color.OrangeRed;
			this.label_ShowSize_Thumb.Location = new System.Drawing.Point(320, 142);
			this.label_ShowSize_Thumb.Name = "label_ShowSize_Thumb";
			this.label_ShowSize_Thumb.Size = new System.Drawing.Size(89, 16);
			this.label_ShowSize_Thumb.TabIndex = 14;
			this.label_ShowSize_Thumb.Text = "200 x 150";
			this.label_ShowSize_Thumb.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// pictureBox1
			// 
			this.pictureBox1.BackColor = System.Drawing.Color.WhiteSmoke;
			this.pictureBox1.Location = new System.Drawing.Point(105, 12);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(200, 150);
			this.pictureBox1.TabIndex = 15;
			this.pictureBox1.TabStop = false;
			// 
			// button_Preview
			// 
			this.button_Preview.Location = new System.Drawing.Point(168, 175);
			this.button_Preview.Name = "button_Preview";
			this.button_Preview.Size = new System.Drawing.Size(75, 23);
			this.button_Preview.TabIndex = 16;
			this.button_Preview.Text = "Preview";
			this.button_Preview.UseVisualStyleBackColor = true;
			this.button_Preview.Click += new System.EventHandler(this.button_Preview_Click);
			// 
			// radioButton_Method1
			// 
			this.radioButton_Method1.Checked = true;
			this.radioButton_Method1.Location = new System.Drawing.Point(132, 204);
			this.radioButton_Method1.Name = "radioButton_Method1";
			this.radioButton_Method1.Size = new System.Drawing.Size(70, 24);
			this.radioButton_Method1.TabIndex = 17;
			this.radioButton_Method1.TabStop = true;
			this.radioButton_Method1.Text = "Method 1";
			this.radioButton_Method1.UseVisualStyleBackColor = true;
			// 
			// radioButton_Method2
			// 
			this.radioButton_Method2.Location = new System.Drawing.Point(208, 204);
			this.radioButton_Method2.Name = "radioButton_Method2";
			this.radioButton_Method2.Size = new System.Drawing.Size(70, 24);
			this.radioButton_Method2.TabIndex = 18;
			this.radioButton_Method2.Text = "Method 2";
			this.radioButton_Method2.UseVisualStyleBackColor = true;
			// 
			// Thumb
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.Gainsboro;
			this.ClientSize = new System.Drawing.Size(410, 230);
			this.Controls.Add(this.radioButton_Method2);
			this.Controls.Add(this.radioButton_Method1);
			this.Controls.Add(this.button_Preview);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.label_ShowSize_Thumb);
			this.Controls.Add(this.label5);
			this.Controls.Add(this.label_ShowSize);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.checkBox_Ratio);
			this.Controls.Add(this.textBox_Ratio1);
			this.Controls.Add(this.textBox_Ratio2);
			this.Controls.Add(this.checkBox_Free);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBox_Height);
			this.Controls.Add(this.textBox_Width);
			this.Controls.Add(this.button_Cancel);
			this.Controls.Add(this.button_Save);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.Name = "Thumb";
			this.Text = "Thumbnail / Enlargement";
			this.TopMost = true;
			((System.ComponentModel.ISupportInitialize)(this.errorProvider1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
