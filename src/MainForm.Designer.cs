namespace CaptureScreen
{
	public partial class MainForm
	{
        void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
            this.picScreen = new System.Windows.Forms.PictureBox();
            this.timer_Capture_Normal = new System.Windows.Forms.Timer(this.components);
            this.contextMenu1 = new System.Windows.Forms.ContextMenu();
            this.menuCapture = new System.Windows.Forms.MenuItem();
            this.menuSave = new System.Windows.Forms.MenuItem();
            this.menu_Clear = new System.Windows.Forms.MenuItem();
            this.menu_FullScreen = new System.Windows.Forms.MenuItem();
            this.menu_bar1 = new System.Windows.Forms.MenuItem();
            this.menu_full_menu = new System.Windows.Forms.MenuItem();
            this.menu_more_commands = new System.Windows.Forms.MenuItem();
            this.menu_OpenandMix = new System.Windows.Forms.MenuItem();
            this.menu_Open_Dissolving = new System.Windows.Forms.MenuItem();
            this.menu_Open_Mix1 = new System.Windows.Forms.MenuItem();
            this.menu_Open_Mix2 = new System.Windows.Forms.MenuItem();
            this.menu_CaptureandMix = new System.Windows.Forms.MenuItem();
            this.menu_Capture_Dissolving = new System.Windows.Forms.MenuItem();
            this.menu_Capture_Mix1 = new System.Windows.Forms.MenuItem();
            this.menu_Capture_Mix2 = new System.Windows.Forms.MenuItem();
            this.menu_bar_1 = new System.Windows.Forms.MenuItem();
            this.menu_Copy = new System.Windows.Forms.MenuItem();
            this.menuPrint = new System.Windows.Forms.MenuItem();
            this.menu_Set_Window_Title = new System.Windows.Forms.MenuItem();
            this.menu_bar_2 = new System.Windows.Forms.MenuItem();
            this.menu_Help = new System.Windows.Forms.MenuItem();
            this.menu_About = new System.Windows.Forms.MenuItem();
            this.menu_bar2 = new System.Windows.Forms.MenuItem();
            this.menu_Open = new System.Windows.Forms.MenuItem();
            this.menu_bar3 = new System.Windows.Forms.MenuItem();
            this.menu_Image_Size = new System.Windows.Forms.MenuItem();
            this.menu_Show_Size = new System.Windows.Forms.MenuItem();
            this.menu_Size5 = new System.Windows.Forms.MenuItem();
            this.menu_Size4 = new System.Windows.Forms.MenuItem();
            this.menu_Size3 = new System.Windows.Forms.MenuItem();
            this.menu_Size2 = new System.Windows.Forms.MenuItem();
            this.menu_Size1 = new System.Windows.Forms.MenuItem();
            this.menu_Set_Size = new System.Windows.Forms.MenuItem();
            this.menu_Show_Entire_Image = new System.Windows.Forms.MenuItem();
            this.menu_Thumbnail = new System.Windows.Forms.MenuItem();
            this.menu_bar4 = new System.Windows.Forms.MenuItem();
            this.menu_Effects = new System.Windows.Forms.MenuItem();
            this.menu_None = new System.Windows.Forms.MenuItem();
            this.menuItem3 = new System.Windows.Forms.MenuItem();
            this.menu_Lighten = new System.Windows.Forms.MenuItem();
            this.menu_Darken = new System.Windows.Forms.MenuItem();
            this.menu_Contrast_plus = new System.Windows.Forms.MenuItem();
            this.menu_Contrast_minus = new System.Windows.Forms.MenuItem();
            this.menu_Color_plus = new System.Windows.Forms.MenuItem();
            this.menu_Color_minus = new System.Windows.Forms.MenuItem();
            this.menuItem5 = new System.Windows.Forms.MenuItem();
            this.menu_RGB = new System.Windows.Forms.MenuItem();
            this.menu_Red_only = new System.Windows.Forms.MenuItem();
            this.menu_Red_plus = new System.Windows.Forms.MenuItem();
            this.menu_Red_minus = new System.Windows.Forms.MenuItem();
            this.menu_Red_null = new System.Windows.Forms.MenuItem();
            this.menuItem1 = new System.Windows.Forms.MenuItem();
            this.menu_Green_only = new System.Windows.Forms.MenuItem();
            this.menu_Green_plus = new System.Windows.Forms.MenuItem();
            this.menu_Green_minus = new System.Windows.Forms.MenuItem();
            this.menu_Green_null = new System.Windows.Forms.MenuItem();
            this.menuItem2 = new System.Windows.Forms.MenuItem();
            this.menu_Blue_only = new System.Windows.Forms.MenuItem();
            this.menu_Blue_plus = new System.Windows.Forms.MenuItem();
            this.menu_Blue_minus = new System.Windows.Forms.MenuItem();
            this.menu_Blue_null = new System.Windows.Forms.MenuItem();
            this.menu_GrayScale = new System.Windows.Forms.MenuItem();
            this.menu_Invert = new System.Windows.Forms.MenuItem();
            this.menu_Special_Effects = new System.Windows.Forms.MenuItem();
            this.menu_Selective_GrayScale = new System.Windows.Forms.MenuItem();
            this.menu_ColorToTransparent = new System.Windows.Forms.MenuItem();
            this.menu_Selective_Transparent = new System.Windows.Forms.MenuItem();
            this.menuItem7 = new System.Windows.Forms.MenuItem();
            this.menu_Psychedelic1 = new System.Windows.Forms.MenuItem();
            this.menu_Psychedelic2 = new System.Windows.Forms.MenuItem();
            this.menu_Psychedelic3 = new System.Windows.Forms.MenuItem();
            this.menuItem8 = new System.Windows.Forms.MenuItem();
            this.menu_BWmax = new System.Windows.Forms.MenuItem();
            this.menu_UniColormax = new System.Windows.Forms.MenuItem();
            this.menu_BW_Sketch = new System.Windows.Forms.MenuItem();
            this.menu_UniColor_Sketch = new System.Windows.Forms.MenuItem();
            this.menuItem9 = new System.Windows.Forms.MenuItem();
            this.menu_GrayScale_Emboss = new System.Windows.Forms.MenuItem();
            this.menu_Color_Emboss = new System.Windows.Forms.MenuItem();
            this.menuItem4 = new System.Windows.Forms.MenuItem();
            this.menu_Undo = new System.Windows.Forms.MenuItem();
            this.menu_Redo = new System.Windows.Forms.MenuItem();
            this.menu_EffectsSettings = new System.Windows.Forms.MenuItem();
            this.menu_bar5 = new System.Windows.Forms.MenuItem();
            this.menu_Transparent = new System.Windows.Forms.MenuItem();
            this.menu_Top = new System.Windows.Forms.MenuItem();
            this.menu_No_Border_Mode = new System.Windows.Forms.MenuItem();
            this.menu_selection = new System.Windows.Forms.MenuItem();
            this.menu_bar6 = new System.Windows.Forms.MenuItem();
            this.menu_Options = new System.Windows.Forms.MenuItem();
            this.menu_bar7 = new System.Windows.Forms.MenuItem();
            this.menu_Exit = new System.Windows.Forms.MenuItem();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.printDocument1 = new System.Drawing.Printing.PrintDocument();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.printDialog1 = new System.Windows.Forms.PrintDialog();
            this.colorDialog1 = new System.Windows.Forms.ColorDialog();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.timer_Capture_Mix = new System.Windows.Forms.Timer(this.components);
            this.timer_GC = new System.Windows.Forms.Timer(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.picScreen)).BeginInit();
            this.SuspendLayout();
            // 
            // picScreen
            // 
            this.picScreen.BackColor = System.Drawing.Color.GhostWhite;
            this.picScreen.Dock = System.Windows.Forms.DockStyle.Fill;
            this.picScreen.Location = new System.Drawing.Point(0, 0);
            this.picScreen.Name = "picScreen";
            this.picScreen.Size = new System.Drawing.Size(400, 300);
            this.picScreen.TabIndex = 5;
            this.picScreen.TabStop = false;
            this.picScreen.DoubleClick += new System.EventHandler(this.picScreen_DoubleClick);
            this.picScreen.MouseMove += new System.Windows.Forms.MouseEventHandler(this.picScreen_MouseMove);
            this.picScreen.MouseClick += new System.Windows.Forms.MouseEventHandler(this.picScreen_MouseClick);
            this.picScreen.MouseDown += new System.Windows.Forms.MouseEventHandler(this.picScreen_MouseDown);
            this.picScreen.Paint += new System.Windows.Forms.PaintEventHandler(this.picScreen_Paint);
            this.picScreen.MouseUp += new System.Windows.Forms.MouseEventHandler(this.picScreen_MouseUp);
            // 
            // timer_Capture_Normal
            // 
            this.timer_Capture_Normal.Interval = 300;
            this.timer_Capture_Normal.Tick += new System.EventHandler(this.timer_Capture_Normal_Tick);
            // 
            // contextMenu1
            // 
            this.contextMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuCapture,
            this.menuSave,
            this.menu_Clear,
            this.menu_FullScreen,
            this.menu_bar1,
            this.menu_full_menu,
            this.menu_more_commands,
            this.menu_bar2,
            this.menu_Open,
            this.menu_bar3,
            this.menu_Image_Size,
            this.menu_Thumbnail,
            this.menu_bar4,
            this.menu_Effects,
            this.menu_EffectsSettings,
            this.menu_bar5,
            this.menu_Transparent,
            this.menu_Top,
            this.menu_No_Border_Mode,
            this.menu_selection,
            this.menu_bar6,
            this.menu_Options,
            this.menu_bar7,
            this.menu_Exit});
            // 
            // menuCapture
            // 
            this.menuCapture.Index = 0;
            this.menuCapture.Shortcut = System.Windows.Forms.Shortcut.CtrlIns;
            this.menuCapture.Text = "Capture";
            this.menuCapture.Click += new System.EventHandler(this.menuCapture_Click);
            // 
            // menuSave
            // 
            this.menuSave.Enabled = false;
            this.menuSave.Index = 1;
            this.menuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS;
            this.menuSave.Text = "Save";
            this.menuSave.Click += new System.EventHandler(this.menuSave_Click);
            // 
            // menu_Clear
            // 
            this.menu_Clear.Index = 2;
            this.menu_Clear.Shortcut = System.Windows.Forms.Shortcut.CtrlDel;
            this.menu_Clear.Text = "Clear";
            this.menu_Clear.Click += new System.EventHandler(this.menu_Clear_Click);
            // 
            // menu_FullScreen
            // 
            this.menu_FullScreen.Index = 3;
            this.menu_FullScreen.Shortcut = System.Windows.Forms.Shortcut.CtrlF;
            this.menu_FullScreen.Text = "Full Screen";
            this.menu_FullScreen.Click += new System.EventHandler(this.menu_FullScreen_Click);
            // 
            // menu_bar1
            // 
            this.menu_bar1.Index = 4;
            this.menu_bar1.Text = "-";
            // 
            // menu_full_menu
            // 
            this.menu_full_menu.Index = 5;
            this.menu_full_menu.Text = "Show All";
            this.menu_full_menu.Click += new System.EventHandler(this.menu_full_menu_Click);
            // 
            // menu_more_commands
            // 
            this.menu_more_commands.Index = 6;
            this.menu_more_commands.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_OpenandMix,
            this.menu_CaptureandMix,
            this.menu_bar_1,
            this.menu_Copy,
            this.menuPrint,
            this.menu_Set_Window_Title,
            this.menu_bar_2,
            this.menu_Help,
            this.menu_About});
            this.menu_more_commands.Text = "More Commands";
            this.menu_more_commands.Visible = false;
            // 
            // menu_OpenandMix
            // 
            this.menu_OpenandMix.Enabled = false;
            this.menu_OpenandMix.Index = 0;
            this.menu_OpenandMix.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_Open_Dissolving,
            this.menu_Open_Mix1,
            this.menu_Open_Mix2});
            this.menu_OpenandMix.Text = "Open and Mix";
            // 
            // menu_Open_Dissolving
            // 
            this.menu_Open_Dissolving.Index = 0;
            this.menu_Open_Dissolving.Text = "Open and Dissolving...";
            this.menu_Open_Dissolving.Click += new System.EventHandler(this.menu_Open_Dissolving_Click);
            // 
            // menu_Open_Mix1
            // 
            this.menu_Open_Mix1.Index = 1;
            this.menu_Open_Mix1.Text = "Open and Mix1...";
            this.menu_Open_Mix1.Click += new System.EventHandler(this.menu_Open_Mix1_Click);
            // 
            // menu_Open_Mix2
            // 
            this.menu_Open_Mix2.Index = 2;
            this.menu_Open_Mix2.Text = "Open and Mix2...";
            this.menu_Open_Mix2.Click += new System.EventHandler(this.menu_Open_Mix2_Click);
            // 
            // menu_CaptureandMix
            // 
            this.menu_CaptureandMix.Enabled = false;
            this.menu_CaptureandMix.Index = 1;
            this.menu_CaptureandMix.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_Capture_Dissolving,
            this.menu_Capture_Mix1,
            this.menu_Capture_Mix2});
            this.menu_CaptureandMix.Text = "Capture and Mix";
            // 
            // menu_Capture_Dissolving
            // 
            this.menu_Capture_Dissolving.Index = 0;
            this.menu_Capture_Dissolving.Text = "Capture and Dissolving";
            this.menu_Capture_Dissolving.Click += new System.EventHandler(this.menu_Capture_Dissolving_Click);
            // 
            // menu_Capture_Mix1
            // 
            this.menu_Capture_Mix1.Index = 1;
            this.menu_Capture_Mix1.Text = "Capture and Mix1";
            this.menu_Capture_Mix1.Click += new System.EventHandler(this.menu_Capture_Mix1_Click);
            // 
            // menu_Capture_Mix2
            // 
            this.menu_Capture_Mix2.Index = 2;
            this.menu_Capture_Mix2.Text = "Capture and Mix2";
            this.menu_Capture_Mix2.Click += new System.EventHandler(this.menu_Capture_Mix2_Click);
            // 
            // menu_bar_1
            // 
            this.menu_bar_1.Index = 2;
            this.menu_bar_1.Text = "-";
            // 
            // menu_Copy
            // 
            this.menu_Copy.Enabled = false;
            this.menu_Copy.Index = 3;
            this.menu_Copy.Shortcut = System.Windows.Forms.Shortcut.CtrlC;
            this.menu_Copy.Text = "Copy to Clipboard";
            this.menu_Copy.Click += new System.EventHandler(this.menu_Copy_Click);
            // 
            // menuPrint
            // 
            this.menuPrint.Enabled = false;
            this.menuPrint.Index = 4;
            this.menuPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP;
            this.menuPrint.Text = "Print";
            this.menuPrint.Click += new System.EventHandler(this.menuPrint_Click);
            // 
            // menu_Set_Window_Title
            // 
            this.menu_Set_Window_Title.Index = 5;
            this.menu_Set_Window_Title.Text = "Set Window Title...";
            this.menu_Set_Window_Title.Click += new System.EventHandler(this.menu_Set_Window_Title_Click);
            // 
            // menu_bar_2
            // 
            this.menu_bar_2.Index = 6;
            this.menu_bar_2.Text = "-";
            // 
            // menu_Help
            // 
            this.menu_Help.Index = 7;
            this.menu_Help.Shortcut = System.Windows.Forms.Shortcut.F1;
            this.menu_Help.Text = "Help";
            this.menu_Help.Click += new System.EventHandler(this.menu_Help_Click);
            // 
            // menu_About
            // 
            this.menu_About.Index = 8;
            this.menu_About.Text = "About...";
            this.menu_About.Click += new System.EventHandler(this.menu_About_Click);
            // 
            // menu_bar2
            // 
            this.menu_bar2.Index = 7;
            this.menu_bar2.Text = "-";
            this.menu_bar2.Visible = false;
            // 
            // menu_Open
            // 
            this.menu_Open.Index = 8;
            this.menu_Open.Shortcut = System.Windows.Forms.Shortcut.CtrlO;
            this.menu_Open.Text = "Open...";
            this.menu_Open.Visible = false;
            this.menu_Open.Click += new System.EventHandler(this.menu_Open_Click);
            // 
            // menu_bar3
            // 
            this.menu_bar3.Index = 9;
            this.menu_bar3.Text = "-";
            this.menu_bar3.Visible = false;
            // 
            // menu_Image_Size
            // 
            this.menu_Image_Size.Index = 10;
            this.menu_Image_Size.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_Show_Size,
            this.menu_Size5,
            this.menu_Size4,
            this.menu_Size3,
            this.menu_Size2,
            this.menu_Size1,
            this.menu_Set_Size,
            this.menu_Show_Entire_Image});
            this.menu_Image_Size.Text = "Image Size";
            this.menu_Image_Size.Visible = false;
            // 
            // menu_Show_Size
            // 
            this.menu_Show_Size.Index = 0;
            this.menu_Show_Size.Shortcut = System.Windows.Forms.Shortcut.CtrlW;
            this.menu_Show_Size.Text = "Show Size";
            this.menu_Show_Size.Click += new System.EventHandler(this.menu_Show_Size_Click);
            // 
            // menu_Size5
            // 
            this.menu_Size5.Index = 1;
            this.menu_Size5.Shortcut = System.Windows.Forms.Shortcut.Alt5;
            this.menu_Size5.Text = "Size5";
            this.menu_Size5.Visible = false;
            this.menu_Size5.Click += new System.EventHandler(this.menu_Size5_Click);
            // 
            // menu_Size4
            // 
            this.menu_Size4.Index = 2;
            this.menu_Size4.Shortcut = System.Windows.Forms.Shortcut.Alt4;
            this.menu_Size4.Text = "Size4";
            this.menu_Size4.Visible = false;
            this.menu_Size4.Click += new System.EventHandler(this.menu_Size4_Click);
            // 
            // menu_Size3
            // 
            this.menu_Size3.Index = 3;
            this.menu_Size3.Shortcut = System.Windows.Forms.Shortcut.Alt3;
            this.menu_Size3.Text = "Size3";
            this.menu_Size3.Visible = false;
            this.menu_Size3.Click += new System.EventHandler(this.menu_Size3_Click);
            // 
            // menu_Size2
            // 
            this.menu_Size2.Index = 4;
            this.menu_Size2.Shortcut = System.Windows.Forms.Shortcut.Alt2;
            this.menu_Size2.Text = "Size2";
            this.menu_Size2.Visible = false;
            this.menu_Size2.Click += new System.EventHandler(this.menu_Size2_Click);
            // 
            // menu_Size1
            // 
            this.menu_Size1.Index = 5;
            this.menu_Size1.Shortcut = System.Windows.Forms.Shortcut.Alt1;
            this.menu_Size1.Text = "400 x 300";
            this.menu_Size1.Click += new System.EventHandler(this.menu_Size1_Click);
            // 
            // menu_Set_Size
            // 
            this.menu_Set_Size.Index = 6;
            this.menu_Set_Size.Shortcut = System.Windows.Forms.Shortcut.CtrlI;
            this.menu_Set_Size.Text = "Set Size...";
            this.menu_Set_Size.Click += new System.EventHandler(this.menu_Set_Size_Click);
            // 
            // menu_Show_Entire_Image
            // 
            this.menu_Show_Entire_Image.Index = 7;
            this.menu_Show_Entire_Image.Shortcut = System.Windows.Forms.Shortcut.CtrlA;
            this.menu_Show_Entire_Image.Text = "Show Entire Image";
            this.menu_Show_Entire_Image.Click += new System.EventHandler(this.menu_Show_Entire_Image_Click);
            // 
            // menu_Thumbnail
            // 
            this.menu_Thumbnail.Enabled = false;
            this.menu_Thumbnail.Index = 11;
            this.menu_Thumbnail.Shortcut = System.Windows.Forms.Shortcut.CtrlT;
            this.menu_Thumbnail.Text = "Thumbnail...";
            this.menu_Thumbnail.Visible = false;
            this.menu_Thumbnail.Click += new System.EventHandler(this.menu_Thumbnail_Click);
            // 
            // menu_bar4
            // 
            this.menu_bar4.Index = 12;
            this.menu_bar4.Text = "-";
            this.menu_bar4.Visible = false;
            // 
            // menu_Effects
            // 
            this.menu_Effects.Enabled = false;
            this.menu_Effects.Index = 13;
            this.menu_Effects.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_None,
            this.menuItem3,
            this.menu_Lighten,
            this.menu_Darken,
            this.menu_Contrast_plus,
            this.menu_Contrast_minus,
            this.menu_Color_plus,
            this.menu_Color_minus,
            this.menuItem5,
            this.menu_RGB,
            this.menu_GrayScale,
            this.menu_Invert,
            this.menu_Special_Effects,
            this.menuItem4,
            this.menu_Undo,
            this.menu_Redo});
            this.menu_Effects.Text = "Effects";
            this.menu_Effects.Visible = false;
            // 
            // menu_None
            // 
            this.menu_None.Index = 0;
            this.menu_None.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
            this.menu_None.Text = "None";
            this.menu_None.Click += new System.EventHandler(this.menu_None_Click);
            // 
            // menuItem3
            // 
            this.menuItem3.Index = 1;
            this.menuItem3.Text = "-";
            // 
            // menu_Lighten
            // 
            this.menu_Lighten.Index = 2;
            this.menu_Lighten.Text = "Lighten";
            this.menu_Lighten.Click += new System.EventHandler(this.menu_Lighten_Click);
            // 
            // menu_Darken
            // 
            this.menu_Darken.Index = 3;
            this.menu_Darken.Text = "Darken";
            this.menu_Darken.Click += new System.EventHandler(this.menu_Darken_Click);
            // 
            // menu_Contrast_plus
            // 
            this.menu_Contrast_plus.Index = 4;
            this.menu_Contrast_plus.Text = "Contrast +";
            this.menu_Contrast_plus.Click += new System.EventHandler(this.menu_Contrast_plus_Click);
            // 
            // menu_Contrast_minus
            // 
            this.menu_Contrast_minus.Index = 5;
            this.menu_Contrast_minus.Text = "Contrast -";
            this.menu_Contrast_minus.Click += new System.EventHandler(this.menu_Contrast_minus_Click);
            // 
            // menu_Color_plus
            // 
            this.menu_Color_plus.Index = 6;
            this.menu_Color_plus.Text = "Color +";
            this.menu_Color_plus.Click += new System.EventHandler(this.menu_Color_plus_Click);
            // 
            // menu_Color_minus
            // 
            this.menu_Color_minus.Index = 7;
            this.menu_Color_minus.Text = "Color -";
            this.menu_Color_minus.Click += new System.EventHandler(this.menu_Color_minus_Click);
            // 
            // menuItem5
            // 
            this.menuItem5.Index = 8;
            this.menuItem5.Text = "-";
            // 
            // menu_RGB
            // 
            this.menu_RGB.Index = 9;
            this.menu_RGB.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_Red_only,
            this.menu_Red_plus,
            this.menu_Red_minus,
            this.menu_Red_null,
            this.menuItem1,
            this.menu_Green_only,
            this.menu_Green_plus,
            this.menu_Green_minus,
            this.menu_Green_null,
            this.menuItem2,
            this.menu_Blue_only,
            this.menu_Blue_plus,
            this.menu_Blue_minus,
            this.menu_Blue_null});
            this.menu_RGB.Text = "RGB";
            // 
            // menu_Red_only
            // 
            this.menu_Red_only.Index = 0;
            this.menu_Red_only.Text = "Red only";
            this.menu_Red_only.Click += new System.EventHandler(this.menu_Red_only_Click);
            // 
            // menu_Red_plus
            // 
            this.menu_Red_plus.Index = 1;
            this.menu_Red_plus.Shortcut = System.Windows.Forms.Shortcut.Ctrl1;
            this.menu_Red_plus.Text = "Red +";
            this.menu_Red_plus.Click += new System.EventHandler(this.menu_Red_plus_Click);
            // 
            // menu_Red_minus
            // 
            this.menu_Red_minus.Index = 2;
            this.menu_Red_minus.Shortcut = System.Windows.Forms.Shortcut.Ctrl2;
            this.menu_Red_minus.Text = "Red -";
            this.menu_Red_minus.Click += new System.EventHandler(this.menu_Red_minus_Click);
            // 
            // menu_Red_null
            // 
            this.menu_Red_null.Index = 3;
            this.menu_Red_null.Text = "Red null";
            this.menu_Red_null.Click += new System.EventHandler(this.menu_Red_null_Click);
            // 
            // menuItem1
            // 
            this.menuItem1.Index = 4;
            this.menuItem1.Text = "-";
            // 
            // menu_Green_only
            // 
            this.menu_Green_only.Index = 5;
            this.menu_Green_only.Text = "Green only";
            this.menu_Green_only.Click += new System.EventHandler(this.menu_Green_only_Click);
            // 
            // menu_Green_plus
            // 
            this.menu_Green_plus.Index = 6;
            this.menu_Green_plus.Shortcut = System.Windows.Forms.Shortcut.Ctrl3;
            this.menu_Green_plus.Text = "Green +";
            this.menu_Green_plus.Click += new System.EventHandler(this.menu_Green_plus_Click);
            // 
            // menu_Green_minus
            // 
            this.menu_Green_minus.Index = 7;
            this.menu_Green_minus.Shortcut = System.Windows.Forms.Shortcut.Ctrl4;
            this.menu_Green_minus.Text = "Green -";
            this.menu_Green_minus.Click += new System.EventHandler(this.menu_Green_minus_Click);
            // 
            // menu_Green_null
            // 
            this.menu_Green_null.Index = 8;
            this.menu_Green_null.Text = "Green null";
            this.menu_Green_null.Click += new System.EventHandler(this.menu_Green_null_Click);
            // 
            // menuItem2
            // 
            this.menuItem2.Index = 9;
            this.menuItem2.Text = "-";
            // 
            // menu_Blue_only
            // 
            this.menu_Blue_only.Index = 10;
            this.menu_Blue_only.Text = "Blue only";
            this.menu_Blue_only.Click += new System.EventHandler(this.menu_Blue_only_Click);
            // 
            // menu_Blue_plus
            // 
            this.menu_Blue_plus.Index = 11;
            this.menu_Blue_plus.Shortcut = System.Windows.Forms.Shortcut.Ctrl5;
            this.menu_Blue_plus.Text = "Blue +";
            this.menu_Blue_plus.Click += new System.EventHandler(this.menu_Blue_plus_Click);
            // 
            // menu_Blue_minus
            // 
            this.menu_Blue_minus.Index = 12;
            this.menu_Blue_minus.Shortcut = System.Windows.Forms.Shortcut.Ctrl6;
            this.menu_Blue_minus.Text = "Blue -";
            this.menu_Blue_minus.Click += new System.EventHandler(this.menu_Blue_minus_Click);
            // 
            // menu_Blue_null
            // 
            this.menu_Blue_null.Index = 13;
            this.menu_Blue_null.Text = "Blue null";
            this.menu_Blue_null.Click += new System.EventHandler(this.menu_Blue_null_Click);
            // 
            // menu_GrayScale
            // 
            this.menu_GrayScale.Index = 10;
            this.menu_GrayScale.Text = "GrayScale";
            this.menu_GrayScale.Click += new System.EventHandler(this.menu_GrayScale_Click);
            // 
            // menu_Invert
            // 
            this.menu_Invert.Index = 11;
            this.menu_Invert.Text = "Invert";
            this.menu_Invert.Click += new System.EventHandler(this.menu_Invert_Click);
            // 
            // menu_Special_Effects
            // 
            this.menu_Special_Effects.Index = 12;
            this.menu_Special_Effects.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menu_Selective_GrayScale,
            this.menu_ColorToTransparent,
            this.menu_Selective_Transparent,
            this.menuItem7,
            this.menu_Psychedelic1,
            this.menu_Psychedelic2,
            this.menu_Psychedelic3,
            this.menuItem8,
            this.menu_BWmax,
            this.menu_UniColormax,
            this.menu_BW_Sketch,
            this.menu_UniColor_Sketch,
            this.menuItem9,
            this.menu_GrayScale_Emboss,
            this.menu_Color_Emboss});
            this.menu_Special_Effects.Text = "Special Effects";
            // 
            // menu_Selective_GrayScale
            // 
            this.menu_Selective_GrayScale.Index = 0;
            this.menu_Selective_GrayScale.Text = "Selective GrayScale";
            this.menu_Selective_GrayScale.Click += new System.EventHandler(this.menu_Selective_GrayScale_Click);
            // 
            // menu_ColorToTransparent
            // 
            this.menu_ColorToTransparent.Index = 1;
            this.menu_ColorToTransparent.Text = "Color To Transparent";
            this.menu_ColorToTransparent.Click += new System.EventHandler(this.menu_ColorToTransparent_Click);
            // 
            // menu_Selective_Transparent
            // 
            this.menu_Selective_Transparent.Index = 2;
            this.menu_Selective_Transparent.Text = "Selective Transparent";
            this.menu_Selective_Transparent.Click += new System.EventHandler(this.menu_Selective_Transparent_Click);
            // 
            // menuItem7
            // 
            this.menuItem7.Index = 3;
            this.menuItem7.Text = "-";
            // 
            // menu_Psychedelic1
            // 
            this.menu_Psychedelic1.Index = 4;
            this.menu_Psychedelic1.Text = "Psychedelic1";
            this.menu_Psychedelic1.Click += new System.EventHandler(this.menu_Psychedelic1_Click);
            // 
            // menu_Psychedelic2
            // 
            this.menu_Psychedelic2.Index = 5;
            this.menu_Psychedelic2.Text = "Psychedelic2";
            this.menu_Psychedelic2.Click += new System.EventHandler(this.menu_Psychedelic2_Click);
            // 
            // menu_Psychedelic3
            // 
            this.menu_Psychedelic3.Index = 6;
            this.menu_Psychedelic3.Text = "Psychedelic3";
            this.menu_Psychedelic3.Click += new System.EventHandler(this.menu_Psychedelic3_Click);
            // 
            // menuItem8
            // 
            this.menuItem8.Index = 7;
            this.menuItem8.Text = "-";
            // 
            // menu_BWmax
            // 
            this.menu_BWmax.Index = 8;
            this.menu_BWmax.Text = "B/W max.";
            this.menu_BWmax.Click += new System.EventHandler(this.menu_BWmax_Click);
            // 
            // menu_UniColormax
            // 
            this.menu_UniColormax.Index = 9;
            this.menu_UniColormax.Text = "UniColor max.";
            this.menu_UniColormax.Click += new System.EventHandler(this.menu_UniColormax_Click);
            // 
            // menu_BW_Sketch
            // 
            this.menu_BW_Sketch.Index = 10;
            this.menu_BW_Sketch.Text = "B/W Sketch";
            this.menu_BW_Sketch.Click += new System.EventHandler(this.menu_BW_Sketch_Click);
            // 
            // menu_UniColor_Sketch
            // 
            this.menu_UniColor_Sketch.Index = 11;
            this.menu_UniColor_Sketch.Text = "UniColor Sketch";
            this.menu_UniColor_Sketch.Click += new System.EventHandler(this.menu_UniColor_Sketch_Click);
            // 
            // menuItem9
            // 
            this.menuItem9.Index = 12;
            this.menuItem9.Text = "-";
            // 
            // menu_GrayScale_Emboss
            // 
            this.menu_GrayScale_Emboss.Index = 13;
            this.menu_GrayScale_Emboss.Text = "GrayScale Emboss";
            this.menu_GrayScale_Emboss.Click += new System.EventHandler(this.menu_GrayScale_Emboss_Click);
            // 
            // menu_Color_Emboss
            // 
            this.menu_Color_Emboss.Index = 14;
            this.menu_Color_Emboss.Text = "Color Emboss";
            this.menu_Color_Emboss.Click += new System.EventHandler(this.menu_Color_Emboss_Click);
            // 
            // menuItem4
            // 
            this.menuItem4.Index = 13;
            this.menuItem4.Text = "-";
            // 
            // menu_Undo
            // 
            this.menu_Undo.Index = 14;
            this.menu_Undo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ;
            this.menu_Undo.Text = "Undo";
            this.menu_Undo.Click += new System.EventHandler(this.menu_Undo_Click);
            // 
            // menu_Redo
            // 
            this.menu_Redo.Index = 15;
            this.menu_Redo.Shortcut = System.Windows.Forms.Shortcut.CtrlY;
            this.menu_Redo.Text = "Redo";
            this.menu_Redo.Click += new System.EventHandler(this.menu_Redo_Click);
            // 
            // menu_EffectsSettings
            // 
            this.menu_EffectsSettings.Index = 14;
            this.menu_EffectsSettings.Text = "Effects Settings...";
            this.menu_EffectsSettings.Visible = false;
            this.menu_EffectsSettings.Click += new System.EventHandler(this.menu_EffectsSettings_Click);
            // 
            // menu_bar5
            // 
            this.menu_bar5.Index = 15;
            this.menu_bar5.Text = "-";
            this.menu_bar5.Visible = false;
            // 
            // menu_Transparent
            // 
            this.menu_Transparent.Index = 16;
            this.menu_Transparent.Text = "Transparent Mode";
            this.menu_Transparent.Visible = false;
            this.menu_Transparent.Click += new System.EventHandler(this.menu_Transparent_Click);
            // 
            // menu_Top
            // 
            this.menu_Top.Checked = true;
            this.menu_Top.Index = 17;
            this.menu_Top.Text = "Top";
            this.menu_Top.Visible = false;
            this.menu_Top.Click += new System.EventHandler(this.menu_Top_Click);
            // 
            // menu_No_Border_Mode
            // 
            this.menu_No_Border_Mode.Index = 18;
            this.menu_No_Border_Mode.Shortcut = System.Windows.Forms.Shortcut.CtrlF12;
            this.menu_No_Border_Mode.Text = "No Border Mode";
            this.menu_No_Border_Mode.Visible = false;
            this.menu_No_Border_Mode.Click += new System.EventHandler(this.menu_No_Border_Mode_Click);
            // 
            // menu_selection
            // 
            this.menu_selection.Enabled = false;
            this.menu_selection.Index = 19;
            this.menu_selection.Text = "Selection Mode";
            this.menu_selection.Click += new System.EventHandler(this.menu_selection_Click);
            // 
            // menu_bar6
            // 
            this.menu_bar6.Index = 20;
            this.menu_bar6.Text = "-";
            this.menu_bar6.Visible = false;
            // 
            // menu_Options
            // 
            this.menu_Options.Index = 21;
            this.menu_Options.Shortcut = System.Windows.Forms.Shortcut.CtrlQ;
            this.menu_Options.Text = "Options...";
            this.menu_Options.Visible = false;
            this.menu_Options.Click += new System.EventHandler(this.menu_Options_Click);
            // 
            // menu_bar7
            // 
            this.menu_bar7.Index = 22;
            this.menu_bar7.Text = "-";
            this.menu_bar7.Visible = false;
            // 
            // menu_Exit
            // 
            this.menu_Exit.Index = 23;
            this.menu_Exit.Shortcut = System.Windows.Forms.Shortcut.AltF4;
            this.menu_Exit.Text = "Exit";
            this.menu_Exit.Visible = false;
            this.menu_Exit.Click += new System.EventHandler(this.menu_Exit_Click);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.Title = "Save Capture";
            // 
            // printDocument1
            // 
            this.printDocument1.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.printDocument1_PrintPage);
            // 
            // toolTip1
            // 
            this.toolTip1.AutoPopDelay = 2000;
            this.toolTip1.InitialDelay = 500;
            this.toolTip1.ReshowDelay = 100;
            // 
            // colorDialog1
            // 
            this.colorDialog1.Color = System.Drawing.Color.Purple;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // timer_Capture_Mix
            // 
            this.timer_Capture_Mix.Interval = 300;
            this.timer_Capture_Mix.Tick += new System.EventHandler(this.timer_Capture_Mix_Tick);
            // 
            // timer_GC
            // 
            this.timer_GC.Enabled = true;
            this.timer_GC.Interval = 1000;
            this.timer_GC.Tick += new System.EventHandler(this.Timer_GCTick);
            // 
            // MainForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(400, 300);
            this.ContextMenu = this.contextMenu1;
            this.Controls.Add(this.picScreen);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Location = new System.Drawing.Point(10, 10);
            this.Name = "MainForm";
            this.Opacity = 0.5;
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "CaptureScreen";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.MainFormLoad);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm_FormClosing);
            this.Resize += new System.EventHandler(this.MainForm_Resize);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.MainForm_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.picScreen)).EndInit();
            this.ResumeLayout(false);
        }
	}
}
