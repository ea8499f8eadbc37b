using System.Drawing;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	/// <summary>
	/// Capture reads the X screen through the user32/gdi32 stand-in (stubs/win32), so these tests
	/// put windows of known colours on the display (Xvfb) and capture them with MainForm's own
	/// handlers and timers.
	/// </summary>
	public class CaptureTests
	{
		static readonly Color Back = Color.FromArgb(200, 100, 40);
		static readonly Color Mark = Color.FromArgb(30, 220, 90);

		/// <summary>A borderless window of one colour at the given screen rectangle.</summary>
		static Form Window(Color color, Rectangle bounds)
		{
			Form f = new Form();
			f.FormBorderStyle = FormBorderStyle.None;
			f.StartPosition = FormStartPosition.Manual;
			f.ShowInTaskbar = false;
			f.BackColor = color;
			f.Bounds = bounds;
			f.Show();
			Ui.Pump(200);
			return f;
		}

		/// <summary>Calls the menu handler and waits until its timer has captured and shown the window again.</summary>
		static void CaptureWith(MainForm form, string handler, string timer)
		{
			Ui.Call(form, handler);
			Timer t = Ui.Get<Timer>(form, timer);
			Assert.True(t.Enabled);
			Assert.True(Ui.WaitFor(() => !t.Enabled && form.Visible));
			Ui.Pump();
			Assert.NotNull(Ui.Shown(form));
		}

		[Fact]
		public void CaptureShowsTheScreenUnderTheWindow()
		{
			MainForm form = Ui.NewMainForm();
			Rectangle pic = form.picScreen.RectangleToScreen(form.picScreen.ClientRectangle);
			Rectangle mark = new Rectangle(pic.X + 50, pic.Y + 40, 30, 20);
			using (Form back = Window(Back, Screen.PrimaryScreen.Bounds))
			using (Form marker = Window(Mark, mark)) {
				try {
					CaptureWith(form, "menuCapture_Click", "timer_Capture_Normal");

					Bitmap shown = Ui.Shown(form);
					Assert.Equal(pic.Size, shown.Size);
					// Picture pixel (i, j) is screen pixel (x + i, y + j).
					int x = Ui.Get<int>(typeof(MainForm), "x"), y = Ui.Get<int>(typeof(MainForm), "y");
					Assert.Equal(Mark.ToArgb(), shown.GetPixel(mark.Left - x, mark.Top - y).ToArgb());
					Assert.Equal(Mark.ToArgb(), shown.GetPixel(mark.Right - 1 - x, mark.Bottom - 1 - y).ToArgb());
					Assert.Equal(Back.ToArgb(), shown.GetPixel(mark.Left - 1 - x, mark.Top - y).ToArgb());
					Assert.Equal(Back.ToArgb(), shown.GetPixel(mark.Right - x, mark.Bottom - 1 - y).ToArgb());
					Assert.Equal(Back.ToArgb(), shown.GetPixel(mark.Left - x, mark.Bottom - y).ToArgb());
				} finally {
					Ui.Close(form);
				}
			}
		}

		[Fact]
		public void CaptureAndDissolvingBlendsByTheTransparencySetting()
		{
			MainForm form = Ui.NewMainForm();
			int transparency = MainForm.om_transparency;
			using (Form back = Window(Back, Screen.PrimaryScreen.Bounds)) {
				try {
					CaptureWith(form, "menuCapture_Click", "timer_Capture_Normal");
					Assert.Equal(Back.ToArgb(), Ui.Shown(form).GetPixel(200, 150).ToArgb());

					back.BackColor = Color.FromArgb(40, 20, 200);
					Ui.Pump(200);
					MainForm.om_transparency = 25;
					CaptureWith(form, "menu_Capture_Dissolving_Click", "timer_Capture_Mix");

					// 75% of the shown picture (200, 100, 40) and 25% of the new capture (40, 20, 200).
					Assert.Equal(Color.FromArgb(160, 80, 80).ToArgb(), Ui.Shown(form).GetPixel(200, 150).ToArgb());
				} finally {
					MainForm.om_transparency = transparency;
					Ui.Close(form);
				}
			}
		}
	}
}
