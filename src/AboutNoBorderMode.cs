/*
 * Shows a fixed-size, always-on-top note about no-border mode, with its text read from the form's
 * resources, and a check box whose state is written to the shared flag
 * MainForm.show_AboutNoBorderMode.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
	public class AboutNoBorderMode : Form
	{
		private IContainer components;
		private CheckBox checkBox_Show;
		private TextBox textBox1;

		public AboutNoBorderMode()
		{
			InitializeComponent();			
		}
		
		/// <summary>
		/// The flag follows the box: ticked, the note is not shown again; unticked, it is.
		/// </summary>
		void checkBox_Show_CheckedChanged(object sender, EventArgs e)
		{
			MainForm.show_AboutNoBorderMode = !checkBox_Show.Checked;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			ComponentResourceManager resources = new ComponentResourceManager(typeof(AboutNoBorderMode));
			this.checkBox_Show = new CheckBox();
			this.textBox1 = new TextBox();
			this.SuspendLayout();
			// 
			// checkBox_Show
			// 
			this.checkBox_Show.AutoSize = true;
			this.checkBox_Show.Location = new Point(59, 274);
			this.checkBox_Show.Name = "checkBox_Show";
			this.checkBox_Show.Size = new Size(175, 17);
			this.checkBox_Show.TabIndex = 3;
			this.checkBox_Show.Text = "Don't show this message again.";
			this.checkBox_Show.UseVisualStyleBackColor = true;
			this.checkBox_Show.CheckedChanged += new EventHandler(this.checkBox_Show_CheckedChanged);
			// 
			// textBox1
			// 
			this.textBox1.BackColor = SystemColors.Window;
			this.textBox1.Location = new Point(12, 12);
			this.textBox1.Multiline = true;
			this.textBox1.Name = "textBox1";
			this.textBox1.ReadOnly = true;
			this.textBox1.ScrollBars = ScrollBars.Vertical;
			this.textBox1.Size = new Size(268, 244);
			this.textBox1.TabIndex = 4;
			this.textBox1.Text = resources.GetString("textBox1.Text");
			// 
			// AboutNoBorderMode
			// 
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Gainsboro;
			this.ClientSize = new Size(292, 303);
			this.Controls.Add(this.textBox1);
			this.Controls.Add(this.checkBox_Show);
			this.FormBorderStyle = FormBorderStyle.FixedSingle;
			this.Icon = (Icon)resources.GetObject("$this.Icon");
			this.MaximizeBox = false;
			this.Name = "AboutNoBorderMode";
			this.Text = "About No Border Mode";
			this.TopMost = true;
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
