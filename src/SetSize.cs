/*
 * Dialog that edits MainForm's two shared picture-size values. The constructor copies their
 * current values into the boxes. Each box is checked when focus leaves it, and OK checks both
 * again. OK writes back only when both pass, so the shared values never get a width outside 1 to
 * 3000 or a height outside 1 to 2250.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
	/// <summary>
	/// Asks for the picture area's width and height. OK stores them in MainForm.setSize_w and
	/// setSize_h and sets MainForm.ok; the window is resized by menu_Set_Size_Click.
	/// </summary>
	public class SetSize : Form
	{
		private IContainer components;
		private Label label1;
		private Label label2;
		private TextBox textBox_Width;
		private TextBox textBox_Height;
		private Button button_OK;
		private Button button_Cancel;
		private ErrorProvider errorProvider1;
		private ToolTip toolTip1;

		public SetSize()
		{
			InitializeComponent();
			// Prefilled from the current size, so pressing OK without edits stores the same values
			// again.
			textBox_Width.Text = MainForm.setSize_w.ToString();
			textBox_Height.Text = MainForm.setSize_h.ToString();
			toolTip1.SetToolTip(this.textBox_Width, "Width from 1 to 3000 pixels");
			toolTip1.SetToolTip(this.textBox_Height, "Height from 1 to 2250 pixels");
		}

		/// <summary>
		/// Sets or clears the box's error and gives the value when it is a whole number from 1 to
		/// max. The limits are the thumbnail dialog's.
		/// </summary>
		private bool CheckSize(TextBox box, int max, out int value)
		{
			if (int.TryParse(box.Text, out value) && value >= 1 && value <= max)
			{
				// Writes the parsed number back, so text such as " 0250" becomes "250".
				box.Text = value.ToString();
				errorProvider1.SetError(box, "");
				return true;
			}
			errorProvider1.SetError(box, "Invalid input");
			return false;
		}

		void textBox_Width_Validated(object sender, EventArgs e)
		{
			int value;
			// The parsed value is thrown away; leaving the box only updates its error mark.
			CheckSize(textBox_Width, 3000, out value);
		}

		void textBox_Height_Validated(object sender, EventArgs e)
		{
			int value;
			CheckSize(textBox_Height, 2250, out value);
		}

		/// <summary>
		/// Both boxes are checked again here, since Enter accepts without leaving the box and so
		/// without validating it.
		/// </summary>
		void button_OK_Click(object sender, EventArgs e)
		{
			int w, h;
			// Both checks run before the test below, so a width of "0" and a height of "x" are
			// marked together, not just the first one.
			bool valid_w = CheckSize(textBox_Width, 3000, out w);
			bool valid_h = CheckSize(textBox_Height, 2250, out h);
			if (!valid_w || !valid_h)
				return;
			MainForm.setSize_w = w;
			MainForm.setSize_h = h;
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
			this.components = new Container();
			this.label1 = new Label();
			this.label2 = new Label();
			this.textBox_Width = new TextBox();
			this.textBox_Height = new TextBox();
			this.button_OK = new Button();
			this.button_Cancel = new Button();
			this.errorProvider1 = new ErrorProvider(this.components);
			this.toolTip1 = new ToolTip(this.components);
			((ISupportInitialize)(this.errorProvider1)).BeginInit();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new Point(12, 15);
			this.label1.Name = "label1";
			this.label1.Size = new Size(52, 23);
			this.label1.TabIndex = 0;
			this.label1.Text = "Width:";
			this.label1.TextAlign = ContentAlignment.MiddleRight;
			// 
			// textBox_Width
			// 
			this.textBox_Width.Location = new Point(70, 17);
			this.textBox_Width.Name = "textBox_Width";
			this.textBox_Width.Size = new Size(50, 20);
			this.textBox_Width.TabIndex = 1;
			this.textBox_Width.TextAlign = HorizontalAlignment.Center;
			this.textBox_Width.Validated += new EventHandler(this.textBox_Width_Validated);
			// 
			// label2
			// 
			this.label2.Location = new Point(12, 41);
			this.label2.Name = "label2";
			this.label2.Size = new Size(52, 23);
			this.label2.TabIndex = 2;
			this.label2.Text = "Height:";
			this.label2.TextAlign = ContentAlignment.MiddleRight;
			// 
			// textBox_Height
			// 
			this.textBox_Height.Location = new Point(70, 43);
			this.textBox_Height.Name = "textBox_Height";
			this.textBox_Height.Size = new Size(50, 20);
			this.textBox_Height.TabIndex = 3;
			this.textBox_Height.TextAlign = HorizontalAlignment.Center;
			this.textBox_Height.Validated += new EventHandler(this.textBox_Height_Validated);
			// 
			// button_OK
			// 
			this.button_OK.BackColor = Color.WhiteSmoke;
			this.button_OK.Location = new Point(12, 80);
			this.button_OK.Name = "button_OK";
			this.button_OK.Size = new Size(75, 23);
			this.button_OK.TabIndex = 4;
			this.button_OK.Text = "OK";
			this.button_OK.UseVisualStyleBackColor = false;
			this.button_OK.Click += new EventHandler(this.button_OK_Click);
			// 
			// button_Cancel
			// 
			this.button_Cancel.BackColor = Color.WhiteSmoke;
			this.button_Cancel.CausesValidation = false;
			this.button_Cancel.Location = new Point(105, 80);
			this.button_Cancel.Name = "button_Cancel";
			this.button_Cancel.Size = new Size(75, 23);
			this.button_Cancel.TabIndex = 5;
			this.button_Cancel.Text = "Cancel";
			this.button_Cancel.UseVisualStyleBackColor = false;
			this.button_Cancel.Click += new EventHandler(this.button_Cancel_Click);
			// 
			// errorProvider1
			// 
			this.errorProvider1.ContainerControl = this;
			// 
			// SetSize
			// 
			this.AcceptButton = this.button_OK;
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.Gainsboro;
			this.CancelButton = this.button_Cancel;
			this.ClientSize = new Size(192, 115);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBox_Width);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.textBox_Height);
			this.Controls.Add(this.button_OK);
			this.Controls.Add(this.button_Cancel);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "SetSize";
			this.Text = "Set Size";
			this.TopMost = true;
			((ISupportInitialize)(this.errorProvider1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
