/*
 * Dialog that edits MainForm's shared title text. The box starts with the current value, and OK
 * copies back whatever was typed, even an empty string. Cancel or closing the window leaves the
 * value as it was.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
	/// <summary>
	/// Edits MainForm.string_Text, the title shown after any size or file name. OK stores the text
	/// and sets MainForm.ok; menu_Set_Window_Title_Click then puts it in the title bar.
	/// </summary>
	public class SetWindowTitle : Form
	{
		private IContainer components;
		private Label label1;
		private TextBox textBox_Title;
		private Button button_OK;
		private Button button_Cancel;

		public SetWindowTitle()
		{
			InitializeComponent();
			textBox_Title.Text = MainForm.string_Text;
		}

		void button_OK_Click(object sender, EventArgs e)
		{
			// No check is made; the text is stored exactly as typed.
			MainForm.string_Text = textBox_Title.Text;
			MainForm.ok = true;
			Close();
		}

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

		private void InitializeComponent()
		{
			this.label1 = new Label();
			this.textBox_Title = new TextBox();
			this.button_OK = new Button();
			this.button_Cancel = new Button();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new Point(12, 15);
			this.label1.Name = "label1";
			this.label1.Size = new Size(40, 23);
			this.label1.TabIndex = 0;
			this.label1.Text = "Title:";
			this.label1.TextAlign = ContentAlignment.MiddleRight;
			// 
			// textBox_Title
			// 
			this.textBox_Title.Location = new Point(58, 17);
			this.textBox_Title.Name = "textBox_Title";
			this.textBox_Title.Size = new Size(222, 20);
			this.textBox_Title.TabIndex = 1;
			// 
			// button_OK
			// 
			this.button_OK.BackColor = Color.WhiteSmoke;
			this.button_OK.Location = new Point(58, 52);
			this.button_OK.Name = "button_OK";
			this.button_OK.Size = new Size(75, 23);
			this.button_OK.TabIndex = 2;
			this.button_OK.Text = "OK";
			this.button_OK.UseVisualStyleBackColor = false;
			this.button_OK.Click += new EventHandler(this.button_OK_Click);
			// 
			// button_Cancel
			// 
			this.button_Cancel.BackColor = Color.WhiteSmoke;
			this.button_Cancel.Location = new Point(205, 52);
			this.button_Cancel.Name = "button_Cancel";
			this.button_Cancel.Size = new Size(75, 23);
			this.button_Cancel.TabIndex = 3;
			this.button_Cancel.Text = "Cancel";
			this.button_Cancel.UseVisualStyleBackColor = false;
			this.button_Cancel.Click += new EventHandler(this.button_Cancel_Click);
			// 
			// SetWindowTitle
			// 
			this.AcceptButton = this.button_OK;
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Gainsboro;
			this.CancelButton = this.button_Cancel;
			this.ClientSize = new Size(292, 87);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBox_Title);
			this.Controls.Add(this.button_OK);
			this.Controls.Add(this.button_Cancel);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "SetWindowTitle";
			this.Text = "Set Window Title";
			this.TopMost = true;
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
