using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	/// <summary>
	/// While alive, runs act once on each visible form that match accepts and counts them. Unlike
	/// Ui.OnDialog it takes every such form, not only the first, so its count also tells when a
	/// dialog did not show; it stops when disposed.
	/// </summary>
	sealed class DialogWatch : IDisposable
	{
		readonly Timer timer = new Timer();
		readonly List<Form> seen = new List<Form>();
		public int Count { get { return seen.Count; } }

		public DialogWatch(Func<Form, bool> match, Action<Form> act)
		{
			timer.Interval = 50;
			timer.Tick += delegate {
				List<Form> open = new List<Form>();
				foreach (Form f in Application.OpenForms)
					open.Add(f);
				foreach (Form f in open) {
					if (f.Visible && match(f) && !seen.Contains(f)) {
						seen.Add(f);
						act(f);
					}
				}
			};
			timer.Start();
		}

		public void Dispose()
		{
			timer.Stop();
			timer.Dispose();
		}
	}

	public class DialogsTests
	{
		static void Click(Form dialog, string button)
		{
			Ui.Find<Button>(dialog, button).PerformClick();
		}

		[Fact]
		public void SetSizeResizesThePictureArea()
		{
			MainForm form = Ui.NewMainForm();
			int w = MainForm.setSize_w, h = MainForm.setSize_h;
			try {
				Ui.OnDialog<SetSize>(d => {
					Ui.Find<TextBox>(d, "textBox_Width").Text = "250";
					Ui.Find<TextBox>(d, "textBox_Height").Text = "180";
					Click(d, "button_OK");
				});
				Ui.Call(form, "menu_Set_Size_Click");
				Ui.Pump();
				Assert.Equal(new Size(250, 180), form.picScreen.Size);
			} finally {
				MainForm.setSize_w = w;
				MainForm.setSize_h = h;
				Ui.Close(form);
			}
		}

		[Fact]
		public void SetSizeRefusesASizeOutOfRange()
		{
			MainForm form = Ui.NewMainForm();
			Size before = form.picScreen.Size;
			bool openAfterOK = false;
			string error = "";
			try {
				Ui.OnDialog<SetSize>(d => {
					try {
						TextBox width = Ui.Find<TextBox>(d, "textBox_Width");
						width.Text = "0";
						Ui.Find<TextBox>(d, "textBox_Height").Text = "180";
						Click(d, "button_OK");
						openAfterOK = d.Visible;
						error = Ui.Get<ErrorProvider>(d, "errorProvider1").GetError(width);
					} finally {
						Click(d, "button_Cancel");
					}
				});
				Ui.Call(form, "menu_Set_Size_Click");
				Ui.Pump();
				Assert.True(openAfterOK);
				Assert.NotEqual("", error);
				Assert.False(MainForm.ok);
				Assert.Equal(before, form.picScreen.Size);
			} finally {
				Ui.Close(form);
			}
		}

		[Fact]
		public void SetWindowTitleChangesTheTitle()
		{
			MainForm form = Ui.NewMainForm();
			string title = MainForm.string_Text;
			try {
				Ui.OnDialog<SetWindowTitle>(d => {
					Ui.Find<TextBox>(d, "textBox_Title").Text = "My Captures";
					Click(d, "button_OK");
				});
				Ui.Call(form, "menu_Set_Window_Title_Click");
				Assert.Equal("My Captures", form.Text);
			} finally {
				MainForm.string_Text = title;
				MainForm.temp_Text = title;
				Ui.Close(form);
			}
		}

		[Fact]
		public void AboutShowsTheVersion()
		{
			MainForm form = Ui.NewMainForm();
			string shown = null;
			try {
				Ui.OnDialog<About>(d => {
					shown = Ui.Find<Label>(d, "label_Version").Text;
					Click(d, "button_OK");
				});
				Ui.Call(form, "menu_About_Click");
				Version v = typeof(MainForm).Assembly.GetName().Version;
				Assert.StartsWith("CaptureScreen ", shown);
				Assert.Contains(v.Major + "." + v.Minor + "." + v.Build, shown);
			} finally {
				Ui.Close(form);
			}
		}

		/// <summary>
		/// The message shows until its check box is left ticked (ticked then unticked, it shows
		/// again), and stops it for Selective GrayScale only. The double-click then keeps the
		/// picked blue and greys the red.
		/// </summary>
		[Fact]
		public void SelectiveGrayScaleAsksOnceThenGreysTheOtherColours()
		{
			string file = Path.Combine(Path.GetTempPath(), "cs_test_" + Guid.NewGuid().ToString("N") + ".png");
			using (Bitmap b = new Bitmap(40, 20, PixelFormat.Format32bppArgb)) {
				using (Graphics g = Graphics.FromImage(b)) {
					g.Clear(Color.Blue);
					g.FillRectangle(Brushes.Red, 0, 0, 20, 20);
				}
				b.Save(file, ImageFormat.Png);
			}
			MainForm.show_ColorSelect_SG = true;
			MainForm.show_ColorSelect_CT = true;
			MainForm.selectColor_msg = true;
			MainForm form = Ui.NewMainForm(file);
			int shows = 0;
			try {
				using (DialogWatch watch = new DialogWatch(f => f is ColorSelect, f => {
					Ui.Find<CheckBox>(f, "checkBox_Show").Checked = true;
					Ui.Find<CheckBox>(f, "checkBox_Show").Checked = ++shows > 1;
					Click(f, "button_OK");
				})) {
					Ui.Call(form, "menu_Selective_GrayScale_Click");
					Ui.Call(form, "menu_Selective_GrayScale_Click");
					Ui.Call(form, "menu_Selective_GrayScale_Click");
					Assert.Equal(2, watch.Count);
				}
				Assert.True(MainForm.show_ColorSelect_CT);

				// The handler picks the pixel under the mouse. Blue is picked, since red is the
				// colour kept when no pick is made.
				Cursor.Position = form.picScreen.PointToScreen(new Point(30, 10));
				Ui.Call(form, "picScreen_DoubleClick");
				Bitmap shown = Ui.Shown(form);
				Assert.Equal(Color.Blue.ToArgb(), shown.GetPixel(30, 10).ToArgb());
				Color grey = shown.GetPixel(5, 10);
				Assert.True(grey.R == grey.G && grey.G == grey.B && grey.B != 0, grey.ToString());
			} finally {
				MainForm.show_ColorSelect_SG = true;
				Ui.Close(form);
				File.Delete(file);
			}
		}
	}
}
