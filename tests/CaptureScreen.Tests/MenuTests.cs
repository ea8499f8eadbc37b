/*
 * Drives MainForm's context menu, its hotkey handling, the writing of its settings and its
 * no-border note, with private handlers called by reflection. Settings live in MainForm's static
 * fields, which outlive each form, so every test ends by restoring them with SetDefaultSettings or
 * by resetting the one flag it touched.
 */
using System;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace CaptureScreen.Tests
{
	public class MenuTests
	{
		/// <summary>
		/// The reopened menu's loop fires no timers under Mono, so a thread posts the choice of
		/// Options... while the menu shows, as the menu itself runs a chosen command.
		/// </summary>
		[Fact]
		public void OptionsChosenFromTheReopenedMenuShowsShowAllChecked()
		{
			MainForm form = Ui.NewMainForm();
			ContextMenu menu = Ui.Get<ContextMenu>(form, "contextMenu1");
			bool chosen = false, shown = false, done = false;
			// Every 50 ms the thread posts a check to the form's thread, the only place where the
			// menu's private popup window may be read and the menu hidden; the chosen flag keeps
			// the choice to a single time.
			Thread chooser = new Thread(() => {
				while (!done) {
					Thread.Sleep(50);
					form.BeginInvoke((Action)(() => {
						Control popup = Ui.Get<Control>(menu, "Wnd");
						if (!chosen && popup != null && popup.Visible) {
							chosen = true;
							Ui.Call(menu, "Hide");
							Ui.Get<MenuItem>(form, "menu_Options").PerformClick();
						}
					}));
				}
			});
			Ui.OnDialog<Options>(d => {
				shown = Ui.Find<CheckBox>(d, "checkBox_ShowAll").Checked;
				d.Close();
			});
			try {
				chooser.Start();
				// Returns once the reopened menu is gone; by then the posted choice has opened
				// Options and the dialog handler has recorded the checkbox.
				Ui.Call(form, "menu_full_menu_Click");
				Assert.True(chosen);
				Assert.True(shown);
			} finally {
				done = true;
				// Joined before pumping, so that no further check gets posted; the pump then runs
				// the checks already queued while the form still exists.
				chooser.Join();
				Ui.Pump();
				Ui.Close(form);
				MainForm.SetDefaultSettings();
			}
		}

		/// <summary>Keys reach the menu as the form passes them on: its ProcessCmdKey.</summary>
		[Fact]
		public void AHotkeyMovedInOptionsNoLongerAnswersItsOldKey()
		{
			MainForm form = Ui.NewMainForm(Ui.ImageFile(40, 30, Color.Red));
			Message down = Message.Create(form.Handle, 0x100, IntPtr.Zero, IntPtr.Zero);
			try {
				Ui.OnDialog<Options>(d => {
					Ui.Find<ListBox>(d, "listBox_Commands").SelectedItem = "Clear";
					Ui.Find<ComboBox>(d, "comboBox_Hotkey").SelectedItem = "F12";
					Ui.Find<Button>(d, "button_OK").PerformClick();
				});
				Ui.Call(form, "menu_Options_Click");
				// Ctrl+Delete leaves the picture and F12 clears it, so the move shows in both
				// directions.
				Ui.Call(form, "ProcessCmdKey", down, Keys.Control | Keys.Delete);
				Assert.NotNull(form.picScreen.Image);
				Ui.Call(form, "ProcessCmdKey", down, Keys.F12);
				Assert.Null(form.picScreen.Image);
			} finally {
				Ui.Close(form);
				MainForm.SetDefaultSettings();
			}
		}

		[Fact]
		public void TheTooltipSettingIsWrittenAsItWasRead()
		{
			MainForm form = Ui.NewMainForm();
			try {
				// With autosave on, closing writes the settings file, which must hold the tooltip
				// flag as True.
				MainForm.autosave = true;
				form.Close();
				Assert.Contains("tooltip=True", File.ReadAllText(Ui.SettingsFile));
			} finally {
				Ui.Close(form);
				MainForm.SetDefaultSettings();
			}
		}

		[Fact]
		public void TheNoBorderNoteShowsAgainWhenDontShowIsUnticked()
		{
			MainForm form = Ui.NewMainForm();
			try {
				Ui.Call(form, "menu_No_Border_Mode_Click");
				AboutNoBorderMode note = Ui.Get<AboutNoBorderMode>(form, "anbm");
				Ui.Find<CheckBox>(note, "checkBox_Show").Checked = true;
				// Ticking and then unticking leaves the note free to show again; the next two
				// clicks leave and reenter no-border mode, and reentry must create a new note
				// instead of reusing this one.
				Ui.Find<CheckBox>(note, "checkBox_Show").Checked = false;
				Ui.Call(form, "menu_No_Border_Mode_Click");
				Ui.Call(form, "menu_No_Border_Mode_Click");
				Assert.NotSame(note, Ui.Get<AboutNoBorderMode>(form, "anbm"));
				Ui.Call(form, "menu_No_Border_Mode_Click");
			} finally {
				MainForm.show_AboutNoBorderMode = true;
				Ui.Close(form);
			}
		}
	}
}
