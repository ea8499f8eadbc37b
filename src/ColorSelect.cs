/*
 * A notice asking for a double-click on a colour, titled after whichever MainForm flag is set; its
 * checkbox writes the matching show flag back into MainForm, and OK or Enter closes it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
	/// <summary>
	/// The message shown before Selective GrayScale, Color To Transparent and Selective
	/// Transparent. MainForm sets click_SG, click_CT or click_ST while it shows this, which tells
	/// the effect that asked.
	/// </summary>
	public class ColorSelect : Form
	{
		private IContainer components;
		private CheckBox checkBox_Show;
		private Label label_Message;
		private Button button_OK;

		public ColorSelect()
		{
			InitializeComponent();
			// Flags are tested in SG, CT, ST order, so the first set one names the window; with
			// none set the title stays "Select a Color".
			if (MainForm.click_SG)
				this.Text = "Selective GrayScale";
			else if (MainForm.click_CT)
				this.Text = "Color To Transparent";
			else if (MainForm.click_ST)
				this.Text = "Selective Transparent";
		}

		/// <summary>
		/// Only the asking effect's message follows the box: ticked, it is not shown again;
		/// unticked, it is.
		/// </summary>
		void checkBox_Show_CheckedChanged(object sender, EventArgs e)
		{
			// These are separate ifs, not else-if, so if more than one flag were set, each
			// matching show flag would change.
			if (MainForm.click_SG)
				MainForm.show_ColorSelect_SG = !checkBox_Show.Checked;
			if (MainForm.click_CT)
				MainForm.show_ColorSelect_CT = !checkBox_Show.Checked;
			if (MainForm.click_ST)
				MainForm.show_ColorSelect_ST = !checkBox_Show.Checked;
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
			this.label_Message = new Label();
			this.checkBox_Show = new CheckBox();
			this.button_OK = new Button();
			this.SuspendLayout();
			// 
			// label_Message
			// 
			this.label_Message.Location = new Point(12, 12);
			this.label_Message.Name = "label_Message";
			this.label_Message.Size = new Size(268, 40);
			this.label_Message.TabIndex = 0;
			this.label_Message.Text = "Double-click the color in the picture.";
			this.label_Message.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// checkBox_Show
			// 
			this.checkBox_Show.AutoSize = true;
			this.checkBox_Show.Location = new Point(12, 64);
			this.checkBox_Show.Name = "checkBox_Show";
			this.checkBox_Show.Size = new Size(175, 17);
			this.checkBox_Show.TabIndex = 1;
			this.checkBox_Show.Text = "Don't show this message again.";
			this.checkBox_Show.UseVisualStyleBackColor = true;
			this.checkBox_Show.CheckedChanged += new EventHandler(this.checkBox_Show_CheckedChanged);
			// 
			// button_OK
			// 
			this.button_OK.BackColor = Color.WhiteSmoke;
			this.button_OK.Location = new Point(205, 60);
			this.button_OK.Name = "button_OK";
			this.button_OK.Size = new Size(75, 23);
			this.button_OK.TabIndex = 2;
			this.button_OK.Text = "OK";
			this.button_OK.UseVisualStyleBackColor = false;
			this.button_OK.Click += new EventHandler(this.button_OK_Click);
			// 
			// ColorSelect
			// 
			this.AcceptButton = this.button_OK;
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Gainsboro;
			this.ClientSize = new Size(292, 95);
			this.Controls.Add(this.label_Message);
			this.Controls.Add(this.checkBox_Show);
			this.Controls.Add(this.button_OK);
			this.FormBorderStyle = FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "ColorSelect";
			this.Text = "Select a Color";
			this.TopMost = true;
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
