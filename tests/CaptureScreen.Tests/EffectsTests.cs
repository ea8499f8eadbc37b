/*
 * Tests CaptureScreen's picture effects by calling MainForm's menu, mouse and key handlers through
 * Ui, then comparing every shown pixel with a value recomputed here. Fx writes an 8 x 6 PNG of
 * known colours and opens it. It also holds the reference maths for each effect: contrast, luma
 * grey and a 3 x 3 convolution. Answers to dialogs are armed by timer before the call that opens
 * them, because ShowDialog blocks until the dialog closes. StaticsKept snapshots the static
 * settings fields before each test and restores them afterwards, so the steps and tolerances a
 * test assigns do not leak into other tests. Run calls None before an effect, so every expectation
 * depends on the original pixel alone.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	/// <summary>
	/// An 8 x 6 picture of known colours, the effects' own per-pixel rules to compare against, and
	/// helpers for the dialogs the effects open. Each colour appears twice (rows y and y + 3).
	/// </summary>
	static class Fx
	{
		public const int W = 8, H = 6;
		/// <summary>
		/// The values include channel extremes (0, 5, 250, 255), so lightening, darkening and
		/// contrast reach the clamps at both ends.
		/// </summary>
		static readonly int[] R = { 0, 40, 120, 250 }, G = { 255, 128, 5 };

		public static Color P(int x, int y)
		{
			// Example: P(2, 1) is ARGB (255, 120, 128, 60) and P(5, 0) is (255, 40, 255, 160).
			// Blue alone tells the left half from the right.
			return Color.FromArgb(255, R[x % 4], G[y % 3], x < 4 ? 60 : 160);
		}

		/// <summary>This process's folder for the test files, emptied after each test.</summary>
		public static readonly string Dir = Path.Combine(Path.GetTempPath(), "cs_fx_" + System.Diagnostics.Process.GetCurrentProcess().Id);

		/// <summary>
		/// Each call writes a new GUID-named PNG under Dir, so files never collide, and
		/// StaticsKept.Dispose removes them all.
		/// </summary>
		public static string File(Func<int, int, Color> pixel = null)
		{
			Directory.CreateDirectory(Dir);
			string path = Path.Combine(Dir, Guid.NewGuid().ToString("N") + ".png");
			using (Bitmap b = new Bitmap(W, H, PixelFormat.Format32bppArgb)) {
				for (int y = 0; y < H; y++)
					for (int x = 0; x < W; x++)
						b.SetPixel(x, y, (pixel ?? P)(x, y));
				b.Save(path, ImageFormat.Png);
			}
			return path;
		}

		public static MainForm Open()
		{
			MainForm f = Ui.NewMainForm(File());
			MainForm.selectColor_msg = false;   // no ColorSelect hint before a colour pick
			return f;
		}

		/// <summary>
		/// The grid is indexed [x, y], the order Conv and the tests' lambdas use.
		/// </summary>
		public static Color[,] Grid(Func<int, int, Color> pixel)
		{
			Color[,] g = new Color[W, H];
			for (int y = 0; y < H; y++)
				for (int x = 0; x < W; x++)
					g[x, y] = pixel(x, y);
			return g;
		}

		/// <summary>Every pixel of the picture equals rule(x, y): ARGB, or alpha alone where it is 0.</summary>
		public static void Expect(Image shown, Func<int, int, Color> rule, string what)
		{
			Bitmap b = (Bitmap)shown;
			// The size is checked first, so a resized picture fails here rather than being
			// compared on its top-left corner alone.
			Assert.Equal(new Size(W, H), b.Size);
			for (int y = 0; y < H; y++)
				for (int x = 0; x < W; x++) {
					Color e = rule(x, y), s = b.GetPixel(x, y);
					Assert.True(e.A == 0 ? s.A == 0 : e.ToArgb() == s.ToArgb(),
						what + " at (" + x + "," + y + "): expected " + e + ", shown " + s);
				}
		}

		public static void Expect(MainForm f, Func<Color, Color> rule, string what)
		{
			// The rule gets the original P colour, not the previous picture, so a test must
			// restore the opened picture before each effect it checks this way.
			Expect(f.picScreen.Image, (x, y) => rule(P(x, y)), what);
		}

		public static Color Rgb(Color c, Func<int, int> r, Func<int, int> g, Func<int, int> b)
		{
			// Alpha is carried over unchanged. The channel functions must return 0..255, or
			// FromArgb throws ArgumentException.
			return Color.FromArgb(c.A, r(c.R), g(c.G), b(c.B));
		}

		public static Color Each(Color c, Func<int, int> f)
		{
			return Rgb(c, f, f, f);
		}

		public static int Clamp(int v)
		{
			return v < 0 ? 0 : v > 255 ? 255 : v;
		}

		/// <summary>The contrast step of the effects: scaled by k around mid-grey, clamped, truncated.</summary>
		public static int Con(int v, double k)
		{
			// Example with k = 1.5: v = 120 gives (0.4706 - 0.5) * 1.5 + 0.5 = 0.4559, and times
			// 255 that is 116.25, so the result is 116. v = 250 gives 311.25 and is clamped to
			// 255.
			double c = v / 255.0;
			c -= 0.5;
			c *= k;
			c += 0.5;
			c *= 255;
			if (c < 0) c = 0;
			if (c > 255) c = 255;
			// After both clamps c lies in 0..255, so the byte cast only drops the fraction: v =
			// 128 with k = 0.5 gives 127.75, which becomes 127.
			return (byte)c;
		}

		public static double Luma(Color c)
		{
			// The weights sum to 1, so a grey (v, v, v) has a luma of about v. P(0, 0) = (0, 255,
			// 60) gives 149.685 + 6.84 = 156.525.
			return 0.299 * c.R + 0.587 * c.G + 0.114 * c.B;
		}

		public static Color Gray(Color c)
		{
			int v = (byte)Luma(c);
			return Color.FromArgb(c.A, v, v, v);
		}

		/// <summary>
		/// The 3 x 3 convolution on each colour channel; the kernel k is TL TM TR ML Pixel MR BL BM
		/// BR. The one-pixel border keeps its colour.
		/// </summary>
		public static Color[,] Conv(Color[,] s, int[] k, int factor, int offset)
		{
			// The clone keeps the border pixels, and the sums read only s, so pixels already
			// written to d never feed their neighbours.
			Color[,] d = (Color[,])s.Clone();
			for (int y = 1; y < H - 1; y++)
				for (int x = 1; x < W - 1; x++) {
					int[] v = new int[3];
					for (int j = 0; j < 3; j++)
						for (int i = 0; i < 3; i++) {
							Color c = s[x - 1 + i, y - 1 + j];
							// k[j * 3 + i] walks the kernel row by row: j is the row above, at or
							// below the pixel, and i the column from left to right.
							v[0] += c.R * k[j * 3 + i];
							v[1] += c.G * k[j * 3 + i];
							v[2] += c.B * k[j * 3 + i];
						}
					for (int n = 0; n < 3; n++)
						v[n] = Clamp(v[n] / factor + offset);
					d[x, y] = Color.FromArgb(s[x, y].A, v[0], v[1], v[2]);
				}
			return d;
		}

		/// <summary>
		/// Runs act on the next modal dialog (a Form shown by ShowDialog) once it shows and, in a
		/// file dialog, once Mono has listed the folder: its listing thread kills the process if it
		/// reports after the dialog is gone.
		/// </summary>
		public static void OnModal(Action<Form> act)
		{
			// A Windows Forms timer ticks on the UI thread, so it fires inside the message loop
			// that ShowDialog runs. OnModal must therefore be armed before the call that opens the
			// dialog.
			Timer t = new Timer();
			t.Interval = 50;
			t.Tick += delegate {
				foreach (Form f in Application.OpenForms)
					if (f.Visible && f.Modal) {
						// The timer is stopped at the first visible modal form, so act runs once,
						// on one dialog.
						t.Stop();
						t.Dispose();
						foreach (Control c in f.Controls)
							if (c is ListView)
								Ui.WaitFor(() => Listed(c), 10000);
						Ui.Pump(50);
						act(f);
						return;
					}
			};
			t.Start();
		}

		public static void Press(Control parent, string text)
		{
			// Only the direct children of parent are searched. The first visible Button whose Text
			// equals text exactly is clicked.
			foreach (Control c in parent.Controls)
				if (c is Button && c.Text == text && c.Visible) {
					((Button)c).PerformClick();
					return;
				}
			throw new InvalidOperationException("no button " + text);
		}

		static bool Listed(Control fileView)
		{
			// vfs and worker are read by field name through Ui.Get. A view without vfs, or without
			// a worker thread, counts as listed.
			object vfs = Ui.Get<object>(fileView, "vfs");
			System.Threading.Thread worker = vfs == null ? null : Ui.Get<System.Threading.Thread>(vfs, "worker");
			return worker == null || !worker.IsAlive;
		}

		/// <summary>Places the pointer on picture pixel (x, y) and double-clicks through the handler.</summary>
		public static void DoubleClickPixel(MainForm f, int x, int y)
		{
			// PointToScreen turns the picture-box point into screen coordinates, so the pointer
			// lies over pixel (x, y) when the handler is called.
			Cursor.Position = f.picScreen.PointToScreen(new Point(x, y));
			Ui.Pump(100);
			Ui.Call(f, "picScreen_DoubleClick");
		}
	}

	/// <summary>Restores the static fields of MainForm and EffectsSettings a test changes.</summary>
	public abstract class StaticsKept : IDisposable
	{
		/// <summary>
		/// Each field is paired with a boxed copy of its value, so later assignments in a test
		/// leave the snapshot unchanged.
		/// </summary>
		readonly List<KeyValuePair<FieldInfo, object>> kept = new List<KeyValuePair<FieldInfo, object>>();

		/// <summary>
		/// xUnit creates a new test-class instance for each test and disposes it afterwards, so
		/// this snapshot is taken before every test and put back after it.
		/// </summary>
		protected StaticsKept()
		{
			foreach (Type t in new[] { typeof(MainForm), typeof(EffectsSettings) })
				foreach (FieldInfo fi in t.GetFields(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic))
					if (!fi.IsLiteral && !fi.IsInitOnly && (fi.FieldType.IsValueType || fi.FieldType == typeof(string)))
						kept.Add(new KeyValuePair<FieldInfo, object>(fi, fi.GetValue(null)));
		}

		public void Dispose()
		{
			foreach (var k in kept)
				k.Key.SetValue(null, k.Value);
			if (Directory.Exists(Fx.Dir))
				Directory.Delete(Fx.Dir, true);
		}
	}

	public class EffectsTests : StaticsKept
	{
		/// <summary>
		/// The item names the handler menu_&lt;item&gt;_Click. None runs first, so the effect
		/// starts from the opened picture that Expect(MainForm, ...) compares against.
		/// </summary>
		static void Run(MainForm f, string item)
		{
			Ui.Call(f, "menu_None_Click");
			Ui.Call(f, "menu_" + item + "_Click");
		}

		[Fact]
		public void NoneShowsTheOpenedPictureAgainAndDropsTheHistory()
		{
			MainForm f = Fx.Open();
			try {
				Ui.Call(f, "menu_Invert_Click");
				Ui.Call(f, "menu_None_Click");
				Fx.Expect(f, c => c, "None");
				Ui.Call(f, "menu_Undo_Click");
				Fx.Expect(f, c => c, "Undo after None");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void LightenAndDarkenMoveEveryChannelByTheirStep()
		{
			// The steps are plain channel amounts: Lighten 40 takes R 250 to 255 through Math.Min,
			// and Darken 30 takes G 5 to 0.
			MainForm.step_Lighten = 40;
			MainForm.step_Darken = 30;
			MainForm f = Fx.Open();
			try {
				Run(f, "Lighten");
				Fx.Expect(f, c => Fx.Each(c, v => Math.Min(255, v + 40)), "Lighten");
				Run(f, "Darken");
				Fx.Expect(f, c => Fx.Each(c, v => Math.Max(0, v - 30)), "Darken");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void ContrastPlusAndMinusScaleAroundMidGrey()
		{
			// These steps are percentages: 150 is compared with Con factor 1.5 and 50 with 0.5.
			MainForm.step_Contrast_plus = 150;
			MainForm.step_Contrast_minus = 50;
			MainForm f = Fx.Open();
			try {
				Run(f, "Contrast_plus");
				Fx.Expect(f, c => Fx.Each(c, v => Fx.Con(v, 1.5)), "Contrast +");
				Run(f, "Contrast_minus");
				Fx.Expect(f, c => Fx.Each(c, v => Fx.Con(v, 0.5)), "Contrast -");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void ColorPlusAndMinusStepEachChannelByItsOwnStep()
		{
			MainForm.step_Color_plus_R = 10; MainForm.step_Color_plus_G = 20; MainForm.step_Color_plus_B = 100;
			MainForm.step_Color_minus_R = 50; MainForm.step_Color_minus_G = 60; MainForm.step_Color_minus_B = 70;
			MainForm f = Fx.Open();
			try {
				Run(f, "Color_plus");
				Fx.Expect(f, c => Fx.Rgb(c, v => Fx.Clamp(v + 10), v => Fx.Clamp(v + 20), v => Fx.Clamp(v + 100)), "Color +");
				Run(f, "Color_minus");
				Fx.Expect(f, c => Fx.Rgb(c, v => Fx.Clamp(v - 50), v => Fx.Clamp(v - 60), v => Fx.Clamp(v - 70)), "Color -");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void RgbSubmenuItemsEachChangeOnlyTheirChannels()
		{
			MainForm.step_Red_plus = 11; MainForm.step_Red_minus = 45;
			MainForm.step_Green_plus = 33; MainForm.step_Green_minus = 44;
			MainForm.step_Blue_plus = 99; MainForm.step_Blue_minus = 66;
			// same keeps a channel and zero clears it. An _only item zeroes the other two
			// channels; a _null item zeroes its own.
			Func<int, int> same = v => v, zero = v => 0;
			var items = new Dictionary<string, Func<Color, Color>> {
				{ "Red_plus", c => Fx.Rgb(c, v => Fx.Clamp(v + 11), same, same) },
				{ "Red_minus", c => Fx.Rgb(c, v => Fx.Clamp(v - 45), same, same) },
				{ "Green_plus", c => Fx.Rgb(c, same, v => Fx.Clamp(v + 33), same) },
				{ "Green_minus", c => Fx.Rgb(c, same, v => Fx.Clamp(v - 44), same) },
				{ "Blue_plus", c => Fx.Rgb(c, same, same, v => Fx.Clamp(v + 99)) },
				{ "Blue_minus", c => Fx.Rgb(c, same, same, v => Fx.Clamp(v - 66)) },
				{ "Red_only", c => Fx.Rgb(c, same, zero, zero) },
				{ "Green_only", c => Fx.Rgb(c, zero, same, zero) },
				{ "Blue_only", c => Fx.Rgb(c, zero, zero, same) },
				{ "Red_null", c => Fx.Rgb(c, zero, same, same) },
				{ "Green_null", c => Fx.Rgb(c, same, zero, same) },
				{ "Blue_null", c => Fx.Rgb(c, same, same, zero) },
			};
			MainForm f = Fx.Open();
			try {
				// Every item goes through Run, so each starts from the opened picture and the
				// dictionary's order does not matter.
				foreach (var item in items) {
					Run(f, item.Key);
					Fx.Expect(f, item.Value, item.Key);
				}
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void GrayScaleAndInvert()
		{
			MainForm f = Fx.Open();
			try {
				Run(f, "GrayScale");
				Fx.Expect(f, Fx.Gray, "GrayScale");
				Run(f, "Invert");
				Fx.Expect(f, c => Fx.Each(c, v => 255 - v), "Invert");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void UndoAndRedoWalkTheHistoryInOrder()
		{
			Func<Color, Color> inv = c => Fx.Each(c, v => 255 - v);
			MainForm f = Fx.Open();
			try {
				// The handlers are called directly, not through Run, so the effects stack:
				// GrayScale acts on the inverted picture.
				Ui.Call(f, "menu_Invert_Click");
				Ui.Call(f, "menu_GrayScale_Click");
				Ui.Call(f, "menu_Undo_Click");
				Fx.Expect(f, inv, "first Undo");
				Ui.Call(f, "menu_Undo_Click");
				Fx.Expect(f, c => c, "second Undo");
				Ui.Call(f, "menu_Undo_Click");
				Fx.Expect(f, c => c, "Undo with nothing left");
				Ui.Call(f, "menu_Redo_Click");
				Fx.Expect(f, inv, "first Redo");
				Ui.Call(f, "menu_Redo_Click");
				// Example: P(0, 0) = (0, 255, 60) inverts to (255, 0, 195), and its luma is 76.245
				// + 22.23 = 98.475, so the grey is 98.
				Fx.Expect(f, c => Fx.Gray(inv(c)), "second Redo");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void SelectionModeLimitsAnEffectToInsideTheDraggedRectangle()
		{
			MainForm f = Fx.Open();
			try {
				Ui.Call(f, "menu_selection_Click");
				// The drag runs up and left, from (6, 4) to (2, 1), so select_rect must be built
				// from the smaller corner: x 2 with width 4, y 1 with height 3.
				Ui.Call(f, "picScreen_MouseDown", null, new MouseEventArgs(MouseButtons.Left, 1, 6, 4, 0));
				Ui.Call(f, "picScreen_MouseMove", null, new MouseEventArgs(MouseButtons.Left, 0, 2, 1, 0));
				Ui.Call(f, "picScreen_MouseUp", null, new MouseEventArgs(MouseButtons.Left, 1, 2, 1, 0));
				Assert.Equal(new Rectangle(2, 1, 4, 3), MainForm.select_rect);
				Ui.Call(f, "menu_Invert_Click");
				// Inside means strictly between the edges: x 3..5, y 2..3.
				Fx.Expect(f.picScreen.Image, (x, y) => x > 2 && x < 6 && y > 1 && y < 4
					? Fx.Each(Fx.P(x, y), v => 255 - v) : Fx.P(x, y), "Invert in selection");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void PsychedelicOneToThreeSubtractFromTheirReference()
		{
			MainForm.r_Psychedelic1 = 128; MainForm.g_Psychedelic1 = 10; MainForm.b_Psychedelic1 = 255;
			MainForm.r_Psychedelic2 = 200; MainForm.g_Psychedelic2 = 0; MainForm.b_Psychedelic2 = 100;
			MainForm.r_Psychedelic3 = 7; MainForm.g_Psychedelic3 = 80; MainForm.b_Psychedelic3 = 60;
			int[][] refs = { new[] { 128, 10, 255 }, new[] { 200, 0, 100 }, new[] { 7, 80, 60 } };
			MainForm f = Fx.Open();
			try {
				for (int n = 0; n < 3; n++) {
					int[] r = refs[n];
					Run(f, "Psychedelic" + (n + 1));
					// The byte cast wraps rather than clamps: reference G 10 minus pixel G 255 is
					// -245, which becomes 11.
					Fx.Expect(f, c => Fx.Rgb(c, v => (byte)(r[0] - v), v => (byte)(r[1] - v), v => (byte)(r[2] - v)), "Psychedelic" + (n + 1));
				}
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void BlackWhiteMaxIsGreyThenContrastByTheFactor()
		{
			// Unlike the percentage steps, this value is the contrast factor itself: 3 means
			// Con(v, 3).
			MainForm.contrast_BW_max = 3;
			MainForm f = Fx.Open();
			try {
				Run(f, "BWmax");
				Fx.Expect(f, c => Fx.Each(Fx.Gray(c), v => Fx.Con(v, 3)), "B/W max");
			} finally {
				Ui.Close(f);
			}
		}

		/// <summary>
		/// The pixel is greyed, then contrasted by k. A result whose luma is under the cut takes
		/// the chosen colour with the pixel's alpha. Example with k = 2: P(3, 2) = (250, 5, 160)
		/// greys to 95, contrasts to 62.5 and truncates to 62, which is under 100, so it is
		/// painted. P(0, 0) greys to 156, contrasts to 184 and stays grey.
		/// </summary>
		static Color UniColor(Color c, int k, Color user)
		{
			Color g = Fx.Each(Fx.Gray(c), v => Fx.Con(v, k));
			double cut = k < 10 ? 100 : k < 20 ? 200 : 220;
			return Fx.Luma(g) < cut ? Color.FromArgb(g.A, user) : g;
		}

		static void ChooseColour(MainForm f, Color colour)
		{
			// The colour is set before the dialog opens, and the dialog is then closed with OK, so
			// the effect receives this colour.
			Ui.Get<ColorDialog>(f, "colorDialog1").Color = colour;
			Fx.OnModal(d => Fx.Press(d, "OK"));
		}

		[Fact]
		public void UniColorMaxPaintsDarkPixelsInTheColourChosen()
		{
			MainForm.contrast_UniColor_max = 2;
			Color user = Color.FromArgb(255, 12, 34, 56);
			MainForm f = Fx.Open();
			try {
				// A cancelled colour dialog must leave the picture exactly as opened.
				Fx.OnModal(d => Fx.Press(d, "Cancel"));
				Run(f, "UniColormax");
				Fx.Expect(f, c => c, "UniColor max cancelled");
				ChooseColour(f, user);
				Run(f, "UniColormax");
				Fx.Expect(f, c => UniColor(c, 2, user), "UniColor max");
			} finally {
				Ui.Close(f);
			}
		}

		/// <summary>
		/// The weights sum to 11 - 8 = 3 and the tests divide by 3, so a flat area keeps its colour
		/// and only differences between neighbours are amplified.
		/// </summary>
		static readonly int[] Sketch = { 0, -2, 0, -2, 11, -2, 0, -2, 0 };

		[Fact]
		public void BlackWhiteSketchIsSketchKernelThenGreyThenContrast()
		{
			MainForm.contrast_BW_Sketch = 2;
			Color[,] e = Fx.Conv(Fx.Grid(Fx.P), Sketch, 3, 0);
			MainForm f = Fx.Open();
			try {
				Run(f, "BW_Sketch");
				Fx.Expect(f.picScreen.Image, (x, y) => Fx.Each(Fx.Gray(e[x, y]), v => Fx.Con(v, 2)), "B/W Sketch");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void UniColorSketchPaintsDarkSketchPixelsInTheColourChosen()
		{
			MainForm.contrast_UniColor_Sketch = 3;
			Color user = Color.FromArgb(255, 200, 10, 90);
			Color[,] e = Fx.Conv(Fx.Grid(Fx.P), Sketch, 3, 0);
			MainForm f = Fx.Open();
			try {
				ChooseColour(f, user);
				Run(f, "UniColor_Sketch");
				Fx.Expect(f.picScreen.Image, (x, y) => UniColor(e[x, y], 3, user), "UniColor Sketch");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void GrayScaleEmbossIsGreyThenTheEmbossKernel()
		{
			// Here grey comes before the kernel. Its weights sum to 0, so with factor 1 and offset
			// 128 a flat area becomes (128, 128, 128).
			Color[,] e = Fx.Conv(Fx.Grid((x, y) => Fx.Gray(Fx.P(x, y))), new[] { 2, 0, 0, 0, -1, 0, 0, 0, -1 }, 1, 128);
			MainForm f = Fx.Open();
			try {
				Run(f, "GrayScale_Emboss");
				Fx.Expect(f.picScreen.Image, (x, y) => e[x, y], "GrayScale Emboss");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void ColorEmbossUsesTheSettingsMatrix()
		{
			// k lists the settings below in the same top-left to bottom-right order. Its weights
			// sum to 1, followed by division by 2 and an offset of 40.
			int[] k = { 1, -2, 0, 3, 1, -1, 0, 2, -3 };
			MainForm.matrixTL_CE = 1; MainForm.matrixTM_CE = -2; MainForm.matrixTR_CE = 0;
			MainForm.matrixML_CE = 3; MainForm.matrixPixel_CE = 1; MainForm.matrixMR_CE = -1;
			MainForm.matrixBL_CE = 0; MainForm.matrixBM_CE = 2; MainForm.matrixBR_CE = -3;
			MainForm.convFactor_CE = 2; MainForm.convOffset_CE = 40;
			Color[,] e = Fx.Conv(Fx.Grid(Fx.P), k, 2, 40);
			MainForm f = Fx.Open();
			try {
				Run(f, "Color_Emboss");
				Fx.Expect(f.picScreen.Image, (x, y) => e[x, y], "Color Emboss");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void ColorToTransparentClearsExactlyTheColourDoubleClicked()
		{
			MainForm f = Fx.Open();
			try {
				// Run arms the colour pick. The fill-picture dialog opens on the double-click, so
				// the Cancel watch must be armed before that.
				Run(f, "ColorToTransparent");
				Fx.OnModal(d => Fx.Press(d, "Cancel"));   // no picture to fill the holes with
				Fx.DoubleClickPixel(f, 2, 1);
				// P(2, 1) = (255, 120, 128, 60) appears again only at (2, 4). Just those two
				// pixels must reach alpha 0.
				Color picked = Fx.P(2, 1);
				Fx.Expect(f, c => c == picked ? Color.FromArgb(0, c) : c, "Color To Transparent");
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void SelectiveTransparentClearsColoursNearTheOneDoubleClickedAndFillsThem()
		{
			// These are compared below as 30 degrees of hue, and as 0.4 and 0.3 on the 0..1
			// saturation and brightness scales.
			MainForm.hue_ST = 30; MainForm.saturation_ST = 40; MainForm.brightness_ST = 30;
			Color fill = Color.FromArgb(255, 1, 2, 3);
			string fillFile = Fx.File((x, y) => fill);
			MainForm f = Fx.Open();
			try {
				Run(f, "Selective_Transparent");
				// The file dialog opened by the pick is answered with the uniform fill picture, so
				// every cleared pixel must show (1, 2, 3).
				FileDlg.Answer(fillFile);
				Fx.DoubleClickPixel(f, 5, 0);
				Color u = Fx.P(5, 0);
				Func<Color, bool> near = c => {
					float d = Math.Abs(u.GetHue() - c.GetHue());
					// The hue difference is taken the short way round the circle: 350 and 10
					// degrees differ by 20, not 340.
					if (d > 180f) d = 360f - d;
					return d <= 30 && Math.Abs(u.GetSaturation() - c.GetSaturation()) <= 0.4f
						&& Math.Abs(u.GetBrightness() - c.GetBrightness()) <= 0.3f;
				};
				Fx.Expect(f, c => near(c) ? fill : c, "Selective Transparent");
				int count = 0;
				foreach (Color c in Fx.Grid(Fx.P))
					count += near(c) ? 1 : 0;
				// At least 4 pixels, more than the picked colour's own two, must be near, and at
				// least 4 must not be. This shows the tolerances both take in other colours and
				// leave some out.
				Assert.InRange(count, 4, Fx.W * Fx.H - 4);
			} finally {
				Ui.Close(f);
			}
		}

		/// <summary>A key press as Mono hands it to the form (WM_KEYDOWN); true when it was taken.</summary>
		static bool Key(MainForm f, Keys key)
		{
			// The message goes to the form's own handle with the key code as wParam.
			// PreProcessMessage reports whether the form handled it.
			Message m = Message.Create(f.Handle, 0x100, (IntPtr)key, IntPtr.Zero);
			return f.PreProcessMessage(ref m);
		}

		[Fact]
		public void AnEffectsKeyRunsOnlyWhileThereIsAPicture()
		{
			MainForm f = Fx.Open();
			try {
				Assert.True(Key(f, Keys.F9));
				// A taken F9 must leave exactly one entry in the undo list.
				Assert.Single(Ui.Get<System.Collections.ObjectModel.Collection<Bitmap>>(f, "col_undo"));
				Ui.Call(f, "menu_Clear_Click");
				Assert.False(Key(f, Keys.F9));
				Assert.Null(f.picScreen.Image);
			} finally {
				Ui.Close(f);
			}
		}

		[Fact]
		public void APickCalledOffByARightClickLeavesNoEffectArmed()
		{
			MainForm f = Fx.Open();
			try {
				Ui.Call(f, "menu_Selective_GrayScale_Click");
				// The right click calls off the pending Selective GrayScale pick, so the later
				// double-click must run Color To Transparent alone, with no grey.
				Ui.Call(f, "picScreen_MouseClick", null, new MouseEventArgs(MouseButtons.Right, 1, 3, 3, 0));
				Ui.Call(f, "menu_ColorToTransparent_Click");
				Fx.OnModal(d => Fx.Press(d, "Cancel"));
				Fx.DoubleClickPixel(f, 2, 1);
				Color picked = Fx.P(2, 1);
				Fx.Expect(f, c => c == picked ? Color.FromArgb(0, c) : c, "Color To Transparent");
			} finally {
				Ui.Close(f);
			}
		}

		/// <summary>
		/// Red on the left, hue 287 (73 degrees from red the short way round) on the right: with
		/// tolerances 0 only red is kept; with hue tolerance 90 both are.
		/// </summary>
		[Fact]
		public void SelectiveGrayScaleMeasuresHueRoundTheCircleAndKeepsAColourAtTheTolerance()
		{
			Color red = Color.FromArgb(255, 0, 0), purple = Color.FromArgb(200, 0, 255);
			// Fx.Open is not used because this picture differs, so the colour-pick hint is
			// switched off by hand.
			MainForm f = Ui.NewMainForm(Fx.File((x, y) => x < 4 ? red : purple));
			MainForm.selectColor_msg = false;
			try {
				// With all three tolerances at 0, only exact red keeps its colour, and purple is
				// greyed.
				MainForm.hue_SG = MainForm.saturation_SG = MainForm.brightness_SG = 0;
				Ui.Call(f, "menu_Selective_GrayScale_Click");
				Fx.DoubleClickPixel(f, 1, 1);
				Fx.Expect(f.picScreen.Image, (x, y) => x < 4 ? red : Fx.Gray(purple), "tolerances 0");

				// None restores the two-colour picture, so the second pick starts from purple
				// again.
				Ui.Call(f, "menu_None_Click");
				MainForm.hue_SG = 90; MainForm.saturation_SG = MainForm.brightness_SG = 100;
				Ui.Call(f, "menu_Selective_GrayScale_Click");
				Fx.DoubleClickPixel(f, 1, 1);
				Fx.Expect(f.picScreen.Image, (x, y) => x < 4 ? red : purple, "hue tolerance 90");
			} finally {
				Ui.Close(f);
			}
		}
	}
}
