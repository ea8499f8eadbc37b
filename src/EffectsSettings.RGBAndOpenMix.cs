using System;
using System.Windows.Forms;

namespace CaptureScreen
{
	public partial class EffectsSettings : Form
	{
		/// <summary>
		/// Saving depends only on the error marks left by validation, where an empty string means
		/// the box passed. If any one of the three boxes is marked, nothing is saved and all three
		/// stored steps keep their previous values.
		/// </summary>
		void button_Apply_Color_minus_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_Color_minus_R) != "" ||
				errorProvider1.GetError(textBox_Color_minus_G) != "" ||
				errorProvider1.GetError(textBox_Color_minus_B) != "") {
				
				return;
			}
			
			
			// so if all is well then save the settings
			MainForm.step_Color_minus_R = int.Parse(textBox_Color_minus_R.Text);
			MainForm.step_Color_minus_G = int.Parse(textBox_Color_minus_G.Text);
			MainForm.step_Color_minus_B = int.Parse(textBox_Color_minus_B.Text);
		}
		/// <summary>
		/// Setting Text from code does not raise Validated, so the error marks are cleared by hand
		/// below. Otherwise Apply would stay blocked even though the box now shows a valid default.
		/// </summary>
		void button_Default_Color_minus_Click(object sender, EventArgs e)
		{
			// set the default values
			MainForm.step_Color_minus_R = 18;
			MainForm.step_Color_minus_G = 25;
			MainForm.step_Color_minus_B = 18;
			
			// and display those values
			textBox_Color_minus_R.Text = "18";
			textBox_Color_minus_G.Text = "25";
			textBox_Color_minus_B.Text = "18";
			
			// reset the check, this way if the error was set it has
			// been removed. If everything is alright this doesn't matter anyhow
			errorProvider1.SetError(textBox_Color_minus_R, "");
			errorProvider1.SetError(textBox_Color_minus_G, "");
			errorProvider1.SetError(textBox_Color_minus_B, "");
		}
		
		
		void textBox_Red_plus_Validated(object sender, EventArgs e)
		{
			// int.Parse accepts surrounding spaces and a leading sign, so " +07" becomes 7 and the
			// box is rewritten as "7". Apply then parses this cleaned text. Text outside int
			// range, such as "9999999999", lands in the catch the same way as non-numeric text.
			try {
				// is it valid?
				int temp = int.Parse(textBox_Red_plus.Text);
				
				// everything alright
				textBox_Red_plus.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<1) {
					// mark with an error
					errorProvider1.SetError(textBox_Red_plus, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_Red_plus, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_Red_plus, "Invalid input");
			}
		}
		void button_Apply_Red_plus_Click(object sender, EventArgs e)
		{
			// A marked box leaves MainForm.step_Red_plus unchanged.
			if (errorProvider1.GetError(textBox_Red_plus) != "") {
				return;
			}
			
			// save the settings
			MainForm.step_Red_plus = int.Parse(textBox_Red_plus.Text);
		}
		
		
		void textBox_Red_minus_Validated(object sender, EventArgs e)
		{
			try {
				// is it valid?
				int temp = int.Parse(textBox_Red_minus.Text);
				
				// everything alright
				textBox_Red_minus.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<1) {
					// mark with an error
					errorProvider1.SetError(textBox_Red_minus, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_Red_minus, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_Red_minus, "Invalid input");
			}
		}
		void button_Apply_Red_minus_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_Red_minus) != "") {
				return;
			}
			
			// save the settings
			MainForm.step_Red_minus = int.Parse(textBox_Red_minus.Text);
		}
		
		
		/// <summary>
		/// Plus and minus steps share the default of 25.
		/// </summary>
		void button_Default_Red_Click(object sender, EventArgs e)
		{
			// set the default values
			MainForm.step_Red_plus = 25;
			MainForm.step_Red_minus = 25;
			
			// and display those values
			textBox_Red_plus.Text = "25";
			textBox_Red_minus.Text = "25";
			
			// reset the check, this way if the error was set it has
			// been removed. If everything is alright this doesn't matter anyhow
			errorProvider1.SetError(textBox_Red_plus, "");
			errorProvider1.SetError(textBox_Red_minus, "");
		}
		
		
		
		void textBox_Green_plus_Validated(object sender, EventArgs e)
		{
			try {
				// is it valid?
				int temp = int.Parse(textBox_Green_plus.Text);
				
				// everything alright
				textBox_Green_plus.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<1) {
					// mark with an error
					errorProvider1.SetError(textBox_Green_plus, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_Green_plus, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_Green_plus, "Invalid input");
			}
		}
		void button_Apply_Green_plus_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_Green_plus) != "") {
				return;
			}
			
			// save the settings
			MainForm.step_Green_plus = int.Parse(textBox_Green_plus.Text);
		}
		
		
		void textBox_Green_minus_Validated(object sender, EventArgs e)
		{
			try {
				// is it valid?
				int temp = int.Parse(textBox_Green_minus.Text);
				
				// everything alright
				textBox_Green_minus.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<1) {
					// mark with an error
					errorProvider1.SetError(textBox_Green_minus, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_Green_minus, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_Green_minus, "Invalid input");
			}
		}
		void button_Apply_Green_minus_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_Green_minus) != "") {
				return;
			}
			
			// save the settings
			MainForm.step_Green_minus = int.Parse(textBox_Green_minus.Text);
		}
		
		
		/// <summary>
		/// Plus and minus steps share the default of 25.
		/// </summary>
		void button_Default_Green_Click(object sender, EventArgs e)
		{
			// set the default values
			MainForm.step_Green_plus = 25;
			MainForm.step_Green_minus = 25;
			
			// and display those values
			textBox_Green_plus.Text = "25";
			textBox_Green_minus.Text = "25";
			
			// reset the check, this way if the error was set it has
			// been removed. If everything is alright this doesn't matter anyhow
			errorProvider1.SetError(textBox_Green_plus, "");
			errorProvider1.SetError(textBox_Green_minus, "");
		}
		
		
		void textBox_Blue_plus_Validated(object sender, EventArgs e)
		{
			try {
				// is it valid?
				int temp = int.Parse(textBox_Blue_plus.Text);
				
				// everything alright
				textBox_Blue_plus.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<1) {
					// mark with an error
					errorProvider1.SetError(textBox_Blue_plus, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_Blue_plus, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_Blue_plus, "Invalid input");
			}
		}
		void button_Apply_Blue_plus_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_Blue_plus) != "") {
				return;
			}
			
			// save the settings
			MainForm.step_Blue_plus = int.Parse(textBox_Blue_plus.Text);
		}
		
		
		void textBox_Blue_minus_Validated(object sender, EventArgs e)
		{
			try {
				// is it valid?
				int temp = int.Parse(textBox_Blue_minus.Text);
				
				// everything alright
				textBox_Blue_minus.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<1) {
					// mark with an error
					errorProvider1.SetError(textBox_Blue_minus, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_Blue_minus, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_Blue_minus, "Invalid input");
			}
		}
		void button_Apply_Blue_minus_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_Blue_minus) != "") {
				return;
			}
			
			// save the settings
			MainForm.step_Blue_minus = int.Parse(textBox_Blue_minus.Text);
		}
		
		/// <summary>
		/// Plus and minus steps share the default of 25.
		/// </summary>
		void button_Default_Blue_Click(object sender, EventArgs e)
		{
			// set the default values
			MainForm.step_Blue_plus = 25;
			MainForm.step_Blue_minus = 25;
			
			// and display those values
			textBox_Blue_plus.Text = "25";
			textBox_Blue_minus.Text = "25";
			
			// reset the check, this way if the error was set it has
			// been removed. If everything is alright this doesn't matter anyhow
			errorProvider1.SetError(textBox_Blue_plus, "");
			errorProvider1.SetError(textBox_Blue_minus, "");
		}
		
		
		
		/// <summary>
		/// Unlike the step boxes, transparency allows 0, so the valid range here is 0 to 100
		/// inclusive.
		/// </summary>
		void textBox_om_Transparency_Validated(object sender, EventArgs e)
		{
			try {
				// is it valid?
				int temp = int.Parse(textBox_om_Transparency.Text);
				
				// everything alright
				textBox_om_Transparency.Text = temp.ToString();
				
				// is it a bad value?
				if (temp>100 || temp<0) {
					// mark with an error
					errorProvider1.SetError(textBox_om_Transparency, "Invalid input");
				} else {
					// remove the error
					errorProvider1.SetError(textBox_om_Transparency, "");
				}
			}catch {
				// bad input mark with the error
				errorProvider1.SetError(textBox_om_Transparency, "Invalid input");
			}
		}
		
		
		/// <summary>
		/// A marked transparency box returns early, which also skips the operator, NOT, channel and
		/// luminosity settings. The operator is stored as one of seven names. If no operator button
		/// is checked, om_select_operator keeps its old value. om_lum_sup records only whether the
		/// Lum_Sup button is checked.
		/// </summary>
		void button_Open_Mix_Apply_Click(object sender, EventArgs e)
		{
			if (errorProvider1.GetError(textBox_om_Transparency) != "") {
				return;
			}
			
			// save the settings
			MainForm.om_transparency = int.Parse(textBox_om_Transparency.Text);
			
			// select the right operator
			if (radioButton_om_AND.Checked) MainForm.om_select_operator = "AND"; else
			if (radioButton_om_OR.Checked) MainForm.om_select_operator = "OR"; else
			if (radioButton_om_XOR.Checked) MainForm.om_select_operator = "XOR"; else
			if (radioButton_om_PLUS.Checked) MainForm.om_select_operator = "PLUS"; else
			if (radioButton_om_MINUS.Checked) MainForm.om_select_operator = "MINUS"; else
			if (radioButton_om_MULTIPLICATION.Checked) MainForm.om_select_operator = "MULTIPLICATION"; else
			if (radioButton_om_DIVISION.Checked) MainForm.om_select_operator = "DIVISION";
			
			// NOT operator
			MainForm.om_not_operator = checkBox_om_not_operator.Checked;
			
			// channel settings
			MainForm.om_red_channel = checkBox_om_red_channel.Checked;
			MainForm.om_green_channel = checkBox_om_green_channel.Checked;
			MainForm.om_blue_channel = checkBox_om_blue_channel.Checked;
			MainForm.om_alpha_channel = checkBox_om_alpha_channel.Checked;
			
			// Luminosity
			MainForm.om_lum_sup = radioButton_om_Lum_Sup.Checked;
		}
		
		/// <summary>
		/// Each default goes both to the control and to MainForm, so the dialog and the shared
		/// settings agree without pressing Apply. Checking radioButton_om_AND clears the other
		/// buttons in its group.
		/// </summary>
		void button_Open_Mix_Default_Click(object sender, EventArgs e)
		{
			// set the default values
			textBox_om_Transparency.Text = "50";
			MainForm.om_transparency = 50;
			
			// operator
			radioButton_om_AND.Checked = true;
			MainForm.om_select_operator = "AND";
			
			// NOT operator
			checkBox_om_not_operator.Checked = false;
			MainForm.om_not_operator = false;
			
			// channel options
			checkBox_om_red_channel.Checked = true;
			MainForm.om_red_channel = true;
			
			checkBox_om_green_channel.Checked = true;
			MainForm.om_green_channel = true;
			
			checkBox_om_blue_channel.Checked = true;
			MainForm.om_blue_channel = true;
			
			checkBox_om_alpha_channel.Checked = false;
			MainForm.om_alpha_channel = false;
			
			// luminosity
			radioButton_om_Lum_Sup.Checked = true;
			MainForm.om_lum_sup = true;
		}
		
		/// <summary>
		/// Stored on every tab change so the last open tab is remembered. SelectedIndex is -1 when
		/// no tab is selected.
		/// </summary>
		void TabControl1SelectedIndexChanged(object sender, EventArgs e)
		{
			MainForm.tab_index = tabControl1.SelectedIndex;
		}
	}
}
