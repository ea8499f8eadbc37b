/*
 * Checks MainForm's window commands: the size shown in the title, preset and fitted sizes,
 * selection by mouse drags, menu switching, transparency, topmost, no-border mode and arrow keys.
 * Pictures come from FileDlg.Png with colours that change by position, so each pixel can be
 * checked for inversion; each test closes with FileDlg.Close and resets the MainForm statics it
 * changed.
 */
using System;
using System.Collections.Specialized;
using System.Drawing;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	public class WindowTests
	{
		static string Picture(int w, int h)
		{
			// Pixel (x, y) gets red 200, green 5x mod 256 and blue 7y mod 256; for example (10,
			// 20) gives (200, 50, 140). Red 200 inverts to 55, so every inverted pixel differs
			// from its original.
			return FileDlg.Png(w, h, (x, y) => Color.FromArgb(200, (x * 5) % 256, (y * 7) % 256));
		}

		static Point PictureOnScreen(MainForm form)
		{
			return form.picScreen.PointToScreen(Point.Empty);
		}

		static MenuItem Item(MainForm form, string name)
		{
			return Ui.Get<MenuItem>(form, name);
		}

		[Fact]
		public void ShowSizeTogglesTheSizeInTheTitle()
		{
			string file = Picture(300, 200);
			MainForm form = Ui.NewMainForm(file);
			try {
				Ui.Call(form, "menu_Show_Size_Click");
				Assert.Equal("300 x 200 - CaptureScreen", form.Text);
				Ui.Call(form, "menu_Show_Size_Click");
				Assert.Equal(System.IO.Path.GetFileName(file) + " - CaptureScreen", form.Text);

				// With no picture the title follows the window's picture area.
				Ui.Call(form, "menu_Clear_Click");
				Ui.Call(form, "menu_Show_Size_Click");
				Assert.Equal(form.picScreen.Width + " x " + form.picScreen.Height + " - CaptureScreen", form.Text);
				Ui.Call(form, "menu_Show_Size_Click");
				Assert.Equal("CaptureScreen", form.Text);
			} finally {
				FileDlg.Close(form);
			}
		}

		/// <summary>Size1-5 give the picture area the stored pairs, as Set Size stores them.</summary>
		[Fact]
		public void SizePresetsSizeThePictureArea()
		{
			MainForm form = Ui.NewMainForm();
			try {
				StringCollection sizes = Ui.Get<StringCollection>(form, "sizeCol");
				sizes.AddRange(new[] { "320", "240", "250", "150", "500", "100", "150", "350" });
				// The first expected size, 400 x 300, is not among the added strings, so the pairs
				// serve Size2 to Size5 in order: the third and fourth strings, 250 and 150, give
				// Size3 250 x 150.
				Size[] expected = { new Size(400, 300), new Size(320, 240), new Size(250, 150), new Size(500, 100), new Size(150, 350) };
				for (int n = 0; n < 5; n++) {
					Ui.Call(form, "menu_Size" + (n + 1) + "_Click");
					Ui.Pump(50);
					Assert.Equal(expected[n], form.picScreen.Size);
				}
				MainForm.show_AboutNoBorderMode = false;
				Ui.Call(form, "menu_No_Border_Mode_Click");
				Ui.Call(form, "menu_Size2_Click");
				Ui.Pump(50);
				// In no-border mode, Size2 sets the form's own size to 320 x 240.
				Assert.Equal(new Size(320, 240), form.Size);
			} finally {
				MainForm.show_AboutNoBorderMode = true;
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void ShowEntireImageFitsTheWindowToThePictureOrItsStretchedSize()
		{
			MainForm form = Ui.NewMainForm(Picture(300, 200));
			try {
				form.Size = new Size(500, 400);
				Ui.Call(form, "menu_Show_Entire_Image_Click");
				Ui.Pump(50);
				Assert.Equal(new Size(300, 200), form.picScreen.Size);

				// A picture wider than the screen (1024 here) less 8 is shown stretched, its ratio
				// kept, and selection is then off.
				FileDlg.Answer(Picture(1100, 500));
				Ui.Call(form, "menu_Open_Click");
				Assert.Equal(PictureBoxSizeMode.StretchImage, form.picScreen.SizeMode);
				// The height keeps the ratio: 1016 x 500 / 1100 = 461.8, cut to 461.
				Assert.Equal(new Size(1016, 461), form.Size);
				Assert.False(Item(form, "menu_selection").Enabled);
				form.Size = new Size(300, 300);
				Ui.Call(form, "menu_Show_Entire_Image_Click");
				// The command undoes the later resize and brings back the stretched size, not the
				// picture's 1100 x 500.
				Assert.Equal(new Size(1016, 461), form.Size);
			} finally {
				FileDlg.Close(form);
			}
		}

		/// <summary>Drags made with the picture's own mouse handlers.</summary>
		static void Drag(MainForm form, int x0, int y0, int x1, int y1)
		{
			// A single move between down and up, so the handlers see a drag straight from the
			// first point to the second.
			Ui.Call(form, "picScreen_MouseDown", null, new MouseEventArgs(MouseButtons.Left, 1, x0, y0, 0));
			Ui.Call(form, "picScreen_MouseMove", null, new MouseEventArgs(MouseButtons.Left, 0, x1, y1, 0));
			Ui.Call(form, "picScreen_MouseUp", null, new MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0));
		}

		static bool Inverted(Bitmap before, Image after, int x, int y)
		{
			Color a = before.GetPixel(x, y), b = ((Bitmap)after).GetPixel(x, y);
			// Red, green and blue must each equal 255 less the original; alpha is not compared.
			return b.R == 255 - a.R && b.G == 255 - a.G && b.B == 255 - a.B;
		}

		[Fact]
		public void SelectionModeLimitsEffectsToTheInsideOfTheDraggedRectangle()
		{
			MainForm form = Ui.NewMainForm(Picture(200, 150));
			// Copied, so the comparisons see the picture as it was before any effect.
			Bitmap original = new Bitmap(Ui.Shown(form));
			Point window = form.Location;
			try {
				Ui.Call(form, "menu_selection_Click");
				Drag(form, 20, 10, 50, 40);
				Assert.Equal(new Rectangle(20, 10, 30, 30), MainForm.select_rect);
				Assert.Equal(window, form.Location);
				Ui.Call(form, "menu_Invert_Click");
				Bitmap shown = Ui.Shown(form);
				// The scanned band reaches five pixels past each edge; only pixels strictly inside
				// change, so (20, 25) on the edge keeps its colour while (21, 25) is inverted.
				for (int y = 5; y < 45; y++)
					for (int x = 15; x < 55; x++)
						Assert.True(Inverted(original, shown, x, y) == (x > 20 && x < 50 && y > 10 && y < 40), x + "," + y);
				Ui.Call(form, "menu_Undo_Click");

				// Dragged up and to the left from (120, 90) the rectangle is the same shape.
				Drag(form, 120, 90, 90, 60);
				Assert.Equal(new Rectangle(90, 60, 30, 30), MainForm.select_rect);
				Ui.Call(form, "menu_Invert_Click");
				Assert.True(Inverted(original, Ui.Shown(form), 105, 75));
				// (35, 25) was inside the first rectangle, and it is not inverted now, which also
				// shows that Undo restored it.
				Assert.False(Inverted(original, Ui.Shown(form), 35, 25));
				Ui.Call(form, "menu_Undo_Click");

				// A click without a drag leaves an empty rectangle, which selects everything; so
				// does leaving selection mode.
				Drag(form, 70, 70, 70, 70);
				Ui.Call(form, "menu_Invert_Click");
				Assert.True(Inverted(original, Ui.Shown(form), 0, 0) && Inverted(original, Ui.Shown(form), 199, 149));
				Ui.Call(form, "menu_Undo_Click");
				Drag(form, 20, 10, 50, 40);
				Ui.Call(form, "menu_selection_Click");
				Ui.Call(form, "menu_Invert_Click");
				Assert.True(Inverted(original, Ui.Shown(form), 0, 0));

				// Outside selection mode a left drag moves the window instead.
				Drag(form, 20, 10, 50, 40);
				// The window follows the drag of 30 right and 30 down from where it started.
				Assert.Equal(new Point(window.X + 30, window.Y + 30), form.Location);
			} finally {
				MainForm.select_rect = Rectangle.Empty;
				MainForm.select_point = Point.Empty;
				FileDlg.Close(form);
			}
		}

		/// <summary>
		/// The handler reopens the context menu, whose loop fires no timers under Mono, so a
		/// thread posts the closing of the menu's popup window.
		/// </summary>
		[Fact]
		public void ShowAllAndSimpleMenuSwitchTheMenuAndReopenIt()
		{
			MainForm form = Ui.NewMainForm(Picture(200, 150));
			ContextMenu menu = Ui.Get<ContextMenu>(form, "contextMenu1");
			// The popup window is a private field of the Menu base class, read by reflection
			// inside the posted delegate.
			FieldInfo popup = typeof(Menu).GetField("Wnd", BindingFlags.NonPublic | BindingFlags.Instance);
			int shown = 0;
			bool done = false;
			Thread closer = new Thread(() => {
				while (!done) {
					Thread.Sleep(50);
					// Posted to the form's thread, where the popup can be read and hidden; shown
					// counts each time it is hidden here.
					form.BeginInvoke((Action)(() => {
						Control wnd = (Control)popup.GetValue(menu);
						if (wnd != null && wnd.Visible) {
							shown++;
							wnd.Hide();
						}
					}));
				}
			});
			try {
				Assert.False(Item(form, "menu_Open").Visible);
				closer.Start();
				Ui.Call(form, "menu_full_menu_Click");
				Assert.Equal("Simple Menu", Item(form, "menu_full_menu").Text);
				Assert.True(MainForm.showall);
				foreach (string name in new[] { "menu_Open", "menu_Image_Size", "menu_Thumbnail", "menu_Effects", "menu_No_Border_Mode", "menu_selection", "menu_Exit" })
					Assert.True(Item(form, name).Visible, name);
				Ui.Call(form, "menu_full_menu_Click");
				Assert.Equal("Show All", Item(form, "menu_full_menu").Text);
				Assert.False(MainForm.showall);
				Assert.False(Item(form, "menu_Open").Visible);
				Assert.Equal(2, shown);
			} finally {
				done = true;
				closer.Join();
				Ui.Pump();
				MainForm.showall = false;
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void TransparentModeAndTopToggle()
		{
			MainForm form = Ui.NewMainForm(Picture(200, 150));
			try {
				Assert.Equal(1.0, form.Opacity);
				Ui.Call(form, "menu_Transparent_Click");
				Assert.Equal(MainForm.opacity, form.Opacity);
				Assert.Equal(Color.Transparent, form.picScreen.BackColor);
				Ui.Call(form, "menu_Transparent_Click");
				Assert.Equal(1.0, form.Opacity);
				Assert.Equal(Color.GhostWhite, form.picScreen.BackColor);

				// The form starts topmost, so the first click turns it off; the finally sets the
				// static back to true.
				Ui.Call(form, "menu_Top_Click");
				Assert.False(form.TopMost);
				Assert.False(MainForm.topMost);
				Ui.Call(form, "menu_Top_Click");
				Assert.True(form.TopMost);
				Assert.True(MainForm.topMost);
			} finally {
				MainForm.topMost = true;
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void NoBorderModeKeepsThePictureInPlaceAndShowsItsNoteOnce()
		{
			MainForm form = Ui.NewMainForm(Picture(300, 200));
			try {
				Point at = PictureOnScreen(form);
				Ui.Call(form, "menu_No_Border_Mode_Click");
				Ui.Pump();
				Assert.Equal(FormBorderStyle.None, form.FormBorderStyle);
				// Without a border the window shrinks to the 300 x 200 picture, while the picture
				// stays at the same place on screen.
				Assert.Equal(new Size(300, 200), form.Size);
				Assert.Equal(at, PictureOnScreen(form));
				Assert.Equal(Color.Gainsboro, form.picScreen.BackColor);
				AboutNoBorderMode note = Ui.Get<AboutNoBorderMode>(form, "anbm");
				Assert.True(note.Visible);
				Ui.Find<CheckBox>(note, "checkBox_Show").Checked = true;
				// Ticking the box clears show_AboutNoBorderMode, so a checked box means the note
				// is not to show again.
				Assert.False(MainForm.show_AboutNoBorderMode);

				Ui.Call(form, "menu_No_Border_Mode_Click");
				Ui.Pump();
				Assert.Equal(FormBorderStyle.Sizable, form.FormBorderStyle);
				Assert.Equal(at, PictureOnScreen(form));
				Assert.False(note.Visible);

				Ui.Call(form, "menu_No_Border_Mode_Click");
				Ui.Pump();
				Assert.Same(note, Ui.Get<AboutNoBorderMode>(form, "anbm"));
				Assert.Equal(at, PictureOnScreen(form));
				// Leaves no-border mode before the form is closed.
				Ui.Call(form, "menu_No_Border_Mode_Click");
			} finally {
				MainForm.show_AboutNoBorderMode = true;
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void ArrowKeysMoveAndResizeTheWindow()
		{
			MainForm form = Ui.NewMainForm(Picture(300, 200));
			try {
				Point at = form.Location;
				Size size = form.Size;
				Keys[] keys = { Keys.Right, Keys.Down, Keys.Control | Keys.Left, Keys.Control | Keys.Up,
				                Keys.Shift | Keys.Right, Keys.Shift | Keys.Down, Keys.Alt | Keys.Left, Keys.Alt | Keys.Up,
				                Keys.Alt | Keys.Control | Keys.Right };
				foreach (Keys k in keys)
					Ui.Call(form, "MainForm_KeyDown", null, new KeyEventArgs(k));
				// The expected values read as one term per key in array order: Right and Down move
				// by 1, and Ctrl+Left and Ctrl+Up by -10. For the size, Shift+Right and Shift+Down
				// add 1, Alt+Left and Alt+Up take 10, and Alt+Ctrl+Right adds 10 to the width.
				// Only the totals are asserted.
				Assert.Equal(new Point(at.X + 1 - 10, at.Y + 1 - 10), form.Location);
				Assert.Equal(new Size(size.Width + 1 - 10 + 10, size.Height + 1 - 10), form.Size);
			} finally {
				FileDlg.Close(form);
			}
		}
	}
}
