/*
 * Declares the controls of the EffectsSettings window as private fields of the Form class. There
 * is a TabControl with tab pages, and within them picture boxes, text boxes, labels, buttons,
 * group boxes, check boxes, radio buttons and a combo box. There are also a tool tip, an error
 * provider and save and open file dialogs. No field has an initializer, so each stays null until
 * other code inside EffectsSettings assigns it, and any handler that touches a control relies on
 * that assignment having run first.
 */
using System.ComponentModel;
using System.Windows.Forms;
using System.Resources;

namespace CaptureScreen
{
	public partial class EffectsSettings : System.Windows.Forms.Form
	{
          /// <summary>
          /// A TabPage is shown by this TabControl only after it is added to the control's TabPages
          /// collection, so declaring the page fields below does not by itself place them on it.
          /// </summary>
          private System.Windows.Forms.TabControl tabControl1;
          private System.Windows.Forms.TabPage tabPage_SelectiveGrayScale;
          private System.Windows.Forms.TabPage tabPage_SelectiveTransparent;
          /// <summary>
          /// Three of the effect tab pages each get a pair of PictureBox fields numbered 1 and 2,
          /// with the suffixes _SG, _ST and _Psychedelic.
          /// </summary>
          private System.Windows.Forms.PictureBox pictureBox2_SG;
          private System.Windows.Forms.PictureBox pictureBox1_SG;
          /// <summary>
          /// TextBox.Text is always a string, so any code that reads these hue, brightness and
          /// saturation boxes as numbers has to parse them and cope with empty or non-numeric text.
          /// </summary>
          private System.Windows.Forms.TextBox textBox_Hue_SG;
          private System.Windows.Forms.TextBox textBox_Brightness_SG;
          private System.Windows.Forms.TextBox textBox_Saturation_SG;
          private System.Windows.Forms.Label label3;
          private System.Windows.Forms.Label label2;
          private System.Windows.Forms.Label label1;
          private System.Windows.Forms.Button button_Apply_SG;
          private System.Windows.Forms.Button button_Default_SG;
          private System.Windows.Forms.Label label4;
          /// <summary>
          /// A single ToolTip component can hold tip text for any number of controls, each
          /// registered with its own SetToolTip call.
          /// </summary>
          private System.Windows.Forms.ToolTip toolTip1;
          /// <summary>
          /// An ErrorProvider shows an icon beside whichever control SetError is called for, so
          /// this one provider can flag input problems on many text boxes at once.
          /// </summary>
          private System.Windows.Forms.ErrorProvider errorProvider1;
          private System.Windows.Forms.Label label5;
          /// <summary>
          /// The _ST controls mirror the _SG set one for one: Default and Apply buttons, three
          /// labels, hue, saturation and brightness boxes, and two picture boxes.
          /// </summary>
          private System.Windows.Forms.Button button_Default_ST;
          private System.Windows.Forms.Button button_Apply_ST;
          private System.Windows.Forms.Label label6;
          private System.Windows.Forms.Label label7;
          private System.Windows.Forms.Label label8;
          private System.Windows.Forms.TextBox textBox_Brightness_ST;
          private System.Windows.Forms.TextBox textBox_Saturation_ST;
          private System.Windows.Forms.TextBox textBox_Hue_ST;
          private System.Windows.Forms.PictureBox pictureBox2_ST;
          private System.Windows.Forms.PictureBox pictureBox1_ST;
          private System.Windows.Forms.TabPage tabPage_Psychedelic;
          private System.Windows.Forms.PictureBox pictureBox2_Psychedelic;
          private System.Windows.Forms.PictureBox pictureBox1_Psychedelic;
          /// <summary>
          /// Each of the three psychedelic group boxes holds R, G and B text boxes, three labels
          /// and Apply, Default and Test buttons. The Test buttons appear only in these three
          /// groups.
          /// </summary>
          private System.Windows.Forms.GroupBox groupBox_Psychedelic1;
          private System.Windows.Forms.TextBox textBox_R_Psychedelic1;
          private System.Windows.Forms.TextBox textBox_B_Psychedelic1;
          private System.Windows.Forms.TextBox textBox_G_Psychedelic1;
          private System.Windows.Forms.Label label9;
          private System.Windows.Forms.Label label11;
          private System.Windows.Forms.Label label10;
          private System.Windows.Forms.Button button_Apply_Psychedelic1;
          private System.Windows.Forms.Button button_Default_Psychedelic1;
          private System.Windows.Forms.Button button_Test_Psychedelic1;
          private System.Windows.Forms.GroupBox groupBox_Psychedelic3;
          private System.Windows.Forms.Button button_Default_Psychedelic3;
          private System.Windows.Forms.Button button_Test_Psychedelic3;
          private System.Windows.Forms.Button button_Apply_Psychedelic3;
          private System.Windows.Forms.Label label15;
          private System.Windows.Forms.Label label16;
          private System.Windows.Forms.Label label17;
          private System.Windows.Forms.TextBox textBox_B_Psychedelic3;
          private System.Windows.Forms.TextBox textBox_G_Psychedelic3;
          private System.Windows.Forms.TextBox textBox_R_Psychedelic3;
          private System.Windows.Forms.GroupBox groupBox_Psychedelic2;
          private System.Windows.Forms.Button button_Default_Psychedelic2;
          private System.Windows.Forms.Button button_Test_Psychedelic2;
          private System.Windows.Forms.Button button_Apply_Psychedelic2;
          private System.Windows.Forms.Label label12;
          private System.Windows.Forms.Label label13;
          private System.Windows.Forms.Label label14;
          private System.Windows.Forms.TextBox textBox_B_Psychedelic2;
          private System.Windows.Forms.TextBox textBox_G_Psychedelic2;
          private System.Windows.Forms.TextBox textBox_R_Psychedelic2;
          /// <summary>
          /// The fields for the BW and UniColor variants come in _max and _Sketch pairs, each with
          /// its own group box, label, text box and Apply button. Each pair shares one Default
          /// button.
          /// </summary>
          private System.Windows.Forms.TabPage tabPage_BW_Emboss;
          private System.Windows.Forms.GroupBox groupBox_BW_max;
          private System.Windows.Forms.Button button_Apply_BW_max;
          private System.Windows.Forms.Label label20;
          private System.Windows.Forms.TextBox textBox_BW_max;
          private System.Windows.Forms.GroupBox groupBox_UniColor_max;
          private System.Windows.Forms.Button button_Apply_UniColor_max;
          private System.Windows.Forms.Label label19;
          private System.Windows.Forms.TextBox textBox_UniColor_max;
          /// <summary>
          /// groupBox1, button1, label18 and textBox1 follow the same group, button, label and text
          /// box pattern as their neighbours but keep generic names, so they can only be matched to
          /// a setting through the code that uses them.
          /// </summary>
          private System.Windows.Forms.GroupBox groupBox1;
          private System.Windows.Forms.Button button1;
          private System.Windows.Forms.Label label18;
          private System.Windows.Forms.TextBox textBox1;
          private System.Windows.Forms.Button button_Default_max;
          private System.Windows.Forms.Button button_Default_Sketch;
          private System.Windows.Forms.GroupBox groupBox_UniColor_Sketch;
          private System.Windows.Forms.Button button_Apply_UniColor_Sketch;
          private System.Windows.Forms.Label label21;
          private System.Windows.Forms.TextBox textBox_UniColor_Sketch;
          private System.Windows.Forms.GroupBox groupBox_BW_Sketch;
          private System.Windows.Forms.Button button_Apply_BW_Sketch;
          private System.Windows.Forms.Label label22;
          private System.Windows.Forms.TextBox textBox_BW_Sketch;
          /// <summary>
          /// The _CE group combines a factor box, an offset box and an Apply button with the nested
          /// groupBox_Matrix_CE. The nested group declares nine text boxes with nine labels,
          /// label36 through label44.
          /// </summary>
          private System.Windows.Forms.GroupBox groupBox_Convolution_Effects;
          private System.Windows.Forms.Button button_Apply_CE;
          private System.Windows.Forms.Label label34;
          private System.Windows.Forms.TextBox textBox_convOffset_CE;
          private System.Windows.Forms.Label label35;
          private System.Windows.Forms.TextBox textBox_convFactor_CE;
          private System.Windows.Forms.GroupBox groupBox_Matrix_CE;
          private System.Windows.Forms.Label label36;
          private System.Windows.Forms.Label label37;
          private System.Windows.Forms.Label label38;
          /// <summary>
          /// The nine matrix boxes are declared in the order BR, BM, BL, MR, Pixel, ML, TR, TM, TL,
          /// so declaration order does not follow their suffixes' reading order.
          /// </summary>
          private System.Windows.Forms.TextBox textBox_matrixBR_CE;
          private System.Windows.Forms.TextBox textBox_matrixBM_CE;
          private System.Windows.Forms.TextBox textBox_matrixBL_CE;
          private System.Windows.Forms.Label label39;
          private System.Windows.Forms.Label label40;
          private System.Windows.Forms.Label label41;
          private System.Windows.Forms.TextBox textBox_matrixMR_CE;
          private System.Windows.Forms.TextBox textBox_matrixPixel_CE;
          private System.Windows.Forms.TextBox textBox_matrixML_CE;
          private System.Windows.Forms.Label label42;
          private System.Windows.Forms.Label label43;
          private System.Windows.Forms.Label label44;
          private System.Windows.Forms.TextBox textBox_matrixTR_CE;
          private System.Windows.Forms.TextBox textBox_matrixTM_CE;
          private System.Windows.Forms.TextBox textBox_matrixTL_CE;
          /// <summary>
          /// The fields after this tab page come in plus and minus pairs, each with its own group
          /// box, label, text box and Apply button. The pairs are Lighten and Darken, Contrast, and
          /// the Red, Green and Blue channels. Each single-value pair shares one Default button:
          /// LightDark, Contrast, Red, Green or Blue.
          /// </summary>
          private System.Windows.Forms.TabPage tabPage_Lighten_RGB;
          private System.Windows.Forms.Button button_Default_LightDark;
          private System.Windows.Forms.GroupBox groupBox_Darken;
          private System.Windows.Forms.Button button_Apply_Darken;
          private System.Windows.Forms.Label label45;
          private System.Windows.Forms.TextBox textBox_Darken;
          private System.Windows.Forms.GroupBox groupBox_Lighten;
          private System.Windows.Forms.Button button_Apply_Lighten;
          private System.Windows.Forms.Label label46;
          private System.Windows.Forms.TextBox textBox_Lighten;
          private System.Windows.Forms.Button button_Default_Contrast;
          private System.Windows.Forms.GroupBox groupBox_Contrast_minus;
          private System.Windows.Forms.Button button_Apply_Contrast_minus;
          private System.Windows.Forms.Label label47;
          private System.Windows.Forms.TextBox textBox_Contrast_minus;
          private System.Windows.Forms.GroupBox groupBox_Contrast_plus;
          private System.Windows.Forms.Button button_Apply_Contrast_plus;
          private System.Windows.Forms.Label label48;
          private System.Windows.Forms.TextBox textBox_Contrast_plus;
          /// <summary>
          /// Unlike the single-value pairs, the Color_plus and Color_minus groups each take three
          /// text boxes, R, G and B, and each group has its own Default button.
          /// </summary>
          private System.Windows.Forms.GroupBox groupBox_Color_plus;
          private System.Windows.Forms.Button button_Default_Color_plus;
          private System.Windows.Forms.Button button_Apply_Color_plus;
          private System.Windows.Forms.Label label49;
          private System.Windows.Forms.Label label50;
          private System.Windows.Forms.Label label51;
          private System.Windows.Forms.TextBox textBox_Color_plus_B;
          private System.Windows.Forms.TextBox textBox_Color_plus_G;
          private System.Windows.Forms.TextBox textBox_Color_plus_R;
          private System.Windows.Forms.GroupBox groupBox_Color_minus;
          private System.Windows.Forms.Button button_Default_Color_minus;
          private System.Windows.Forms.Button button_Apply_Color_minus;
          private System.Windows.Forms.Label label52;
          private System.Windows.Forms.Label label53;
          private System.Windows.Forms.Label label54;
          private System.Windows.Forms.TextBox textBox_Color_minus_B;
          private System.Windows.Forms.TextBox textBox_Color_minus_G;
          private System.Windows.Forms.TextBox textBox_Color_minus_R;
          private System.Windows.Forms.Button button_Default_Red;
          private System.Windows.Forms.GroupBox groupBox_Red_minus;
          private System.Windows.Forms.Button button_Apply_Red_minus;
          private System.Windows.Forms.Label label55;
          private System.Windows.Forms.TextBox textBox_Red_minus;
          private System.Windows.Forms.GroupBox groupBox_Red_plus;
          private System.Windows.Forms.Button button_Apply_Red_plus;
          private System.Windows.Forms.Label label56;
          private System.Windows.Forms.TextBox textBox_Red_plus;
          private System.Windows.Forms.Button button_Default_Green;
          private System.Windows.Forms.GroupBox groupBox_Green_minus;
          private System.Windows.Forms.Button button_Apply_Green_minus;
          private System.Windows.Forms.Label label57;
          private System.Windows.Forms.TextBox textBox_Green_minus;
          private System.Windows.Forms.GroupBox groupBox_Green_plus;
          private System.Windows.Forms.Button button_Apply_Green_plus;
          private System.Windows.Forms.Label label58;
          private System.Windows.Forms.TextBox textBox_Green_plus;
          private System.Windows.Forms.Button button_Default_Blue;
          private System.Windows.Forms.GroupBox groupBox_Blue_minus;
          private System.Windows.Forms.Button button_Apply_Blue_minus;
          private System.Windows.Forms.Label label59;
          private System.Windows.Forms.TextBox textBox_Blue_minus;
          private System.Windows.Forms.GroupBox groupBox_Blue_plus;
          private System.Windows.Forms.Button button_Apply_Blue_plus;
          private System.Windows.Forms.Label label60;
          private System.Windows.Forms.TextBox textBox_Blue_plus;
          /// <summary>
          /// These Load and Save buttons carry the _CE suffix, tying them to the convolution
          /// group's factor, offset and nine matrix values rather than to any other tab.
          /// </summary>
          private System.Windows.Forms.Button button_Load_CE;
          private System.Windows.Forms.Button button_Save_CE;
          /// <summary>
          /// Both file dialogs are kept as fields; Save sets FileName from strFileName and Load
          /// clears it before each ShowDialog call.
          /// </summary>
          private System.Windows.Forms.SaveFileDialog saveFileDialog1;
          /// <summary>
          /// An OpenFileDialog returns DialogResult.OK from ShowDialog only when the user confirms
          /// a file, so FileName should be read only after that result.
          /// </summary>
          private System.Windows.Forms.OpenFileDialog openFileDialog1;
          private System.Windows.Forms.Label label23;
          /// <summary>
          /// A ComboBox reports SelectedIndex as -1 while no item is selected, so code reading
          /// comboBox_predef_effects must handle that case before indexing any list of effects.
          /// </summary>
          private System.Windows.Forms.ComboBox comboBox_predef_effects;
          private System.Windows.Forms.Label label24;
		/// <summary>
		/// The _om controls that follow make up the open and mix settings: operator choices,
		/// channel check boxes, a transparency box, a luminance choice, and Default and Apply
		/// buttons.
		/// </summary>
		private System.Windows.Forms.TabPage tabPage_Open_and_Mix;
          private System.Windows.Forms.GroupBox groupBox_om_Mix2_Operator;
          /// <summary>
          /// A RadioButton with AutoCheck clears only the siblings in its own parent container. The
          /// seven operator buttons AND, OR, XOR, PLUS, MINUS, DIVISION and MULTIPLICATION are
          /// therefore mutually exclusive only if they share one parent.
          /// </summary>
          private System.Windows.Forms.RadioButton radioButton_om_AND;
          private System.Windows.Forms.RadioButton radioButton_om_OR;
          /// <summary>
          /// checkBox_om_not_operator is a CheckBox, not a RadioButton, so it toggles on its own
          /// and can be set together with whichever operator is chosen.
          /// </summary>
          private System.Windows.Forms.CheckBox checkBox_om_not_operator;
          private System.Windows.Forms.RadioButton radioButton_om_XOR;
          private System.Windows.Forms.RadioButton radioButton_om_PLUS;
          private System.Windows.Forms.RadioButton radioButton_om_MINUS;
          private System.Windows.Forms.RadioButton radioButton_om_DIVISION;
          private System.Windows.Forms.RadioButton radioButton_om_MULTIPLICATION;
          private System.Windows.Forms.GroupBox groupBox_om_Channels;
          /// <summary>
          /// The four channel check boxes (red, blue, green and alpha) toggle independently, so any
          /// combination can be on, including none or all four, and code reading them must handle
          /// each case.
          /// </summary>
          private System.Windows.Forms.CheckBox checkBox_om_red_channel;
          private System.Windows.Forms.CheckBox checkBox_om_blue_channel;
          private System.Windows.Forms.CheckBox checkBox_om_green_channel;
          private System.Windows.Forms.CheckBox checkBox_om_alpha_channel;
          private System.Windows.Forms.Button button_Open_Mix_Default;
          private System.Windows.Forms.Button button_Open_Mix_Apply;
          private System.Windows.Forms.GroupBox groupBox_om_Mix_Effects;
          private System.Windows.Forms.GroupBox groupBox_om_Dissolving_Effects;
          private System.Windows.Forms.Label label_om_Transparency;
          /// <summary>
          /// Like the other numeric inputs, the transparency value arrives as text and must be
          /// parsed before it can be used as a number.
          /// </summary>
          private System.Windows.Forms.TextBox textBox_om_Transparency;
          private System.Windows.Forms.GroupBox groupBox_om_Mix1_Luminance;
          /// <summary>
          /// Lum_Inf and Lum_Sup are a second set of radio buttons. Under the same parent-container
          /// rule, they exclude each other but not the operator buttons, provided they sit in their
          /// own container.
          /// </summary>
          private System.Windows.Forms.RadioButton radioButton_om_Lum_Inf;
          private System.Windows.Forms.RadioButton radioButton_om_Lum_Sup;
	}
}
