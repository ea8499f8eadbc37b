/*
 * Tests the effects settings dialog opened from MainForm's menu. Each test puts text into a box,
 * names that box's textBox_<name>_Validated handler, clicks a button once its tab is showing, and
 * reads MainForm's static fields back by name. The Boxes table drives the range and default checks
 * row by row. The other tests cover the Psychedelic previews, the selective thresholds picked from
 * a sample picture, the convolution presets, and saving then loading a .convmat file. Within a
 * test, each step starts from the static values the step before it left.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	public class EffectsSettingsTests : StaticsKept
	{
		/// <summary>
		/// Every numeric box: name, MainForm field, lowest and highest value accepted, its Apply
		/// button, its Default button ("-" for none) and the default value.
		/// </summary>
		static readonly string[] Boxes = {
			"Lighten step_Lighten 1 100 Apply_Lighten Default_LightDark 25",
			"Darken step_Darken 1 100 Apply_Darken Default_LightDark 25",
			"Contrast_plus step_Contrast_plus 101 500 Apply_Contrast_plus Default_Contrast 125",
			"Contrast_minus step_Contrast_minus 20 99 Apply_Contrast_minus Default_Contrast 90",
			"Color_plus_R step_Color_plus_R 0 100 Apply_Color_plus Default_Color_plus 25",
			"Color_plus_G step_Color_plus_G 0 100 Apply_Color_plus Default_Color_plus 18",
			"Color_plus_B step_Color_plus_B 0 100 Apply_Color_plus Default_Color_plus 25",
			"Color_minus_R step_Color_minus_R 0 100 Apply_Color_minus Default_Color_minus 18",
			"Color_minus_G step_Color_minus_G 0 100 Apply_Color_minus Default_Color_minus 25",
			"Color_minus_B step_Color_minus_B 0 100 Apply_Color_minus Default_Color_minus 18",
			"Red_plus step_Red_plus 1 100 Apply_Red_plus Default_Red 25",
			"Red_minus step_Red_minus 1 100 Apply_Red_minus Default_Red 25",
			"Green_plus step_Green_plus 1 100 Apply_Green_plus Default_Green 25",
			"Green_minus step_Green_minus 1 100 Apply_Green_minus Default_Green 25",
			"Blue_plus step_Blue_plus 1 100 Apply_Blue_plus Default_Blue 25",
			"Blue_minus step_Blue_minus 1 100 Apply_Blue_minus Default_Blue 25",
			"BW_max contrast_BW_max 1 20 Apply_BW_max Default_max 10",
			"UniColor_max contrast_UniColor_max 1 20 Apply_UniColor_max Default_max 10",
			"BW_Sketch contrast_BW_Sketch 1 20 Apply_BW_Sketch Default_Sketch 10",
			"UniColor_Sketch contrast_UniColor_Sketch 1 20 Apply_UniColor_Sketch Default_Sketch 10",
			"Hue_SG hue_SG 0 360 Apply_SG Default_SG 20",
			"Saturation_SG saturation_SG 0 100 Apply_SG Default_SG 100",
			"Brightness_SG brightness_SG 0 100 Apply_SG Default_SG 100",
			"Hue_ST hue_ST 0 360 Apply_ST Default_ST 20",
			"Saturation_ST saturation_ST 0 100 Apply_ST Default_ST 100",
			"Brightness_ST brightness_ST 0 100 Apply_ST Default_ST 100",
			"R_Psychedelic1 r_Psychedelic1 0 255 Apply_Psychedelic1 Default_Psychedelic1 128",
			"G_Psychedelic1 g_Psychedelic1 0 255 Apply_Psychedelic1 Default_Psychedelic1 128",
			"B_Psychedelic1 b_Psychedelic1 0 255 Apply_Psychedelic1 Default_Psychedelic1 128",
			"R_Psychedelic2 r_Psychedelic2 0 255 Apply_Psychedelic2 Default_Psychedelic2 200",
			"G_Psychedelic2 g_Psychedelic2 0 255 Apply_Psychedelic2 Default_Psychedelic2 200",
			"B_Psychedelic2 b_Psychedelic2 0 255 Apply_Psychedelic2 Default_Psychedelic2 200",
			"R_Psychedelic3 r_Psychedelic3 0 255 Apply_Psychedelic3 Default_Psychedelic3 80",
			"G_Psychedelic3 g_Psychedelic3 0 255 Apply_Psychedelic3 Default_Psychedelic3 80",
			"B_Psychedelic3 b_Psychedelic3 0 255 Apply_Psychedelic3 Default_Psychedelic3 80",
			"matrixTL_CE matrixTL_CE -100 100 Apply_CE - 0",
			"matrixTM_CE matrixTM_CE -100 100 Apply_CE - 0",
			"matrixTR_CE matrixTR_CE -100 100 Apply_CE - 0",
			"matrixML_CE matrixML_CE -100 100 Apply_CE - 0",
			"matrixPixel_CE matrixPixel_CE -100 100 Apply_CE - 0",
			"matrixMR_CE matrixMR_CE -100 100 Apply_CE - 0",
			"matrixBL_CE matrixBL_CE -100 100 Apply_CE - 0",
			"matrixBM_CE matrixBM_CE -100 100 Apply_CE - 0",
			"matrixBR_CE matrixBR_CE -100 100 Apply_CE - 0",
			"convFactor_CE convFactor_CE -100 100 Apply_CE - 0",
			"convOffset_CE convOffset_CE -255 255 Apply_CE - 0",
			"om_Transparency om_transparency 0 100 Open_Mix_Apply Open_Mix_Default 50",
		};

		/// <summary>
		/// Cell suffixes in row-major order, top-left to bottom-right. Index i here matches index i
		/// of the kernel k and of the values v below, and each run of three is one row of the saved
		/// file.
		/// </summary>
		static readonly string[] Matrix = { "TL", "TM", "TR", "ML", "Pixel", "MR", "BL", "BM", "BR" };

		static EffectsSettings Open(MainForm f)
		{
			Ui.Call(f, "menu_EffectsSettings_Click");
			Ui.Pump();
			return Ui.Get<EffectsSettings>(f, "es");
		}

		static void Close(MainForm f, EffectsSettings es)
		{
			es.Close();
			Ui.Close(f);
		}

		/// <summary>Types text into the box and leaves it, which runs its Validated handler.</summary>
		static void Type(EffectsSettings es, string box, string text)
		{
			// Only Text changes here and no focus moves, so the dialog's own validation does not
			// run and the handler has to be named.
			Ui.Find<TextBox>(es, "textBox_" + box).Text = text;
			Ui.Call(es, "textBox_" + box + "_Validated");
		}

		static string Error(EffectsSettings es, string box)
		{
			// The assertions expect "Invalid input" for a refused value, and an empty string once
			// the box is accepted or reset.
			return Ui.Get<ErrorProvider>(es, "errorProvider1").GetError(Ui.Find<TextBox>(es, "textBox_" + box));
		}

		/// <summary>Shows the button's tab and clicks the button.</summary>
		static void Press(EffectsSettings es, string button)
		{
			Button b = Ui.Find<Button>(es, "button_" + button);
			Control page = b.Parent;
			// The button must sit somewhere inside a TabPage. The loop climbs through any group
			// boxes or panels; a button outside every tab would reach a null parent and throw.
			while (!(page is TabPage))
				page = page.Parent;
			// The tab is selected first because Button.PerformClick does nothing while the button
			// cannot be selected, and buttons on a hidden tab page are not visible.
			Ui.Get<TabControl>(es, "tabControl1").SelectedTab = (TabPage)page;
			Ui.Pump(20);
			b.PerformClick();
		}

		static int Field(string name)
		{
			return Ui.Get<int>(typeof(MainForm), name);
		}

		[Fact]
		public void ValuesInRangeAreAppliedAndOthersRefused()
		{
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				foreach (string line in Boxes) {
					string[] b = line.Split(' ');
					int lo = int.Parse(b[2]), hi = int.Parse(b[3]);
					// For the Contrast_minus row lo is 20 and hi is 99. So "19", "100" and "1x"
					// must each be marked and leave step_Contrast_minus alone, then 20 and 99 must
					// each be applied.
					foreach (string bad in new[] { (lo - 1).ToString(), (hi + 1).ToString(), "1x" }) {
						// Read again before each bad value, so Apply must leave the field at
						// whatever the previous step stored, not at its default.
						int before = Field(b[1]);
						Type(es, b[0], bad);
						Assert.True(Error(es, b[0]) == "Invalid input", b[0] + " accepts " + bad);
						Press(es, b[4]);
						Assert.True(before == Field(b[1]), b[4] + " applied " + b[0] + " = " + bad);
					}
					// lo is applied before hi, so each field ends this test at its highest value;
					// for example, the matrix cells end at 100 and the offset at 255.
					foreach (int good in new[] { lo, hi }) {
						Type(es, b[0], good.ToString());
						Assert.True(Error(es, b[0]) == "", b[0] + " refuses " + good);
						Press(es, b[4]);
						Assert.True(good == Field(b[1]), b[4] + " did not apply " + b[0] + " = " + good);
					}
				}
			} finally {
				Close(f, es);
			}
		}

		/// <summary>Color Emboss divides by its factor, so 0 is refused as out of range.</summary>
		[Fact]
		public void ConvolutionFactorZeroIsRefused()
		{
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				// The range test tries only -100 and 100 for this box. This covers the 0 inside
				// that range, which the dialog still refuses.
				int before = MainForm.convFactor_CE;
				Type(es, "convFactor_CE", "0");
				Assert.Equal("Invalid input", Error(es, "convFactor_CE"));
				Press(es, "Apply_CE");
				Assert.Equal(before, MainForm.convFactor_CE);
			} finally {
				Close(f, es);
			}
		}

		[Fact]
		public void DefaultButtonsRestoreTheDefaults()
		{
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				// Non-default choices are applied first so that Open_Mix_Default has something to
				// restore; the result is checked after the loop.
				Ui.Find<RadioButton>(es, "radioButton_om_XOR").Checked = true;
				Ui.Find<CheckBox>(es, "checkBox_om_alpha_channel").Checked = true;
				Press(es, "Open_Mix_Apply");
				Assert.Equal("XOR", MainForm.om_select_operator);
				Assert.True(MainForm.om_alpha_channel);
				foreach (string line in Boxes) {
					string[] b = line.Split(' ');
					// Rows marked "-" (the matrix cells, factor and offset) have no Default
					// button.
					if (b[5] == "-")
						continue;
					// "-999" is below every lowest value (the lowest is -255), so the box first
					// carries an error mark. The field is then set to lo + 1, so Default must
					// rewrite both. For Contrast_plus: text "-999" and field 102, then after
					// Default_Contrast both read 125.
					Type(es, b[0], "-999");
					Ui.Set(typeof(MainForm), b[1], int.Parse(b[2]) + 1);
					Press(es, b[5]);
					Assert.True(int.Parse(b[6]) == Field(b[1]), b[5] + " left " + b[1] + " = " + Field(b[1]));
					Assert.Equal(b[6], Ui.Find<TextBox>(es, "textBox_" + b[0]).Text);
					if (b[5] != "Open_Mix_Default")   // that one leaves an earlier error mark
						Assert.Equal("", Error(es, b[0]));
				}
				Assert.Equal("AND", MainForm.om_select_operator);
				Assert.False(MainForm.om_alpha_channel);
			} finally {
				Close(f, es);
			}
		}

		[Fact]
		public void PsychedelicTestPreviewsAndApplyChangesTheEffect()
		{
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				Ui.Find<PictureBox>(es, "pictureBox1_Psychedelic").Image = Image.FromFile(Fx.File());
				// Base values for the three channels. Round n uses R = 9 + n, G = 200 + n and B =
				// 255 - n, all inside 0 to 255.
				int[] r = { 9, 200, 255 };
				for (int n = 1; n <= 3; n++) {
					Type(es, "R_Psychedelic" + n, (r[0] + n).ToString());
					Type(es, "G_Psychedelic" + n, (r[1] + n).ToString());
					Type(es, "B_Psychedelic" + n, (r[2] - n).ToString());
					Press(es, "Apply_Psychedelic" + n);
					Press(es, "Test_Psychedelic" + n);
					int k = n;
					// Each channel becomes its setting minus the pixel's value, cast to byte so it
					// wraps modulo 256. In round 1 a red of 100 gives (byte)(10 - 100) = 166.
					Func<Color, Color> rule = c => Fx.Rgb(c, v => (byte)(r[0] + k - v), v => (byte)(r[1] + k - v), v => (byte)(r[2] - k - v));
					Fx.Expect(Ui.Find<PictureBox>(es, "pictureBox2_Psychedelic").Image, (x, y) => rule(Fx.P(x, y)), "Test " + n);
					Ui.Call(f, "menu_None_Click");
					// The same rule must hold for the main picture after the menu effect runs, so
					// the stored values must match the ones the preview used.
					Ui.Call(f, "menu_Psychedelic" + n + "_Click");
					Fx.Expect(f, rule, "Psychedelic" + n + " after Apply");
				}
			} finally {
				Close(f, es);
			}
		}

		/// <summary>
		/// Double-clicks the sample picture so that the code's own arithmetic (pointer less the
		/// dialog's location, MainForm's borders and the tab's offset) lands on pixel (x, y).
		/// </summary>
		static void PickSample(EffectsSettings es, string tab, int x, int y)
		{
			// For example, with the dialog at (100, 50), border_w 8 and border_h 30, pixel (5, 0)
			// puts the pointer at (117, 102).
			Cursor.Position = new Point(es.Location.X + MainForm.border_w + 4 + x, es.Location.Y + MainForm.border_h + 22 + y);
			Ui.Pump(100);
			Ui.Call(es, "pictureBox1_" + tab + "_DoubleClick");
		}

		[Fact]
		public void SelectiveTabsPreviewTheirThresholdsOnTheSamplePicture()
		{
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				// u is the colour of the picked sample pixel (5, 0). near matches the applied
				// limits 30, 40 and 30 as a hue difference under 30 degrees, saturation under 0.4
				// and brightness under 0.3.
				Color u = Fx.P(5, 0);
				Func<Color, bool> near = c => {
					float d = Math.Abs(u.GetHue() - c.GetHue());
					// Hue wraps at 360: 350 against 10 gives 340, which folds to 20 and counts as
					// near.
					if (d > 300f) d = 360f - d;
					return d < 30 && Math.Abs(u.GetSaturation() - c.GetSaturation()) < 0.4f
						&& Math.Abs(u.GetBrightness() - c.GetBrightness()) < 0.3f;
				};
				foreach (string tab in new[] { "SG", "ST" }) {
					Type(es, "Hue_" + tab, "30");
					Type(es, "Saturation_" + tab, "40");
					Type(es, "Brightness_" + tab, "30");
					Press(es, "Apply_" + tab);
					// Each tab gets the sample picture before its pick, and both use the same
					// thresholds. The two previews therefore differ only in how they treat near
					// pixels: one keeps near pixels and greys the rest, the other makes near
					// pixels transparent and keeps the rest.
					Ui.Find<PictureBox>(es, "pictureBox1_" + tab).Image = Image.FromFile(Fx.File());
					PickSample(es, tab, 5, 0);
				}
				Fx.Expect(Ui.Find<PictureBox>(es, "pictureBox2_SG").Image, (x, y) =>
					near(Fx.P(x, y)) ? Fx.P(x, y) : Fx.Gray(Fx.P(x, y)), "Selective GrayScale preview");
				Fx.Expect(Ui.Find<PictureBox>(es, "pictureBox2_ST").Image, (x, y) =>
					near(Fx.P(x, y)) ? Color.Transparent : Fx.P(x, y), "Selective Transparent preview");
			} finally {
				Close(f, es);
			}
		}

		[Fact]
		public void PresetChoiceSetsTheMatrixTheColorEmbossUses()
		{
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				Ui.Find<ComboBox>(es, "comboBox_predef_effects").SelectedItem = "Gaussian Blur";
				Ui.Pump();
				// The kernel sums to 16, so a factor of 16 keeps the blur's overall brightness and
				// an offset of 0 adds nothing.
				int[] k = { 1, 2, 1, 2, 4, 2, 1, 2, 1 };
				for (int i = 0; i < 9; i++)
					Assert.Equal(k[i], Field("matrix" + Matrix[i] + "_CE"));
				Assert.Equal(16, MainForm.convFactor_CE);
				Assert.Equal(0, MainForm.convOffset_CE);
				Assert.Equal("Gaussian Blur", MainForm.combo_predef);
				// Computed from the unfiltered picture before the menu effect runs.
				Color[,] e = Fx.Conv(Fx.Grid(Fx.P), k, 16, 0);
				Ui.Call(f, "menu_Color_Emboss_Click");
				Fx.Expect(f.picScreen.Image, (x, y) => e[x, y], "Color Emboss with Gaussian Blur");
			} finally {
				Close(f, es);
			}
		}

		[Fact]
		public void ConvmatSavedThenLoadedGivesTheSameMatrixBack()
		{
			string file = Path.Combine(Directory.CreateDirectory(Fx.Dir).FullName, "matrix.convmat");
			// Indexes 0 to 8 are the cells, 9 is the factor and 10 the offset; the values include
			// the extremes -100, 100 and -255.
			string[] v = { "3", "-7", "0", "12", "-100", "100", "5", "6", "-1", "9", "-255" };
			MainForm f = Fx.Open();
			EffectsSettings es = Open(f);
			try {
				for (int i = 0; i < 9; i++)
					Type(es, "matrix" + Matrix[i] + "_CE", v[i]);
				Type(es, "convFactor_CE", v[9]);
				Type(es, "convOffset_CE", v[10]);
				FileDlg.Answer(file);
				Press(es, "Save_CE");
				// The file holds three rows of cells separated by four spaces, with CRLF line
				// ends, then a blank line, then the factor and the offset, with no line end after
				// the last value.
				Assert.Equal("3    -7    0\r\n12    -100    100\r\n5    6    -1\r\n\r\n9\r\n-255", File.ReadAllText(file));
				// Switching to a preset overwrites the fields (its centre cell is 9, not -100), so
				// the values checked after Load must come from the file.
				Ui.Find<ComboBox>(es, "comboBox_predef_effects").SelectedItem = "Sharpening 3";
				Ui.Pump();
				Assert.Equal(9, MainForm.matrixPixel_CE);
				FileDlg.Answer(file);
				Press(es, "Load_CE");
				for (int i = 0; i < 9; i++) {
					Assert.Equal(v[i], Ui.Find<TextBox>(es, "textBox_matrix" + Matrix[i] + "_CE").Text);
					Assert.Equal(int.Parse(v[i]), Field("matrix" + Matrix[i] + "_CE"));
				}
				Assert.Equal(9, MainForm.convFactor_CE);
				Assert.Equal(-255, MainForm.convOffset_CE);
			} finally {
				Close(f, es);
			}
		}
	}
}
