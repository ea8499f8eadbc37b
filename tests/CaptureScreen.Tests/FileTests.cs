using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Timer = System.Windows.Forms.Timer;
using Xunit;

namespace CaptureScreen.Tests
{
	/// <summary>Helpers for the file and window tests: Mono's own dialog forms answered by timer.</summary>
	static class FileDlg
	{
		/// <summary>
		/// Types path into the next file dialog's file name box and presses its OK button. Mono's
		/// thumbnail thread is stopped first (under its lock, which it holds while it Invokes):
		/// left running, it may redraw an item of a list the dialog has already cleared, and
		/// its exception ends the process.
		/// </summary>
		public static void Answer(string path)
		{
			const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Instance;
			// The dialog opens in the folder it last showed, which must still exist.
			typeof(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue")
				.Invoke(null, new object[] { "FileDialog", "LastFolder", Path.GetDirectoryName(path) });
			Timer timer = new Timer();
			timer.Interval = 50;
			timer.Tick += delegate {
				foreach (Form f in Application.OpenForms) {
					if (f.GetType().Name != "DialogForm" || !f.Visible)
						continue;
					object creator = null;
					foreach (Control c in f.Controls) {
						if (c.GetType().Name == "MWFFileView")
							creator = c.GetType().GetField("thumbCreator", Any).GetValue(c);
						ComboBox box = c as ComboBox;
						if (box != null && box.DropDownStyle != ComboBoxStyle.DropDownList)
							box.Text = path;
					}
					object lockobject = creator == null ? new object() : creator.GetType().GetField("lockobject", Any).GetValue(creator);
					if (!Monitor.TryEnter(lockobject))
						return;
					if (creator != null)
						creator.GetType().GetField("stopped", Any).SetValue(creator, true);
					Monitor.Exit(lockobject);
					timer.Stop();
					timer.Dispose();
					Ui.Pump(50);
					((IButtonControl)f.AcceptButton).PerformClick();
					return;
				}
			};
			timer.Start();
		}

		/// <summary>A new file name with the given extension, in a folder kept for these tests.</summary>
		public static string TempName(string ext)
		{
			string dir = Path.Combine(Path.GetTempPath(), "cs_filetests");
			Directory.CreateDirectory(dir);
			string file = Path.Combine(dir, Guid.NewGuid().ToString("N").Substring(0, 8) + ext);
			made.Add(file);
			return file;
		}
		static readonly System.Collections.Generic.List<string> made = new System.Collections.Generic.List<string>();

		/// <summary>
		/// Closes the form and deletes the test's files, so that no later file dialog opens on
		/// a folder of images (whose thumbnails slow it and are what Answer has to stop).
		/// </summary>
		public static void Close(MainForm form)
		{
			Ui.Close(form);
			foreach (string file in made)
				File.Delete(file);
			made.Clear();
		}

		/// <summary>
		/// Answers the next message box with OK; the function returns its text (null if none
		/// showed) and disarms the watch.
		/// </summary>
		public static Func<string> Message()
		{
			string text = null;
			Timer timer = new Timer();
			timer.Interval = 50;
			timer.Tick += delegate {
				foreach (Form f in Application.OpenForms) {
					if (f.GetType().Name == "MessageBoxForm" && f.Visible) {
						timer.Stop();
						text = (string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f);
						Button ok = ((Button[])f.GetType().GetField("buttons", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f))[0];
						ok.PerformClick();
						return;
					}
				}
			};
			timer.Start();
			return () => {
				timer.Stop();
				timer.Dispose();
				return text;
			};
		}

		/// <summary>A PNG whose pixels are given by colour(x, y).</summary>
		public static string Png(int w, int h, Func<int, int, Color> colour)
		{
			string path = TempName(".png");
			using (Bitmap b = new Bitmap(w, h, PixelFormat.Format32bppArgb)) {
				for (int y = 0; y < h; y++)
					for (int x = 0; x < w; x++)
						b.SetPixel(x, y, colour(x, y));
				b.Save(path, ImageFormat.Png);
			}
			return path;
		}

		public static int Argb(Image image, int x, int y)
		{
			return ((Bitmap)image).GetPixel(x, y).ToArgb();
		}
	}

