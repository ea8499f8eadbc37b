namespace CaptureScreen
{
	partial class EffectsSettings
	{
		/// <summary>
		/// Designer variable used to keep track of non-visual components.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		
		/// <summary>
		/// Disposes resources used by the form.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing) {
				if (components != null) {
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		
		/// <summary>
		/// This method is required for Windows Forms designer support.
		/// Do not change the method contents inside the source code editor. The Forms designer might
		/// not be able to load this method if it was changed manually.
		/// </summary>
		private void InitializeComponent()
		{
      components = new System.ComponentModel.Container();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(EffectsSettings));
      this.tabControl1 = new System.Windows.Forms.TabControl();
      this.tabPage_SelectiveGrayScale = new System.Windows.Forms.TabPage();
      this.label4 = new System.Windows.Forms.Label();
      this.button_Default_SG = new System.Windows.Forms.Button();
      this.button_Apply_SG = new System.Windows.Forms.Button();
      this.label3 = new System.Windows.Forms.Label();
      this.label2 = new System.Windows.Forms.Label();
      this.label1 = new System.Windows.Forms.Label();
      this.textBox_Brightness_SG = new System.Windows.Forms.TextBox();
      this.textBox_Saturation_SG = new System.Windows.Forms.TextBox();
      this.textBox_Hue_SG = new System.Windows.Forms.TextBox();
      this.pictureBox2_SG = new System.Windows.Forms.PictureBox();
      this.pictureBox1_SG = new System.Windows.Forms.PictureBox();
      this.tabPage_SelectiveTransparent = new System.Windows.Forms.TabPage();
      this.label5 = new System.Windows.Forms.Label();
      this.button_Default_ST = new System.Windows.Forms.Button();
      this.button_Apply_ST = new System.Windows.Forms.Button();
      this.label6 = new System.Windows.Forms.Label();
      this.label7 = new System.Windows.Forms.Label();
      this.label8 = new System.Windows.Forms.Label();
      this.textBox_Brightness_ST = new System.Windows.Forms.TextBox();
      this.textBox_Saturation_ST = new System.Windows.Forms.TextBox();
      this.textBox_Hue_ST = new System.Windows.Forms.TextBox();
      this.pictureBox2_ST = new System.Windows.Forms.PictureBox();
      this.pictureBox1_ST = new System.Windows.Forms.PictureBox();
      this.tabPage_Psychedelic = new System.Windows.Forms.TabPage();
      this.groupBox_Psychedelic3 = new System.Windows.Forms.GroupBox();
      this.button_Default_Psychedelic3 = new System.Windows.Forms.Button();
      this.button_Test_Psychedelic3 = new System.Windows.Forms.Button();
      this.button_Apply_Psychedelic3 = new System.Windows.Forms.Button();
      this.label15 = new System.Windows.Forms.Label();
      this.label16 = new System.Windows.Forms.Label();
      this.label17 = new System.Windows.Forms.Label();
      this.textBox_B_Psychedelic3 = new System.Windows.Forms.TextBox();
      this.textBox_G_Psychedelic3 = new System.Windows.Forms.TextBox();
      this.textBox_R_Psychedelic3 = new System.Windows.Forms.TextBox();
      this.groupBox_Psychedelic2 = new System.Windows.Forms.GroupBox();
      this.button_Default_Psychedelic2 = new System.Windows.Forms.Button();
      this.button_Test_Psychedelic2 = new System.Windows.Forms.Button();
      this.button_Apply_Psychedelic2 = new System.Windows.Forms.Button();
      this.label12 = new System.Windows.Forms.Label();
      this.label13 = new System.Windows.Forms.Label();
      this.label14 = new System.Windows.Forms.Label();
      this.textBox_B_Psychedelic2 = new System.Windows.Forms.TextBox();
      this.textBox_G_Psychedelic2 = new System.Windows.Forms.TextBox();
      this.textBox_R_Psychedelic2 = new System.Windows.Forms.TextBox();
      this.groupBox_Psychedelic1 = new System.Windows.Forms.GroupBox();
      this.button_Default_Psychedelic1 = new System.Windows.Forms.Button();
      this.button_Test_Psychedelic1 = new System.Windows.Forms.Button();
      this.button_Apply_Psychedelic1 = new System.Windows.Forms.Button();
      this.label11 = new System.Windows.Forms.Label();
      this.label10 = new System.Windows.Forms.Label();
      this.label9 = new System.Windows.Forms.Label();
      this.textBox_B_Psychedelic1 = new System.Windows.Forms.TextBox();
      this.textBox_G_Psychedelic1 = new System.Windows.Forms.TextBox();
      this.textBox_R_Psychedelic1 = new System.Windows.Forms.TextBox();
      this.pictureBox2_Psychedelic = new System.Windows.Forms.PictureBox();
      this.pictureBox1_Psychedelic = new System.Windows.Forms.PictureBox();
      this.tabPage_BW_Emboss = new System.Windows.Forms.TabPage();
      this.groupBox_Convolution_Effects = new System.Windows.Forms.GroupBox();
      this.label24 = new System.Windows.Forms.Label();
      this.comboBox_predef_effects = new System.Windows.Forms.ComboBox();
      this.label23 = new System.Windows.Forms.Label();
      this.button_Load_CE = new System.Windows.Forms.Button();
      this.button_Save_CE = new System.Windows.Forms.Button();
      this.button_Apply_CE = new System.Windows.Forms.Button();
      this.label34 = new System.Windows.Forms.Label();
      this.textBox_convOffset_CE = new System.Windows.Forms.TextBox();
      this.label35 = new System.Windows.Forms.Label();
      this.textBox_convFactor_CE = new System.Windows.Forms.TextBox();
      this.groupBox_Matrix_CE = new System.Windows.Forms.GroupBox();
      this.label36 = new System.Windows.Forms.Label();
      this.label37 = new System.Windows.Forms.Label();
      this.label38 = new System.Windows.Forms.Label();
      this.textBox_matrixBR_CE = new System.Windows.Forms.TextBox();
      this.textBox_matrixBM_CE = new System.Windows.Forms.TextBox();
      this.textBox_matrixBL_CE = new System.Windows.Forms.TextBox();
      this.label39 = new System.Windows.Forms.Label();
      this.label40 = new System.Windows.Forms.Label();
      this.label41 = new System.Windows.Forms.Label();
      this.textBox_matrixMR_CE = new System.Windows.Forms.TextBox();
      this.textBox_matrixPixel_CE = new System.Windows.Forms.TextBox();
      this.textBox_matrixML_CE = new System.Windows.Forms.TextBox();
      this.label42 = new System.Windows.Forms.Label();
      this.label43 = new System.Windows.Forms.Label();
      this.label44 = new System.Windows.Forms.Label();
      this.textBox_matrixTR_CE = new System.Windows.Forms.TextBox();
      this.textBox_matrixTM_CE = new System.Windows.Forms.TextBox();
      this.textBox_matrixTL_CE = new System.Windows.Forms.TextBox();
      this.button_Default_Sketch = new System.Windows.Forms.Button();
      this.groupBox_UniColor_Sketch = new System.Windows.Forms.GroupBox();
      this.button_Apply_UniColor_Sketch = new System.Windows.Forms.Button();
      this.label21 = new System.Windows.Forms.Label();
      this.textBox_UniColor_Sketch = new System.Windows.Forms.TextBox();
      this.groupBox_BW_Sketch = new System.Windows.Forms.GroupBox();
      this.button_Apply_BW_Sketch = new System.Windows.Forms.Button();
      this.label22 = new System.Windows.Forms.Label();
      this.textBox_BW_Sketch = new System.Windows.Forms.TextBox();
      this.button_Default_max = new System.Windows.Forms.Button();
      this.groupBox_UniColor_max = new System.Windows.Forms.GroupBox();
      this.button_Apply_UniColor_max = new System.Windows.Forms.Button();
      this.label19 = new System.Windows.Forms.Label();
      this.textBox_UniColor_max = new System.Windows.Forms.TextBox();
      this.groupBox_BW_max = new System.Windows.Forms.GroupBox();
      this.button_Apply_BW_max = new System.Windows.Forms.Button();
      this.label20 = new System.Windows.Forms.Label();
      this.textBox_BW_max = new System.Windows.Forms.TextBox();
      this.tabPage_Lighten_RGB = new System.Windows.Forms.TabPage();
      this.button_Default_Blue = new System.Windows.Forms.Button();
      this.groupBox_Blue_minus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Blue_minus = new System.Windows.Forms.Button();
      this.label59 = new System.Windows.Forms.Label();
      this.textBox_Blue_minus = new System.Windows.Forms.TextBox();
      this.groupBox_Blue_plus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Blue_plus = new System.Windows.Forms.Button();
      this.label60 = new System.Windows.Forms.Label();
      this.textBox_Blue_plus = new System.Windows.Forms.TextBox();
      this.button_Default_Green = new System.Windows.Forms.Button();
      this.groupBox_Green_minus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Green_minus = new System.Windows.Forms.Button();
      this.label57 = new System.Windows.Forms.Label();
      this.textBox_Green_minus = new System.Windows.Forms.TextBox();
      this.groupBox_Green_plus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Green_plus = new System.Windows.Forms.Button();
      this.label58 = new System.Windows.Forms.Label();
      this.textBox_Green_plus = new System.Windows.Forms.TextBox();
      this.button_Default_Red = new System.Windows.Forms.Button();
      this.groupBox_Red_minus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Red_minus = new System.Windows.Forms.Button();
      this.label55 = new System.Windows.Forms.Label();
      this.textBox_Red_minus = new System.Windows.Forms.TextBox();
      this.groupBox_Red_plus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Red_plus = new System.Windows.Forms.Button();
      this.label56 = new System.Windows.Forms.Label();
      this.textBox_Red_plus = new System.Windows.Forms.TextBox();
      this.groupBox_Color_minus = new System.Windows.Forms.GroupBox();
      this.button_Default_Color_minus = new System.Windows.Forms.Button();
      this.button_Apply_Color_minus = new System.Windows.Forms.Button();
      this.label52 = new System.Windows.Forms.Label();
      this.label53 = new System.Windows.Forms.Label();
      this.label54 = new System.Windows.Forms.Label();
      this.textBox_Color_minus_B = new System.Windows.Forms.TextBox();
      this.textBox_Color_minus_G = new System.Windows.Forms.TextBox();
      this.textBox_Color_minus_R = new System.Windows.Forms.TextBox();
      this.groupBox_Color_plus = new System.Windows.Forms.GroupBox();
      this.button_Default_Color_plus = new System.Windows.Forms.Button();
      this.button_Apply_Color_plus = new System.Windows.Forms.Button();
      this.label49 = new System.Windows.Forms.Label();
      this.label50 = new System.Windows.Forms.Label();
      this.label51 = new System.Windows.Forms.Label();
      this.textBox_Color_plus_B = new System.Windows.Forms.TextBox();
      this.textBox_Color_plus_G = new System.Windows.Forms.TextBox();
      this.textBox_Color_plus_R = new System.Windows.Forms.TextBox();
      this.button_Default_Contrast = new System.Windows.Forms.Button();
      this.groupBox_Contrast_minus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Contrast_minus = new System.Windows.Forms.Button();
      this.label47 = new System.Windows.Forms.Label();
      this.textBox_Contrast_minus = new System.Windows.Forms.TextBox();
      this.groupBox_Contrast_plus = new System.Windows.Forms.GroupBox();
      this.button_Apply_Contrast_plus = new System.Windows.Forms.Button();
      this.label48 = new System.Windows.Forms.Label();
      this.textBox_Contrast_plus = new System.Windows.Forms.TextBox();
      this.button_Default_LightDark = new System.Windows.Forms.Button();
      this.groupBox_Darken = new System.Windows.Forms.GroupBox();
      this.button_Apply_Darken = new System.Windows.Forms.Button();
      this.label45 = new System.Windows.Forms.Label();
      this.textBox_Darken = new System.Windows.Forms.TextBox();
      this.groupBox_Lighten = new System.Windows.Forms.GroupBox();
      this.button_Apply_Lighten = new System.Windows.Forms.Button();
      this.label46 = new System.Windows.Forms.Label();
      this.textBox_Lighten = new System.Windows.Forms.TextBox();
      this.tabPage_Open_and_Mix = new System.Windows.Forms.TabPage();
      this.groupBox_om_Dissolving_Effects = new System.Windows.Forms.GroupBox();
      this.label_om_Transparency = new System.Windows.Forms.Label();
      this.textBox_om_Transparency = new System.Windows.Forms.TextBox();
      this.groupBox_om_Mix_Effects = new System.Windows.Forms.GroupBox();
      this.groupBox_om_Mix1_Luminance = new System.Windows.Forms.GroupBox();
      this.radioButton_om_Lum_Inf = new System.Windows.Forms.RadioButton();
      this.radioButton_om_Lum_Sup = new System.Windows.Forms.RadioButton();
      this.groupBox_om_Mix2_Operator = new System.Windows.Forms.GroupBox();
      this.radioButton_om_DIVISION = new System.Windows.Forms.RadioButton();
      this.radioButton_om_MULTIPLICATION = new System.Windows.Forms.RadioButton();
      this.radioButton_om_MINUS = new System.Windows.Forms.RadioButton();
      this.radioButton_om_PLUS = new System.Windows.Forms.RadioButton();
      this.radioButton_om_XOR = new System.Windows.Forms.RadioButton();
      this.checkBox_om_not_operator = new System.Windows.Forms.CheckBox();
      this.radioButton_om_OR = new System.Windows.Forms.RadioButton();
      this.radioButton_om_AND = new System.Windows.Forms.RadioButton();
      this.groupBox_om_Channels = new System.Windows.Forms.GroupBox();
      this.checkBox_om_alpha_channel = new System.Windows.Forms.CheckBox();
      this.checkBox_om_blue_channel = new System.Windows.Forms.CheckBox();
      this.checkBox_om_green_channel = new System.Windows.Forms.CheckBox();
      this.checkBox_om_red_channel = new System.Windows.Forms.CheckBox();
      this.button_Open_Mix_Apply = new System.Windows.Forms.Button();
      this.button_Open_Mix_Default = new System.Windows.Forms.Button();
      this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
      this.errorProvider1 = new System.Windows.Forms.ErrorProvider(this.components);
      this.groupBox1 = new System.Windows.Forms.GroupBox();
      this.button1 = new System.Windows.Forms.Button();
      this.label18 = new System.Windows.Forms.Label();
      this.textBox1 = new System.Windows.Forms.TextBox();
      this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
      this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
      this.tabControl1.SuspendLayout();
      this.tabPage_SelectiveGrayScale.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox2_SG)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1_SG)).BeginInit();
      this.tabPage_SelectiveTransparent.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox2_ST)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1_ST)).BeginInit();
      this.tabPage_Psychedelic.SuspendLayout();
      this.groupBox_Psychedelic3.SuspendLayout();
      this.groupBox_Psychedelic2.SuspendLayout();
      this.groupBox_Psychedelic1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox2_Psychedelic)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1_Psychedelic)).BeginInit();
      this.tabPage_BW_Emboss.SuspendLayout();
      this.groupBox_Convolution_Effects.SuspendLayout();
      this.groupBox_Matrix_CE.SuspendLayout();
      this.groupBox_UniColor_Sketch.SuspendLayout();
      this.groupBox_BW_Sketch.SuspendLayout();
      this.groupBox_UniColor_max.SuspendLayout();
      this.groupBox_BW_max.SuspendLayout();
      this.tabPage_Lighten_RGB.SuspendLayout();
      this.groupBox_Blue_minus.SuspendLayout();
      this.groupBox_Blue_plus.SuspendLayout();
      this.groupBox_Green_minus.SuspendLayout();
      this.groupBox_Green_plus.SuspendLayout();
      this.groupBox_Red_minus.SuspendLayout();
      this.groupBox_Red_plus.SuspendLayout();
      this.groupBox_Color_minus.SuspendLayout();
      this.groupBox_Color_plus.SuspendLayout();
      this.groupBox_Contrast_minus.SuspendLayout();
      this.groupBox_Contrast_plus.SuspendLayout();
      this.groupBox_Darken.SuspendLayout();
      this.groupBox_Lighten.SuspendLayout();
      this.tabPage_Open_and_Mix.SuspendLayout();
      this.groupBox_om_Dissolving_Effects.SuspendLayout();
      this.groupBox_om_Mix_Effects.SuspendLayout();
      this.groupBox_om_Mix1_Luminance.SuspendLayout();
      this.groupBox_om_Mix2_Operator.SuspendLayout();
      this.groupBox_om_Channels.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.errorProvider1)).BeginInit();
      this.groupBox1.SuspendLayout();
      this.SuspendLayout();
      // 
      // tabControl1
      // 
      this.tabControl1.Controls.Add(this.tabPage_SelectiveGrayScale);
      this.tabControl1.Controls.Add(this.tabPage_SelectiveTransparent);
      this.tabControl1.Controls.Add(this.tabPage_Psychedelic);
      this.tabControl1.Controls.Add(this.tabPage_BW_Emboss);
      this.tabControl1.Controls.Add(this.tabPage_Lighten_RGB);
      this.tabControl1.Controls.Add(this.tabPage_Open_and_Mix);
      this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.tabControl1.Location = new System.Drawing.Point(0, 0);
      this.tabControl1.Name = "tabControl1";
      this.tabControl1.SelectedIndex = 0;
      this.tabControl1.Size = new System.Drawing.Size(406, 391);
      this.tabControl1.TabIndex = 0;
      this.tabControl1.SelectedIndexChanged += new System.EventHandler(this.TabControl1SelectedIndexChanged);
      // 
      // tabPage_SelectiveGrayScale
      // 
      this.tabPage_SelectiveGrayScale.BackColor = System.Drawing.Color.Gainsboro;
      this.tabPage_SelectiveGrayScale.Controls.Add(this.label4);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.button_Default_SG);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.button_Apply_SG);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.label3);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.label2);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.label1);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.textBox_Brightness_SG);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.textBox_Saturation_SG);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.textBox_Hue_SG);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.pictureBox2_SG);
      this.tabPage_SelectiveGrayScale.Controls.Add(this.pictureBox1_SG);
      this.tabPage_SelectiveGrayScale.Location = new System.Drawing.Point(4, 22);
      this.tabPage_SelectiveGrayScale.Name = "tabPage_SelectiveGrayScale";
      this.tabPage_SelectiveGrayScale.Padding = new System.Windows.Forms.Padding(3);
      this.tabPage_SelectiveGrayScale.Size = new System.Drawing.Size(398, 365);
      this.tabPage_SelectiveGrayScale.TabIndex = 0;
      this.tabPage_SelectiveGrayScale.Text = "Selective GrayScale";
      // 
      // label4
      // 
      this.label4.AutoSize = true;
      this.label4.Location = new System.Drawing.Point(12, 184);
      this.label4.Name = "label4";
      this.label4.Size = new System.Drawing.Size(162, 13);
      this.label4.TabIndex = 10;
      this.label4.Text = "Double click on the image to test";
      // 
      // button_Default_SG
      // 
      this.button_Default_SG.Location = new System.Drawing.Point(269, 320);
      this.button_Default_SG.Name = "button_Default_SG";
      this.button_Default_SG.Size = new System.Drawing.Size(75, 23);
      this.button_Default_SG.TabIndex = 9;
      this.button_Default_SG.Text = "Default";
      this.button_Default_SG.UseVisualStyleBackColor = true;
      this.button_Default_SG.Click += new System.EventHandler(this.button_Default_SG_Click);
      // 
      // button_Apply_SG
      // 
      this.button_Apply_SG.Location = new System.Drawing.Point(269, 240);
      this.button_Apply_SG.Name = "button_Apply_SG";
      this.button_Apply_SG.Size = new System.Drawing.Size(75, 23);
      this.button_Apply_SG.TabIndex = 8;
      this.button_Apply_SG.Text = "Apply";
      this.button_Apply_SG.UseVisualStyleBackColor = true;
      this.button_Apply_SG.Click += new System.EventHandler(this.button_Apply_SG_Click);
      // 
      // label3
      // 
      this.label3.AutoSize = true;
      this.label3.Location = new System.Drawing.Point(61, 325);
      this.label3.Name = "label3";
      this.label3.Size = new System.Drawing.Size(59, 13);
      this.label3.TabIndex = 7;
      this.label3.Text = "Brightness:";
      // 
      // label2
      // 
      this.label2.AutoSize = true;
      this.label2.Location = new System.Drawing.Point(62, 285);
      this.label2.Name = "label2";
      this.label2.Size = new System.Drawing.Size(58, 13);
      this.label2.TabIndex = 6;
      this.label2.Text = "Saturation:";
      // 
      // label1
      // 
      this.label1.AutoSize = true;
      this.label1.Location = new System.Drawing.Point(90, 245);
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size(30, 13);
      this.label1.TabIndex = 5;
      this.label1.Text = "Hue:";
      // 
      // textBox_Brightness_SG
      // 
      this.textBox_Brightness_SG.Location = new System.Drawing.Point(126, 322);
      this.textBox_Brightness_SG.Name = "textBox_Brightness_SG";
      this.textBox_Brightness_SG.Size = new System.Drawing.Size(54, 20);
      this.textBox_Brightness_SG.TabIndex = 4;
      this.textBox_Brightness_SG.Text = "100";
      this.textBox_Brightness_SG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Brightness_SG.Validated += new System.EventHandler(this.textBox_Brightness_SG_Validated);
      // 
      // textBox_Saturation_SG
      // 
      this.textBox_Saturation_SG.Location = new System.Drawing.Point(126, 282);
      this.textBox_Saturation_SG.Name = "textBox_Saturation_SG";
      this.textBox_Saturation_SG.Size = new System.Drawing.Size(54, 20);
      this.textBox_Saturation_SG.TabIndex = 3;
      this.textBox_Saturation_SG.Text = "100";
      this.textBox_Saturation_SG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Saturation_SG.Validated += new System.EventHandler(this.textBox_Saturation_SG_Validated);
      // 
      // textBox_Hue_SG
      // 
      this.textBox_Hue_SG.Location = new System.Drawing.Point(126, 242);
      this.textBox_Hue_SG.Name = "textBox_Hue_SG";
      this.textBox_Hue_SG.Size = new System.Drawing.Size(54, 20);
      this.textBox_Hue_SG.TabIndex = 2;
      this.textBox_Hue_SG.Text = "20";
      this.textBox_Hue_SG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Hue_SG.Validated += new System.EventHandler(this.textBox_Hue_SG_Validated);
      // 
      // pictureBox2_SG
      // 
      this.pictureBox2_SG.Location = new System.Drawing.Point(218, 6);
      this.pictureBox2_SG.Name = "pictureBox2_SG";
      this.pictureBox2_SG.Size = new System.Drawing.Size(174, 171);
      this.pictureBox2_SG.TabIndex = 1;
      this.pictureBox2_SG.TabStop = false;
      // 
      // pictureBox1_SG
      // 
      this.pictureBox1_SG.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1_SG.Image")));
      this.pictureBox1_SG.Location = new System.Drawing.Point(6, 6);
      this.pictureBox1_SG.Name = "pictureBox1_SG";
      this.pictureBox1_SG.Size = new System.Drawing.Size(174, 171);
      this.pictureBox1_SG.TabIndex = 0;
      this.pictureBox1_SG.TabStop = false;
      this.pictureBox1_SG.DoubleClick += new System.EventHandler(this.pictureBox1_SG_DoubleClick);
      // 
      // tabPage_SelectiveTransparent
      // 
      this.tabPage_SelectiveTransparent.BackColor = System.Drawing.Color.Gainsboro;
      this.tabPage_SelectiveTransparent.Controls.Add(this.label5);
      this.tabPage_SelectiveTransparent.Controls.Add(this.button_Default_ST);
      this.tabPage_SelectiveTransparent.Controls.Add(this.button_Apply_ST);
      this.tabPage_SelectiveTransparent.Controls.Add(this.label6);
      this.tabPage_SelectiveTransparent.Controls.Add(this.label7);
      this.tabPage_SelectiveTransparent.Controls.Add(this.label8);
      this.tabPage_SelectiveTransparent.Controls.Add(this.textBox_Brightness_ST);
      this.tabPage_SelectiveTransparent.Controls.Add(this.textBox_Saturation_ST);
      this.tabPage_SelectiveTransparent.Controls.Add(this.textBox_Hue_ST);
      this.tabPage_SelectiveTransparent.Controls.Add(this.pictureBox2_ST);
      this.tabPage_SelectiveTransparent.Controls.Add(this.pictureBox1_ST);
      this.tabPage_SelectiveTransparent.Location = new System.Drawing.Point(4, 22);
      this.tabPage_SelectiveTransparent.Name = "tabPage_SelectiveTransparent";
      this.tabPage_SelectiveTransparent.Padding = new System.Windows.Forms.Padding(3);
      this.tabPage_SelectiveTransparent.Size = new System.Drawing.Size(398, 365);
      this.tabPage_SelectiveTransparent.TabIndex = 1;
      this.tabPage_SelectiveTransparent.Text = "Selective Transparent";
      // 
      // label5
      // 
      this.label5.AutoSize = true;
      this.label5.Location = new System.Drawing.Point(12, 184);
      this.label5.Name = "label5";
      this.label5.Size = new System.Drawing.Size(162, 13);
      this.label5.TabIndex = 21;
      this.label5.Text = "Double click on the image to test";
      // 
      // button_Default_ST
      // 
      this.button_Default_ST.Location = new System.Drawing.Point(269, 320);
      this.button_Default_ST.Name = "button_Default_ST";
      this.button_Default_ST.Size = new System.Drawing.Size(75, 23);
      this.button_Default_ST.TabIndex = 20;
      this.button_Default_ST.Text = "Default";
      this.button_Default_ST.UseVisualStyleBackColor = true;
      this.button_Default_ST.Click += new System.EventHandler(this.button_Default_ST_Click);
      // 
      // button_Apply_ST
      // 
      this.button_Apply_ST.Location = new System.Drawing.Point(269, 240);
      this.button_Apply_ST.Name = "button_Apply_ST";
      this.button_Apply_ST.Size = new System.Drawing.Size(75, 23);
      this.button_Apply_ST.TabIndex = 19;
      this.button_Apply_ST.Text = "Apply";
      this.button_Apply_ST.UseVisualStyleBackColor = true;
      this.button_Apply_ST.Click += new System.EventHandler(this.button_Apply_ST_Click);
      // 
      // label6
      // 
      this.label6.AutoSize = true;
      this.label6.Location = new System.Drawing.Point(61, 325);
      this.label6.Name = "label6";
      this.label6.Size = new System.Drawing.Size(59, 13);
      this.label6.TabIndex = 18;
      this.label6.Text = "Brightness:";
      // 
      // label7
      // 
      this.label7.AutoSize = true;
      this.label7.Location = new System.Drawing.Point(62, 285);
      this.label7.Name = "label7";
      this.label7.Size = new System.Drawing.Size(58, 13);
      this.label7.TabIndex = 17;
      this.label7.Text = "Saturation:";
      // 
      // label8
      // 
      this.label8.AutoSize = true;
      this.label8.Location = new System.Drawing.Point(90, 245);
      this.label8.Name = "label8";
      this.label8.Size = new System.Drawing.Size(30, 13);
      this.label8.TabIndex = 16;
      this.label8.Text = "Hue:";
      // 
      // textBox_Brightness_ST
      // 
      this.textBox_Brightness_ST.Location = new System.Drawing.Point(126, 322);
      this.textBox_Brightness_ST.Name = "textBox_Brightness_ST";
      this.textBox_Brightness_ST.Size = new System.Drawing.Size(54, 20);
      this.textBox_Brightness_ST.TabIndex = 15;
      this.textBox_Brightness_ST.Text = "100";
      this.textBox_Brightness_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Brightness_ST.Validated += new System.EventHandler(this.textBox_Brightness_ST_Validated);
      // 
      // textBox_Saturation_ST
      // 
      this.textBox_Saturation_ST.Location = new System.Drawing.Point(126, 282);
      this.textBox_Saturation_ST.Name = "textBox_Saturation_ST";
      this.textBox_Saturation_ST.Size = new System.Drawing.Size(54, 20);
      this.textBox_Saturation_ST.TabIndex = 14;
      this.textBox_Saturation_ST.Text = "100";
      this.textBox_Saturation_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Saturation_ST.Validated += new System.EventHandler(this.textBox_Saturation_ST_Validated);
      // 
      // textBox_Hue_ST
      // 
      this.textBox_Hue_ST.Location = new System.Drawing.Point(126, 242);
      this.textBox_Hue_ST.Name = "textBox_Hue_ST";
      this.textBox_Hue_ST.Size = new System.Drawing.Size(54, 20);
      this.textBox_Hue_ST.TabIndex = 13;
      this.textBox_Hue_ST.Text = "20";
      this.textBox_Hue_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Hue_ST.Validated += new System.EventHandler(this.textBox_Hue_ST_Validated);
      // 
      // pictureBox2_ST
      // 
      this.pictureBox2_ST.Location = new System.Drawing.Point(218, 6);
      this.pictureBox2_ST.Name = "pictureBox2_ST";
      this.pictureBox2_ST.Size = new System.Drawing.Size(174, 171);
      this.pictureBox2_ST.TabIndex = 12;
      this.pictureBox2_ST.TabStop = false;
      // 
      // pictureBox1_ST
      // 
      this.pictureBox1_ST.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1_ST.Image")));
      this.pictureBox1_ST.Location = new System.Drawing.Point(6, 6);
      this.pictureBox1_ST.Name = "pictureBox1_ST";
      this.pictureBox1_ST.Size = new System.Drawing.Size(174, 171);
      this.pictureBox1_ST.TabIndex = 11;
      this.pictureBox1_ST.TabStop = false;
      this.pictureBox1_ST.DoubleClick += new System.EventHandler(this.pictureBox1_ST_DoubleClick);
      // 
      // tabPage_Psychedelic
      // 
      this.tabPage_Psychedelic.BackColor = System.Drawing.Color.Gainsboro;
      this.tabPage_Psychedelic.Controls.Add(this.groupBox_Psychedelic3);
      this.tabPage_Psychedelic.Controls.Add(this.groupBox_Psychedelic2);
      this.tabPage_Psychedelic.Controls.Add(this.groupBox_Psychedelic1);
      this.tabPage_Psychedelic.Controls.Add(this.pictureBox2_Psychedelic);
      this.tabPage_Psychedelic.Controls.Add(this.pictureBox1_Psychedelic);
      this.tabPage_Psychedelic.Location = new System.Drawing.Point(4, 22);
      this.tabPage_Psychedelic.Name = "tabPage_Psychedelic";
      this.tabPage_Psychedelic.Size = new System.Drawing.Size(398, 365);
      this.tabPage_Psychedelic.TabIndex = 2;
      this.tabPage_Psychedelic.Text = "Psychedelic";
      // 
      // groupBox_Psychedelic3
      // 
      this.groupBox_Psychedelic3.Controls.Add(this.button_Default_Psychedelic3);
      this.groupBox_Psychedelic3.Controls.Add(this.button_Test_Psychedelic3);
      this.groupBox_Psychedelic3.Controls.Add(this.button_Apply_Psychedelic3);
      this.groupBox_Psychedelic3.Controls.Add(this.label15);
      this.groupBox_Psychedelic3.Controls.Add(this.label16);
      this.groupBox_Psychedelic3.Controls.Add(this.label17);
      this.groupBox_Psychedelic3.Controls.Add(this.textBox_B_Psychedelic3);
      this.groupBox_Psychedelic3.Controls.Add(this.textBox_G_Psychedelic3);
      this.groupBox_Psychedelic3.Controls.Add(this.textBox_R_Psychedelic3);
      this.groupBox_Psychedelic3.Location = new System.Drawing.Point(6, 310);
      this.groupBox_Psychedelic3.Name = "groupBox_Psychedelic3";
      this.groupBox_Psychedelic3.Size = new System.Drawing.Size(386, 49);
      this.groupBox_Psychedelic3.TabIndex = 6;
      this.groupBox_Psychedelic3.TabStop = false;
      this.groupBox_Psychedelic3.Text = "Psychedelic3";
      // 
      // button_Default_Psychedelic3
      // 
      this.button_Default_Psychedelic3.Location = new System.Drawing.Point(328, 18);
      this.button_Default_Psychedelic3.Name = "button_Default_Psychedelic3";
      this.button_Default_Psychedelic3.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Psychedelic3.TabIndex = 8;
      this.button_Default_Psychedelic3.Text = "Default";
      this.button_Default_Psychedelic3.UseVisualStyleBackColor = true;
      this.button_Default_Psychedelic3.Click += new System.EventHandler(this.button_Default_Psychedelic3_Click);
      // 
      // button_Test_Psychedelic3
      // 
      this.button_Test_Psychedelic3.Location = new System.Drawing.Point(265, 18);
      this.button_Test_Psychedelic3.Name = "button_Test_Psychedelic3";
      this.button_Test_Psychedelic3.Size = new System.Drawing.Size(50, 23);
      this.button_Test_Psychedelic3.TabIndex = 7;
      this.button_Test_Psychedelic3.Text = "Test";
      this.button_Test_Psychedelic3.UseVisualStyleBackColor = true;
      this.button_Test_Psychedelic3.Click += new System.EventHandler(this.button_Test_Psychedelic3_Click);
      // 
      // button_Apply_Psychedelic3
      // 
      this.button_Apply_Psychedelic3.Location = new System.Drawing.Point(200, 18);
      this.button_Apply_Psychedelic3.Name = "button_Apply_Psychedelic3";
      this.button_Apply_Psychedelic3.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Psychedelic3.TabIndex = 6;
      this.button_Apply_Psychedelic3.Text = "Apply";
      this.button_Apply_Psychedelic3.UseVisualStyleBackColor = true;
      this.button_Apply_Psychedelic3.Click += new System.EventHandler(this.button_Apply_Psychedelic3_Click);
      // 
      // label15
      // 
      this.label15.AutoSize = true;
      this.label15.Location = new System.Drawing.Point(134, 23);
      this.label15.Name = "label15";
      this.label15.Size = new System.Drawing.Size(17, 13);
      this.label15.TabIndex = 5;
      this.label15.Text = "B:";
      // 
      // label16
      // 
      this.label16.AutoSize = true;
      this.label16.Location = new System.Drawing.Point(68, 23);
      this.label16.Name = "label16";
      this.label16.Size = new System.Drawing.Size(18, 13);
      this.label16.TabIndex = 4;
      this.label16.Text = "G:";
      // 
      // label17
      // 
      this.label17.AutoSize = true;
      this.label17.Location = new System.Drawing.Point(2, 23);
      this.label17.Name = "label17";
      this.label17.Size = new System.Drawing.Size(18, 13);
      this.label17.TabIndex = 3;
      this.label17.Text = "R:";
      // 
      // textBox_B_Psychedelic3
      // 
      this.textBox_B_Psychedelic3.Location = new System.Drawing.Point(152, 20);
      this.textBox_B_Psychedelic3.Name = "textBox_B_Psychedelic3";
      this.textBox_B_Psychedelic3.Size = new System.Drawing.Size(30, 20);
      this.textBox_B_Psychedelic3.TabIndex = 2;
      this.textBox_B_Psychedelic3.Text = "80";
      this.textBox_B_Psychedelic3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_B_Psychedelic3.Validated += new System.EventHandler(this.textBox_B_Psychedelic3_Validated);
      // 
      // textBox_G_Psychedelic3
      // 
      this.textBox_G_Psychedelic3.Location = new System.Drawing.Point(86, 20);
      this.textBox_G_Psychedelic3.Name = "textBox_G_Psychedelic3";
      this.textBox_G_Psychedelic3.Size = new System.Drawing.Size(30, 20);
      this.textBox_G_Psychedelic3.TabIndex = 1;
      this.textBox_G_Psychedelic3.Text = "80";
      this.textBox_G_Psychedelic3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_G_Psychedelic3.Validated += new System.EventHandler(this.textBox_G_Psychedelic3_Validated);
      // 
      // textBox_R_Psychedelic3
      // 
      this.textBox_R_Psychedelic3.Location = new System.Drawing.Point(20, 20);
      this.textBox_R_Psychedelic3.Name = "textBox_R_Psychedelic3";
      this.textBox_R_Psychedelic3.Size = new System.Drawing.Size(30, 20);
      this.textBox_R_Psychedelic3.TabIndex = 0;
      this.textBox_R_Psychedelic3.Text = "80";
      this.textBox_R_Psychedelic3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_R_Psychedelic3.Validated += new System.EventHandler(this.textBox_R_Psychedelic3_Validated);
      // 
      // groupBox_Psychedelic2
      // 
      this.groupBox_Psychedelic2.Controls.Add(this.button_Default_Psychedelic2);
      this.groupBox_Psychedelic2.Controls.Add(this.button_Test_Psychedelic2);
      this.groupBox_Psychedelic2.Controls.Add(this.button_Apply_Psychedelic2);
      this.groupBox_Psychedelic2.Controls.Add(this.label12);
      this.groupBox_Psychedelic2.Controls.Add(this.label13);
      this.groupBox_Psychedelic2.Controls.Add(this.label14);
      this.groupBox_Psychedelic2.Controls.Add(this.textBox_B_Psychedelic2);
      this.groupBox_Psychedelic2.Controls.Add(this.textBox_G_Psychedelic2);
      this.groupBox_Psychedelic2.Controls.Add(this.textBox_R_Psychedelic2);
      this.groupBox_Psychedelic2.Location = new System.Drawing.Point(6, 250);
      this.groupBox_Psychedelic2.Name = "groupBox_Psychedelic2";
      this.groupBox_Psychedelic2.Size = new System.Drawing.Size(386, 49);
      this.groupBox_Psychedelic2.TabIndex = 5;
      this.groupBox_Psychedelic2.TabStop = false;
      this.groupBox_Psychedelic2.Text = "Psychedelic2";
      // 
      // button_Default_Psychedelic2
      // 
      this.button_Default_Psychedelic2.Location = new System.Drawing.Point(328, 18);
      this.button_Default_Psychedelic2.Name = "button_Default_Psychedelic2";
      this.button_Default_Psychedelic2.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Psychedelic2.TabIndex = 8;
      this.button_Default_Psychedelic2.Text = "Default";
      this.button_Default_Psychedelic2.UseVisualStyleBackColor = true;
      this.button_Default_Psychedelic2.Click += new System.EventHandler(this.button_Default_Psychedelic2_Click);
      // 
      // button_Test_Psychedelic2
      // 
      this.button_Test_Psychedelic2.Location = new System.Drawing.Point(265, 18);
      this.button_Test_Psychedelic2.Name = "button_Test_Psychedelic2";
      this.button_Test_Psychedelic2.Size = new System.Drawing.Size(50, 23);
      this.button_Test_Psychedelic2.TabIndex = 7;
      this.button_Test_Psychedelic2.Text = "Test";
      this.button_Test_Psychedelic2.UseVisualStyleBackColor = true;
      this.button_Test_Psychedelic2.Click += new System.EventHandler(this.button_Test_Psychedelic2_Click);
      // 
      // button_Apply_Psychedelic2
      // 
      this.button_Apply_Psychedelic2.Location = new System.Drawing.Point(200, 18);
      this.button_Apply_Psychedelic2.Name = "button_Apply_Psychedelic2";
      this.button_Apply_Psychedelic2.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Psychedelic2.TabIndex = 6;
      this.button_Apply_Psychedelic2.Text = "Apply";
      this.button_Apply_Psychedelic2.UseVisualStyleBackColor = true;
      this.button_Apply_Psychedelic2.Click += new System.EventHandler(this.button_Apply_Psychedelic2_Click);
      // 
      // label12
      // 
      this.label12.AutoSize = true;
      this.label12.Location = new System.Drawing.Point(134, 23);
      this.label12.Name = "label12";
      this.label12.Size = new System.Drawing.Size(17, 13);
      this.label12.TabIndex = 5;
      this.label12.Text = "B:";
      // 
      // label13
      // 
      this.label13.AutoSize = true;
      this.label13.Location = new System.Drawing.Point(68, 23);
      this.label13.Name = "label13";
      this.label13.Size = new System.Drawing.Size(18, 13);
      this.label13.TabIndex = 4;
      this.label13.Text = "G:";
      // 
      // label14
      // 
      this.label14.AutoSize = true;
      this.label14.Location = new System.Drawing.Point(2, 23);
      this.label14.Name = "label14";
      this.label14.Size = new System.Drawing.Size(18, 13);
      this.label14.TabIndex = 3;
      this.label14.Text = "R:";
      // 
      // textBox_B_Psychedelic2
      // 
      this.textBox_B_Psychedelic2.Location = new System.Drawing.Point(152, 20);
      this.textBox_B_Psychedelic2.Name = "textBox_B_Psychedelic2";
      this.textBox_B_Psychedelic2.Size = new System.Drawing.Size(30, 20);
      this.textBox_B_Psychedelic2.TabIndex = 2;
      this.textBox_B_Psychedelic2.Text = "200";
      this.textBox_B_Psychedelic2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_B_Psychedelic2.Validated += new System.EventHandler(this.textBox_B_Psychedelic2_Validated);
      // 
      // textBox_G_Psychedelic2
      // 
      this.textBox_G_Psychedelic2.Location = new System.Drawing.Point(86, 20);
      this.textBox_G_Psychedelic2.Name = "textBox_G_Psychedelic2";
      this.textBox_G_Psychedelic2.Size = new System.Drawing.Size(30, 20);
      this.textBox_G_Psychedelic2.TabIndex = 1;
      this.textBox_G_Psychedelic2.Text = "200";
      this.textBox_G_Psychedelic2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_G_Psychedelic2.Validated += new System.EventHandler(this.textBox_G_Psychedelic2_Validated);
      // 
      // textBox_R_Psychedelic2
      // 
      this.textBox_R_Psychedelic2.Location = new System.Drawing.Point(20, 20);
      this.textBox_R_Psychedelic2.Name = "textBox_R_Psychedelic2";
      this.textBox_R_Psychedelic2.Size = new System.Drawing.Size(30, 20);
      this.textBox_R_Psychedelic2.TabIndex = 0;
      this.textBox_R_Psychedelic2.Text = "200";
      this.textBox_R_Psychedelic2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_R_Psychedelic2.Validated += new System.EventHandler(this.textBox_R_Psychedelic2_Validated);
      // 
      // groupBox_Psychedelic1
      // 
      this.groupBox_Psychedelic1.Controls.Add(this.button_Default_Psychedelic1);
      this.groupBox_Psychedelic1.Controls.Add(this.button_Test_Psychedelic1);
      this.groupBox_Psychedelic1.Controls.Add(this.button_Apply_Psychedelic1);
      this.groupBox_Psychedelic1.Controls.Add(this.label11);
      this.groupBox_Psychedelic1.Controls.Add(this.label10);
      this.groupBox_Psychedelic1.Controls.Add(this.label9);
      this.groupBox_Psychedelic1.Controls.Add(this.textBox_B_Psychedelic1);
      this.groupBox_Psychedelic1.Controls.Add(this.textBox_G_Psychedelic1);
      this.groupBox_Psychedelic1.Controls.Add(this.textBox_R_Psychedelic1);
      this.groupBox_Psychedelic1.Location = new System.Drawing.Point(6, 190);
      this.groupBox_Psychedelic1.Name = "groupBox_Psychedelic1";
      this.groupBox_Psychedelic1.Size = new System.Drawing.Size(386, 49);
      this.groupBox_Psychedelic1.TabIndex = 4;
      this.groupBox_Psychedelic1.TabStop = false;
      this.groupBox_Psychedelic1.Text = "Psychedelic1";
      // 
      // button_Default_Psychedelic1
      // 
      this.button_Default_Psychedelic1.Location = new System.Drawing.Point(328, 18);
      this.button_Default_Psychedelic1.Name = "button_Default_Psychedelic1";
      this.button_Default_Psychedelic1.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Psychedelic1.TabIndex = 8;
      this.button_Default_Psychedelic1.Text = "Default";
      this.button_Default_Psychedelic1.UseVisualStyleBackColor = true;
      this.button_Default_Psychedelic1.Click += new System.EventHandler(this.button_Default_Psychedelic1_Click);
      // 
      // button_Test_Psychedelic1
      // 
      this.button_Test_Psychedelic1.Location = new System.Drawing.Point(265, 18);
      this.button_Test_Psychedelic1.Name = "button_Test_Psychedelic1";
      this.button_Test_Psychedelic1.Size = new System.Drawing.Size(50, 23);
      this.button_Test_Psychedelic1.TabIndex = 7;
      this.button_Test_Psychedelic1.Text = "Test";
      this.button_Test_Psychedelic1.UseVisualStyleBackColor = true;
      this.button_Test_Psychedelic1.Click += new System.EventHandler(this.button_Test_Psychedelic1_Click);
      // 
      // button_Apply_Psychedelic1
      // 
      this.button_Apply_Psychedelic1.Location = new System.Drawing.Point(200, 18);
      this.button_Apply_Psychedelic1.Name = "button_Apply_Psychedelic1";
      this.button_Apply_Psychedelic1.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Psychedelic1.TabIndex = 6;
      this.button_Apply_Psychedelic1.Text = "Apply";
      this.button_Apply_Psychedelic1.UseVisualStyleBackColor = true;
      this.button_Apply_Psychedelic1.Click += new System.EventHandler(this.button_Apply_Psychedelic1_Click);
      // 
      // label11
      // 
      this.label11.AutoSize = true;
      this.label11.Location = new System.Drawing.Point(134, 23);
      this.label11.Name = "label11";
      this.label11.Size = new System.Drawing.Size(17, 13);
      this.label11.TabIndex = 5;
      this.label11.Text = "B:";
      // 
      // label10
      // 
      this.label10.AutoSize = true;
      this.label10.Location = new System.Drawing.Point(68, 23);
      this.label10.Name = "label10";
      this.label10.Size = new System.Drawing.Size(18, 13);
      this.label10.TabIndex = 4;
      this.label10.Text = "G:";
      // 
      // label9
      // 
      this.label9.AutoSize = true;
      this.label9.Location = new System.Drawing.Point(2, 23);
      this.label9.Name = "label9";
      this.label9.Size = new System.Drawing.Size(18, 13);
      this.label9.TabIndex = 3;
      this.label9.Text = "R:";
      // 
      // textBox_B_Psychedelic1
      // 
      this.textBox_B_Psychedelic1.Location = new System.Drawing.Point(152, 20);
      this.textBox_B_Psychedelic1.Name = "textBox_B_Psychedelic1";
      this.textBox_B_Psychedelic1.Size = new System.Drawing.Size(30, 20);
      this.textBox_B_Psychedelic1.TabIndex = 2;
      this.textBox_B_Psychedelic1.Text = "128";
      this.textBox_B_Psychedelic1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_B_Psychedelic1.Validated += new System.EventHandler(this.textBox_B_Psychedelic1_Validated);
      // 
      // textBox_G_Psychedelic1
      // 
      this.textBox_G_Psychedelic1.Location = new System.Drawing.Point(86, 20);
      this.textBox_G_Psychedelic1.Name = "textBox_G_Psychedelic1";
      this.textBox_G_Psychedelic1.Size = new System.Drawing.Size(30, 20);
      this.textBox_G_Psychedelic1.TabIndex = 1;
      this.textBox_G_Psychedelic1.Text = "128";
      this.textBox_G_Psychedelic1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_G_Psychedelic1.Validated += new System.EventHandler(this.textBox_G_Psychedelic1_Validated);
      // 
      // textBox_R_Psychedelic1
      // 
      this.textBox_R_Psychedelic1.Location = new System.Drawing.Point(20, 20);
      this.textBox_R_Psychedelic1.Name = "textBox_R_Psychedelic1";
      this.textBox_R_Psychedelic1.Size = new System.Drawing.Size(30, 20);
      this.textBox_R_Psychedelic1.TabIndex = 0;
      this.textBox_R_Psychedelic1.Text = "128";
      this.textBox_R_Psychedelic1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_R_Psychedelic1.Validated += new System.EventHandler(this.textBox_R_Psychedelic1_Validated);
      // 
      // pictureBox2_Psychedelic
      // 
      this.pictureBox2_Psychedelic.Location = new System.Drawing.Point(218, 6);
      this.pictureBox2_Psychedelic.Name = "pictureBox2_Psychedelic";
      this.pictureBox2_Psychedelic.Size = new System.Drawing.Size(174, 171);
      this.pictureBox2_Psychedelic.TabIndex = 3;
      this.pictureBox2_Psychedelic.TabStop = false;
      // 
      // pictureBox1_Psychedelic
      // 
      this.pictureBox1_Psychedelic.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1_Psychedelic.Image")));
      this.pictureBox1_Psychedelic.Location = new System.Drawing.Point(6, 6);
      this.pictureBox1_Psychedelic.Name = "pictureBox1_Psychedelic";
      this.pictureBox1_Psychedelic.Size = new System.Drawing.Size(174, 171);
      this.pictureBox1_Psychedelic.TabIndex = 2;
      this.pictureBox1_Psychedelic.TabStop = false;
      // 
      // tabPage_BW_Emboss
      // 
      this.tabPage_BW_Emboss.BackColor = System.Drawing.Color.Gainsboro;
      this.tabPage_BW_Emboss.Controls.Add(this.groupBox_Convolution_Effects);
      this.tabPage_BW_Emboss.Controls.Add(this.button_Default_Sketch);
      this.tabPage_BW_Emboss.Controls.Add(this.groupBox_UniColor_Sketch);
      this.tabPage_BW_Emboss.Controls.Add(this.groupBox_BW_Sketch);
      this.tabPage_BW_Emboss.Controls.Add(this.button_Default_max);
      this.tabPage_BW_Emboss.Controls.Add(this.groupBox_UniColor_max);
      this.tabPage_BW_Emboss.Controls.Add(this.groupBox_BW_max);
      this.tabPage_BW_Emboss.Location = new System.Drawing.Point(4, 22);
      this.tabPage_BW_Emboss.Name = "tabPage_BW_Emboss";
      this.tabPage_BW_Emboss.Size = new System.Drawing.Size(398, 365);
      this.tabPage_BW_Emboss.TabIndex = 3;
      this.tabPage_BW_Emboss.Text = "B/W...Emboss";
      // 
      // groupBox_Convolution_Effects
      // 
      this.groupBox_Convolution_Effects.Controls.Add(this.label24);
      this.groupBox_Convolution_Effects.Controls.Add(this.comboBox_predef_effects);
      this.groupBox_Convolution_Effects.Controls.Add(this.label23);
      this.groupBox_Convolution_Effects.Controls.Add(this.button_Load_CE);
      this.groupBox_Convolution_Effects.Controls.Add(this.button_Save_CE);
      this.groupBox_Convolution_Effects.Controls.Add(this.button_Apply_CE);
      this.groupBox_Convolution_Effects.Controls.Add(this.label34);
      this.groupBox_Convolution_Effects.Controls.Add(this.textBox_convOffset_CE);
      this.groupBox_Convolution_Effects.Controls.Add(this.label35);
      this.groupBox_Convolution_Effects.Controls.Add(this.textBox_convFactor_CE);
      this.groupBox_Convolution_Effects.Controls.Add(this.groupBox_Matrix_CE);
      this.groupBox_Convolution_Effects.Location = new System.Drawing.Point(8, 113);
      this.groupBox_Convolution_Effects.Name = "groupBox_Convolution_Effects";
      this.groupBox_Convolution_Effects.Size = new System.Drawing.Size(382, 244);
      this.groupBox_Convolution_Effects.TabIndex = 12;
      this.groupBox_Convolution_Effects.TabStop = false;
      this.groupBox_Convolution_Effects.Text = "Convolution Effects";
      // 
      // label24
      // 
      this.label24.AutoSize = true;
      this.label24.Location = new System.Drawing.Point(10, 224);
      this.label24.Name = "label24";
      this.label24.Size = new System.Drawing.Size(192, 13);
      this.label24.TabIndex = 13;
      this.label24.Text = "(To test -> Menu \"Color Emboss\" - F10)";
      // 
      // comboBox_predef_effects
      // 
      this.comboBox_predef_effects.FormattingEnabled = true;
      this.comboBox_predef_effects.Items.AddRange(new object[] {
            "Color Emboss",
            "Emboss 2",
            "Emboss 3",
            "Sharpening",
            "Sharpening 2",
            "Sharpening 3",
            "Sharpening 4",
            "Edge Detect",
            "Edge Detect 2",
            "Edge Detect 3",
            "Edge Detect 4",
            "Sobel Filter",
            "Scharr",
            "Basic Blur",
            "Gaussian Blur",
            "Test1",
            "Test2",
            "Test3",
            "Test4"});
      this.comboBox_predef_effects.Location = new System.Drawing.Point(74, 172);
      this.comboBox_predef_effects.Name = "comboBox_predef_effects";
      this.comboBox_predef_effects.Size = new System.Drawing.Size(167, 21);
      this.comboBox_predef_effects.TabIndex = 12;
      this.comboBox_predef_effects.Text = "Color Emboss";
      this.comboBox_predef_effects.SelectedValueChanged += new System.EventHandler(this.comboBox_predef_effects_SelectedValueChanged);
      // 
      // label23
      // 
      this.label23.AutoSize = true;
      this.label23.Location = new System.Drawing.Point(104, 156);
      this.label23.Name = "label23";
      this.label23.Size = new System.Drawing.Size(97, 13);
      this.label23.TabIndex = 11;
      this.label23.Text = "Predefined Effects:";
      // 
      // button_Load_CE
      // 
      this.button_Load_CE.Location = new System.Drawing.Point(307, 203);
      this.button_Load_CE.Name = "button_Load_CE";
      this.button_Load_CE.Size = new System.Drawing.Size(50, 23);
      this.button_Load_CE.TabIndex = 10;
      this.button_Load_CE.Text = "Load...";
      this.button_Load_CE.UseVisualStyleBackColor = true;
      this.button_Load_CE.Click += new System.EventHandler(this.button_Load_CE_Click);
      // 
      // button_Save_CE
      // 
      this.button_Save_CE.Location = new System.Drawing.Point(307, 159);
      this.button_Save_CE.Name = "button_Save_CE";
      this.button_Save_CE.Size = new System.Drawing.Size(50, 23);
      this.button_Save_CE.TabIndex = 9;
      this.button_Save_CE.Text = "Save...";
      this.button_Save_CE.UseVisualStyleBackColor = true;
      this.button_Save_CE.Click += new System.EventHandler(this.button_Save_CE_Click);
      // 
      // button_Apply_CE
      // 
      this.button_Apply_CE.Location = new System.Drawing.Point(307, 106);
      this.button_Apply_CE.Name = "button_Apply_CE";
      this.button_Apply_CE.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_CE.TabIndex = 8;
      this.button_Apply_CE.Text = "Apply";
      this.button_Apply_CE.UseVisualStyleBackColor = true;
      this.button_Apply_CE.Click += new System.EventHandler(this.button_Apply_CE_Click);
      // 
      // label34
      // 
      this.label34.AutoSize = true;
      this.label34.Location = new System.Drawing.Point(277, 77);
      this.label34.Name = "label34";
      this.label34.Size = new System.Drawing.Size(38, 13);
      this.label34.TabIndex = 7;
      this.label34.Text = "Offset:";
      // 
      // textBox_convOffset_CE
      // 
      this.textBox_convOffset_CE.Location = new System.Drawing.Point(317, 74);
      this.textBox_convOffset_CE.Name = "textBox_convOffset_CE";
      this.textBox_convOffset_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_convOffset_CE.TabIndex = 6;
      this.textBox_convOffset_CE.Text = "0";
      this.textBox_convOffset_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_convOffset_CE.Validated += new System.EventHandler(this.textBox_convOffset_CE_Validated);
      // 
      // label35
      // 
      this.label35.AutoSize = true;
      this.label35.Location = new System.Drawing.Point(274, 51);
      this.label35.Name = "label35";
      this.label35.Size = new System.Drawing.Size(42, 13);
      this.label35.TabIndex = 5;
      this.label35.Text = "Divisor:";
      // 
      // textBox_convFactor_CE
      // 
      this.textBox_convFactor_CE.Location = new System.Drawing.Point(317, 48);
      this.textBox_convFactor_CE.Name = "textBox_convFactor_CE";
      this.textBox_convFactor_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_convFactor_CE.TabIndex = 4;
      this.textBox_convFactor_CE.Text = "1";
      this.textBox_convFactor_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_convFactor_CE.Validated += new System.EventHandler(this.textBox_convFactor_CE_Validated);
      // 
      // groupBox_Matrix_CE
      // 
      this.groupBox_Matrix_CE.Controls.Add(this.label36);
      this.groupBox_Matrix_CE.Controls.Add(this.label37);
      this.groupBox_Matrix_CE.Controls.Add(this.label38);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixBR_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixBM_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixBL_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.label39);
      this.groupBox_Matrix_CE.Controls.Add(this.label40);
      this.groupBox_Matrix_CE.Controls.Add(this.label41);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixMR_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixPixel_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixML_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.label42);
      this.groupBox_Matrix_CE.Controls.Add(this.label43);
      this.groupBox_Matrix_CE.Controls.Add(this.label44);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixTR_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixTM_CE);
      this.groupBox_Matrix_CE.Controls.Add(this.textBox_matrixTL_CE);
      this.groupBox_Matrix_CE.Location = new System.Drawing.Point(25, 29);
      this.groupBox_Matrix_CE.Name = "groupBox_Matrix_CE";
      this.groupBox_Matrix_CE.Size = new System.Drawing.Size(240, 100);
      this.groupBox_Matrix_CE.TabIndex = 0;
      this.groupBox_Matrix_CE.TabStop = false;
      this.groupBox_Matrix_CE.Text = "Matrix";
      // 
      // label36
      // 
      this.label36.AutoSize = true;
      this.label36.Location = new System.Drawing.Point(160, 74);
      this.label36.Name = "label36";
      this.label36.Size = new System.Drawing.Size(25, 13);
      this.label36.TabIndex = 18;
      this.label36.Text = "BR:";
      // 
      // label37
      // 
      this.label37.AutoSize = true;
      this.label37.Location = new System.Drawing.Point(80, 74);
      this.label37.Name = "label37";
      this.label37.Size = new System.Drawing.Size(26, 13);
      this.label37.TabIndex = 17;
      this.label37.Text = "BM:";
      // 
      // label38
      // 
      this.label38.AutoSize = true;
      this.label38.Location = new System.Drawing.Point(2, 74);
      this.label38.Name = "label38";
      this.label38.Size = new System.Drawing.Size(23, 13);
      this.label38.TabIndex = 16;
      this.label38.Text = "BL:";
      // 
      // textBox_matrixBR_CE
      // 
      this.textBox_matrixBR_CE.Location = new System.Drawing.Point(186, 71);
      this.textBox_matrixBR_CE.Name = "textBox_matrixBR_CE";
      this.textBox_matrixBR_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixBR_CE.TabIndex = 15;
      this.textBox_matrixBR_CE.Text = "2";
      this.textBox_matrixBR_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixBR_CE.Validated += new System.EventHandler(this.textBox_matrixBR_CE_Validated);
      // 
      // textBox_matrixBM_CE
      // 
      this.textBox_matrixBM_CE.Location = new System.Drawing.Point(106, 71);
      this.textBox_matrixBM_CE.Name = "textBox_matrixBM_CE";
      this.textBox_matrixBM_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixBM_CE.TabIndex = 14;
      this.textBox_matrixBM_CE.Text = "1";
      this.textBox_matrixBM_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixBM_CE.Validated += new System.EventHandler(this.textBox_matrixBM_CE_Validated);
      // 
      // textBox_matrixBL_CE
      // 
      this.textBox_matrixBL_CE.Location = new System.Drawing.Point(26, 71);
      this.textBox_matrixBL_CE.Name = "textBox_matrixBL_CE";
      this.textBox_matrixBL_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixBL_CE.TabIndex = 13;
      this.textBox_matrixBL_CE.Text = "0";
      this.textBox_matrixBL_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixBL_CE.Validated += new System.EventHandler(this.textBox_matrixBL_CE_Validated);
      // 
      // label39
      // 
      this.label39.AutoSize = true;
      this.label39.Location = new System.Drawing.Point(160, 48);
      this.label39.Name = "label39";
      this.label39.Size = new System.Drawing.Size(27, 13);
      this.label39.TabIndex = 12;
      this.label39.Text = "MR:";
      // 
      // label40
      // 
      this.label40.AutoSize = true;
      this.label40.Location = new System.Drawing.Point(74, 48);
      this.label40.Name = "label40";
      this.label40.Size = new System.Drawing.Size(32, 13);
      this.label40.TabIndex = 11;
      this.label40.Text = "Pixel:";
      // 
      // label41
      // 
      this.label41.AutoSize = true;
      this.label41.Location = new System.Drawing.Point(2, 48);
      this.label41.Name = "label41";
      this.label41.Size = new System.Drawing.Size(25, 13);
      this.label41.TabIndex = 10;
      this.label41.Text = "ML:";
      // 
      // textBox_matrixMR_CE
      // 
      this.textBox_matrixMR_CE.Location = new System.Drawing.Point(186, 45);
      this.textBox_matrixMR_CE.Name = "textBox_matrixMR_CE";
      this.textBox_matrixMR_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixMR_CE.TabIndex = 9;
      this.textBox_matrixMR_CE.Text = "1";
      this.textBox_matrixMR_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixMR_CE.Validated += new System.EventHandler(this.textBox_matrixMR_CE_Validated);
      // 
      // textBox_matrixPixel_CE
      // 
      this.textBox_matrixPixel_CE.Location = new System.Drawing.Point(106, 45);
      this.textBox_matrixPixel_CE.Name = "textBox_matrixPixel_CE";
      this.textBox_matrixPixel_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixPixel_CE.TabIndex = 8;
      this.textBox_matrixPixel_CE.Text = "1";
      this.textBox_matrixPixel_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixPixel_CE.Validated += new System.EventHandler(this.textBox_matrixPixel_CE_Validated);
      // 
      // textBox_matrixML_CE
      // 
      this.textBox_matrixML_CE.Location = new System.Drawing.Point(26, 45);
      this.textBox_matrixML_CE.Name = "textBox_matrixML_CE";
      this.textBox_matrixML_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixML_CE.TabIndex = 7;
      this.textBox_matrixML_CE.Text = "-1";
      this.textBox_matrixML_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixML_CE.Validated += new System.EventHandler(this.textBox_matrixML_CE_Validated);
      // 
      // label42
      // 
      this.label42.AutoSize = true;
      this.label42.Location = new System.Drawing.Point(160, 22);
      this.label42.Name = "label42";
      this.label42.Size = new System.Drawing.Size(25, 13);
      this.label42.TabIndex = 6;
      this.label42.Text = "TR:";
      // 
      // label43
      // 
      this.label43.AutoSize = true;
      this.label43.Location = new System.Drawing.Point(80, 22);
      this.label43.Name = "label43";
      this.label43.Size = new System.Drawing.Size(26, 13);
      this.label43.TabIndex = 5;
      this.label43.Text = "TM:";
      // 
      // label44
      // 
      this.label44.AutoSize = true;
      this.label44.Location = new System.Drawing.Point(2, 22);
      this.label44.Name = "label44";
      this.label44.Size = new System.Drawing.Size(23, 13);
      this.label44.TabIndex = 4;
      this.label44.Text = "TL:";
      // 
      // textBox_matrixTR_CE
      // 
      this.textBox_matrixTR_CE.Location = new System.Drawing.Point(186, 19);
      this.textBox_matrixTR_CE.Name = "textBox_matrixTR_CE";
      this.textBox_matrixTR_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixTR_CE.TabIndex = 3;
      this.textBox_matrixTR_CE.Text = "0";
      this.textBox_matrixTR_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixTR_CE.Validated += new System.EventHandler(this.textBox_matrixTR_CE_Validated);
      // 
      // textBox_matrixTM_CE
      // 
      this.textBox_matrixTM_CE.Location = new System.Drawing.Point(106, 19);
      this.textBox_matrixTM_CE.Name = "textBox_matrixTM_CE";
      this.textBox_matrixTM_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixTM_CE.TabIndex = 2;
      this.textBox_matrixTM_CE.Text = "-1";
      this.textBox_matrixTM_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixTM_CE.Validated += new System.EventHandler(this.textBox_matrixTM_CE_Validated);
      // 
      // textBox_matrixTL_CE
      // 
      this.textBox_matrixTL_CE.Location = new System.Drawing.Point(26, 19);
      this.textBox_matrixTL_CE.Name = "textBox_matrixTL_CE";
      this.textBox_matrixTL_CE.Size = new System.Drawing.Size(30, 20);
      this.textBox_matrixTL_CE.TabIndex = 1;
      this.textBox_matrixTL_CE.Text = "-2";
      this.textBox_matrixTL_CE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_matrixTL_CE.Validated += new System.EventHandler(this.textBox_matrixTL_CE_Validated);
      // 
      // button_Default_Sketch
      // 
      this.button_Default_Sketch.Location = new System.Drawing.Point(174, 76);
      this.button_Default_Sketch.Name = "button_Default_Sketch";
      this.button_Default_Sketch.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Sketch.TabIndex = 10;
      this.button_Default_Sketch.Text = "Default";
      this.button_Default_Sketch.UseVisualStyleBackColor = true;
      this.button_Default_Sketch.Click += new System.EventHandler(this.button_Default_Sketch_Click);
      // 
      // groupBox_UniColor_Sketch
      // 
      this.groupBox_UniColor_Sketch.Controls.Add(this.button_Apply_UniColor_Sketch);
      this.groupBox_UniColor_Sketch.Controls.Add(this.label21);
      this.groupBox_UniColor_Sketch.Controls.Add(this.textBox_UniColor_Sketch);
      this.groupBox_UniColor_Sketch.Location = new System.Drawing.Point(230, 58);
      this.groupBox_UniColor_Sketch.Name = "groupBox_UniColor_Sketch";
      this.groupBox_UniColor_Sketch.Size = new System.Drawing.Size(160, 49);
      this.groupBox_UniColor_Sketch.TabIndex = 9;
      this.groupBox_UniColor_Sketch.TabStop = false;
      this.groupBox_UniColor_Sketch.Text = "UniColor Sketch";
      // 
      // button_Apply_UniColor_Sketch
      // 
      this.button_Apply_UniColor_Sketch.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_UniColor_Sketch.Name = "button_Apply_UniColor_Sketch";
      this.button_Apply_UniColor_Sketch.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_UniColor_Sketch.TabIndex = 6;
      this.button_Apply_UniColor_Sketch.Text = "Apply";
      this.button_Apply_UniColor_Sketch.UseVisualStyleBackColor = true;
      this.button_Apply_UniColor_Sketch.Click += new System.EventHandler(this.button_Apply_UniColor_Sketch_Click);
      // 
      // label21
      // 
      this.label21.AutoSize = true;
      this.label21.Location = new System.Drawing.Point(2, 23);
      this.label21.Name = "label21";
      this.label21.Size = new System.Drawing.Size(49, 13);
      this.label21.TabIndex = 3;
      this.label21.Text = "Contrast:";
      // 
      // textBox_UniColor_Sketch
      // 
      this.textBox_UniColor_Sketch.Location = new System.Drawing.Point(50, 20);
      this.textBox_UniColor_Sketch.Name = "textBox_UniColor_Sketch";
      this.textBox_UniColor_Sketch.Size = new System.Drawing.Size(30, 20);
      this.textBox_UniColor_Sketch.TabIndex = 0;
      this.textBox_UniColor_Sketch.Text = "10";
      this.textBox_UniColor_Sketch.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_UniColor_Sketch.Validated += new System.EventHandler(this.textBox_UniColor_Sketch_Validated);
      // 
      // groupBox_BW_Sketch
      // 
      this.groupBox_BW_Sketch.Controls.Add(this.button_Apply_BW_Sketch);
      this.groupBox_BW_Sketch.Controls.Add(this.label22);
      this.groupBox_BW_Sketch.Controls.Add(this.textBox_BW_Sketch);
      this.groupBox_BW_Sketch.Location = new System.Drawing.Point(8, 58);
      this.groupBox_BW_Sketch.Name = "groupBox_BW_Sketch";
      this.groupBox_BW_Sketch.Size = new System.Drawing.Size(160, 49);
      this.groupBox_BW_Sketch.TabIndex = 8;
      this.groupBox_BW_Sketch.TabStop = false;
      this.groupBox_BW_Sketch.Text = "B/W Sketch";
      // 
      // button_Apply_BW_Sketch
      // 
      this.button_Apply_BW_Sketch.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_BW_Sketch.Name = "button_Apply_BW_Sketch";
      this.button_Apply_BW_Sketch.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_BW_Sketch.TabIndex = 6;
      this.button_Apply_BW_Sketch.Text = "Apply";
      this.button_Apply_BW_Sketch.UseVisualStyleBackColor = true;
      this.button_Apply_BW_Sketch.Click += new System.EventHandler(this.button_Apply_BW_Sketch_Click);
      // 
      // label22
      // 
      this.label22.AutoSize = true;
      this.label22.Location = new System.Drawing.Point(2, 23);
      this.label22.Name = "label22";
      this.label22.Size = new System.Drawing.Size(49, 13);
      this.label22.TabIndex = 3;
      this.label22.Text = "Contrast:";
      // 
      // textBox_BW_Sketch
      // 
      this.textBox_BW_Sketch.Location = new System.Drawing.Point(50, 20);
      this.textBox_BW_Sketch.Name = "textBox_BW_Sketch";
      this.textBox_BW_Sketch.Size = new System.Drawing.Size(30, 20);
      this.textBox_BW_Sketch.TabIndex = 0;
      this.textBox_BW_Sketch.Text = "10";
      this.textBox_BW_Sketch.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_BW_Sketch.Validated += new System.EventHandler(this.textBox_BW_Sketch_Validated);
      // 
      // button_Default_max
      // 
      this.button_Default_max.Location = new System.Drawing.Point(174, 21);
      this.button_Default_max.Name = "button_Default_max";
      this.button_Default_max.Size = new System.Drawing.Size(50, 23);
      this.button_Default_max.TabIndex = 7;
      this.button_Default_max.Text = "Default";
      this.button_Default_max.UseVisualStyleBackColor = true;
      this.button_Default_max.Click += new System.EventHandler(this.button_Default_max_Click);
      // 
      // groupBox_UniColor_max
      // 
      this.groupBox_UniColor_max.Controls.Add(this.button_Apply_UniColor_max);
      this.groupBox_UniColor_max.Controls.Add(this.label19);
      this.groupBox_UniColor_max.Controls.Add(this.textBox_UniColor_max);
      this.groupBox_UniColor_max.Location = new System.Drawing.Point(230, 3);
      this.groupBox_UniColor_max.Name = "groupBox_UniColor_max";
      this.groupBox_UniColor_max.Size = new System.Drawing.Size(160, 49);
      this.groupBox_UniColor_max.TabIndex = 6;
      this.groupBox_UniColor_max.TabStop = false;
      this.groupBox_UniColor_max.Text = "UniColor max.";
      // 
      // button_Apply_UniColor_max
      // 
      this.button_Apply_UniColor_max.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_UniColor_max.Name = "button_Apply_UniColor_max";
      this.button_Apply_UniColor_max.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_UniColor_max.TabIndex = 6;
      this.button_Apply_UniColor_max.Text = "Apply";
      this.button_Apply_UniColor_max.UseVisualStyleBackColor = true;
      this.button_Apply_UniColor_max.Click += new System.EventHandler(this.button_Apply_UniColor_max_Click);
      // 
      // label19
      // 
      this.label19.AutoSize = true;
      this.label19.Location = new System.Drawing.Point(2, 23);
      this.label19.Name = "label19";
      this.label19.Size = new System.Drawing.Size(49, 13);
      this.label19.TabIndex = 3;
      this.label19.Text = "Contrast:";
      // 
      // textBox_UniColor_max
      // 
      this.textBox_UniColor_max.Location = new System.Drawing.Point(50, 20);
      this.textBox_UniColor_max.Name = "textBox_UniColor_max";
      this.textBox_UniColor_max.Size = new System.Drawing.Size(30, 20);
      this.textBox_UniColor_max.TabIndex = 0;
      this.textBox_UniColor_max.Text = "10";
      this.textBox_UniColor_max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_UniColor_max.Validated += new System.EventHandler(this.textBox_UniColor_max_Validated);
      // 
      // groupBox_BW_max
      // 
      this.groupBox_BW_max.Controls.Add(this.button_Apply_BW_max);
      this.groupBox_BW_max.Controls.Add(this.label20);
      this.groupBox_BW_max.Controls.Add(this.textBox_BW_max);
      this.groupBox_BW_max.Location = new System.Drawing.Point(8, 3);
      this.groupBox_BW_max.Name = "groupBox_BW_max";
      this.groupBox_BW_max.Size = new System.Drawing.Size(160, 49);
      this.groupBox_BW_max.TabIndex = 5;
      this.groupBox_BW_max.TabStop = false;
      this.groupBox_BW_max.Text = "B/W max.";
      // 
      // button_Apply_BW_max
      // 
      this.button_Apply_BW_max.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_BW_max.Name = "button_Apply_BW_max";
      this.button_Apply_BW_max.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_BW_max.TabIndex = 6;
      this.button_Apply_BW_max.Text = "Apply";
      this.button_Apply_BW_max.UseVisualStyleBackColor = true;
      this.button_Apply_BW_max.Click += new System.EventHandler(this.button_Apply_BW_max_Click);
      // 
      // label20
      // 
      this.label20.AutoSize = true;
      this.label20.Location = new System.Drawing.Point(2, 23);
      this.label20.Name = "label20";
      this.label20.Size = new System.Drawing.Size(49, 13);
      this.label20.TabIndex = 3;
      this.label20.Text = "Contrast:";
      // 
      // textBox_BW_max
      // 
      this.textBox_BW_max.Location = new System.Drawing.Point(50, 20);
      this.textBox_BW_max.Name = "textBox_BW_max";
      this.textBox_BW_max.Size = new System.Drawing.Size(30, 20);
      this.textBox_BW_max.TabIndex = 0;
      this.textBox_BW_max.Text = "10";
      this.textBox_BW_max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_BW_max.Validated += new System.EventHandler(this.textBox_BW_max_Validated);
      // 
      // tabPage_Lighten_RGB
      // 
      this.tabPage_Lighten_RGB.BackColor = System.Drawing.Color.Gainsboro;
      this.tabPage_Lighten_RGB.Controls.Add(this.button_Default_Blue);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Blue_minus);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Blue_plus);
      this.tabPage_Lighten_RGB.Controls.Add(this.button_Default_Green);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Green_minus);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Green_plus);
      this.tabPage_Lighten_RGB.Controls.Add(this.button_Default_Red);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Red_minus);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Red_plus);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Color_minus);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Color_plus);
      this.tabPage_Lighten_RGB.Controls.Add(this.button_Default_Contrast);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Contrast_minus);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Contrast_plus);
      this.tabPage_Lighten_RGB.Controls.Add(this.button_Default_LightDark);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Darken);
      this.tabPage_Lighten_RGB.Controls.Add(this.groupBox_Lighten);
      this.tabPage_Lighten_RGB.Location = new System.Drawing.Point(4, 22);
      this.tabPage_Lighten_RGB.Name = "tabPage_Lighten_RGB";
      this.tabPage_Lighten_RGB.Size = new System.Drawing.Size(398, 365);
      this.tabPage_Lighten_RGB.TabIndex = 4;
      this.tabPage_Lighten_RGB.Text = "Lighten...RGB";
      // 
      // button_Default_Blue
      // 
      this.button_Default_Blue.Location = new System.Drawing.Point(174, 331);
      this.button_Default_Blue.Name = "button_Default_Blue";
      this.button_Default_Blue.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Blue.TabIndex = 24;
      this.button_Default_Blue.Text = "Default";
      this.button_Default_Blue.UseVisualStyleBackColor = true;
      this.button_Default_Blue.Click += new System.EventHandler(this.button_Default_Blue_Click);
      // 
      // groupBox_Blue_minus
      // 
      this.groupBox_Blue_minus.Controls.Add(this.button_Apply_Blue_minus);
      this.groupBox_Blue_minus.Controls.Add(this.label59);
      this.groupBox_Blue_minus.Controls.Add(this.textBox_Blue_minus);
      this.groupBox_Blue_minus.Location = new System.Drawing.Point(230, 313);
      this.groupBox_Blue_minus.Name = "groupBox_Blue_minus";
      this.groupBox_Blue_minus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Blue_minus.TabIndex = 23;
      this.groupBox_Blue_minus.TabStop = false;
      this.groupBox_Blue_minus.Text = "Blue -";
      // 
      // button_Apply_Blue_minus
      // 
      this.button_Apply_Blue_minus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Blue_minus.Name = "button_Apply_Blue_minus";
      this.button_Apply_Blue_minus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Blue_minus.TabIndex = 6;
      this.button_Apply_Blue_minus.Text = "Apply";
      this.button_Apply_Blue_minus.UseVisualStyleBackColor = true;
      this.button_Apply_Blue_minus.Click += new System.EventHandler(this.button_Apply_Blue_minus_Click);
      // 
      // label59
      // 
      this.label59.AutoSize = true;
      this.label59.Location = new System.Drawing.Point(10, 23);
      this.label59.Name = "label59";
      this.label59.Size = new System.Drawing.Size(32, 13);
      this.label59.TabIndex = 3;
      this.label59.Text = "Step:";
      // 
      // textBox_Blue_minus
      // 
      this.textBox_Blue_minus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Blue_minus.Name = "textBox_Blue_minus";
      this.textBox_Blue_minus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Blue_minus.TabIndex = 0;
      this.textBox_Blue_minus.Text = "25";
      this.textBox_Blue_minus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Blue_minus.Validated += new System.EventHandler(this.textBox_Blue_minus_Validated);
      // 
      // groupBox_Blue_plus
      // 
      this.groupBox_Blue_plus.Controls.Add(this.button_Apply_Blue_plus);
      this.groupBox_Blue_plus.Controls.Add(this.label60);
      this.groupBox_Blue_plus.Controls.Add(this.textBox_Blue_plus);
      this.groupBox_Blue_plus.Location = new System.Drawing.Point(8, 313);
      this.groupBox_Blue_plus.Name = "groupBox_Blue_plus";
      this.groupBox_Blue_plus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Blue_plus.TabIndex = 22;
      this.groupBox_Blue_plus.TabStop = false;
      this.groupBox_Blue_plus.Text = "Blue +";
      // 
      // button_Apply_Blue_plus
      // 
      this.button_Apply_Blue_plus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Blue_plus.Name = "button_Apply_Blue_plus";
      this.button_Apply_Blue_plus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Blue_plus.TabIndex = 6;
      this.button_Apply_Blue_plus.Text = "Apply";
      this.button_Apply_Blue_plus.UseVisualStyleBackColor = true;
      this.button_Apply_Blue_plus.Click += new System.EventHandler(this.button_Apply_Blue_plus_Click);
      // 
      // label60
      // 
      this.label60.AutoSize = true;
      this.label60.Location = new System.Drawing.Point(10, 23);
      this.label60.Name = "label60";
      this.label60.Size = new System.Drawing.Size(32, 13);
      this.label60.TabIndex = 3;
      this.label60.Text = "Step:";
      // 
      // textBox_Blue_plus
      // 
      this.textBox_Blue_plus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Blue_plus.Name = "textBox_Blue_plus";
      this.textBox_Blue_plus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Blue_plus.TabIndex = 0;
      this.textBox_Blue_plus.Text = "25";
      this.textBox_Blue_plus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Blue_plus.Validated += new System.EventHandler(this.textBox_Blue_plus_Validated);
      // 
      // button_Default_Green
      // 
      this.button_Default_Green.Location = new System.Drawing.Point(174, 279);
      this.button_Default_Green.Name = "button_Default_Green";
      this.button_Default_Green.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Green.TabIndex = 21;
      this.button_Default_Green.Text = "Default";
      this.button_Default_Green.UseVisualStyleBackColor = true;
      this.button_Default_Green.Click += new System.EventHandler(this.button_Default_Green_Click);
      // 
      // groupBox_Green_minus
      // 
      this.groupBox_Green_minus.Controls.Add(this.button_Apply_Green_minus);
      this.groupBox_Green_minus.Controls.Add(this.label57);
      this.groupBox_Green_minus.Controls.Add(this.textBox_Green_minus);
      this.groupBox_Green_minus.Location = new System.Drawing.Point(230, 261);
      this.groupBox_Green_minus.Name = "groupBox_Green_minus";
      this.groupBox_Green_minus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Green_minus.TabIndex = 20;
      this.groupBox_Green_minus.TabStop = false;
      this.groupBox_Green_minus.Text = "Green -";
      // 
      // button_Apply_Green_minus
      // 
      this.button_Apply_Green_minus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Green_minus.Name = "button_Apply_Green_minus";
      this.button_Apply_Green_minus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Green_minus.TabIndex = 6;
      this.button_Apply_Green_minus.Text = "Apply";
      this.button_Apply_Green_minus.UseVisualStyleBackColor = true;
      this.button_Apply_Green_minus.Click += new System.EventHandler(this.button_Apply_Green_minus_Click);
      // 
      // label57
      // 
      this.label57.AutoSize = true;
      this.label57.Location = new System.Drawing.Point(10, 23);
      this.label57.Name = "label57";
      this.label57.Size = new System.Drawing.Size(32, 13);
      this.label57.TabIndex = 3;
      this.label57.Text = "Step:";
      // 
      // textBox_Green_minus
      // 
      this.textBox_Green_minus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Green_minus.Name = "textBox_Green_minus";
      this.textBox_Green_minus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Green_minus.TabIndex = 0;
      this.textBox_Green_minus.Text = "25";
      this.textBox_Green_minus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Green_minus.Validated += new System.EventHandler(this.textBox_Green_minus_Validated);
      // 
      // groupBox_Green_plus
      // 
      this.groupBox_Green_plus.Controls.Add(this.button_Apply_Green_plus);
      this.groupBox_Green_plus.Controls.Add(this.label58);
      this.groupBox_Green_plus.Controls.Add(this.textBox_Green_plus);
      this.groupBox_Green_plus.Location = new System.Drawing.Point(8, 261);
      this.groupBox_Green_plus.Name = "groupBox_Green_plus";
      this.groupBox_Green_plus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Green_plus.TabIndex = 19;
      this.groupBox_Green_plus.TabStop = false;
      this.groupBox_Green_plus.Text = "Green +";
      // 
      // button_Apply_Green_plus
      // 
      this.button_Apply_Green_plus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Green_plus.Name = "button_Apply_Green_plus";
      this.button_Apply_Green_plus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Green_plus.TabIndex = 6;
      this.button_Apply_Green_plus.Text = "Apply";
      this.button_Apply_Green_plus.UseVisualStyleBackColor = true;
      this.button_Apply_Green_plus.Click += new System.EventHandler(this.button_Apply_Green_plus_Click);
      // 
      // label58
      // 
      this.label58.AutoSize = true;
      this.label58.Location = new System.Drawing.Point(10, 23);
      this.label58.Name = "label58";
      this.label58.Size = new System.Drawing.Size(32, 13);
      this.label58.TabIndex = 3;
      this.label58.Text = "Step:";
      // 
      // textBox_Green_plus
      // 
      this.textBox_Green_plus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Green_plus.Name = "textBox_Green_plus";
      this.textBox_Green_plus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Green_plus.TabIndex = 0;
      this.textBox_Green_plus.Text = "25";
      this.textBox_Green_plus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Green_plus.Validated += new System.EventHandler(this.textBox_Green_plus_Validated);
      // 
      // button_Default_Red
      // 
      this.button_Default_Red.Location = new System.Drawing.Point(174, 227);
      this.button_Default_Red.Name = "button_Default_Red";
      this.button_Default_Red.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Red.TabIndex = 18;
      this.button_Default_Red.Text = "Default";
      this.button_Default_Red.UseVisualStyleBackColor = true;
      this.button_Default_Red.Click += new System.EventHandler(this.button_Default_Red_Click);
      // 
      // groupBox_Red_minus
      // 
      this.groupBox_Red_minus.Controls.Add(this.button_Apply_Red_minus);
      this.groupBox_Red_minus.Controls.Add(this.label55);
      this.groupBox_Red_minus.Controls.Add(this.textBox_Red_minus);
      this.groupBox_Red_minus.Location = new System.Drawing.Point(230, 209);
      this.groupBox_Red_minus.Name = "groupBox_Red_minus";
      this.groupBox_Red_minus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Red_minus.TabIndex = 17;
      this.groupBox_Red_minus.TabStop = false;
      this.groupBox_Red_minus.Text = "Red -";
      // 
      // button_Apply_Red_minus
      // 
      this.button_Apply_Red_minus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Red_minus.Name = "button_Apply_Red_minus";
      this.button_Apply_Red_minus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Red_minus.TabIndex = 6;
      this.button_Apply_Red_minus.Text = "Apply";
      this.button_Apply_Red_minus.UseVisualStyleBackColor = true;
      this.button_Apply_Red_minus.Click += new System.EventHandler(this.button_Apply_Red_minus_Click);
      // 
      // label55
      // 
      this.label55.AutoSize = true;
      this.label55.Location = new System.Drawing.Point(10, 23);
      this.label55.Name = "label55";
      this.label55.Size = new System.Drawing.Size(32, 13);
      this.label55.TabIndex = 3;
      this.label55.Text = "Step:";
      // 
      // textBox_Red_minus
      // 
      this.textBox_Red_minus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Red_minus.Name = "textBox_Red_minus";
      this.textBox_Red_minus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Red_minus.TabIndex = 0;
      this.textBox_Red_minus.Text = "25";
      this.textBox_Red_minus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Red_minus.Validated += new System.EventHandler(this.textBox_Red_minus_Validated);
      // 
      // groupBox_Red_plus
      // 
      this.groupBox_Red_plus.Controls.Add(this.button_Apply_Red_plus);
      this.groupBox_Red_plus.Controls.Add(this.label56);
      this.groupBox_Red_plus.Controls.Add(this.textBox_Red_plus);
      this.groupBox_Red_plus.Location = new System.Drawing.Point(8, 209);
      this.groupBox_Red_plus.Name = "groupBox_Red_plus";
      this.groupBox_Red_plus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Red_plus.TabIndex = 16;
      this.groupBox_Red_plus.TabStop = false;
      this.groupBox_Red_plus.Text = "Red +";
      // 
      // button_Apply_Red_plus
      // 
      this.button_Apply_Red_plus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Red_plus.Name = "button_Apply_Red_plus";
      this.button_Apply_Red_plus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Red_plus.TabIndex = 6;
      this.button_Apply_Red_plus.Text = "Apply";
      this.button_Apply_Red_plus.UseVisualStyleBackColor = true;
      this.button_Apply_Red_plus.Click += new System.EventHandler(this.button_Apply_Red_plus_Click);
      // 
      // label56
      // 
      this.label56.AutoSize = true;
      this.label56.Location = new System.Drawing.Point(10, 23);
      this.label56.Name = "label56";
      this.label56.Size = new System.Drawing.Size(32, 13);
      this.label56.TabIndex = 3;
      this.label56.Text = "Step:";
      // 
      // textBox_Red_plus
      // 
      this.textBox_Red_plus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Red_plus.Name = "textBox_Red_plus";
      this.textBox_Red_plus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Red_plus.TabIndex = 0;
      this.textBox_Red_plus.Text = "25";
      this.textBox_Red_plus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Red_plus.Validated += new System.EventHandler(this.textBox_Red_plus_Validated);
      // 
      // groupBox_Color_minus
      // 
      this.groupBox_Color_minus.Controls.Add(this.button_Default_Color_minus);
      this.groupBox_Color_minus.Controls.Add(this.button_Apply_Color_minus);
      this.groupBox_Color_minus.Controls.Add(this.label52);
      this.groupBox_Color_minus.Controls.Add(this.label53);
      this.groupBox_Color_minus.Controls.Add(this.label54);
      this.groupBox_Color_minus.Controls.Add(this.textBox_Color_minus_B);
      this.groupBox_Color_minus.Controls.Add(this.textBox_Color_minus_G);
      this.groupBox_Color_minus.Controls.Add(this.textBox_Color_minus_R);
      this.groupBox_Color_minus.Location = new System.Drawing.Point(8, 157);
      this.groupBox_Color_minus.Name = "groupBox_Color_minus";
      this.groupBox_Color_minus.Size = new System.Drawing.Size(382, 49);
      this.groupBox_Color_minus.TabIndex = 15;
      this.groupBox_Color_minus.TabStop = false;
      this.groupBox_Color_minus.Text = "Color -";
      // 
      // button_Default_Color_minus
      // 
      this.button_Default_Color_minus.Location = new System.Drawing.Point(321, 18);
      this.button_Default_Color_minus.Name = "button_Default_Color_minus";
      this.button_Default_Color_minus.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Color_minus.TabIndex = 8;
      this.button_Default_Color_minus.Text = "Default";
      this.button_Default_Color_minus.UseVisualStyleBackColor = true;
      this.button_Default_Color_minus.Click += new System.EventHandler(this.button_Default_Color_minus_Click);
      // 
      // button_Apply_Color_minus
      // 
      this.button_Apply_Color_minus.Location = new System.Drawing.Point(200, 18);
      this.button_Apply_Color_minus.Name = "button_Apply_Color_minus";
      this.button_Apply_Color_minus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Color_minus.TabIndex = 6;
      this.button_Apply_Color_minus.Text = "Apply";
      this.button_Apply_Color_minus.UseVisualStyleBackColor = true;
      this.button_Apply_Color_minus.Click += new System.EventHandler(this.button_Apply_Color_minus_Click);
      // 
      // label52
      // 
      this.label52.AutoSize = true;
      this.label52.Location = new System.Drawing.Point(134, 23);
      this.label52.Name = "label52";
      this.label52.Size = new System.Drawing.Size(17, 13);
      this.label52.TabIndex = 5;
      this.label52.Text = "B:";
      // 
      // label53
      // 
      this.label53.AutoSize = true;
      this.label53.Location = new System.Drawing.Point(68, 23);
      this.label53.Name = "label53";
      this.label53.Size = new System.Drawing.Size(18, 13);
      this.label53.TabIndex = 4;
      this.label53.Text = "G:";
      // 
      // label54
      // 
      this.label54.AutoSize = true;
      this.label54.Location = new System.Drawing.Point(2, 23);
      this.label54.Name = "label54";
      this.label54.Size = new System.Drawing.Size(18, 13);
      this.label54.TabIndex = 3;
      this.label54.Text = "R:";
      // 
      // textBox_Color_minus_B
      // 
      this.textBox_Color_minus_B.Location = new System.Drawing.Point(152, 20);
      this.textBox_Color_minus_B.Name = "textBox_Color_minus_B";
      this.textBox_Color_minus_B.Size = new System.Drawing.Size(30, 20);
      this.textBox_Color_minus_B.TabIndex = 2;
      this.textBox_Color_minus_B.Text = "18";
      this.textBox_Color_minus_B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Color_minus_B.Validated += new System.EventHandler(this.textBox_Color_minus_B_Validated);
      // 
      // textBox_Color_minus_G
      // 
      this.textBox_Color_minus_G.Location = new System.Drawing.Point(86, 20);
      this.textBox_Color_minus_G.Name = "textBox_Color_minus_G";
      this.textBox_Color_minus_G.Size = new System.Drawing.Size(30, 20);
      this.textBox_Color_minus_G.TabIndex = 1;
      this.textBox_Color_minus_G.Text = "25";
      this.textBox_Color_minus_G.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Color_minus_G.Validated += new System.EventHandler(this.textBox_Color_minus_G_Validated);
      // 
      // textBox_Color_minus_R
      // 
      this.textBox_Color_minus_R.Location = new System.Drawing.Point(20, 20);
      this.textBox_Color_minus_R.Name = "textBox_Color_minus_R";
      this.textBox_Color_minus_R.Size = new System.Drawing.Size(30, 20);
      this.textBox_Color_minus_R.TabIndex = 0;
      this.textBox_Color_minus_R.Text = "18";
      this.textBox_Color_minus_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Color_minus_R.Validated += new System.EventHandler(this.textBox_Color_minus_R_Validated);
      // 
      // groupBox_Color_plus
      // 
      this.groupBox_Color_plus.Controls.Add(this.button_Default_Color_plus);
      this.groupBox_Color_plus.Controls.Add(this.button_Apply_Color_plus);
      this.groupBox_Color_plus.Controls.Add(this.label49);
      this.groupBox_Color_plus.Controls.Add(this.label50);
      this.groupBox_Color_plus.Controls.Add(this.label51);
      this.groupBox_Color_plus.Controls.Add(this.textBox_Color_plus_B);
      this.groupBox_Color_plus.Controls.Add(this.textBox_Color_plus_G);
      this.groupBox_Color_plus.Controls.Add(this.textBox_Color_plus_R);
      this.groupBox_Color_plus.Location = new System.Drawing.Point(8, 105);
      this.groupBox_Color_plus.Name = "groupBox_Color_plus";
      this.groupBox_Color_plus.Size = new System.Drawing.Size(382, 49);
      this.groupBox_Color_plus.TabIndex = 14;
      this.groupBox_Color_plus.TabStop = false;
      this.groupBox_Color_plus.Text = "Color +";
      // 
      // button_Default_Color_plus
      // 
      this.button_Default_Color_plus.Location = new System.Drawing.Point(321, 18);
      this.button_Default_Color_plus.Name = "button_Default_Color_plus";
      this.button_Default_Color_plus.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Color_plus.TabIndex = 8;
      this.button_Default_Color_plus.Text = "Default";
      this.button_Default_Color_plus.UseVisualStyleBackColor = true;
      this.button_Default_Color_plus.Click += new System.EventHandler(this.button_Default_Color_plus_Click);
      // 
      // button_Apply_Color_plus
      // 
      this.button_Apply_Color_plus.Location = new System.Drawing.Point(200, 18);
      this.button_Apply_Color_plus.Name = "button_Apply_Color_plus";
      this.button_Apply_Color_plus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Color_plus.TabIndex = 6;
      this.button_Apply_Color_plus.Text = "Apply";
      this.button_Apply_Color_plus.UseVisualStyleBackColor = true;
      this.button_Apply_Color_plus.Click += new System.EventHandler(this.button_Apply_Color_plus_Click);
      // 
      // label49
      // 
      this.label49.AutoSize = true;
      this.label49.Location = new System.Drawing.Point(134, 23);
      this.label49.Name = "label49";
      this.label49.Size = new System.Drawing.Size(17, 13);
      this.label49.TabIndex = 5;
      this.label49.Text = "B:";
      // 
      // label50
      // 
      this.label50.AutoSize = true;
      this.label50.Location = new System.Drawing.Point(68, 23);
      this.label50.Name = "label50";
      this.label50.Size = new System.Drawing.Size(18, 13);
      this.label50.TabIndex = 4;
      this.label50.Text = "G:";
      // 
      // label51
      // 
      this.label51.AutoSize = true;
      this.label51.Location = new System.Drawing.Point(2, 23);
      this.label51.Name = "label51";
      this.label51.Size = new System.Drawing.Size(18, 13);
      this.label51.TabIndex = 3;
      this.label51.Text = "R:";
      // 
      // textBox_Color_plus_B
      // 
      this.textBox_Color_plus_B.Location = new System.Drawing.Point(152, 20);
      this.textBox_Color_plus_B.Name = "textBox_Color_plus_B";
      this.textBox_Color_plus_B.Size = new System.Drawing.Size(30, 20);
      this.textBox_Color_plus_B.TabIndex = 2;
      this.textBox_Color_plus_B.Text = "25";
      this.textBox_Color_plus_B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Color_plus_B.Validated += new System.EventHandler(this.textBox_Color_plus_B_Validated);
      // 
      // textBox_Color_plus_G
      // 
      this.textBox_Color_plus_G.Location = new System.Drawing.Point(86, 20);
      this.textBox_Color_plus_G.Name = "textBox_Color_plus_G";
      this.textBox_Color_plus_G.Size = new System.Drawing.Size(30, 20);
      this.textBox_Color_plus_G.TabIndex = 1;
      this.textBox_Color_plus_G.Text = "18";
      this.textBox_Color_plus_G.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Color_plus_G.Validated += new System.EventHandler(this.textBox_Color_plus_G_Validated);
      // 
      // textBox_Color_plus_R
      // 
      this.textBox_Color_plus_R.Location = new System.Drawing.Point(20, 20);
      this.textBox_Color_plus_R.Name = "textBox_Color_plus_R";
      this.textBox_Color_plus_R.Size = new System.Drawing.Size(30, 20);
      this.textBox_Color_plus_R.TabIndex = 0;
      this.textBox_Color_plus_R.Text = "25";
      this.textBox_Color_plus_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Color_plus_R.Validated += new System.EventHandler(this.textBox_Color_plus_R_Validated);
      // 
      // button_Default_Contrast
      // 
      this.button_Default_Contrast.Location = new System.Drawing.Point(174, 71);
      this.button_Default_Contrast.Name = "button_Default_Contrast";
      this.button_Default_Contrast.Size = new System.Drawing.Size(50, 23);
      this.button_Default_Contrast.TabIndex = 13;
      this.button_Default_Contrast.Text = "Default";
      this.button_Default_Contrast.UseVisualStyleBackColor = true;
      this.button_Default_Contrast.Click += new System.EventHandler(this.button_Default_Contrast_Click);
      // 
      // groupBox_Contrast_minus
      // 
      this.groupBox_Contrast_minus.Controls.Add(this.button_Apply_Contrast_minus);
      this.groupBox_Contrast_minus.Controls.Add(this.label47);
      this.groupBox_Contrast_minus.Controls.Add(this.textBox_Contrast_minus);
      this.groupBox_Contrast_minus.Location = new System.Drawing.Point(230, 53);
      this.groupBox_Contrast_minus.Name = "groupBox_Contrast_minus";
      this.groupBox_Contrast_minus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Contrast_minus.TabIndex = 12;
      this.groupBox_Contrast_minus.TabStop = false;
      this.groupBox_Contrast_minus.Text = "Contrast -";
      // 
      // button_Apply_Contrast_minus
      // 
      this.button_Apply_Contrast_minus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Contrast_minus.Name = "button_Apply_Contrast_minus";
      this.button_Apply_Contrast_minus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Contrast_minus.TabIndex = 6;
      this.button_Apply_Contrast_minus.Text = "Apply";
      this.button_Apply_Contrast_minus.UseVisualStyleBackColor = true;
      this.button_Apply_Contrast_minus.Click += new System.EventHandler(this.button_Apply_Contrast_minus_Click);
      // 
      // label47
      // 
      this.label47.AutoSize = true;
      this.label47.Location = new System.Drawing.Point(10, 23);
      this.label47.Name = "label47";
      this.label47.Size = new System.Drawing.Size(32, 13);
      this.label47.TabIndex = 3;
      this.label47.Text = "Step:";
      // 
      // textBox_Contrast_minus
      // 
      this.textBox_Contrast_minus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Contrast_minus.Name = "textBox_Contrast_minus";
      this.textBox_Contrast_minus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Contrast_minus.TabIndex = 0;
      this.textBox_Contrast_minus.Text = "90";
      this.textBox_Contrast_minus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Contrast_minus.Validated += new System.EventHandler(this.textBox_Contrast_minus_Validated);
      // 
      // groupBox_Contrast_plus
      // 
      this.groupBox_Contrast_plus.Controls.Add(this.button_Apply_Contrast_plus);
      this.groupBox_Contrast_plus.Controls.Add(this.label48);
      this.groupBox_Contrast_plus.Controls.Add(this.textBox_Contrast_plus);
      this.groupBox_Contrast_plus.Location = new System.Drawing.Point(8, 53);
      this.groupBox_Contrast_plus.Name = "groupBox_Contrast_plus";
      this.groupBox_Contrast_plus.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Contrast_plus.TabIndex = 11;
      this.groupBox_Contrast_plus.TabStop = false;
      this.groupBox_Contrast_plus.Text = "Contrast +";
      // 
      // button_Apply_Contrast_plus
      // 
      this.button_Apply_Contrast_plus.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Contrast_plus.Name = "button_Apply_Contrast_plus";
      this.button_Apply_Contrast_plus.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Contrast_plus.TabIndex = 6;
      this.button_Apply_Contrast_plus.Text = "Apply";
      this.button_Apply_Contrast_plus.UseVisualStyleBackColor = true;
      this.button_Apply_Contrast_plus.Click += new System.EventHandler(this.button_Apply_Contrast_plus_Click);
      // 
      // label48
      // 
      this.label48.AutoSize = true;
      this.label48.Location = new System.Drawing.Point(10, 23);
      this.label48.Name = "label48";
      this.label48.Size = new System.Drawing.Size(32, 13);
      this.label48.TabIndex = 3;
      this.label48.Text = "Step:";
      // 
      // textBox_Contrast_plus
      // 
      this.textBox_Contrast_plus.Location = new System.Drawing.Point(43, 20);
      this.textBox_Contrast_plus.Name = "textBox_Contrast_plus";
      this.textBox_Contrast_plus.Size = new System.Drawing.Size(30, 20);
      this.textBox_Contrast_plus.TabIndex = 0;
      this.textBox_Contrast_plus.Text = "125";
      this.textBox_Contrast_plus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Contrast_plus.Validated += new System.EventHandler(this.textBox_Contrast_plus_Validated);
      // 
      // button_Default_LightDark
      // 
      this.button_Default_LightDark.Location = new System.Drawing.Point(174, 19);
      this.button_Default_LightDark.Name = "button_Default_LightDark";
      this.button_Default_LightDark.Size = new System.Drawing.Size(50, 23);
      this.button_Default_LightDark.TabIndex = 10;
      this.button_Default_LightDark.Text = "Default";
      this.button_Default_LightDark.UseVisualStyleBackColor = true;
      this.button_Default_LightDark.Click += new System.EventHandler(this.button_Default_LightDark_Click);
      // 
      // groupBox_Darken
      // 
      this.groupBox_Darken.Controls.Add(this.button_Apply_Darken);
      this.groupBox_Darken.Controls.Add(this.label45);
      this.groupBox_Darken.Controls.Add(this.textBox_Darken);
      this.groupBox_Darken.Location = new System.Drawing.Point(230, 1);
      this.groupBox_Darken.Name = "groupBox_Darken";
      this.groupBox_Darken.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Darken.TabIndex = 9;
      this.groupBox_Darken.TabStop = false;
      this.groupBox_Darken.Text = "Darken";
      // 
      // button_Apply_Darken
      // 
      this.button_Apply_Darken.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Darken.Name = "button_Apply_Darken";
      this.button_Apply_Darken.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Darken.TabIndex = 6;
      this.button_Apply_Darken.Text = "Apply";
      this.button_Apply_Darken.UseVisualStyleBackColor = true;
      this.button_Apply_Darken.Click += new System.EventHandler(this.button_Apply_Darken_Click);
      // 
      // label45
      // 
      this.label45.AutoSize = true;
      this.label45.Location = new System.Drawing.Point(10, 23);
      this.label45.Name = "label45";
      this.label45.Size = new System.Drawing.Size(32, 13);
      this.label45.TabIndex = 3;
      this.label45.Text = "Step:";
      // 
      // textBox_Darken
      // 
      this.textBox_Darken.Location = new System.Drawing.Point(43, 20);
      this.textBox_Darken.Name = "textBox_Darken";
      this.textBox_Darken.Size = new System.Drawing.Size(30, 20);
      this.textBox_Darken.TabIndex = 0;
      this.textBox_Darken.Text = "25";
      this.textBox_Darken.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Darken.Validated += new System.EventHandler(this.textBox_Darken_Validated);
      // 
      // groupBox_Lighten
      // 
      this.groupBox_Lighten.Controls.Add(this.button_Apply_Lighten);
      this.groupBox_Lighten.Controls.Add(this.label46);
      this.groupBox_Lighten.Controls.Add(this.textBox_Lighten);
      this.groupBox_Lighten.Location = new System.Drawing.Point(8, 1);
      this.groupBox_Lighten.Name = "groupBox_Lighten";
      this.groupBox_Lighten.Size = new System.Drawing.Size(160, 49);
      this.groupBox_Lighten.TabIndex = 8;
      this.groupBox_Lighten.TabStop = false;
      this.groupBox_Lighten.Text = "Lighten";
      // 
      // button_Apply_Lighten
      // 
      this.button_Apply_Lighten.Location = new System.Drawing.Point(99, 18);
      this.button_Apply_Lighten.Name = "button_Apply_Lighten";
      this.button_Apply_Lighten.Size = new System.Drawing.Size(50, 23);
      this.button_Apply_Lighten.TabIndex = 6;
      this.button_Apply_Lighten.Text = "Apply";
      this.button_Apply_Lighten.UseVisualStyleBackColor = true;
      this.button_Apply_Lighten.Click += new System.EventHandler(this.button_Apply_Lighten_Click);
      // 
      // label46
      // 
      this.label46.AutoSize = true;
      this.label46.Location = new System.Drawing.Point(10, 23);
      this.label46.Name = "label46";
      this.label46.Size = new System.Drawing.Size(32, 13);
      this.label46.TabIndex = 3;
      this.label46.Text = "Step:";
      // 
      // textBox_Lighten
      // 
      this.textBox_Lighten.Location = new System.Drawing.Point(43, 20);
      this.textBox_Lighten.Name = "textBox_Lighten";
      this.textBox_Lighten.Size = new System.Drawing.Size(30, 20);
      this.textBox_Lighten.TabIndex = 0;
      this.textBox_Lighten.Text = "25";
      this.textBox_Lighten.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_Lighten.Validated += new System.EventHandler(this.textBox_Lighten_Validated);
      // 
      // tabPage_Open_and_Mix
      // 
      this.tabPage_Open_and_Mix.BackColor = System.Drawing.Color.Gainsboro;
      this.tabPage_Open_and_Mix.Controls.Add(this.groupBox_om_Dissolving_Effects);
      this.tabPage_Open_and_Mix.Controls.Add(this.groupBox_om_Mix_Effects);
      this.tabPage_Open_and_Mix.Controls.Add(this.button_Open_Mix_Apply);
      this.tabPage_Open_and_Mix.Controls.Add(this.button_Open_Mix_Default);
      this.tabPage_Open_and_Mix.Location = new System.Drawing.Point(4, 22);
      this.tabPage_Open_and_Mix.Name = "tabPage_Open_and_Mix";
      this.tabPage_Open_and_Mix.Padding = new System.Windows.Forms.Padding(3);
      this.tabPage_Open_and_Mix.Size = new System.Drawing.Size(398, 365);
      this.tabPage_Open_and_Mix.TabIndex = 5;
      this.tabPage_Open_and_Mix.Text = "Open/Capture & Mix";
      // 
      // groupBox_om_Dissolving_Effects
      // 
      this.groupBox_om_Dissolving_Effects.Controls.Add(this.label_om_Transparency);
      this.groupBox_om_Dissolving_Effects.Controls.Add(this.textBox_om_Transparency);
      this.groupBox_om_Dissolving_Effects.Location = new System.Drawing.Point(114, 7);
      this.groupBox_om_Dissolving_Effects.Name = "groupBox_om_Dissolving_Effects";
      this.groupBox_om_Dissolving_Effects.Size = new System.Drawing.Size(171, 72);
      this.groupBox_om_Dissolving_Effects.TabIndex = 5;
      this.groupBox_om_Dissolving_Effects.TabStop = false;
      this.groupBox_om_Dissolving_Effects.Text = "Dissolving Effects";
      // 
      // label_om_Transparency
      // 
      this.label_om_Transparency.Location = new System.Drawing.Point(13, 25);
      this.label_om_Transparency.Name = "label_om_Transparency";
      this.label_om_Transparency.Size = new System.Drawing.Size(82, 23);
      this.label_om_Transparency.TabIndex = 2;
      this.label_om_Transparency.Text = "Transparency:";
      this.label_om_Transparency.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      // 
      // textBox_om_Transparency
      // 
      this.textBox_om_Transparency.Location = new System.Drawing.Point(101, 27);
      this.textBox_om_Transparency.Name = "textBox_om_Transparency";
      this.textBox_om_Transparency.Size = new System.Drawing.Size(43, 20);
      this.textBox_om_Transparency.TabIndex = 3;
      this.textBox_om_Transparency.Text = "50";
      this.textBox_om_Transparency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      this.textBox_om_Transparency.Validated += new System.EventHandler(this.textBox_om_Transparency_Validated);
      // 
      // groupBox_om_Mix_Effects
      // 
      this.groupBox_om_Mix_Effects.Controls.Add(this.groupBox_om_Mix1_Luminance);
      this.groupBox_om_Mix_Effects.Controls.Add(this.groupBox_om_Mix2_Operator);
      this.groupBox_om_Mix_Effects.Controls.Add(this.groupBox_om_Channels);
      this.groupBox_om_Mix_Effects.Location = new System.Drawing.Point(37, 85);
      this.groupBox_om_Mix_Effects.Name = "groupBox_om_Mix_Effects";
      this.groupBox_om_Mix_Effects.Size = new System.Drawing.Size(324, 225);
      this.groupBox_om_Mix_Effects.TabIndex = 4;
      this.groupBox_om_Mix_Effects.TabStop = false;
      this.groupBox_om_Mix_Effects.Text = "Mix Effects";
      // 
      // groupBox_om_Mix1_Luminance
      // 
      this.groupBox_om_Mix1_Luminance.Controls.Add(this.radioButton_om_Lum_Inf);
      this.groupBox_om_Mix1_Luminance.Controls.Add(this.radioButton_om_Lum_Sup);
      this.groupBox_om_Mix1_Luminance.Location = new System.Drawing.Point(11, 143);
      this.groupBox_om_Mix1_Luminance.Name = "groupBox_om_Mix1_Luminance";
      this.groupBox_om_Mix1_Luminance.Size = new System.Drawing.Size(144, 70);
      this.groupBox_om_Mix1_Luminance.TabIndex = 2;
      this.groupBox_om_Mix1_Luminance.TabStop = false;
      this.groupBox_om_Mix1_Luminance.Text = "Mix1 - Luminance";
      // 
      // radioButton_om_Lum_Inf
      // 
      this.radioButton_om_Lum_Inf.AutoSize = true;
      this.radioButton_om_Lum_Inf.Location = new System.Drawing.Point(7, 43);
      this.radioButton_om_Lum_Inf.Name = "radioButton_om_Lum_Inf";
      this.radioButton_om_Lum_Inf.Size = new System.Drawing.Size(124, 17);
      this.radioButton_om_Lum_Inf.TabIndex = 1;
      this.radioButton_om_Lum_Inf.Text = "Destination < Source";
      this.radioButton_om_Lum_Inf.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_Lum_Sup
      // 
      this.radioButton_om_Lum_Sup.AutoSize = true;
      this.radioButton_om_Lum_Sup.Checked = true;
      this.radioButton_om_Lum_Sup.Location = new System.Drawing.Point(7, 20);
      this.radioButton_om_Lum_Sup.Name = "radioButton_om_Lum_Sup";
      this.radioButton_om_Lum_Sup.Size = new System.Drawing.Size(124, 17);
      this.radioButton_om_Lum_Sup.TabIndex = 0;
      this.radioButton_om_Lum_Sup.TabStop = true;
      this.radioButton_om_Lum_Sup.Text = "Destination > Source";
      this.radioButton_om_Lum_Sup.UseVisualStyleBackColor = true;
      // 
      // groupBox_om_Mix2_Operator
      // 
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_DIVISION);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_MULTIPLICATION);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_MINUS);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_PLUS);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_XOR);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.checkBox_om_not_operator);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_OR);
      this.groupBox_om_Mix2_Operator.Controls.Add(this.radioButton_om_AND);
      this.groupBox_om_Mix2_Operator.Location = new System.Drawing.Point(173, 20);
      this.groupBox_om_Mix2_Operator.Name = "groupBox_om_Mix2_Operator";
      this.groupBox_om_Mix2_Operator.Size = new System.Drawing.Size(139, 193);
      this.groupBox_om_Mix2_Operator.TabIndex = 0;
      this.groupBox_om_Mix2_Operator.TabStop = false;
      this.groupBox_om_Mix2_Operator.Text = "Mix2 - Operator";
      // 
      // radioButton_om_DIVISION
      // 
      this.radioButton_om_DIVISION.AutoSize = true;
      this.radioButton_om_DIVISION.Location = new System.Drawing.Point(6, 157);
      this.radioButton_om_DIVISION.Name = "radioButton_om_DIVISION";
      this.radioButton_om_DIVISION.Size = new System.Drawing.Size(72, 17);
      this.radioButton_om_DIVISION.TabIndex = 7;
      this.radioButton_om_DIVISION.Text = "DIVISION";
      this.radioButton_om_DIVISION.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_MULTIPLICATION
      // 
      this.radioButton_om_MULTIPLICATION.AutoSize = true;
      this.radioButton_om_MULTIPLICATION.Location = new System.Drawing.Point(6, 134);
      this.radioButton_om_MULTIPLICATION.Name = "radioButton_om_MULTIPLICATION";
      this.radioButton_om_MULTIPLICATION.Size = new System.Drawing.Size(114, 17);
      this.radioButton_om_MULTIPLICATION.TabIndex = 6;
      this.radioButton_om_MULTIPLICATION.Text = "MULTIPLICATION";
      this.radioButton_om_MULTIPLICATION.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_MINUS
      // 
      this.radioButton_om_MINUS.AutoSize = true;
      this.radioButton_om_MINUS.Location = new System.Drawing.Point(6, 111);
      this.radioButton_om_MINUS.Name = "radioButton_om_MINUS";
      this.radioButton_om_MINUS.Size = new System.Drawing.Size(60, 17);
      this.radioButton_om_MINUS.TabIndex = 5;
      this.radioButton_om_MINUS.Text = "MINUS";
      this.radioButton_om_MINUS.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_PLUS
      // 
      this.radioButton_om_PLUS.AutoSize = true;
      this.radioButton_om_PLUS.Location = new System.Drawing.Point(6, 88);
      this.radioButton_om_PLUS.Name = "radioButton_om_PLUS";
      this.radioButton_om_PLUS.Size = new System.Drawing.Size(53, 17);
      this.radioButton_om_PLUS.TabIndex = 4;
      this.radioButton_om_PLUS.Text = "PLUS";
      this.radioButton_om_PLUS.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_XOR
      // 
      this.radioButton_om_XOR.AutoSize = true;
      this.radioButton_om_XOR.Location = new System.Drawing.Point(6, 65);
      this.radioButton_om_XOR.Name = "radioButton_om_XOR";
      this.radioButton_om_XOR.Size = new System.Drawing.Size(48, 17);
      this.radioButton_om_XOR.TabIndex = 3;
      this.radioButton_om_XOR.Text = "XOR";
      this.radioButton_om_XOR.UseVisualStyleBackColor = true;
      // 
      // checkBox_om_not_operator
      // 
      this.checkBox_om_not_operator.AutoSize = true;
      this.checkBox_om_not_operator.Location = new System.Drawing.Point(84, 20);
      this.checkBox_om_not_operator.Name = "checkBox_om_not_operator";
      this.checkBox_om_not_operator.Size = new System.Drawing.Size(49, 17);
      this.checkBox_om_not_operator.TabIndex = 2;
      this.checkBox_om_not_operator.Text = "NOT";
      this.checkBox_om_not_operator.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_OR
      // 
      this.radioButton_om_OR.AutoSize = true;
      this.radioButton_om_OR.Location = new System.Drawing.Point(6, 42);
      this.radioButton_om_OR.Name = "radioButton_om_OR";
      this.radioButton_om_OR.Size = new System.Drawing.Size(41, 17);
      this.radioButton_om_OR.TabIndex = 1;
      this.radioButton_om_OR.Text = "OR";
      this.radioButton_om_OR.UseVisualStyleBackColor = true;
      // 
      // radioButton_om_AND
      // 
      this.radioButton_om_AND.AutoSize = true;
      this.radioButton_om_AND.Checked = true;
      this.radioButton_om_AND.Location = new System.Drawing.Point(6, 19);
      this.radioButton_om_AND.Name = "radioButton_om_AND";
      this.radioButton_om_AND.Size = new System.Drawing.Size(48, 17);
      this.radioButton_om_AND.TabIndex = 0;
      this.radioButton_om_AND.TabStop = true;
      this.radioButton_om_AND.Text = "AND";
      this.radioButton_om_AND.UseVisualStyleBackColor = true;
      // 
      // groupBox_om_Channels
      // 
      this.groupBox_om_Channels.Controls.Add(this.checkBox_om_alpha_channel);
      this.groupBox_om_Channels.Controls.Add(this.checkBox_om_blue_channel);
      this.groupBox_om_Channels.Controls.Add(this.checkBox_om_green_channel);
      this.groupBox_om_Channels.Controls.Add(this.checkBox_om_red_channel);
      this.groupBox_om_Channels.Location = new System.Drawing.Point(11, 20);
      this.groupBox_om_Channels.Name = "groupBox_om_Channels";
      this.groupBox_om_Channels.Size = new System.Drawing.Size(97, 115);
      this.groupBox_om_Channels.TabIndex = 1;
      this.groupBox_om_Channels.TabStop = false;
      this.groupBox_om_Channels.Text = "Mix1 and Mix2";
      // 
      // checkBox_om_alpha_channel
      // 
      this.checkBox_om_alpha_channel.AutoSize = true;
      this.checkBox_om_alpha_channel.Location = new System.Drawing.Point(6, 88);
      this.checkBox_om_alpha_channel.Name = "checkBox_om_alpha_channel";
      this.checkBox_om_alpha_channel.Size = new System.Drawing.Size(61, 17);
      this.checkBox_om_alpha_channel.TabIndex = 6;
      this.checkBox_om_alpha_channel.Text = "ALPHA";
      this.checkBox_om_alpha_channel.UseVisualStyleBackColor = true;
      // 
      // checkBox_om_blue_channel
      // 
      this.checkBox_om_blue_channel.AutoSize = true;
      this.checkBox_om_blue_channel.Checked = true;
      this.checkBox_om_blue_channel.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBox_om_blue_channel.Location = new System.Drawing.Point(6, 65);
      this.checkBox_om_blue_channel.Name = "checkBox_om_blue_channel";
      this.checkBox_om_blue_channel.Size = new System.Drawing.Size(54, 17);
      this.checkBox_om_blue_channel.TabIndex = 5;
      this.checkBox_om_blue_channel.Text = "BLUE";
      this.checkBox_om_blue_channel.UseVisualStyleBackColor = true;
      // 
      // checkBox_om_green_channel
      // 
      this.checkBox_om_green_channel.AutoSize = true;
      this.checkBox_om_green_channel.Checked = true;
      this.checkBox_om_green_channel.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBox_om_green_channel.Location = new System.Drawing.Point(6, 42);
      this.checkBox_om_green_channel.Name = "checkBox_om_green_channel";
      this.checkBox_om_green_channel.Size = new System.Drawing.Size(64, 17);
      this.checkBox_om_green_channel.TabIndex = 4;
      this.checkBox_om_green_channel.Text = "GREEN";
      this.checkBox_om_green_channel.UseVisualStyleBackColor = true;
      // 
      // checkBox_om_red_channel
      // 
      this.checkBox_om_red_channel.AutoSize = true;
      this.checkBox_om_red_channel.Checked = true;
      this.checkBox_om_red_channel.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBox_om_red_channel.Location = new System.Drawing.Point(6, 20);
      this.checkBox_om_red_channel.Name = "checkBox_om_red_channel";
      this.checkBox_om_red_channel.Size = new System.Drawing.Size(49, 17);
      this.checkBox_om_red_channel.TabIndex = 3;
      this.checkBox_om_red_channel.Text = "RED";
      this.checkBox_om_red_channel.UseVisualStyleBackColor = true;
      // 
      // button_Open_Mix_Apply
      // 
      this.button_Open_Mix_Apply.Location = new System.Drawing.Point(48, 334);
      this.button_Open_Mix_Apply.Name = "button_Open_Mix_Apply";
      this.button_Open_Mix_Apply.Size = new System.Drawing.Size(75, 23);
      this.button_Open_Mix_Apply.TabIndex = 3;
      this.button_Open_Mix_Apply.Text = "Apply";
      this.button_Open_Mix_Apply.UseVisualStyleBackColor = true;
      this.button_Open_Mix_Apply.Click += new System.EventHandler(this.button_Open_Mix_Apply_Click);
      // 
      // button_Open_Mix_Default
      // 
      this.button_Open_Mix_Default.Location = new System.Drawing.Point(274, 336);
      this.button_Open_Mix_Default.Name = "button_Open_Mix_Default";
      this.button_Open_Mix_Default.Size = new System.Drawing.Size(75, 23);
      this.button_Open_Mix_Default.TabIndex = 2;
      this.button_Open_Mix_Default.Text = "Default";
      this.button_Open_Mix_Default.UseVisualStyleBackColor = true;
      this.button_Open_Mix_Default.Click += new System.EventHandler(this.button_Open_Mix_Default_Click);
      // 
      // errorProvider1
      // 
      this.errorProvider1.ContainerControl = this;
      // 
      // groupBox1
      // 
      this.groupBox1.Controls.Add(this.button1);
      this.groupBox1.Controls.Add(this.label18);
      this.groupBox1.Controls.Add(this.textBox1);
      this.groupBox1.Location = new System.Drawing.Point(8, 3);
      this.groupBox1.Name = "groupBox1";
      this.groupBox1.Size = new System.Drawing.Size(160, 49);
      this.groupBox1.TabIndex = 5;
      this.groupBox1.TabStop = false;
      this.groupBox1.Text = "B/W max";
      // 
      // button1
      // 
      this.button1.Location = new System.Drawing.Point(99, 18);
      this.button1.Name = "button1";
      this.button1.Size = new System.Drawing.Size(50, 23);
      this.button1.TabIndex = 6;
      this.button1.Text = "Apply";
      this.button1.UseVisualStyleBackColor = true;
      // 
      // label18
      // 
      this.label18.AutoSize = true;
      this.label18.Location = new System.Drawing.Point(2, 23);
      this.label18.Name = "label18";
      this.label18.Size = new System.Drawing.Size(49, 13);
      this.label18.TabIndex = 3;
      this.label18.Text = "Contrast:";
      // 
      // textBox1
      // 
      this.textBox1.Location = new System.Drawing.Point(50, 20);
      this.textBox1.Name = "textBox1";
      this.textBox1.Size = new System.Drawing.Size(30, 20);
      this.textBox1.TabIndex = 0;
      this.textBox1.Text = "10";
      this.textBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      // 
      // openFileDialog1
      // 
      this.openFileDialog1.FileName = "openFileDialog1";
      // 
      // EffectsSettings
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.BackColor = System.Drawing.Color.Gainsboro;
      this.ClientSize = new System.Drawing.Size(406, 391);
      this.Controls.Add(this.tabControl1);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.MaximizeBox = false;
      this.Name = "EffectsSettings";
      this.Text = "Effects Settings";
      this.TopMost = true;
      this.tabControl1.ResumeLayout(false);
      this.tabPage_SelectiveGrayScale.ResumeLayout(false);
      this.tabPage_SelectiveGrayScale.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox2_SG)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1_SG)).EndInit();
      this.tabPage_SelectiveTransparent.ResumeLayout(false);
      this.tabPage_SelectiveTransparent.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox2_ST)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1_ST)).EndInit();
      this.tabPage_Psychedelic.ResumeLayout(false);
      this.groupBox_Psychedelic3.ResumeLayout(false);
      this.groupBox_Psychedelic3.PerformLayout();
      this.groupBox_Psychedelic2.ResumeLayout(false);
      this.groupBox_Psychedelic2.PerformLayout();
      this.groupBox_Psychedelic1.ResumeLayout(false);
      this.groupBox_Psychedelic1.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox2_Psychedelic)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1_Psychedelic)).EndInit();
      this.tabPage_BW_Emboss.ResumeLayout(false);
      this.groupBox_Convolution_Effects.ResumeLayout(false);
      this.groupBox_Convolution_Effects.PerformLayout();
      this.groupBox_Matrix_CE.ResumeLayout(false);
      this.groupBox_Matrix_CE.PerformLayout();
      this.groupBox_UniColor_Sketch.ResumeLayout(false);
      this.groupBox_UniColor_Sketch.PerformLayout();
      this.groupBox_BW_Sketch.ResumeLayout(false);
      this.groupBox_BW_Sketch.PerformLayout();
      this.groupBox_UniColor_max.ResumeLayout(false);
      this.groupBox_UniColor_max.PerformLayout();
      this.groupBox_BW_max.ResumeLayout(false);
      this.groupBox_BW_max.PerformLayout();
      this.tabPage_Lighten_RGB.ResumeLayout(false);
      this.groupBox_Blue_minus.ResumeLayout(false);
      this.groupBox_Blue_minus.PerformLayout();
      this.groupBox_Blue_plus.ResumeLayout(false);
      this.groupBox_Blue_plus.PerformLayout();
      this.groupBox_Green_minus.ResumeLayout(false);
      this.groupBox_Green_minus.PerformLayout();
      this.groupBox_Green_plus.ResumeLayout(false);
      this.groupBox_Green_plus.PerformLayout();
      this.groupBox_Red_minus.ResumeLayout(false);
      this.groupBox_Red_minus.PerformLayout();
      this.groupBox_Red_plus.ResumeLayout(false);
      this.groupBox_Red_plus.PerformLayout();
      this.groupBox_Color_minus.ResumeLayout(false);
      this.groupBox_Color_minus.PerformLayout();
      this.groupBox_Color_plus.ResumeLayout(false);
      this.groupBox_Color_plus.PerformLayout();
      this.groupBox_Contrast_minus.ResumeLayout(false);
      this.groupBox_Contrast_minus.PerformLayout();
      this.groupBox_Contrast_plus.ResumeLayout(false);
      this.groupBox_Contrast_plus.PerformLayout();
      this.groupBox_Darken.ResumeLayout(false);
      this.groupBox_Darken.PerformLayout();
      this.groupBox_Lighten.ResumeLayout(false);
      this.groupBox_Lighten.PerformLayout();
      this.tabPage_Open_and_Mix.ResumeLayout(false);
      this.groupBox_om_Dissolving_Effects.ResumeLayout(false);
      this.groupBox_om_Dissolving_Effects.PerformLayout();
      this.groupBox_om_Mix_Effects.ResumeLayout(false);
      this.groupBox_om_Mix1_Luminance.ResumeLayout(false);
      this.groupBox_om_Mix1_Luminance.PerformLayout();
      this.groupBox_om_Mix2_Operator.ResumeLayout(false);
      this.groupBox_om_Mix2_Operator.PerformLayout();
      this.groupBox_om_Channels.ResumeLayout(false);
      this.groupBox_om_Channels.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.errorProvider1)).EndInit();
      this.groupBox1.ResumeLayout(false);
      this.groupBox1.PerformLayout();
      this.ResumeLayout(false);
		}
	}
}
