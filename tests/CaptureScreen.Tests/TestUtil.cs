using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using CaptureScreen;

namespace CaptureScreen.Tests
{
	/// <summary>
	/// Drives the program's forms as a user would: MainForm built as Main builds it, its private
	/// menu handlers called by name, and modal dialogs answered from a timer while they show.
	/// </summary>
	static class Ui
	{
		const BindingFlags All = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static;

		public static string SettingsFile {
			get { return Path.Combine(Application.StartupPath, "CS_UserSettings.txt"); }
		}

		/// <summary>MainForm as Main builds it, shown; no settings file unless keepSettings.</summary>
		public static MainForm NewMainForm(string file = "", bool keepSettings = false)
		{
			if (!keepSettings)
				File.Delete(SettingsFile);
			MainForm form = new MainForm();
			form.selectedFile = file;
			form.Show();
			Pump();
			return form;
		}

		/// <summary>Closes the form without writing the settings file (autosave off).</summary>
		public static void Close(MainForm form)
		{
			MainForm.autosave = false;
			form.Close();
			form.Dispose();
			Pump();
			File.Delete(SettingsFile);
		}

		public static object Call(object target, string method, params object[] args)
		{
			Type type = target as Type ?? target.GetType();
			MethodInfo m = type.GetMethod(method, All);
			if (args.Length == 0 && m.GetParameters().Length == 2)
				args = new object[] { null, EventArgs.Empty };
			try {
				return m.Invoke(target is Type ? null : target, args);
			} catch (TargetInvocationException e) {
				throw e.InnerException;
			}
		}

		public static T Get<T>(object target, string field)
		{
			Type type = target as Type ?? target.GetType();
			return (T)type.GetField(field, All).GetValue(target is Type ? null : target);
		}

		public static void Set(object target, string field, object value)
		{
			Type type = target as Type ?? target.GetType();
			type.GetField(field, All).SetValue(target is Type ? null : target, value);
		}

		public static void Pump(int ms = 100)
		{
			DateTime end = DateTime.Now.AddMilliseconds(ms);
			do {
				Application.DoEvents();
				System.Threading.Thread.Sleep(5);
			} while (DateTime.Now < end);
		}

		/// <summary>Pumps until the condition holds or the time runs out.</summary>
		public static bool WaitFor(Func<bool> condition, int ms = 5000)
		{
			DateTime end = DateTime.Now.AddMilliseconds(ms);
			while (!condition() && DateTime.Now < end)
				Pump(20);
			return condition();
		}

		/// <summary>
		/// Arms a timer that runs act on the first open form of type T other than MainForm, from
		/// inside the modal loop of the ShowDialog that the next call starts.
		/// </summary>
		public static void OnDialog<T>(Action<T> act) where T : Form
		{
			Timer timer = new Timer();
			timer.Interval = 50;
			timer.Tick += delegate {
				T found = null;
				foreach (Form f in Application.OpenForms)
					if (f is T && f.Visible && !(f is MainForm) && found == null)
						found = (T)f;
				if (found != null) {
					timer.Stop();
					timer.Dispose();
					act(found);
				}
			};
			timer.Start();
		}

		/// <summary>A control of the form found by its Name, at any depth.</summary>
		public static T Find<T>(Control parent, string name) where T : Control
		{
			return (T)parent.Controls.Find(name, true)[0];
		}

		/// <summary>A w x h image file of one colour, with a different top-left pixel.</summary>
		public static string ImageFile(int w, int h, Color color)
		{
			string path = Path.Combine(Path.GetTempPath(), "cs_test_" + Guid.NewGuid().ToString("N") + ".png");
			using (Bitmap b = new Bitmap(w, h, PixelFormat.Format32bppArgb)) {
				using (Graphics g = Graphics.FromImage(b))
					g.Clear(color);
				b.SetPixel(0, 0, Color.FromArgb(255, 10, 20, 30));
				b.Save(path, ImageFormat.Png);
			}
			return path;
		}

		public static Bitmap Shown(MainForm form)
		{
			return (Bitmap)form.picScreen.Image;
		}
	}
}
