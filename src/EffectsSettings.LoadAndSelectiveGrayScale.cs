/*
 * Sets up a settings window whose controls are filled from static fields on MainForm, and runs the
 * selective grayscale preview. The constructor copies each stored effect parameter into its text
 * box, check box or radio button and adds tooltips that state each field's range. Double-clicking
 * the source picture samples the colour under the cursor. It then turns grey every pixel whose
 * hue, saturation or brightness is too far from that colour, and shows the result in the second
 * picture box. The Validated handlers record bad input in errorProvider1, Apply copies the three
 * values into MainForm only while none of those errors is set, and Default resets both the statics
 * and the text boxes.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Diagnostics;
using System.Drawing.Imaging;

namespace CaptureScreen
{
	public partial class EffectsSettings : System.Windows.Forms.Form
	{
		/// <summary>
		/// Loads the current effect settings into the controls. It writes nothing back to MainForm,
		/// so closing the window without pressing an Apply button leaves every stored value as it
		/// was.
		/// </summary>
		public EffectsSettings()
		{
			// Must run before anything below, because every control assigned in this constructor
			// has to exist first.
			InitializeComponent();

			//Add the instance name to the title when several instances are running
			try
			{
				// If more than one process has this name, another copy is running, so the title is
				// prefixed with MainForm.string_Text to tell the windows apart. Any failure here
				// is swallowed and the title is left as it was.
				Process[] p = Process.GetProcessesByName( "CaptureScreen" );
				if( p.Length > 1 )
				{
					// The prefixed title is used only when p.Length is 2 or more; one process
					// gives the plain title below.
					this.Text = MainForm.string_Text + " Effects Settings";
				}
				else
				{
					this.Text = "Effects Settings";
				}
			}
			catch
			{}

			//To retrieve settings
			tabControl1.SelectedIndex = MainForm.tab_index;

			//Selective GrayScale
			pictureBox2_SG.Image = pictureBox1_SG.Image;
			// These are the same statics that the double-click handler reads as thresholds, so the
			// boxes show exactly what the preview will use. Both picture boxes start out holding
			// the same Image object, which the dispose check in the double-click handler depends
			// on.
			textBox_Hue_SG.Text = MainForm.hue_SG.ToString();
			textBox_Saturation_SG.Text = MainForm.saturation_SG.ToString();
			textBox_Brightness_SG.Text = MainForm.brightness_SG.ToString();
			toolTip1.SetToolTip(this.button_Apply_SG, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_SG, "Restore default settings");
			// Each tooltip range matches a check in the Validated handlers below: hue 0 to 360,
			// saturation and brightness 0 to 100.
			toolTip1.SetToolTip(this.textBox_Hue_SG, "Value from 0 to 360");
			toolTip1.SetToolTip(this.label1, "Value from 0 to 360");
			toolTip1.SetToolTip(this.textBox_Saturation_SG, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label2, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Brightness_SG, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label3, "Value from 0 to 100");

			//Selective transparency
			pictureBox2_ST.Image = pictureBox1_ST.Image;
			// Same layout as the selective grayscale tab: three threshold values read from
			// MainForm and shown as text.
			textBox_Hue_ST.Text = MainForm.hue_ST.ToString();
			textBox_Saturation_ST.Text = MainForm.saturation_ST.ToString();
			textBox_Brightness_ST.Text = MainForm.brightness_ST.ToString();
			toolTip1.SetToolTip(this.button_Apply_ST, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_ST, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_Hue_ST, "Value from 0 to 360");
			toolTip1.SetToolTip(this.label8, "Value from 0 to 360");
			toolTip1.SetToolTip(this.textBox_Saturation_ST, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label7, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Brightness_ST, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label6, "Value from 0 to 100");

			//Psychedelic 1
			pictureBox2_Psychedelic.Image = pictureBox1_Psychedelic.Image;
			// Psychedelic 1 keeps one value per colour channel, and each tooltip gives a range of
			// 0 to 255.
			textBox_R_Psychedelic1.Text = MainForm.r_Psychedelic1.ToString();
			textBox_G_Psychedelic1.Text = MainForm.g_Psychedelic1.ToString();
			textBox_B_Psychedelic1.Text = MainForm.b_Psychedelic1.ToString();
			toolTip1.SetToolTip(this.button_Apply_Psychedelic1, "Apply this settings");
			toolTip1.SetToolTip(this.button_Test_Psychedelic1, "Test this settings");
			toolTip1.SetToolTip(this.button_Default_Psychedelic1, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_R_Psychedelic1, "Value from 0 to 255");
			toolTip1.SetToolTip(this.textBox_G_Psychedelic1, "Value from 0 to 255");
			toolTip1.SetToolTip(this.textBox_B_Psychedelic1, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label9, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label10, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label11, "Value from 0 to 255");

			//Psychedelic 2
			textBox_R_Psychedelic2.Text = MainForm.r_Psychedelic2.ToString();
			// Psychedelic 2 mirrors the fields of Psychedelic 1 with its own statics and its own
			// labels.
			textBox_G_Psychedelic2.Text = MainForm.g_Psychedelic2.ToString();
			textBox_B_Psychedelic2.Text = MainForm.b_Psychedelic2.ToString();
			toolTip1.SetToolTip(this.button_Apply_Psychedelic2, "Apply this settings");
			toolTip1.SetToolTip(this.button_Test_Psychedelic2, "Test this settings");
			toolTip1.SetToolTip(this.button_Default_Psychedelic2, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_R_Psychedelic2, "Value from 0 to 255");
			toolTip1.SetToolTip(this.textBox_G_Psychedelic2, "Value from 0 to 255");
			toolTip1.SetToolTip(this.textBox_B_Psychedelic2, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label14, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label13, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label12, "Value from 0 to 255");

			//Psychedelic 3
			textBox_R_Psychedelic3.Text = MainForm.r_Psychedelic3.ToString();
			// Psychedelic 3 mirrors the other two Psychedelic tabs.
			textBox_G_Psychedelic3.Text = MainForm.g_Psychedelic3.ToString();
			textBox_B_Psychedelic3.Text = MainForm.b_Psychedelic3.ToString();
			toolTip1.SetToolTip(this.button_Apply_Psychedelic3, "Apply this settings");
			toolTip1.SetToolTip(this.button_Test_Psychedelic3, "Test this settings");
			toolTip1.SetToolTip(this.button_Default_Psychedelic3, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_R_Psychedelic3, "Value from 0 to 255");
			toolTip1.SetToolTip(this.textBox_G_Psychedelic3, "Value from 0 to 255");
			toolTip1.SetToolTip(this.textBox_B_Psychedelic3, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label17, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label16, "Value from 0 to 255");
			toolTip1.SetToolTip(this.label15, "Value from 0 to 255");

			//Contrast
			textBox_BW_max.Text = MainForm.contrast_BW_max.ToString();
			// Both contrast fields are limited to 1 to 20 in their tooltips, which means zero is
			// not offered.
			textBox_UniColor_max.Text = MainForm.contrast_UniColor_max.ToString();
			toolTip1.SetToolTip(this.button_Apply_BW_max, "Apply this settings");
			toolTip1.SetToolTip(this.button_Apply_UniColor_max, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_max, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_BW_max, "Value from 1 to 20");
			toolTip1.SetToolTip(this.textBox_UniColor_max, "Value from 1 to 20");
			toolTip1.SetToolTip(this.label19, "Value from 1 to 20");
			toolTip1.SetToolTip(this.label20, "Value from 1 to 20");

			//Contrast with sketch effect
			textBox_BW_Sketch.Text = MainForm.contrast_BW_Sketch.ToString();
			// The sketch variant keeps its own pair of contrast values, separate from the ones
			// above.
			textBox_UniColor_Sketch.Text = MainForm.contrast_UniColor_Sketch.ToString();
			toolTip1.SetToolTip(this.button_Apply_BW_Sketch, "Apply this settings");
			toolTip1.SetToolTip(this.button_Apply_UniColor_Sketch, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Sketch, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_BW_Sketch, "Value from 1 to 20");
			toolTip1.SetToolTip(this.textBox_UniColor_Sketch, "Value from 1 to 20");
			toolTip1.SetToolTip(this.label21, "Value from 1 to 20");
			toolTip1.SetToolTip(this.label22, "Value from 1 to 20");

			//Convolution effects
			textBox_matrixTL_CE.Text = MainForm.matrixTL_CE.ToString();
			textBox_matrixTM_CE.Text = MainForm.matrixTM_CE.ToString();
			textBox_matrixTR_CE.Text = MainForm.matrixTR_CE.ToString();
			textBox_matrixML_CE.Text = MainForm.matrixML_CE.ToString();
			textBox_matrixPixel_CE.Text = MainForm.matrixPixel_CE.ToString();
			textBox_matrixMR_CE.Text = MainForm.matrixMR_CE.ToString();
			textBox_matrixBL_CE.Text = MainForm.matrixBL_CE.ToString();
			textBox_matrixBM_CE.Text = MainForm.matrixBM_CE.ToString();
			textBox_matrixBR_CE.Text = MainForm.matrixBR_CE.ToString();
			textBox_convFactor_CE.Text = MainForm.convFactor_CE.ToString();
			textBox_convOffset_CE.Text = MainForm.convOffset_CE.ToString();
			// Restores whichever predefined effect was selected last, as stored in
			// MainForm.combo_predef.
			comboBox_predef_effects.SelectedItem = MainForm.combo_predef;
			toolTip1.SetToolTip(this.button_Apply_CE, "Apply this settings");
			toolTip1.SetToolTip(this.button_Save_CE, "Save this values to a .convmat file");
			toolTip1.SetToolTip(this.button_Load_CE, "Load a .convmat file");
			toolTip1.SetToolTip(this.label23, "Load a predifined effect");
			toolTip1.SetToolTip(this.comboBox_predef_effects, "Load a predifined effect");
			toolTip1.SetToolTip(this.textBox_matrixTL_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixTM_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixTR_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixML_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixPixel_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixMR_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixBL_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixBM_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_matrixBR_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label36, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label37, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label38, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label39, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label40, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label41, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label42, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label43, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label44, "Value from -100 to 100");
			toolTip1.SetToolTip(this.textBox_convFactor_CE, "Value from -100 to 100");
			toolTip1.SetToolTip(this.label35, "Value from -100 to 100");
			// The offset has a wider tooltip range, -255 to 255, than the matrix cells and the
			// factor, which go from -100 to 100.
			toolTip1.SetToolTip(this.textBox_convOffset_CE, "Value from -255 to 255");
			toolTip1.SetToolTip(this.label34, "Value from -255 to 255");

			//Lighten and darken
			textBox_Lighten.Text = MainForm.step_Lighten.ToString();
			// Lighten and darken each keep their own step value.
			textBox_Darken.Text = MainForm.step_Darken.ToString();
			toolTip1.SetToolTip(this.button_Apply_Lighten, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_LightDark, "Restore default settings");
			toolTip1.SetToolTip(this.button_Apply_Darken, "Apply this settings");
			toolTip1.SetToolTip(this.textBox_Lighten, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label46, "Value from 1 to 100");
			toolTip1.SetToolTip(this.textBox_Darken, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label45, "Value from 1 to 100");

			//Contrast plus and minus
			textBox_Contrast_plus.Text = MainForm.step_Contrast_plus.ToString();
			textBox_Contrast_minus.Text = MainForm.step_Contrast_minus.ToString();
			toolTip1.SetToolTip(this.button_Apply_Contrast_plus, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Contrast, "Restore default settings");
			toolTip1.SetToolTip(this.button_Apply_Contrast_minus, "Apply this settings");
			// The tooltip ranges for plus (101 to 500) and minus (20 to 99) do not overlap and sit
			// on either side of 100.
			toolTip1.SetToolTip(this.textBox_Contrast_plus, "Value from 101 to 500");
			toolTip1.SetToolTip(this.label48, "Value from 101 to 500");
			toolTip1.SetToolTip(this.textBox_Contrast_minus, "Value from 20 to 99");
			toolTip1.SetToolTip(this.label47, "Value from 20 to 99");

			//Color plus and minus
			textBox_Color_plus_R.Text = MainForm.step_Color_plus_R.ToString();
			textBox_Color_plus_G.Text = MainForm.step_Color_plus_G.ToString();
			textBox_Color_plus_B.Text = MainForm.step_Color_plus_B.ToString();
			textBox_Color_minus_R.Text = MainForm.step_Color_minus_R.ToString();
			textBox_Color_minus_G.Text = MainForm.step_Color_minus_G.ToString();
			textBox_Color_minus_B.Text = MainForm.step_Color_minus_B.ToString();
			toolTip1.SetToolTip(this.button_Apply_Color_plus, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Color_plus, "Restore default settings");
			toolTip1.SetToolTip(this.button_Apply_Color_minus, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Color_minus, "Restore default settings");
			toolTip1.SetToolTip(this.textBox_Color_plus_R, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Color_plus_G, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Color_plus_B, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Color_minus_R, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Color_minus_G, "Value from 0 to 100");
			toolTip1.SetToolTip(this.textBox_Color_minus_B, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label49, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label50, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label51, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label52, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label53, "Value from 0 to 100");
			toolTip1.SetToolTip(this.label54, "Value from 0 to 100");

			//Red plus and minus
			textBox_Red_plus.Text = MainForm.step_Red_plus.ToString();
			// The red, green and blue tabs that follow use the same pattern, with plus and minus
			// steps from 1 to 100.
			textBox_Red_minus.Text = MainForm.step_Red_minus.ToString();
			toolTip1.SetToolTip(this.button_Apply_Red_plus, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Red, "Restore default settings");
			toolTip1.SetToolTip(this.button_Apply_Red_minus, "Apply this settings");
			toolTip1.SetToolTip(this.textBox_Red_plus, "Value from 1 to 100");
			toolTip1.SetToolTip(this.textBox_Red_minus, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label55, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label56, "Value from 1 to 100");

			//Green plus and minus
			textBox_Green_plus.Text = MainForm.step_Green_plus.ToString();
			textBox_Green_minus.Text = MainForm.step_Green_minus.ToString();
			toolTip1.SetToolTip(this.button_Apply_Green_plus, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Green, "Restore default settings");
			toolTip1.SetToolTip(this.button_Apply_Green_minus, "Apply this settings");
			toolTip1.SetToolTip(this.textBox_Green_plus, "Value from 1 to 100");
			toolTip1.SetToolTip(this.textBox_Green_minus, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label57, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label58, "Value from 1 to 100");

			//Blue plus and minus
			textBox_Blue_plus.Text = MainForm.step_Blue_plus.ToString();
			textBox_Blue_minus.Text = MainForm.step_Blue_minus.ToString();
			toolTip1.SetToolTip(this.button_Apply_Blue_plus, "Apply this settings");
			toolTip1.SetToolTip(this.button_Default_Blue, "Restore default settings");
			toolTip1.SetToolTip(this.button_Apply_Blue_minus, "Apply this settings");
			toolTip1.SetToolTip(this.textBox_Blue_plus, "Value from 1 to 100");
			toolTip1.SetToolTip(this.textBox_Blue_minus, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label59, "Value from 1 to 100");
			toolTip1.SetToolTip(this.label60, "Value from 1 to 100");

			//Open and mix image
			textBox_om_Transparency.Text = MainForm.om_transparency.ToString();
			// Open and mix image: the transparency factor is shown as text.
			toolTip1.SetToolTip(this.label_om_Transparency, "Transparency factor from 0 to 100");
			toolTip1.SetToolTip(this.textBox_om_Transparency, "Transparency factor from 0 to 100");

			//Set the radio button to checked depending on the the last operator selected
			if( MainForm.om_select_operator == "AND" )
			{
				// The stored operator is matched against fixed upper-case strings. If it matches
				// none of them, no radio button is set here and the group keeps its designer
				// state.
				radioButton_om_AND.Checked = true;
			}
			else if( MainForm.om_select_operator == "OR" )
			{
				radioButton_om_OR.Checked = true;
			}
			else if( MainForm.om_select_operator == "XOR" )
			{
				radioButton_om_XOR.Checked = true;
			}
			else if( MainForm.om_select_operator == "PLUS" )
			{
				radioButton_om_PLUS.Checked = true;
			}
			else if( MainForm.om_select_operator == "MINUS" )
			{
				radioButton_om_MINUS.Checked = true;
			}
			else if( MainForm.om_select_operator == "MULTIPLICATION" )
			{
				radioButton_om_MULTIPLICATION.Checked = true;
			}
			else if( MainForm.om_select_operator == "DIVISION" )
			{
				radioButton_om_DIVISION.Checked = true;
			}

			//Set to checked according to the stored settings
			checkBox_om_not_operator.Checked = MainForm.om_not_operator;
			checkBox_om_red_channel.Checked = MainForm.om_red_channel;
			checkBox_om_green_channel.Checked = MainForm.om_green_channel;
			checkBox_om_blue_channel.Checked = MainForm.om_blue_channel;
			checkBox_om_alpha_channel.Checked = MainForm.om_alpha_channel;
			radioButton_om_Lum_Sup.Checked = MainForm.om_lum_sup;
			// Both luminance radio buttons come from the single bool om_lum_sup, so exactly one of
			// the pair ends up checked.
			radioButton_om_Lum_Inf.Checked = !MainForm.om_lum_sup;
			toolTip1.SetToolTip(this.button_Open_Mix_Apply, "Apply this settings");
			toolTip1.SetToolTip(this.button_Open_Mix_Default, "Restore default settings");
			toolTip1.SetToolTip(this.checkBox_om_not_operator, "If checked, invert the source image");
			toolTip1.SetToolTip(this.radioButton_om_AND, "Mix with an AND operator");
			toolTip1.SetToolTip(this.radioButton_om_OR, "Mix with an OR operator");
			toolTip1.SetToolTip(this.radioButton_om_XOR, "Mix with an XOR operator");
			toolTip1.SetToolTip(this.radioButton_om_PLUS, "Mix with an PLUS operator");
			toolTip1.SetToolTip(this.radioButton_om_MINUS, "Mix with an MINUS operator");
			toolTip1.SetToolTip(this.radioButton_om_MULTIPLICATION, "Mix with an MULTIPLICATION operator");
			toolTip1.SetToolTip(this.radioButton_om_DIVISION, "Mix with an DIVISION operator");
			toolTip1.SetToolTip(this.checkBox_om_red_channel, "If checked, use the RED color");
			toolTip1.SetToolTip(this.checkBox_om_green_channel, "If checked, use the GREEN color");
			toolTip1.SetToolTip(this.checkBox_om_blue_channel, "If checked, use the BLUE color");
			toolTip1.SetToolTip(this.checkBox_om_alpha_channel, "If checked, use the ALPHA color");
			toolTip1.SetToolTip(this.radioButton_om_Lum_Sup, "Mix if luminance of the image destination > luminance of the image source");
			toolTip1.SetToolTip(this.radioButton_om_Lum_Inf, "Mix if luminance of the image destination < luminance of the image source");
		}

		/// <summary>
		/// Samples a pixel from the source image and builds a selective grayscale preview. Because
		/// it works on a fresh copy of pictureBox1_SG's image each time, repeated double-clicks
		/// always start from the unmodified source and never from the previous preview. Any
		/// exception, such as a click position outside the bitmap, is swallowed and the preview
		/// stays unchanged.
		/// </summary>
		private void pictureBox1_SG_DoubleClick(object sender, System.EventArgs e)
		{
			try
			{
				//Clone imagebmp
				Bitmap imagebmp = new Bitmap( pictureBox1_SG.Image, pictureBox1_SG.Image.Size );

				//Coordinates of the mouse position
				int mouse_X = Control.MousePosition.X - this.Location.X - MainForm.border_w - 4;
				// The cursor's screen position minus the form's location, MainForm's border sizes
				// and the fixed 4 and 22 offsets is used directly as a bitmap coordinate. The
				// arithmetic therefore assumes the image is drawn at 1:1 scale at that offset. A
				// point outside the image makes GetPixel throw, which ends the handler.
				int mouse_Y = Control.MousePosition.Y - this.Location.Y - MainForm.border_h - 22;

				//Color of the pixel where was double clicked
				Color pixel_selected = imagebmp.GetPixel( mouse_X, mouse_Y );

				//Param of the color selected
				int pixel_selected_alpha = 255;
				int pixel_selected_R = pixel_selected.R;
				int pixel_selected_G = pixel_selected.G;
				int pixel_selected_B = pixel_selected.B;
				Color colorSelected = Color.FromArgb( pixel_selected_alpha, pixel_selected_R, pixel_selected_G, pixel_selected_B );
				// GetHue returns degrees from 0 to 360, while saturation and brightness lie
				// between 0 and 1. For a pure grey pixel GetHue returns 0, so its hue is compared
				// as if it were red.
				float colorSelected_hue = colorSelected.GetHue();
				float colorSelected_saturation = colorSelected.GetSaturation();
				float colorSelected_brightnes = colorSelected.GetBrightness();

				//Get the bitmap
				Rectangle rect = new Rectangle( 0, 0, imagebmp.Width, imagebmp.Height);
				// With Format32bppArgb each pixel takes 4 bytes, stored in memory as blue, green,
				// red and alpha. The loop reads offsets 0, 1 and 2 and never changes alpha at
				// offset 3.
				System.Drawing.Imaging.BitmapData bmpData = imagebmp.LockBits( rect, ImageLockMode. ReadWrite, PixelFormat.Format32bppArgb );

				//Start Byte
				IntPtr scan0 = bmpData.Scan0;
				int stride = bmpData.Stride;
				// nOffset is the padding at the end of each row. For example, a 100-pixel row uses
				// 400 bytes, so a stride of 400 gives an offset of 0.
				int nOffset = stride - (imagebmp.Width * 4);
				// totalBytes is the byte count of the whole locked area, stride times height. For
				// example, 400 * 50 = 20000 bytes. Both copies move exactly this many bytes.
				int totalBytes = stride * imagebmp.Height;

				//Declare an array to hold the bytes of the bitmap. 
				byte[] pixelBuffer = new byte[totalBytes];

				//Copy the RGB values into the array.
				System.Runtime.InteropServices.Marshal.Copy(scan0, pixelBuffer, 0, totalBytes);

				//Read all pixel
				int current_pixel = 0;
				// current_pixel walks the buffer in a straight line. It adds 4 per pixel and
				// nOffset per row, so at the start of row Y it equals Y times stride.
				for( int Y = 0; Y < imagebmp.Height; ++Y )
				{
					for( int X = 0; X < imagebmp.Width; ++X )
					{
						//Get the colors of the read pixel
						int blue = pixelBuffer[current_pixel];
						int green = pixelBuffer[current_pixel + 1];
						int red = pixelBuffer[current_pixel + 2];
						// The three-argument FromArgb sets alpha to 255. Only RGB affects the hue,
						// saturation and brightness computed for the read pixel.
						Color readColor = Color.FromArgb( red, green, blue );
						float readColor_hue = readColor.GetHue();
						float readColor_saturation = readColor.GetSaturation();
						float readColor_brightnes = readColor.GetBrightness();

						//Calculate the delta between the colors
						float deltaHue = Math.Abs( readColor_hue - colorSelected_hue );
						// Hue lies on a 0 to 360 circle, so gaps above 180 are folded back.
						// For example, 350 against 5 gives 345, which becomes 15.
						if( deltaHue > 180 )
						{
							deltaHue = 360 - deltaHue;
						}
						// Saturation and brightness differences stay in the 0 to 1 range, which is
						// why their thresholds are divided by 100 below. A setting of 100 becomes
						// 1.0 and lets every difference pass.
						float deltaSaturation = Math.Abs( readColor_saturation - colorSelected_saturation );
						float deltaBrightnes = Math.Abs( readColor_brightnes - colorSelected_brightnes );

						//If the delta is not more than the needed threshold, don't convert the image to B&W
						if( deltaHue <= MainForm.hue_SG
							&& deltaSaturation <= (MainForm.saturation_SG / 100.0f)
							&& deltaBrightnes <= (MainForm.brightness_SG / 100.0f) )
						{
							// A pixel is kept in colour only if it passes all three tests. Failing
							// any one of them turns it grey.
							current_pixel += 4;
						}
						else
						{
							//GreyScale Weight
							double greylevel = (0.299 * red) + (0.587 * green) + (0.114 * blue);
							// The weights add up to 1, so the result never exceeds 255, and the
							// cast truncates it. For example, red 200, green 100 and blue 50 give
							// 59.8 + 58.7 + 5.7 = 124.2, which is stored as 124 in all three
							// colour bytes.
							pixelBuffer[current_pixel] = pixelBuffer[current_pixel + 1] = pixelBuffer[current_pixel + 2] = (byte)greylevel;
							current_pixel += 4;
						}
					}
					// Skips the row padding so that the next row starts at the right byte.
					current_pixel += nOffset;
				}

				//Copy the RGB values back to the bitmap 
				System.Runtime.InteropServices.Marshal.Copy( pixelBuffer, 0, scan0, totalBytes);

				// UnLock Bits
				imagebmp.UnlockBits( bmpData );

				//Update image
				if (pictureBox2_SG.Image != pictureBox1_SG.Image) pictureBox2_SG.Image.Dispose();
				// The old preview is disposed only when it is a different object from the source.
				// On the first double-click both boxes share the image, and disposing it would
				// destroy the source too. The new bitmap then belongs to pictureBox2_SG until the
				// next double-click replaces it.
				pictureBox2_SG.Image = imagebmp;
			}
			catch{}
		}

		/// <summary>
		/// An empty error string from errorProvider1 counts as valid. If any of the three boxes has
		/// an error, nothing is stored and the previous thresholds stay in MainForm.
		/// </summary>
		private void button_Apply_SG_Click(object sender, System.EventArgs e)
		{
			//Check if we don't have errors
			if( errorProvider1.GetError( textBox_Hue_SG ) != "" ||
				errorProvider1.GetError( textBox_Saturation_SG ) != "" ||
				errorProvider1.GetError( textBox_Brightness_SG ) != "" )
			{
				//Don't apply the values
				return;
			}

			// These statics are the thresholds the double-click handler reads, so the next
			// double-click uses the new values.
			MainForm.hue_SG = int.Parse( textBox_Hue_SG.Text );
			MainForm.saturation_SG = int.Parse( textBox_Saturation_SG.Text );
			MainForm.brightness_SG = int.Parse( textBox_Brightness_SG.Text );
		}

		/// <summary>
		/// Resets to hue 20, saturation 100 and brightness 100. With the last two at 100 both
		/// limits become 1.0, so only the hue test matters, and pixels within 20 degrees of the
		/// sampled hue stay in colour.
		/// </summary>
		private void button_Default_SG_Click(object sender, System.EventArgs e)
		{
			MainForm.hue_SG = 20;
			MainForm.saturation_SG = 100;
			MainForm.brightness_SG = 100;
			textBox_Hue_SG.Text = "20";
			textBox_Saturation_SG.Text = "100";
			textBox_Brightness_SG.Text = "100";
			// The errors are cleared because the text boxes now hold valid numbers. Without this,
			// a stale error would keep Apply from storing anything.
			errorProvider1.SetError( textBox_Hue_SG, "" );
			errorProvider1.SetError( textBox_Saturation_SG, "" );
			errorProvider1.SetError( textBox_Brightness_SG, "" );
		}

		/// <summary>
		/// Writing the parsed number back normalises the text, so " 045" becomes "45". A value out
		/// of range is still written back but flagged. Text that is not a number or does not fit in
		/// an int makes int.Parse throw, leaves the text unchanged and sets the error.
		/// </summary>
		private void textBox_Hue_SG_Validated(object sender, System.EventArgs e)
		{
			try
			{
				int value = int.Parse( textBox_Hue_SG.Text );
				textBox_Hue_SG.Text = value.ToString();
				if( value > 360 || value < 0 )
				{
					errorProvider1.SetError( textBox_Hue_SG, "Invalid input" );
				}
				else
				{
					errorProvider1.SetError( textBox_Hue_SG, "" );
				}
			}
			catch
			{
				errorProvider1.SetError( textBox_Hue_SG, "Invalid input" );
			}
		}

		/// <summary>
		/// Works like the hue check, but the allowed range is 0 to 100, the percentage that the
		/// preview divides by 100.
		/// </summary>
		private void textBox_Saturation_SG_Validated(object sender, System.EventArgs e)
		{
			try
			{
				int value = int.Parse( textBox_Saturation_SG.Text );
				textBox_Saturation_SG.Text = value.ToString();
				if( value > 100 || value < 0 )
				{
					errorProvider1.SetError( textBox_Saturation_SG, "Invalid input" );
				}
				else
				{
					errorProvider1.SetError( textBox_Saturation_SG, "" );
				}
			}
			catch
			{
				errorProvider1.SetError( textBox_Saturation_SG, "Invalid input" );
			}
		}

		/// <summary>
		/// Same check as saturation. The value is a brightness percentage from 0 to 100.
		/// </summary>
		private void textBox_Brightness_SG_Validated(object sender, System.EventArgs e)
		{
			try
			{
				int value = int.Parse( textBox_Brightness_SG.Text );
				textBox_Brightness_SG.Text = value.ToString();
				if( value > 100 || value < 0 )
				{
					errorProvider1.SetError( textBox_Brightness_SG, "Invalid input" );
				}
				else
				{
					errorProvider1.SetError( textBox_Brightness_SG, "" );
				}
			}
			catch
			{
				errorProvider1.SetError( textBox_Brightness_SG, "Invalid input" );
			}
		}
	}
}
