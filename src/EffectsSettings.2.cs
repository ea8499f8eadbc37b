using System.Windows.Forms;

namespace CaptureScreen
{
	/// <summary>
	/// Description of settingsEffects.
	/// </summary>
	public partial class EffectsSettings : Form
	{
		private System.ComponentModel.IContainer components;
		private TabControl tabControl1;
		/// <summary>
		/// The _SG suffix ties a control to the selective grayscale page and _ST to the selective
		/// transparency page. Both pages declare the same hue, saturation and brightness boxes, so
		/// editing one page's set usually means editing the other's too.
		/// </summary>
		private TabPage tabPage_SelectiveGrayScale;
		private TabPage tabPage_SelectiveTransparent;
		private PictureBox pictureBox2_SG;
		private PictureBox pictureBox1_SG;
		private TextBox textBox_Hue_SG;
		private TextBox textBox_Brightness_SG;
		private TextBox textBox_Saturation_SG;
		private Label label3;
		private Label label2;
		private Label label1;
		private Button button_Apply_SG;
		private Button button_Default_SG;
		private Label label4;
		private ToolTip toolTip1;
		private ErrorProvider errorProvider1;
		private Label label5;
		private Button button_Default_ST;
		private Button button_Apply_ST;
		private Label label6;
		private Label label7;
		private Label label8;
		private TextBox textBox_Brightness_ST;
		private TextBox textBox_Saturation_ST;
		private TextBox textBox_Hue_ST;
		private PictureBox pictureBox2_ST;
		private PictureBox pictureBox1_ST;
		/// <summary>
		/// The three Psychedelic groups each hold their own red, green and blue boxes and their own
		/// apply, default and test buttons. Only the numeric suffix tells them apart, so copying
		/// code between groups needs every suffix changed.
		/// </summary>
		private TabPage tabPage_Psychedelic;
		private PictureBox pictureBox2_Psychedelic;
		private PictureBox pictureBox1_Psychedelic;
		private GroupBox groupBox_Psychedelic1;
		private TextBox textBox_R_Psychedelic1;
		private TextBox textBox_B_Psychedelic1;
		private TextBox textBox_G_Psychedelic1;
		private Label label9;
		private Label label11;
		private Label label10;
		private Button button_Apply_Psychedelic1;
		private Button button_Default_Psychedelic1;
		private Button button_Test_Psychedelic1;
		private GroupBox groupBox_Psychedelic3;
		private Button button_Default_Psychedelic3;
		private Button button_Test_Psychedelic3;
		private Button button_Apply_Psychedelic3;
		private Label label15;
		private Label label16;
		private Label label17;
		private TextBox textBox_B_Psychedelic3;
		private TextBox textBox_G_Psychedelic3;
		private TextBox textBox_R_Psychedelic3;
		private GroupBox groupBox_Psychedelic2;
		private Button button_Default_Psychedelic2;
		private Button button_Test_Psychedelic2;
		private Button button_Apply_Psychedelic2;
		private Label label12;
		private Label label13;
		private Label label14;
		private TextBox textBox_B_Psychedelic2;
		private TextBox textBox_G_Psychedelic2;
		private TextBox textBox_R_Psychedelic2;
		private TabPage tabPage_BW_Emboss;
		private GroupBox groupBox_BW_max;
		private Button button_Apply_BW_max;
		private Label label20;
		private TextBox textBox_BW_max;
		private GroupBox groupBox_UniColor_max;
		private Button button_Apply_UniColor_max;
		private Label label19;
		private TextBox textBox_UniColor_max;
		private GroupBox groupBox1;
		private Button button1;
		private Label label18;
		private TextBox textBox1;
		private Button button_Default_max;
		private Button button_Default_Sketch;
		private GroupBox groupBox_UniColor_Sketch;
		private Button button_Apply_UniColor_Sketch;
		private Label label21;
		private TextBox textBox_UniColor_Sketch;
		private GroupBox groupBox_BW_Sketch;
		private Button button_Apply_BW_Sketch;
		private Label label22;
		private TextBox textBox_BW_Sketch;
		/// <summary>
		/// The _CE suffix marks the convolution-effects controls: nine matrix boxes, a factor box
		/// and an offset box.
		/// </summary>
		private GroupBox groupBox_Convolution_Effects;
		private Button button_Apply_CE;
		private Label label34;
		private TextBox textBox_convOffset_CE;
		private Label label35;
		private TextBox textBox_convFactor_CE;
		private GroupBox groupBox_Matrix_CE;
		private Label label36;
		private Label label37;
		private Label label38;
		private TextBox textBox_matrixBR_CE;
		private TextBox textBox_matrixBM_CE;
		private TextBox textBox_matrixBL_CE;
		private Label label39;
		private Label label40;
		private Label label41;
		private TextBox textBox_matrixMR_CE;
		private TextBox textBox_matrixPixel_CE;
		private TextBox textBox_matrixML_CE;
		private Label label42;
		private Label label43;
		private Label label44;
		private TextBox textBox_matrixTR_CE;
		private TextBox textBox_matrixTM_CE;
		private TextBox textBox_matrixTL_CE;
		/// <summary>
		/// Lighten and darken share one default button, and contrast plus and minus share another,
		/// so each default resets a pair of groups rather than one.
		/// </summary>
		private TabPage tabPage_Lighten_RGB;
		private Button button_Default_LightDark;
		private GroupBox groupBox_Darken;
		private Button button_Apply_Darken;
		private Label label45;
		private TextBox textBox_Darken;
		private GroupBox groupBox_Lighten;
		private Button button_Apply_Lighten;
		private Label label46;
		private TextBox textBox_Lighten;
		private Button button_Default_Contrast;
		private GroupBox groupBox_Contrast_minus;
		private Button button_Apply_Contrast_minus;
		private Label label47;
		private TextBox textBox_Contrast_minus;
		private GroupBox groupBox_Contrast_plus;
		private Button button_Apply_Contrast_plus;
		private Label label48;
		private TextBox textBox_Contrast_plus;
		/// <summary>
		/// Colour plus and colour minus each take separate red, green and blue values and have
		/// their own default button, unlike the single-channel groups below.
		/// </summary>
		private GroupBox groupBox_Color_plus;
		private Button button_Default_Color_plus;
		private Button button_Apply_Color_plus;
		private Label label49;
		private Label label50;
		private Label label51;
		private TextBox textBox_Color_plus_B;
		private TextBox textBox_Color_plus_G;
		private TextBox textBox_Color_plus_R;
		private GroupBox groupBox_Color_minus;
		private Button button_Default_Color_minus;
		private Button button_Apply_Color_minus;
		private Label label52;
		private Label label53;
		private Label label54;
		private TextBox textBox_Color_minus_B;
		private TextBox textBox_Color_minus_G;
		private TextBox textBox_Color_minus_R;
		/// <summary>
		/// Red, green and blue each have a plus and a minus group under one shared default button
		/// per colour.
		/// </summary>
		private Button button_Default_Red;
		private GroupBox groupBox_Red_minus;
		private Button button_Apply_Red_minus;
		private Label label55;
		private TextBox textBox_Red_minus;
		private GroupBox groupBox_Red_plus;
		private Button button_Apply_Red_plus;
		private Label label56;
		private TextBox textBox_Red_plus;
		private Button button_Default_Green;
		private GroupBox groupBox_Green_minus;
		private Button button_Apply_Green_minus;
		private Label label57;
		private TextBox textBox_Green_minus;
		private GroupBox groupBox_Green_plus;
		private Button button_Apply_Green_plus;
		private Label label58;
		private TextBox textBox_Green_plus;
		private Button button_Default_Blue;
		private GroupBox groupBox_Blue_minus;
		private Button button_Apply_Blue_minus;
		private Label label59;
		private TextBox textBox_Blue_minus;
		private GroupBox groupBox_Blue_plus;
		private Button button_Apply_Blue_plus;
		private Label label60;
		private TextBox textBox_Blue_plus;
		private Button button_Load_CE;
		private Button button_Save_CE;
		private SaveFileDialog saveFileDialog1;
		private OpenFileDialog openFileDialog1;
		private Label label23;
		private ComboBox comboBox_predef_effects;
		private Label label24;
		private TabPage tabPage_Open_and_Mix;
		/// <summary>
		/// The operator choices are radio buttons, so only one of them can be checked within a
		/// container. The not-operator option is a check box and is toggled on its own.
		/// </summary>
		private GroupBox groupBox_om_Mix2_Operator;
		private RadioButton radioButton_om_AND;
		private RadioButton radioButton_om_OR;
		private CheckBox checkBox_om_not_operator;
		private RadioButton radioButton_om_XOR;
		private RadioButton radioButton_om_PLUS;
		private RadioButton radioButton_om_MINUS;
		private RadioButton radioButton_om_DIVISION;
		private RadioButton radioButton_om_MULTIPLICATION;
		/// <summary>
		/// The channel options are check boxes, so any combination of red, green, blue and alpha
		/// can be selected at once, including none.
		/// </summary>
		private GroupBox groupBox_om_Channels;
		private CheckBox checkBox_om_red_channel;
		private CheckBox checkBox_om_blue_channel;
		private CheckBox checkBox_om_green_channel;
		private CheckBox checkBox_om_alpha_channel;
		private Button button_Open_Mix_Default;
		private Button button_Open_Mix_Apply;
		private GroupBox groupBox_om_Mix_Effects;
		private GroupBox groupBox_om_Dissolving_Effects;
		private Label label_om_Transparency;
		private TextBox textBox_om_Transparency;
		private GroupBox groupBox_om_Mix1_Luminance;
		private RadioButton radioButton_om_Lum_Inf;
		private RadioButton radioButton_om_Lum_Sup;
	}
}