	public class FileTests
	{
		static readonly Color Light = Color.FromArgb(240, 220, 200), Dark = Color.FromArgb(40, 60, 80);

		/// <summary>200 x 150: the left half Light, the right half Dark.</summary>
		static string Halves()
		{
			return FileDlg.Png(200, 150, (x, y) => x < 100 ? Light : Dark);
		}

		static void AssertRgb(int r, int g, int b, Image image, int x, int y)
		{
			Assert.Equal(Color.FromArgb(r, g, b).ToArgb(), FileDlg.Argb(image, x, y));
		}

		[Fact]
		public void OpenShowsTheFileAndAFailedOpenKeepsThePicture()
		{
			string file = Halves(), bad = FileDlg.TempName(".png");
			File.WriteAllText(bad, "not an image");
			MainForm form = Ui.NewMainForm();
			try {
				FileDlg.Answer(file);
				Ui.Call(form, "menu_Open_Click");
				Image shown = Ui.Shown(form);
				Assert.Equal(new Size(200, 150), shown.Size);
				Assert.Equal(new Size(200, 150), form.ClientSize);
				AssertRgb(240, 220, 200, shown, 10, 10);
				AssertRgb(40, 60, 80, shown, 150, 10);
				Assert.Equal(Path.GetFileName(file) + " - CaptureScreen", form.Text);
				Assert.Equal(1.0, form.Opacity);

				FileDlg.Answer(bad);
				Func<string> message = FileDlg.Message();
				Ui.Call(form, "menu_Open_Click");
				Ui.Pump(200);
				Assert.Equal("The file does not have a valid image format: " + bad, message());
				Assert.Same(shown, Ui.Shown(form));
				AssertRgb(40, 60, 80, Ui.Shown(form), 150, 10);
				Assert.Equal(Path.GetFileName(file) + " - CaptureScreen", form.Text);
			} finally {
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void OpenAndMixBlendsTheSecondFileAndUndoRedoStepThroughIt()
		{
			string second = FileDlg.Png(200, 150, (x, y) => Color.FromArgb(100, 50, 250));
			string small = FileDlg.Png(100, 150, (x, y) => Color.White);
			MainForm form = Ui.NewMainForm(Halves());
			int transparency = MainForm.om_transparency;
			try {
				MainForm.om_transparency = 25;
				FileDlg.Answer(second);
				Ui.Call(form, "menu_Open_Dissolving_Click");
				AssertRgb(205, 177, 212, Ui.Shown(form), 10, 10);
				AssertRgb(55, 57, 122, Ui.Shown(form), 150, 10);
				Ui.Call(form, "menu_Undo_Click");
				AssertRgb(240, 220, 200, Ui.Shown(form), 10, 10);
				Ui.Call(form, "menu_Redo_Click");
				AssertRgb(205, 177, 212, Ui.Shown(form), 10, 10);
				Ui.Call(form, "menu_Undo_Click");

				// Mix1 takes the second image where the picture is brighter than it.
				FileDlg.Answer(second);
				Ui.Call(form, "menu_Open_Mix1_Click");
				AssertRgb(100, 50, 250, Ui.Shown(form), 10, 10);
				AssertRgb(40, 60, 80, Ui.Shown(form), 150, 10);
				Ui.Call(form, "menu_Undo_Click");

				// Mix2 with the default operator AND.
				FileDlg.Answer(second);
				Ui.Call(form, "menu_Open_Mix2_Click");
				AssertRgb(240 & 100, 220 & 50, 200 & 250, Ui.Shown(form), 10, 10);
				AssertRgb(40 & 100, 60 & 50, 80 & 250, Ui.Shown(form), 150, 10);
				Ui.Call(form, "menu_Undo_Click");

				// A refused mix adds no undo entry: one Undo goes back to before Invert.
				Ui.Call(form, "menu_Invert_Click");
				FileDlg.Answer(small);
				Func<string> message = FileDlg.Message();
				Ui.Call(form, "menu_Open_Dissolving_Click");
				Assert.Equal("Invalid Image Size.\r\nRequired Size: 200 x 150", message());
				AssertRgb(15, 35, 55, Ui.Shown(form), 10, 10);
				Ui.Call(form, "menu_Undo_Click");
				AssertRgb(240, 220, 200, Ui.Shown(form), 10, 10);
			} finally {
				MainForm.om_transparency = transparency;
				FileDlg.Close(form);
			}
		}

		/// <summary>A 24 bpp picture, which libgdiplus does not paint, is seen on the screen all the same.</summary>
		[Fact]
		public void AJpegIsShownWhenGivenAtStartAndWhenOpened()
		{
			string jpeg = FileDlg.TempName(".jpg");
			using (Bitmap b = new Bitmap(200, 150, PixelFormat.Format24bppRgb)) {
				using (Graphics g = Graphics.FromImage(b))
					g.Clear(Dark);
				b.Save(jpeg, ImageFormat.Jpeg);
			}
			MainForm form = Ui.NewMainForm(jpeg);
			try {
				for (int n = 0; n < 2; n++) {
					if (n == 1) {
						FileDlg.Answer(jpeg);
						Ui.Call(form, "menu_Open_Click");
					}
					Ui.Pump(300);
					using (Bitmap painted = new Bitmap(200, 150)) {
						using (Graphics g = Graphics.FromImage(painted))
							g.CopyFromScreen(form.picScreen.PointToScreen(Point.Empty), Point.Empty, painted.Size);
						Color c = painted.GetPixel(100, 75);
						Assert.True(Math.Abs(c.R - 40) <= 12 && Math.Abs(c.G - 60) <= 12 && Math.Abs(c.B - 80) <= 12, n + " " + c);
					}
				}
			} finally {
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void ClearEmptiesTheWindow()
		{
			MainForm form = Ui.NewMainForm(Halves());
			try {
				Ui.Call(form, "menu_Invert_Click");
				Ui.Call(form, "menu_Clear_Click");
				Assert.Null(form.picScreen.Image);
				Assert.Equal("CaptureScreen", form.Text);
				Assert.Equal(MainForm.opacity, form.Opacity);
				Assert.False(Ui.Get<MenuItem>(form, "menuSave").Enabled);
				Assert.True(Ui.Get<MenuItem>(form, "menu_Size1").Enabled);
				Ui.Call(form, "menu_Undo_Click");
				Assert.Null(form.picScreen.Image);
			} finally {
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void SaveWritesEachFormatAndJpegFollowsItsQuality()
		{
			string opened = FileDlg.Png(200, 150, (x, y) => x < 100 ? Light : Color.FromArgb(x, (y * 37) % 256, (x * y) % 256));
			MainForm form = Ui.NewMainForm(opened);
			string saved = MainForm.save_strFileName;
			long quality = MainForm.jpg_quality;
			try {
				string[] exts = { ".bmp", ".gif", ".png", ".tif", ".JPG" };
				ImageFormat[] formats = { ImageFormat.Bmp, ImageFormat.Gif, ImageFormat.Png, ImageFormat.Tiff, ImageFormat.Jpeg };
				for (int n = 0; n < exts.Length; n++) {
					string ext = exts[n], file = FileDlg.TempName(ext);
					FileDlg.Answer(file);
					Ui.Call(form, "menuSave_Click");
					Assert.Equal(Path.GetFileName(file) + " - CaptureScreen", form.Text);
					using (Bitmap b = new Bitmap(file)) {
						Assert.Equal(new Size(200, 150), b.Size);
						Assert.Equal(formats[n].Guid, b.RawFormat.Guid);
						Color c = b.GetPixel(50, 50), d = b.GetPixel(150, 100);
						int tolerance = ext == ".bmp" || ext == ".png" || ext == ".tif" ? 0 : 12;
						Assert.True(Math.Abs(c.R - 240) <= tolerance && Math.Abs(c.G - 220) <= tolerance && Math.Abs(c.B - 200) <= tolerance, ext + " " + c);
						if (tolerance == 0)
							Assert.Equal(Color.FromArgb(150, (100 * 37) % 256, (150 * 100) % 256).ToArgb(), d.ToArgb());
					}
				}
				long high = new FileInfo(MainForm.save_strFileName).Length;
				// An unknown extension writes nothing and says so; the title keeps the last save.
				string title = form.Text, unknown = FileDlg.TempName(".xyz");
				FileDlg.Answer(unknown);
				Func<string> refused = FileDlg.Message();
				Ui.Call(form, "menuSave_Click");
				Assert.Equal("Invalid File Type: .xyz", refused());
				Assert.False(File.Exists(unknown));
				Assert.Equal(title, form.Text);
				MainForm.jpg_quality = 10;
				string low = FileDlg.TempName(".jpg");
				FileDlg.Answer(low);
				Ui.Call(form, "menuSave_Click");
				Assert.True(new FileInfo(low).Length < high / 2, new FileInfo(low).Length + " vs " + high);

				// Saving over the opened file, once its overwrite is confirmed, keeps the picture.
				FileDlg.Answer(opened);
				Func<string> message = FileDlg.Message();
				Ui.Call(form, "menuSave_Click");
				Assert.EndsWith("already exists. Do you want to overwrite it?", message());
				Ui.Pump();
				AssertRgb(240, 220, 200, Ui.Shown(form), 50, 50);
				using (Bitmap b = new Bitmap(opened))
					AssertRgb(240, 220, 200, b, 50, 50);
			} finally {
				MainForm.save_strFileName = saved;
				MainForm.jpg_quality = quality;
				FileDlg.Close(form);
			}
		}

		/// <summary>
		/// Mono 6.8 keeps a copied image only inside the process (its X11 clipboard offers no
		/// image data, and GetImage returns null), so the pixels are read from that store.
		/// </summary>
		[Fact]
		public void CopyPutsThePictureOnTheClipboard()
		{
			MainForm form = Ui.NewMainForm(Halves());
			try {
				Ui.Call(form, "menu_Invert_Click");
				Clipboard.Clear();
				Ui.Call(form, "menu_Copy_Click");
				// The copy outlives the shown picture, which Clear disposes.
				Ui.Call(form, "menu_Clear_Click");
				Assert.True(Clipboard.ContainsImage());
				Type x11 = typeof(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11");
				object store = x11.GetField("Clipboard", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
				Image copy = (Image)store.GetType().GetField("image_source", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(store);
				AssertRgb(255 - 240, 255 - 220, 255 - 200, copy, 10, 10);
				AssertRgb(255 - 40, 255 - 60, 255 - 80, copy, 150, 10);
			} finally {
				Clipboard.Clear();
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void ThumbnailPreviewsAndSavesTheScaledPicture()
		{
			MainForm form = Ui.NewMainForm(Halves());
			string saved = MainForm.save_strFileName, file = FileDlg.TempName(".PNG");
			Size preview = Size.Empty;
			try {
				Ui.OnDialog<Thumb>(d => {
					Ui.Find<Button>(d, "button_Preview").PerformClick();
					preview = Ui.Find<PictureBox>(d, "pictureBox1").Image.Size;
					FileDlg.Answer(file);
					Ui.Find<Button>(d, "button_Save").PerformClick();
				});
				Ui.Call(form, "menu_Thumbnail_Click");
				Assert.Equal(new Size(50, 38), preview);
				Assert.Equal("CaptureScreen", form.Text);
				using (Bitmap b = new Bitmap(file)) {
					Assert.Equal(new Size(50, 38), b.Size);
					AssertRgb(240, 220, 200, b, 10, 19);
					AssertRgb(40, 60, 80, b, 40, 19);
				}

				// An unknown extension writes nothing and says so; the last save's name is kept.
				string unknown = FileDlg.TempName(".xyz");
				Func<string> refused = null;
				Ui.OnDialog<Thumb>(d => {
					FileDlg.Answer(unknown);
					refused = FileDlg.Message();
					Ui.Find<Button>(d, "button_Save").PerformClick();
				});
				Ui.Call(form, "menu_Thumbnail_Click");
				Assert.Equal("Invalid File Type: .xyz", refused());
				Assert.False(File.Exists(unknown));
				Assert.Equal(file, MainForm.save_strFileName);
			} finally {
				MainForm.save_strFileName = saved;
				FileDlg.Close(form);
			}
		}

		[Fact]
		public void ThumbnailChecksItsRangesBeforeSaving()
		{
			MainForm form = Ui.NewMainForm(Halves());
			int ratio1 = MainForm.ratio1;
			string errors = "", start = null;
			bool open = false;
			try {
				// A ratio left from a smaller picture is capped to 3000 / 200.
				MainForm.ratio1 = 20;
				Ui.OnDialog<Thumb>(d => {
					start = Ui.Find<TextBox>(d, "textBox_Ratio1").Text + ":4 " + Ui.Find<Label>(d, "label_ShowSize_Thumb").Text;
					ErrorProvider ep = Ui.Get<ErrorProvider>(d, "errorProvider1");
					Action<string, string, string> check = (box, text, handler) => {
						TextBox t = Ui.Find<TextBox>(d, box);
						t.Text = text;
						Ui.Call(d, handler);
						errors += box.Substring(8) + " " + text + (ep.GetError(t) == "" ? " ok; " : " error; ");
					};
					check("textBox_Width", "3001", "TextBox_WidthValidated");
					check("textBox_Width", "3000", "TextBox_WidthValidated");
					check("textBox_Width", "0", "TextBox_WidthValidated");
					check("textBox_Height", "2251", "TextBox_HeightValidated");
					check("textBox_Height", "1", "TextBox_HeightValidated");
					check("textBox_Ratio1", "16", "TextBox_Ratio1Validated");
					check("textBox_Ratio1", "15", "TextBox_Ratio1Validated");
					check("textBox_Ratio2", "101", "TextBox_Ratio2Validated");
					check("textBox_Ratio2", "x", "TextBox_Ratio2Validated");
					Ui.Find<Button>(d, "button_Save").PerformClick();
					Ui.Pump(300);
					open = d.Visible;
					d.Close();
				});
				Ui.Call(form, "menu_Thumbnail_Click");
				Assert.Equal("15:4 750 x 562", start);
				Assert.Equal("Width 3001 error; Width 3000 ok; Width 0 error; Height 2251 error; Height 1 ok; "
					+ "Ratio1 16 error; Ratio1 15 ok; Ratio2 101 error; Ratio2 x error; ", errors);
				Assert.True(open);
			} finally {
				MainForm.ratio1 = ratio1;
				FileDlg.Close(form);
			}
		}

		/// <summary>
		/// A 4000 x 3000 picture takes ratio 1 (3000 / 4000 rounds to 0), and Save in Ratio mode
		/// is not stopped by an error left on the Free mode's width.
		/// </summary>
		[Fact]
		public void ThumbnailOfALargePictureSavesAtARatioWhateverTheFreeBoxesHold()
		{
			string big = Ui.ImageFile(4000, 3000, Light), file = FileDlg.TempName(".png");
			MainForm form = Ui.NewMainForm(big);
			string saved = MainForm.save_strFileName;
			bool free = MainForm.free;
			int ratio1 = MainForm.ratio1, ratio2 = MainForm.ratio2;
			try {
				Ui.OnDialog<Thumb>(d => {
					Ui.Find<CheckBox>(d, "checkBox_Free").Checked = true;
					Ui.Find<TextBox>(d, "textBox_Width").Text = "5000";
					Ui.Call(d, "TextBox_WidthValidated");
					Ui.Find<CheckBox>(d, "checkBox_Ratio").Checked = true;
					Ui.Find<TextBox>(d, "textBox_Ratio1").Text = "1";
					Ui.Call(d, "TextBox_Ratio1Validated");
					Ui.Find<TextBox>(d, "textBox_Ratio2").Text = "10";
					Ui.Call(d, "TextBox_Ratio2Validated");
					FileDlg.Answer(file);
					Ui.Find<Button>(d, "button_Save").PerformClick();
					if (d.Visible)
						d.Close();
				});
				Ui.Call(form, "menu_Thumbnail_Click");
				using (Bitmap b = new Bitmap(file))
					Assert.Equal(new Size(400, 300), b.Size);
			} finally {
				MainForm.save_strFileName = saved;
				MainForm.free = free;
				MainForm.ratio1 = ratio1;
				MainForm.ratio2 = ratio2;
				FileDlg.Close(form);
				File.Delete(big);
			}
		}
	}
}
