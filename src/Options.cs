/*
 * Options dialog that copies MainForm's static settings into its controls, lets the user edit
 * them, and writes them back only when OK passes validation. The three numeric boxes are checked
 * by CheckRange as each box loses focus, and all three again on OK. Hotkey edits go into a private
 * copy of MainForm.hotkeysList. The static tables showHotkeysList1 and showHotkeysList2 map a
 * Shortcut to its text and back. Both must be filled before an Options is built, because the
 * constructor's first list selection looks the current hotkey's text up in showHotkeysList1.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
	/// <summary>
	/// Edits the settings that Save_Settings writes, and each menu command's hotkey. OK stores
	/// them in MainForm and sets MainForm.ok; menu_Options_Click then applies them. Cancel leaves
	/// MainForm as it was.
	/// </summary>
	public class Options : Form
	{
		/// <summary>
		/// Display text to Shortcut, the inverse of MainForm.showHotkeysList1. ParseSettingsFile
		/// looks the saved texts up here.
		/// </summary>
		public static Dictionary<string, Shortcut> showHotkeysList2 = new Dictionary<string, Shortcut>();

		/// <summary>
		/// Owns errorProvider1 and toolTip1, so Dispose releases them with the form.
		/// </summary>
		private IContainer components;
		private CheckBox checkBox_ShowHotkeys;
		private CheckBox checkBox_TopMost;
		private CheckBox checkBox_Autosave;
		private CheckBox checkBox_Tooltip;
		private CheckBox checkBox_ShowAll;
		private CheckBox checkBox_RunNoBorder;
		private CheckBox checkBox_NoBorderMsg;
		private CheckBox checkBox_SelectColorMsg;
		private Label label1;
		private Label label2;
		private Label label3;
		private Label label4;
		private Label label5;
		private TextBox textBox_Transparency;
		private TextBox textBox_Delay;
		private TextBox textBox_JpgQuality;
		private ListBox listBox_Commands;
		private ComboBox comboBox_Hotkey;
		private Button button_OK;
		private Button button_Cancel;
		private ErrorProvider errorProvider1;
		private ToolTip toolTip1;
		// The hotkeys being edited; MainForm.hotkeysList is replaced by it only on OK.
		private Dictionary<string, Shortcut> hotkeys;

		public Options()
		{
			// Must run first: every control field is null until it has run.
			InitializeComponent();
			checkBox_ShowHotkeys.Checked = MainForm.showHotkeys;
			// Shown as the settings file stores it: transparency percent = 100 - opacity * 100.
			textBox_Transparency.Text = ((int)Math.Round(100 - MainForm.opacity * 100)).ToString();
			textBox_Delay.Text = MainForm.delay_time.ToString();
			textBox_JpgQuality.Text = MainForm.jpg_quality.ToString();
			checkBox_TopMost.Checked = MainForm.topMost;
			checkBox_Autosave.Checked = MainForm.autosave;
			checkBox_Tooltip.Checked = MainForm.tooltip;
			checkBox_ShowAll.Checked = MainForm.showall;
			checkBox_RunNoBorder.Checked = MainForm.run_NoBorder;
			checkBox_NoBorderMsg.Checked = MainForm.noBorder_msg;
			checkBox_SelectColorMsg.Checked = MainForm.selectColor_msg;

			// A copy, so combo edits never reach MainForm unless OK hands the copy over.
			hotkeys = new Dictionary<string, Shortcut>(MainForm.hotkeysList);
			// Filled before the first command is selected, so that selection finds its hotkey text
			// among the items.
			foreach (string text in showHotkeysList2.Keys)
				comboBox_Hotkey.Items.Add(text);
			foreach (string command in hotkeys.Keys)
				listBox_Commands.Items.Add(command);
			if (listBox_Commands.Items.Count > 0)
				listBox_Commands.SelectedIndex = 0;

			// These ranges match the CheckRange bounds in the Validated handlers and in
			// button_OK_Click; change them together.
			toolTip1.SetToolTip(this.textBox_Transparency, "Transparency from 10 to 90 percent");
			toolTip1.SetToolTip(this.textBox_Delay, "Delay from 1 to 60000 milliseconds");
			toolTip1.SetToolTip(this.textBox_JpgQuality, "JPEG quality from 0 to 100");
		}

		/// <summary>
		/// The display text of a shortcut: its name with a '+' after each modifier, e.g. CtrlShiftF1
		/// gives "Ctrl+Shift+F1". Names are unique, so the texts are too.
		/// </summary>
		static string ShortcutText(Shortcut shortcut)
		{
			string name = shortcut.ToString();
			string text = "";
			foreach (string modifier in new string[] { "Ctrl", "Shift", "Alt" })
			{
				// Prefixes are stripped only in the order Ctrl, Shift, Alt, and a name that is
				// just a modifier stays whole.
				if (name.StartsWith(modifier) && name.Length > modifier.Length)
				{
					text += modifier + "+";
					name = name.Substring(modifier.Length);
				}
			}
			return text + name;
		}

		/// <summary>
		/// Fills MainForm.showHotkeysList1 with every Shortcut value, None included. Indexing
		/// instead of Add lets a second MainForm call it again.
		/// </summary>
		public static void InitShowHotkeysList1()
		{
			MainForm.showHotkeysList1.Clear();
			foreach (Shortcut shortcut in Enum.GetValues(typeof(Shortcut)))
				MainForm.showHotkeysList1[shortcut] = ShortcutText(shortcut);
		}

		/// <summary>
		/// If two shortcuts ever gave the same text, the later one would overwrite the earlier, and
		/// its texts would no longer round-trip through showHotkeysList1.
		/// </summary>
		public static void InitShowHotkeysList2()
		{
			showHotkeysList2.Clear();
			foreach (Shortcut shortcut in Enum.GetValues(typeof(Shortcut)))
				showHotkeysList2[ShortcutText(shortcut)] = shortcut;
		}

		/// <summary>
		/// Left empty: Save_Settings, which runs just before this at close, already writes every
		/// hotkey as "command=text" after the blank line, and that is where ParseSettingsFile
		/// reads them back.
		/// </summary>
		public static void Save_Hotkeys_List()
		{
		}

		/// <summary>
		/// Sets or clears the box's error and gives the value when it is a whole number from min
		/// to max, the ranges ParseSettingsFile accepts.
		/// </summary>
		private bool CheckRange(TextBox box, int min, int max, out int value)
		{
			// int.TryParse rejects empty or non-numeric text, so the box is marked and the out
			// value is not a valid setting.
			if (int.TryParse(box.Text, out value) && value >= min && value <= max)
			{
				// Rewrites the box in normal form, e.g. " 050" becomes "50".
				box.Text = value.ToString();
				errorProvider1.SetError(box, "");
				return true;
			}
			errorProvider1.SetError(box, "Invalid input");
			return false;
		}

		/// <summary>
		/// The result is discarded: only the error marker changes, and focus is free to move on.
		/// </summary>
		void textBox_Transparency_Validated(object sender, EventArgs e)
		{
			int value;
			CheckRange(textBox_Transparency, 10, 90, out value);
		}

		void textBox_Delay_Validated(object sender, EventArgs e)
		{
			int value;
			CheckRange(textBox_Delay, 1, 60000, out value);
		}

		void textBox_JpgQuality_Validated(object sender, EventArgs e)
		{
			int value;
			CheckRange(textBox_JpgQuality, 0, 100, out value);
		}

		void listBox_Commands_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (listBox_Commands.SelectedItem == null)
				return;
			// Command to Shortcut through the local copy, then Shortcut to its text. Setting
			// SelectedItem fires comboBox_Hotkey_SelectedIndexChanged.
			comboBox_Hotkey.SelectedItem = MainForm.showHotkeysList1[hotkeys[(string)listBox_Commands.SelectedItem]];
		}

		void comboBox_Hotkey_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (listBox_Commands.SelectedItem == null || comboBox_Hotkey.SelectedItem == null)
				return;
			// Only the local copy changes. The combo is a DropDownList, so its item is always a
			// key of showHotkeysList2.
			hotkeys[(string)listBox_Commands.SelectedItem] = showHotkeysList2[(string)comboBox_Hotkey.SelectedItem];
		}

		/// <summary>
		/// The boxes are checked again here, since Enter accepts without leaving a box and so
		/// without validating it. Nothing is stored while any is out of range.
		/// </summary>
		void button_OK_Click(object sender, EventArgs e)
		{
			int transparency, delay, quality;
			// All three are checked before testing, so every bad box gets its marker, not just the
			// first.
			bool valid_t = CheckRange(textBox_Transparency, 10, 90, out transparency);
			bool valid_d = CheckRange(textBox_Delay, 1, 60000, out delay);
			bool valid_q = CheckRange(textBox_JpgQuality, 0, 100, out quality);
			if (!valid_t || !valid_d || !valid_q)
				return;

			MainForm.showHotkeys = checkBox_ShowHotkeys.Checked;
			// Inverse of the constructor's display, e.g. 30 percent transparency gives opacity
			// 0.7.
			MainForm.opacity = (100 - transparency) / 100.0;
			MainForm.delay_time = delay;
			MainForm.jpg_quality = quality;
			MainForm.topMost = checkBox_TopMost.Checked;
			MainForm.autosave = checkBox_Autosave.Checked;
			MainForm.tooltip = checkBox_Tooltip.Checked;
			MainForm.showall = checkBox_ShowAll.Checked;
			MainForm.run_NoBorder = checkBox_RunNoBorder.Checked;
			MainForm.noBorder_msg = checkBox_NoBorderMsg.Checked;
			MainForm.selectColor_msg = checkBox_SelectColorMsg.Checked;
			// MainForm takes this dictionary itself; the dialog closes next, so nothing here edits
			// it afterwards.
			MainForm.hotkeysList = hotkeys;
			MainForm.ok = true;
			Close();
		}

		/// <summary>
		/// Cancel has CausesValidation off, so clicking it with an invalid box focused still closes
		/// without marking the box.
		/// </summary>
		void button_Cancel_Click(object sender, EventArgs e)
		{
			Close();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		/// <summary>
		/// AcceptButton makes Enter run button_OK_Click and CancelButton makes Esc run
		/// button_Cancel_Click.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new Container();
			this.checkBox_ShowHotkeys = new CheckBox();
			this.checkBox_TopMost = new CheckBox();
			this.checkBox_Autosave = new CheckBox();
			this.checkBox_Tooltip = new CheckBox();
			this.checkBox_ShowAll = new CheckBox();
			this.checkBox_RunNoBorder = new CheckBox();
			this.checkBox_NoBorderMsg = new CheckBox();
			this.checkBox_SelectColorMsg = new CheckBox();
			this.label1 = new Label();
			this.label2 = new Label();
			this.label3 = new Label();
			this.label4 = new Label();
			this.label5 = new Label();
			this.textBox_Transparency = new TextBox();
			this.textBox_Delay = new TextBox();
			this.textBox_JpgQuality = new TextBox();
			this.listBox_Commands = new ListBox();
			this.comboBox_Hotkey = new ComboBox();
			this.button_OK = new Button();
			this.button_Cancel = new Button();
			this.errorProvider1 = new ErrorProvider(this.components);
			this.toolTip1 = new ToolTip(this.components);
			((ISupportInitialize)(this.errorProvider1)).BeginInit();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new Point(12, 12);
			this.label1.Name = "label1";
			this.label1.Size = new Size(130, 23);
			this.label1.TabIndex = 0;
			this.label1.Text = "Transparency (%):";
			this.label1.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// textBox_Transparency
			// 
			this.textBox_Transparency.Location = new Point(148, 14);
			this.textBox_Transparency.Name = "textBox_Transparency";
			this.textBox_Transparency.Size = new Size(50, 20);
			this.textBox_Transparency.TabIndex = 1;
			this.textBox_Transparency.TextAlign = HorizontalAlignment.Center;
			this.textBox_Transparency.Validated += new EventHandler(this.textBox_Transparency_Validated);
			// 
			// label2
			// 
			this.label2.Location = new Point(12, 38);
			this.label2.Name = "label2";
			this.label2.Size = new Size(130, 23);
			this.label2.TabIndex = 2;
			this.label2.Text = "Capture delay (ms):";
			this.label2.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// textBox_Delay
			// 
			this.textBox_Delay.Location = new Point(148, 40);
			this.textBox_Delay.Name = "textBox_Delay";
			this.textBox_Delay.Size = new Size(50, 20);
			this.textBox_Delay.TabIndex = 3;
			this.textBox_Delay.TextAlign = HorizontalAlignment.Center;
			this.textBox_Delay.Validated += new EventHandler(this.textBox_Delay_Validated);
			// 
			// label3
			// 
			this.label3.Location = new Point(12, 64);
			this.label3.Name = "label3";
			this.label3.Size = new Size(130, 23);
			this.label3.TabIndex = 4;
			this.label3.Text = "JPEG quality:";
			this.label3.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// textBox_JpgQuality
			// 
			this.textBox_JpgQuality.Location = new Point(148, 66);
			this.textBox_JpgQuality.Name = "textBox_JpgQuality";
			this.textBox_JpgQuality.Size = new Size(50, 20);
			this.textBox_JpgQuality.TabIndex = 5;
			this.textBox_JpgQuality.TextAlign = HorizontalAlignment.Center;
			this.textBox_JpgQuality.Validated += new EventHandler(this.textBox_JpgQuality_Validated);
			// 
			// checkBox_ShowHotkeys
			// 
			this.checkBox_ShowHotkeys.Location = new Point(12, 96);
			this.checkBox_ShowHotkeys.Name = "checkBox_ShowHotkeys";
			this.checkBox_ShowHotkeys.Size = new Size(210, 20);
			this.checkBox_ShowHotkeys.TabIndex = 6;
			this.checkBox_ShowHotkeys.Text = "Show hotkeys in menus";
			this.checkBox_ShowHotkeys.UseVisualStyleBackColor = true;
			// 
			// checkBox_ShowAll
			// 
			this.checkBox_ShowAll.Location = new Point(12, 119);
			this.checkBox_ShowAll.Name = "checkBox_ShowAll";
			this.checkBox_ShowAll.Size = new Size(210, 20);
			this.checkBox_ShowAll.TabIndex = 7;
			this.checkBox_ShowAll.Text = "Show all menus";
			this.checkBox_ShowAll.UseVisualStyleBackColor = true;
			// 
			// checkBox_TopMost
			// 
			this.checkBox_TopMost.Location = new Point(12, 142);
			this.checkBox_TopMost.Name = "checkBox_TopMost";
			this.checkBox_TopMost.Size = new Size(210, 20);
			this.checkBox_TopMost.TabIndex = 8;
			this.checkBox_TopMost.Text = "Stay on top";
			this.checkBox_TopMost.UseVisualStyleBackColor = true;
			// 
			// checkBox_Tooltip
			// 
			this.checkBox_Tooltip.Location = new Point(12, 165);
			this.checkBox_Tooltip.Name = "checkBox_Tooltip";
			this.checkBox_Tooltip.Size = new Size(210, 20);
			this.checkBox_Tooltip.TabIndex = 9;
			this.checkBox_Tooltip.Text = "Show tooltip at start";
			this.checkBox_Tooltip.UseVisualStyleBackColor = true;
			// 
			// checkBox_RunNoBorder
			// 
			this.checkBox_RunNoBorder.Location = new Point(12, 188);
			this.checkBox_RunNoBorder.Name = "checkBox_RunNoBorder";
			this.checkBox_RunNoBorder.Size = new Size(210, 20);
			this.checkBox_RunNoBorder.TabIndex = 10;
			this.checkBox_RunNoBorder.Text = "Start in No Border Mode";
			this.checkBox_RunNoBorder.UseVisualStyleBackColor = true;
			// 
			// checkBox_NoBorderMsg
			// 
			this.checkBox_NoBorderMsg.Location = new Point(12, 211);
			this.checkBox_NoBorderMsg.Name = "checkBox_NoBorderMsg";
			this.checkBox_NoBorderMsg.Size = new Size(210, 20);
			this.checkBox_NoBorderMsg.TabIndex = 11;
			this.checkBox_NoBorderMsg.Text = "Show the No Border Mode message";
			this.checkBox_NoBorderMsg.UseVisualStyleBackColor = true;
			// 
			// checkBox_SelectColorMsg
			// 
			this.checkBox_SelectColorMsg.Location = new Point(12, 234);
			this.checkBox_SelectColorMsg.Name = "checkBox_SelectColorMsg";
			this.checkBox_SelectColorMsg.Size = new Size(210, 20);
			this.checkBox_SelectColorMsg.TabIndex = 12;
			this.checkBox_SelectColorMsg.Text = "Show the color selection message";
			this.checkBox_SelectColorMsg.UseVisualStyleBackColor = true;
			// 
			// checkBox_Autosave
			// 
			this.checkBox_Autosave.Location = new Point(12, 257);
			this.checkBox_Autosave.Name = "checkBox_Autosave";
			this.checkBox_Autosave.Size = new Size(210, 20);
			this.checkBox_Autosave.TabIndex = 13;
			this.checkBox_Autosave.Text = "Save settings on exit";
			this.checkBox_Autosave.UseVisualStyleBackColor = true;
			// 
			// label4
			// 
			this.label4.Location = new Point(240, 12);
			this.label4.Name = "label4";
			this.label4.Size = new Size(200, 23);
			this.label4.TabIndex = 14;
			this.label4.Text = "Command:";
			this.label4.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// listBox_Commands
			// 
			this.listBox_Commands.Location = new Point(240, 38);
			this.listBox_Commands.Name = "listBox_Commands";
			this.listBox_Commands.Size = new Size(200, 186);
			this.listBox_Commands.TabIndex = 15;
			this.listBox_Commands.SelectedIndexChanged += new EventHandler(this.listBox_Commands_SelectedIndexChanged);
			// 
			// label5
			// 
			this.label5.Location = new Point(240, 230);
			this.label5.Name = "label5";
			this.label5.Size = new Size(60, 23);
			this.label5.TabIndex = 16;
			this.label5.Text = "Hotkey:";
			this.label5.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// comboBox_Hotkey
			// 
			this.comboBox_Hotkey.DropDownStyle = ComboBoxStyle.DropDownList;
			this.comboBox_Hotkey.Location = new Point(300, 232);
			this.comboBox_Hotkey.Name = "comboBox_Hotkey";
			this.comboBox_Hotkey.Size = new Size(140, 21);
			this.comboBox_Hotkey.TabIndex = 17;
			this.comboBox_Hotkey.SelectedIndexChanged += new EventHandler(this.comboBox_Hotkey_SelectedIndexChanged);
			// 
			// button_OK
			// 
			this.button_OK.BackColor = Color.WhiteSmoke;
			this.button_OK.Location = new Point(12, 292);
			this.button_OK.Name = "button_OK";
			this.button_OK.Size = new Size(75, 23);
			this.button_OK.TabIndex = 18;
			this.button_OK.Text = "OK";
			this.button_OK.UseVisualStyleBackColor = false;
			this.button_OK.Click += new EventHandler(this.button_OK_Click);
			// 
			// button_Cancel
			// 
			this.button_Cancel.BackColor = Color.WhiteSmoke;
			this.button_Cancel.CausesValidation = false;
			this.button_Cancel.Location = new Point(365, 292);
			this.button_Cancel.Name = "button_Cancel";
			this.button_Cancel.Size = new Size(75, 23);
			this.button_Cancel.TabIndex = 19;
			this.button_Cancel.Text = "Cancel";
			this.button_Cancel.UseVisualStyleBackColor = false;
			this.button_Cancel.Click += new EventHandler(this.button_Cancel_Click);
			// 
			// errorProvider1
			// 
			this.errorProvider1.ContainerControl = this;
			// 
			// Options
			// 
			this.AcceptButton = this.button_OK;
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Gainsboro;
			this.CancelButton = this.button_Cancel;
			this.ClientSize = new Size(452, 327);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBox_Transparency);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.textBox_Delay);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.textBox_JpgQuality);
			this.Controls.Add(this.checkBox_ShowHotkeys);
			this.Controls.Add(this.checkBox_ShowAll);
			this.Controls.Add(this.checkBox_TopMost);
			this.Controls.Add(this.checkBox_Tooltip);
			this.Controls.Add(this.checkBox_RunNoBorder);
			this.Controls.Add(this.checkBox_NoBorderMsg);
			this.Controls.Add(this.checkBox_SelectColorMsg);
			this.Controls.Add(this.checkBox_Autosave);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.listBox_Commands);
			this.Controls.Add(this.label5);
			this.Controls.Add(this.comboBox_Hotkey);
			this.Controls.Add(this.button_OK);
			this.Controls.Add(this.button_Cancel);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Options";
			this.Text = "Options";
			this.TopMost = true;
			((ISupportInitialize)(this.errorProvider1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
