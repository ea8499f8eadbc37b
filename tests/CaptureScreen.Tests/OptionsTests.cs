/*
 * Exercises the Options dialog opened by menu_Options_Click, answered from a timer, and checks how
 * its values reach MainForm's static settings, the menus, the capture timers and the settings
 * file. Hotkeys travel as text: MainForm.showHotkeysList1 turns a Shortcut into text and
 * Options.showHotkeysList2 turns that text back. Each test restores the defaults and deletes the
 * settings file, since both outlast a form.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	public class OptionsTests
	{
		static void Click(Form dialog, string button)
		{
			Ui.Find<Button>(dialog, button).PerformClick();
		}

		static void SetHotkey(Form dialog, string command, string hotkey)
		{
			Ui.Find<ListBox>(dialog, "listBox_Commands").SelectedItem = command;
			Ui.Find<ComboBox>(dialog, "comboBox_Hotkey").SelectedItem = hotkey;
		}

		static MenuItem Menu(MainForm form, string name)
		{
			return Ui.Get<MenuItem>(form, name);
		}

		[Fact]
		public void EveryShortcutTextReadsBackAsItsShortcut()
		{
			Options.InitShowHotkeysList1();
			Options.InitShowHotkeysList2();
			// For every Shortcut value, its text from list1 must map back to the same value, which
			// also means no two shortcuts share a text.
			foreach (Shortcut s in Enum.GetValues(typeof(Shortcut)))
				Assert.Equal(s, Options.showHotkeysList2[MainForm.showHotkeysList1[s]]);
		}

		[Fact]
		public void ChangesApplyToTheMenusAndAreReadBackAfterClose()
		{
			MainForm form = Ui.NewMainForm();
			MainForm form2 = null;
			// Not the default, so that a transparency shown the wrong way round would change it.
			MainForm.opacity = 0.7;
			try {
				Ui.OnDialog<Options>(d => {
					Ui.Find<CheckBox>(d, "checkBox_ShowAll").Checked = true;
					Ui.Find<TextBox>(d, "textBox_Delay").Text = "500";
					SetHotkey(d, "Capture", "Ctrl+Shift+C");
					Click(d, "button_OK");
				});
				Ui.Call(form, "menu_Options_Click");
				Assert.Equal("Simple Menu", Menu(form, "menu_full_menu").Text);
				Assert.Equal(Shortcut.CtrlShiftC, Menu(form, "menuCapture").Shortcut);
				Assert.Equal(500, Ui.Get<Timer>(form, "timer_Capture_Normal").Interval);
				Assert.Equal(0.7, MainForm.opacity, 6);

				// Closing with autosave on writes the file; the defaults are put back before
				// reading it, so what the new form shows comes from the file.
				MainForm.autosave = true;
				form.Close();
				form.Dispose();
				Ui.Pump();
				string text = File.ReadAllText(Ui.SettingsFile);
				Assert.Contains("Capture=Ctrl+Shift+C", text);
				MainForm.SetDefaultSettings();

				// keepSettings leaves the file in place, so the new form reads it.
				form2 = Ui.NewMainForm("", true);
				Assert.Equal("Simple Menu", Menu(form2, "menu_full_menu").Text);
				Assert.Equal(Shortcut.CtrlShiftC, Menu(form2, "menuCapture").Shortcut);
				Assert.Equal(500, Ui.Get<Timer>(form2, "timer_Capture_Normal").Interval);
				// Both capture timers take the delay that was read from the file.
				Assert.Equal(500, Ui.Get<Timer>(form2, "timer_Capture_Mix").Interval);
				Assert.Equal(0.7, MainForm.opacity, 6);
			} finally {
				if (form2 != null)
					Ui.Close(form2);
				// form is already disposed once the test passes its close; it is closed here only
				// if an assertion stopped the test earlier.
				if (!form.IsDisposed)
					Ui.Close(form);
				File.Delete(Ui.SettingsFile);
				MainForm.SetDefaultSettings();
			}
		}

		/// <summary>
		/// Each box is tried alone just past its range, then all three at their limits, which OK
		/// takes.
		/// </summary>
		[Fact]
		public void ValuesOutOfRangeAreRefused()
		{
			MainForm form = Ui.NewMainForm();
			string[,] bad = { { "textBox_Transparency", "91" }, { "textBox_Transparency", "9" },
				{ "textBox_Delay", "0" }, { "textBox_Delay", "60001" },
				{ "textBox_JpgQuality", "-1" }, { "textBox_JpgQuality", "101" } };
			string refused = "";
			try {
				Ui.OnDialog<Options>(d => {
					try {
						ErrorProvider errors = Ui.Get<ErrorProvider>(d, "errorProvider1");
						// A bad value counts as refused only if OK leaves the dialog open,
						// MainForm.ok false and an error on that very box; the good text goes back
						// before the next try, so each box is tested alone.
						for (int i = 0; i < bad.GetLength(0); i++) {
							TextBox box = Ui.Find<TextBox>(d, bad[i, 0]);
							string good = box.Text;
							box.Text = bad[i, 1];
							Click(d, "button_OK");
							if (d.Visible && !MainForm.ok && errors.GetError(box) != "")
								refused += bad[i, 1] + " ";
							box.Text = good;
						}
						// At these limits OK is taken and closes the dialog.
						Ui.Find<TextBox>(d, "textBox_Transparency").Text = "90";
						Ui.Find<TextBox>(d, "textBox_Delay").Text = "60000";
						Ui.Find<TextBox>(d, "textBox_JpgQuality").Text = "0";
						Click(d, "button_OK");
					} finally {
						// Closing here keeps a failed assertion inside the handler from leaving
						// ShowDialog waiting.
						if (d.Visible)
							d.Close();
					}
				});
				Ui.Call(form, "menu_Options_Click");
				Assert.Equal("91 9 0 60001 -1 101 ", refused);
				Assert.True(MainForm.ok);
				Assert.Equal(0.1, MainForm.opacity, 6);
				Assert.Equal(60000, MainForm.delay_time);
				Assert.Equal(0L, MainForm.jpg_quality);
			} finally {
				Ui.Close(form);
				MainForm.SetDefaultSettings();
			}
		}

		[Fact]
		public void CancelChangesNothing()
		{
			MainForm form = Ui.NewMainForm();
			try {
				Ui.OnDialog<Options>(d => {
					Ui.Find<CheckBox>(d, "checkBox_ShowAll").Checked = true;
					Ui.Find<CheckBox>(d, "checkBox_Autosave").Checked = false;
					Ui.Find<TextBox>(d, "textBox_Delay").Text = "500";
					SetHotkey(d, "Capture", "Ctrl+Shift+C");
					Click(d, "button_Cancel");
				});
				Ui.Call(form, "menu_Options_Click");
				// With no settings file the form started on the defaults, ShowAll off, autosave
				// on, a delay of 300 and Ctrl+Ins for Capture, and Cancel must leave each one as
				// it was.
				Assert.False(MainForm.showall);
				Assert.True(MainForm.autosave);
				Assert.Equal(300, MainForm.delay_time);
				Assert.Equal(Shortcut.CtrlIns, MainForm.hotkeysList["Capture"]);
				Assert.Equal(Shortcut.CtrlIns, Menu(form, "menuCapture").Shortcut);
				Assert.Equal("Show All", Menu(form, "menu_full_menu").Text);
			} finally {
				Ui.Close(form);
				MainForm.SetDefaultSettings();
			}
		}

		/// <summary>
		/// A hotkey text that names no shortcut spoils the whole file: the message is shown and
		/// the settings read before it are dropped for the defaults.
		/// </summary>
		[Fact]
		public void ADamagedSettingsFileFallsBackToTheDefaults()
		{
			// Every line is valid except the last, whose hotkey text names no shortcut.
			File.WriteAllText(Ui.SettingsFile,
				"showHotkeys=True\r\ntransparency=50\r\ndelay_time=500\r\ntopMost=True\r\n" +
				"autosave=True\r\ntooltip=True\r\nshowall=True\r\njpg_quality=90\r\n" +
				"run_NoBorder=False\r\nnoBorder_msg=True\r\nselectColor_msg=True\r\n\r\n" +
				"Save=Ctrl+Shift+S\r\nCapture=Ctrl+Nothing\r\n");
			MainForm form = null;
			try {
				// Closes and counts each form other than MainForm as it opens; exactly one, the
				// message, is expected while the form loads.
				using (DialogWatch watch = new DialogWatch(f => !(f is MainForm), f => f.Close())) {
					form = Ui.NewMainForm("", true);
					Assert.Equal(1, watch.Count);
				}
				// The file said showall True, delay 500 and Save Ctrl+Shift+S, yet the default
				// menu text, interval and Save key appear.
				Assert.Equal("Show All", Menu(form, "menu_full_menu").Text);
				Assert.Equal(300, Ui.Get<Timer>(form, "timer_Capture_Normal").Interval);
				Assert.Equal(Shortcut.CtrlS, Menu(form, "menuSave").Shortcut);
				Assert.Equal(Shortcut.CtrlIns, Menu(form, "menuCapture").Shortcut);
			} finally {
				if (form != null)
					Ui.Close(form);
				File.Delete(Ui.SettingsFile);
				MainForm.SetDefaultSettings();
			}
		}
	}
}
