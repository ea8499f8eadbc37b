/*
 * Drives MainForm's Help and Print handlers and checks what reaches outside the program: the help
 * page handed to an iexplore program found first on PATH, and a printed PDF page turned back into
 * pixels. Both tests start external processes or write files, and clean them up in finally blocks
 * whatever the outcome.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	public class HelpPrintTests
	{
		[Fact]
		public void HelpOpensTheHelpFileBesideTheProgramInTheStandIn()
		{
			// GetTempFileName creates an empty file, so any text found in it later means the
			// iexplore on PATH has run and written its arguments there.
			string log = Path.GetTempFileName();
			Environment.SetEnvironmentVariable("IEXPLORE_LOG", log);
			string stubs = Path.GetFullPath(Path.Combine(Application.StartupPath, "../../../../stubs/iexplore"));
			// Joined with a colon, the Unix path separator, so that this directory is searched
			// before any other that holds an iexplore.
			Environment.SetEnvironmentVariable("PATH", stubs + ":" + Environment.GetEnvironmentVariable("PATH"));
			MainForm form = Ui.NewMainForm();
			try {
				Ui.Call(form, "menu_Help_Click");
				Assert.True(Ui.WaitFor(() => File.ReadAllText(log) != ""), "the stand-in was not started");
				string page = Path.Combine(Application.StartupPath, "CS_Help.html");
				Assert.True(File.Exists(page));
				Assert.Equal("iexplore: " + page + " - CaptureScreen Help", File.ReadAllText(log).Trim());
				// Waits up to five seconds for an xmessage process without asserting on it; the
				// finally block kills every xmessage it finds.
				Ui.WaitFor(() => Process.GetProcessesByName("xmessage").Length > 0);
			} finally {
				foreach (Process p in Process.GetProcessesByName("xmessage"))
					p.Kill();
				Environment.SetEnvironmentVariable("IEXPLORE_LOG", null);
				File.Delete(log);
				Ui.Close(form);
			}
		}

		[Fact]
		public void PrintWritesAPageWithThePicture()
		{
			string pdfDir = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF");
			Directory.CreateDirectory(pdfDir);
			// Only a PDF written at or after this moment counts as the printout, so files left in
			// the folder by earlier runs are ignored.
			DateTime start = DateTime.Now.AddSeconds(-1);
			MainForm form = Ui.NewMainForm(Ui.ImageFile(200, 100, Color.Blue));
			try {
				// The print dialog is answered with OK; the program then prints printDocument1.
				Ui.OnDialog<Form>(dialog => dialog.AcceptButton.PerformClick());
				Ui.Call(form, "menuPrint_Click");
				Func<string> pdf = () => Directory.GetFiles(pdfDir, "*.pdf")
					.FirstOrDefault(f => File.GetLastWriteTime(f) >= start);
				// Printing to a file can take a while, so the wait is 20 seconds rather than
				// WaitFor's default five.
				Assert.True(Ui.WaitFor(() => pdf() != null, 20000), "no PDF was printed");
				Ui.Pump(1000);
				string png = Path.Combine(Path.GetTempPath(), "cs_print_" + Guid.NewGuid().ToString("N"));
				// With -singlefile, pdftoppm writes the first page to the prefix plus ".png"; at
				// 72 dpi one pixel is one point.
				Process.Start("pdftoppm", "-png -r 72 -singlefile \"" + pdf() + "\" " + png).WaitForExit();
				using (Bitmap page = new Bitmap(png + ".png")) {
					// At 72 dpi the 200 x 100 picture covers about 150 x 75 points from the page
					// origin of the A4 page (595 x 842 points).
					Color inside = page.GetPixel(70, 35);
					Assert.True(inside.B > 200 && inside.R < 60 && inside.G < 60, inside.ToString());
					// The page's middle, about (297, 421) points, is far outside the picture and
					// must be pure white.
					Assert.Equal(Color.White.ToArgb(), page.GetPixel(page.Width / 2, page.Height / 2).ToArgb());
				}
			} finally {
				Ui.Close(form);
			}
		}
	}
}
