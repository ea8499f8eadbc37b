/*
 * Starts MainForm with a 120 x 80 red PNG as its file, and checks that the shown bitmap keeps that
 * size and its colours, including the different top-left pixel, and that the title begins with the
 * file name.
 */
using System.Drawing;
using System.IO;
using Xunit;

namespace CaptureScreen.Tests
{
	public class StartTests
	{
		[Fact]
		public void ImageGivenAtStartIsShown()
		{
			string file = Ui.ImageFile(120, 80, Color.Red);
			MainForm form = Ui.NewMainForm(file);
			try {
				Bitmap shown = Ui.Shown(form);
				Assert.Equal(new Size(120, 80), shown.Size);
				Assert.Equal(Color.Red.ToArgb(), shown.GetPixel(60, 40).ToArgb());
				Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), shown.GetPixel(0, 0).ToArgb());
				Assert.StartsWith(Path.GetFileName(file) + " - ", form.Text);
			} finally {
				Ui.Close(form);
			}
		}
	}
}
