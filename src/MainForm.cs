/*
 * Declares the screen-capture window's state: undo and redo bitmap lists, the user colour, flags
 * for the colour effects, the weights of a pixel matrix, and the GDI and user32 imports used to
 * copy screen pixels. It also declares the context-menu items, dialogs and timers the designer
 * creates. The constructor builds those controls first and reads a version string from the
 * executable's assembly name. It then sets a 400 by 300 starting size and derives the border
 * sizes, and puts the count of running instances in the title. After that it loads hotkeys, then
 * either the user settings file or the defaults, and only then applies the loaded values to
 * opacity, timers, topmost, tooltip, menu visibility, border style and shortcut display. Dispose
 * releases the designer's components.
 */
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Threading;
using System.Collections.ObjectModel;
using System.Diagnostics;
using System.IO;

namespace CaptureScreen
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Static, so these two paths are shared by every MainForm in the process rather than held
        /// per window.
        /// </summary>
        public static string save_strFileName;
        public static string open_strFileName;
        public string selectedFile = "";
        private static int x, y;
        private int width_stretch, height_stretch;
        private Collection<Bitmap> col_undo = new Collection<Bitmap>();
        private Collection<Bitmap> col_redo = new Collection<Bitmap>();

        /// <summary>
        /// Red and alpha start at 255 while green and blue default to 0, so the starting user
        /// components describe opaque pure red (A 255, R 255, G 0, B 0).
        /// </summary>
        private int red_user = 255,
                    alpha_user = 255;
        private int green_user,
                    blue_user;
        private Color color_user;
        /// <summary>
        /// All four effect flags start false.
        /// </summary>
        private bool color_dbclic = false;
        private bool selective_GrayScale = false;
        private bool colorToTransparent = false;
        private bool selectiveTransparent = false;
        private AboutNoBorderMode anbm;
        public Point lastPoint;
        public Point lastPoint_context;
        public bool mouseDown;
        /// <summary>
        /// Static, so one selection rectangle and point are shared across all MainForm instances.
        /// </summary>
        public static Rectangle select_rect;
        public static Point select_point;

        //matrix and convolution Factor
        public EffectsSettings es = new EffectsSettings();
        /// <summary>
        /// matrixPixel and convFactor start at 1; the nine ints declared below them, convOffset
        /// included, start at 0.
        /// </summary>
        public int matrixPixel = 1;
        public int convFactor = 1;
        public int matrixTL,
                   matrixTM,
                   matrixTR,
                   matrixML,
                   matrixMR,
                   matrixBL,
                   matrixBM,
                   matrixBR,
                   convOffset;

        /// <summary>
        /// GDI block transfer: copies a wDest by hDest block of pixels from the source DC at (xSrc,
        /// ySrc) to the destination DC at (xDest, yDest), combined by the raster operation rop.
        /// </summary>
        [DllImport("gdi32.dll")]
        static extern bool BitBlt(IntPtr hdcDest, Int32 xDest, Int32 yDest, 
            Int32 wDest, Int32 hDest, IntPtr hdcSource, Int32 xSrc, Int32 ySrc, 
            CopyPixelOperation rop);
        /// <summary>
        /// Releases a DC obtained from GetWindowDC; it takes the window handle the DC came from.
        /// </summary>
        [DllImport("User32.dll")]
        static extern bool ReleaseDC(
            IntPtr hWnd,
            IntPtr hDc
        );
        /// <summary>
        /// Deletes a memory DC made by CreateCompatibleDC.
        /// </summary>
        [DllImport("gdi32.dll")]
        static extern IntPtr DeleteDC(IntPtr hDc);
        /// <summary>
        /// Frees a GDI object such as a bitmap from CreateCompatibleBitmap; the parameter takes any
        /// GDI object handle despite its name.
        /// </summary>
        [DllImport("gdi32.dll")]
        static extern IntPtr DeleteObject(IntPtr hDc);
        /// <summary>
        /// Creates a bitmap in the same format as the given DC, so a BitBlt into it keeps the
        /// screen's pixel layout.
        /// </summary>
        [DllImport("gdi32.dll")]
        static extern IntPtr CreateCompatibleBitmap(IntPtr hdc,
            int nWidth, int nHeight);
        [DllImport("gdi32.dll")]
        static extern IntPtr CreateCompatibleDC(IntPtr hdc);
        /// <summary>
        /// Selects a GDI object into a DC and returns the handle of the object it replaced.
        /// </summary>
        [DllImport("gdi32.dll")]
        static extern IntPtr SelectObject(IntPtr hdc, IntPtr bmp);

        [DllImport("user32.dll")]
        public static extern IntPtr GetDesktopWindow();
        /// <summary>
        /// Returns a DC for the whole window, frame included; paired with GetDesktopWindow it
        /// covers the entire screen.
        /// </summary>
        [DllImport("User32.dll")]
        public static extern IntPtr GetWindowDC(IntPtr ptr);
        [DllImport("user32.dll")]
        static extern bool ShowWindow(IntPtr hWnd, int nCmdShow);

        /// <summary>
        /// Holds a width then a height as strings; the constructor seeds it with "400" and "300".
        /// </summary>
        private StringCollection sizeCol = new StringCollection();
        private bool capture_dissolving = false;
        private bool capture_mix1 = false,
                     capture_mix2 = false;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.ContextMenu contextMenu1;
        private System.Windows.Forms.MenuItem menuCapture;
        private System.Windows.Forms.MenuItem menu_Clear;
        private System.Windows.Forms.MenuItem menu_Copy;
        private System.Windows.Forms.MenuItem menu_Exit;
        private System.Windows.Forms.MenuItem menuSave;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;
        private System.Windows.Forms.MenuItem menuPrint;
        private System.Drawing.Printing.PrintDocument printDocument1;
        private System.Windows.Forms.MenuItem menu_FullScreen;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.PrintDialog printDialog1;
        private System.Windows.Forms.MenuItem menu_Transparent;
        private System.Windows.Forms.MenuItem menu_Thumbnail;
        private System.Windows.Forms.MenuItem menu_Image_Size;
        private System.Windows.Forms.MenuItem menu_Effects;
        private System.Windows.Forms.MenuItem menu_None;
        private System.Windows.Forms.MenuItem menu_GrayScale;
        private System.Windows.Forms.MenuItem menu_Invert;
        private System.Windows.Forms.MenuItem menu_Undo;
        private System.Windows.Forms.MenuItem menu_Lighten;
        private System.Windows.Forms.MenuItem menu_Darken;
        private System.Windows.Forms.MenuItem menu_Color_plus;
        private System.Windows.Forms.MenuItem menu_Color_minus;
        private System.Windows.Forms.MenuItem menu_RGB;
        private System.Windows.Forms.MenuItem menu_Red_plus;
        private System.Windows.Forms.MenuItem menu_Red_minus;
        private System.Windows.Forms.MenuItem menu_Green_plus;
        private System.Windows.Forms.MenuItem menu_Green_minus;
        private System.Windows.Forms.MenuItem menu_Blue_plus;
        private System.Windows.Forms.MenuItem menu_Blue_minus;
        private System.Windows.Forms.MenuItem menu_Red_only;
        private System.Windows.Forms.MenuItem menu_Green_only;
        private System.Windows.Forms.MenuItem menu_Blue_only;
        private System.Windows.Forms.MenuItem menu_Red_null;
        private System.Windows.Forms.MenuItem menu_Green_null;
        private System.Windows.Forms.MenuItem menu_Blue_null;
        private System.Windows.Forms.MenuItem menu_Contrast_plus;
        private System.Windows.Forms.MenuItem menu_Contrast_minus;
        private System.Windows.Forms.MenuItem menu_Show_Size;
        private System.Windows.Forms.MenuItem menu_Size1;
        private System.Windows.Forms.MenuItem menu_Size2;
        private System.Windows.Forms.MenuItem menu_Size5;
        private System.Windows.Forms.MenuItem menu_Size4;
        private System.Windows.Forms.MenuItem menu_Size3;
        private System.Windows.Forms.MenuItem menu_Redo;
        private System.Windows.Forms.ColorDialog colorDialog1;
        private System.Windows.Forms.MenuItem menu_Special_Effects;
        private System.Windows.Forms.MenuItem menu_Psychedelic1;
        private System.Windows.Forms.MenuItem menu_Psychedelic2;
        private System.Windows.Forms.MenuItem menu_Psychedelic3;
        private System.Windows.Forms.MenuItem menu_BWmax;
        private System.Windows.Forms.MenuItem menu_UniColormax;
        private System.Windows.Forms.MenuItem menu_Selective_GrayScale;
        private System.Windows.Forms.MenuItem menu_Options;
        private System.Windows.Forms.MenuItem menu_bar3;
        private System.Windows.Forms.MenuItem menu_bar6;
        private System.Windows.Forms.MenuItem menu_bar7;
        private System.Windows.Forms.MenuItem menuItem1;
        private System.Windows.Forms.MenuItem menuItem2;
        private System.Windows.Forms.MenuItem menuItem3;
        private System.Windows.Forms.MenuItem menuItem4;
        private System.Windows.Forms.MenuItem menuItem5;
        private System.Windows.Forms.MenuItem menu_BW_Sketch;
        private System.Windows.Forms.MenuItem menu_UniColor_Sketch;
        private System.Windows.Forms.MenuItem menu_GrayScale_Emboss;
        private System.Windows.Forms.MenuItem menu_Color_Emboss;
        private System.Windows.Forms.MenuItem menu_No_Border_Mode;
        private System.Windows.Forms.MenuItem menu_ColorToTransparent;
        private System.Windows.Forms.MenuItem menuItem7;
        private System.Windows.Forms.MenuItem menuItem8;
        private System.Windows.Forms.MenuItem menuItem9;
        private System.Windows.Forms.MenuItem menu_Selective_Transparent;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.MenuItem menu_Show_Entire_Image;
        private System.Windows.Forms.MenuItem menu_Top;
        private System.Windows.Forms.MenuItem menu_bar4;
        private System.Windows.Forms.MenuItem menu_EffectsSettings;
        private System.Windows.Forms.MenuItem menu_bar5;
        private System.Windows.Forms.MenuItem menu_Open;
        private System.Windows.Forms.MenuItem menu_bar1;
        /// <summary>
        /// This timer and timer_Capture_Normal both get their interval from delay_time in the
        /// constructor.
        /// </summary>
        private System.Windows.Forms.Timer timer_Capture_Mix;
        private System.Windows.Forms.MenuItem menu_full_menu;
        private System.Windows.Forms.MenuItem menu_bar2;
        private System.Windows.Forms.MenuItem menu_more_commands;
        private System.Windows.Forms.MenuItem menu_OpenandMix;
        private System.Windows.Forms.MenuItem menu_Open_Dissolving;
        private System.Windows.Forms.MenuItem menu_Open_Mix1;
        private System.Windows.Forms.MenuItem menu_Open_Mix2;
        private System.Windows.Forms.MenuItem menu_CaptureandMix;
        private System.Windows.Forms.MenuItem menu_Capture_Dissolving;
        private System.Windows.Forms.MenuItem menu_Capture_Mix1;
        private System.Windows.Forms.MenuItem menu_Capture_Mix2;
        private System.Windows.Forms.MenuItem menu_bar_1;
        private System.Windows.Forms.MenuItem menu_Help;
        private System.Windows.Forms.MenuItem menu_Set_Window_Title;
        private System.Windows.Forms.MenuItem menu_bar_2;
        private System.Windows.Forms.MenuItem menu_About;
        private System.Windows.Forms.MenuItem menu_selection;
        private System.Windows.Forms.MenuItem menu_Set_Size;
        private System.Windows.Forms.Timer timer_GC;
        private System.Windows.Forms.Timer timer_Capture_Normal;
        /// <summary>
        /// Public; the constructor attaches contextMenu1 and the tooltip to it.
        /// </summary>
        public PictureBox picScreen;

        public MainForm()
        {
            // Must run first: every control used below, such as picScreen, contextMenu1 and the
            // timers, is created here and would still be null before it.
            InitializeComponent();

            //display Version
            try
            {
                // LoadFrom throws if the executable is not in the startup folder; the empty catch
                // then leaves version unchanged.
                System.Reflection.Assembly assemblyInstance = System.Reflection.Assembly.LoadFrom(System.Windows.Forms.Application.StartupPath + @"\CaptureScreen.exe");
                string fullName = assemblyInstance.FullName;
                // In an assembly FullName the first '=' is the one after "Version", and the version
                // number runs from there to the next ','.
                int pos = assemblyInstance.FullName.IndexOf("=");
                // With a FullName of the form "CaptureScreen, Version=a.b.c.d, Culture=…", pos
                // lands on the '=' after Version, and the length (index of next ',' − pos − 1)
                // takes exactly "a.b.c.d".
                version = "CaptureScreen " + fullName.Substring(pos + 1, fullName.IndexOf(',', pos) - pos - 1);
            }
            catch
            {
            }
            //initial clipboard size
            sizeCol.Add("400");
            // Added in order, so index 0 is the width and index 1 the height.
            sizeCol.Add("300");
            //Initial borders sizes
            border_w = (this.Width - 400) / 2;
            // The height beyond a 300-pixel picture, minus one side border, is left for the top
            // frame. For example, a height of 338 with border_w 8 gives 30.
            border_h = this.Height - 300 - border_w;
            //ContextMenu
            picScreen.ContextMenu = contextMenu1;
            //Optimize double-buffering
            this.DoubleBuffered = true;

            //Display the number of CaptureScreen Process
            Process[] processes;
            try
            {
                // The count includes this process, so more than one means other instances are
                // running. With two running, the title becomes "CaptureScreen 2", and temp_Text
                // and string_Text keep the same copy. Any exception is swallowed and leaves the
                // title as designed.
                processes = Process.GetProcessesByName("CaptureScreen");
                if (processes.Length > 1)
                {
                    this.Text = "CaptureScreen " + processes.Length;
                    temp_Text = this.Text;
                    string_Text = this.Text;
                }
            }
            catch
            {
            }
            //Set Hotkeys
            DefaultSettings.InitHotkeysList();
            hotkeysList = DefaultSettings.hotkeysList;
            //Use Initial Settings
            //or User Settings
            Options.InitShowHotkeysList1();
            Options.InitShowHotkeysList2();
            // Settings are looked for only in the startup folder; with no file there, defaults are
            // used instead.
            if (File.Exists(System.Windows.Forms.Application.StartupPath + @"\CS_UserSettings.txt"))
            {
                ParseSettingsFile();
            }
            else
            {
                SetDefaultSettings();
            }
            // These values are read only after ParseSettingsFile or SetDefaultSettings has run, so
            // they reflect whichever source was used.
            this.Opacity = opacity;
            this.timer_Capture_Normal.Interval = delay_time;
            this.timer_Capture_Mix.Interval = delay_time;
            this.TopMost = topMost;
            this.menu_Top.Checked = topMost;
            
            if (tooltip)
            {
                toolTip1.SetToolTip(this.picScreen, 
                    "Right-click for contextual menu access");
            }
            else
            {
                // An empty string clears the tooltip instead of leaving the earlier text.
                toolTip1.SetToolTip(this.picScreen, "");
            }

            #region "Menu items Visibility"
            if (showall)
            {
                Menus_visible_true();
                // The menu entry is labelled with the mode it switches to, not the current one.
                this.menu_full_menu.Text = "Simple Menu";
            }
            else
            {
                Menus_visible_false();
                this.menu_full_menu.Text = "Show All";
            }
            #endregion "Menu items Visibility"

            // The border style and the menu check mark are set together so the check always
            // matches the style.
            if (run_NoBorder)
            {
                FormBorderStyle = FormBorderStyle.None;
                menu_No_Border_Mode.Checked = true;
            }
            else
            {
                FormBorderStyle = FormBorderStyle.Sizable;
                menu_No_Border_Mode.Checked = false;
            }
            
            //Menu items hotkey display
            SetHotkeys();
            if (showHotkeys)
            {
                // Walks three levels: top items, their children and grandchildren. Items nested
                // deeper keep their current ShowShortcut value.
                foreach (MenuItem items in contextMenu1.MenuItems)
                {
                    items.ShowShortcut = true;
                    if (items.IsParent)
                    {
                        foreach (MenuItem items1 in items.MenuItems)
                        {
                            items1.ShowShortcut = true;
                            if (items1.IsParent)
                            {
                                foreach (MenuItem items2 in items1.MenuItems)
                                {
                                    items2.ShowShortcut = true;
                                }
                            }
                        }
                    }
                }
            }
            else
            {
                // Same three-level walk as above, clearing ShowShortcut instead of setting it.
                foreach (MenuItem items in contextMenu1.MenuItems)
                {
                    items.ShowShortcut = false;
                    if (items.IsParent)
                    {
                        foreach (MenuItem items1 in items.MenuItems)
                        {
                            items1.ShowShortcut = false;
                            if (items1.IsParent)
                            {
                                foreach (MenuItem items2 in items1.MenuItems)
                                {
                                    items2.ShowShortcut = false;
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Designer components are disposed only when called with disposing true, while
        /// base.Dispose runs in both cases.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
