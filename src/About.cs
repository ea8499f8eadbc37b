/*
 * A fixed, always-on-top dialog: the constructor builds the controls, then swaps the label's
 * placeholder for MainForm.version, and OK or Enter closes it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
	/// <summary>
	/// Shows the program's name and version. MainForm.version already holds both, e.g.
	/// "CaptureScreen 2.0.9480.12345", as read from the assembly at start.
	/// </summary>
	public class About : Form
	{
		private IContainer components;
		private Label label_Version;
		private Button button_OK;

		public About()
		{
			InitializeComponent();
			// This must follow InitializeComponent, which creates the label and sets its
			// placeholder text.
			label_Version.Text = MainForm.version;
		}

		void button_OK_Click(object sender, EventArgs e)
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
			this.label_Version = new Label();
			this.button_OK = new Button();
			this.SuspendLayout();
			// 
			// label_Version
			// 
			this.label_Version.Location = new Point(12, 20);
			this.label_Version.Name = "label_Version";
			this.label_Version.Size = new Size(236, 23);
			this.label_Version.TabIndex = 0;
			this.label_Version.Text = "CaptureScreen";
			this.label_Version.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// button_OK
			// 
			this.button_OK.BackColor = Color.WhiteSmoke;
			this.button_OK.Location = new Point(92, 60);
			this.button_OK.Name = "button_OK";
			this.button_OK.Size = new Size(75, 23);
			this.button_OK.TabIndex = 1;
			this.button_OK.Text = "OK";
			this.button_OK.UseVisualStyleBackColor = false;
			this.button_OK.Click += new EventHandler(this.button_OK_Click);
			// 
			// About
			// 
			this.AcceptButton = this.button_OK;
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Gainsboro;
			this.ClientSize = new Size(260, 95);
			this.Controls.Add(this.button_OK);
			this.Controls.Add(this.label_Version);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "About";
			this.Text = "About CaptureScreen";
			this.TopMost = true;
			this.ResumeLayout(false);
		}
	}
}
