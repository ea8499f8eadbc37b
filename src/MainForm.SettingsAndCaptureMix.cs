/*
 * Holds MainForm's shared settings and its three capture-and-mix commands, along with settings
 * saving, menu visibility and the selection rectangle. Each mix command measures the shown
 * picture, picks a screen origin, hides the window and its menus, sets one mode flag and starts
 * timer_Capture_Mix. The timer's tick backs up the picture and grabs the same-sized screen region
 * into bp2. It then combines bp2 into bp byte by byte according to the om_* settings, inside the
 * selection if one is set, and shows the result before restoring the window. The public static
 * fields hold settings that other forms, such as AboutNoBorderMode, read and write. On close, the
 * options and hotkeys are written to a text file when autosave is on.
 */
using System;
using System.IO;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;  
using System.Collections.Generic;              // For Dictionary

namespace CaptureScreen
{
	public partial class MainForm : System.Windows.Forms.Form
	{

        #region Program Settings - Global Variables         
        public static string version = "CaptureScreen 2.0.0000";
        public static string temp_Text = "CaptureScreen";           // To show image dimensions or not
        /// <summary>
        /// Picture name shown in the window title, after "w x h - " when menu_Show_Size is checked;
        /// the capture handlers and the mix tick rebuild the title from it.
        /// </summary>
        public static string string_Text = "CaptureScreen";

        /// <summary>
        /// The last captured or opened picture, which None shows again.
        /// </summary>
        public static Bitmap bmp = new Bitmap(400, 300, PixelFormat.Format32bppArgb);    //The screenshot
        /// <summary>
        /// Working picture for the mix: each tick replaces it with a copy of the shown image,
        /// writes the combined pixels into it and shows it in picScreen.
        /// </summary>
        public static Bitmap bp = new Bitmap(400, 300, PixelFormat.Format32bppArgb);
        /// <summary>
        /// Latest screen grab, sized w by h; each mix tick disposes the previous one before
        /// replacing it.
        /// </summary>
        public static Bitmap bp2 = null;
        /// <summary>
        /// Copy of the shown picture taken before each mix and added to col_undo before any pixel
        /// changes.
        /// </summary>
        public static Bitmap bp_undo = null;
        public static Image i = null;
        public static int thW = 200;             // Thumbnail width
        public static int thH = 150;             // Thumbnail height
        public static int ratio1 = 1;            // Screenshot / Thumbnail Factor
        public static int ratio2 = 4;            // Screenshot / Thumbnail Factor
        public static bool free = false;         // Selection with a free ratio
        public static bool ok = false;           // Set by a dialog when the user confirms it

        /// <summary>
        /// The capture handlers set w and h from the shown picture, or from the picture box when it
        /// is empty, and timer_Capture_Mix_Tick reads them, so they must be set before the timer
        /// starts.
        /// </summary>
        private static int w = 400;              // Width of the copied region
        private static int h = 300;              // Height of the copied region
        /// <summary>
        /// The capture handlers here only ever set this to true, marking that a captured picture
        /// exists.
        /// </summary>
        private static bool bool_cap = false;
        public static int setSize_w = 400;       // Width of the Custom screenshot
        public static int setSize_h = 300;       // Height of the Custom Screenshot
        public static bool show_ColorSelect_SG = true;
        public static bool show_ColorSelect_CT = true;
        public static bool show_ColorSelect_ST = true;
		public static bool click_SG = false;
		public static bool click_CT = false;
		public static bool click_ST = false;
		public static bool show_AboutNoBorderMode = true;
		public static int border_w = 4;			// When window border is Sizable, its width included at dissolve mode captures
		public static int border_h = 30; 		// When window border is Sizable, its height included at dissolve mode captures
		
		
        public static bool showHotkeys = true;                                  // Show hotkeys in menus
        /// <summary>
        /// Form opacity as a fraction; Save_Settings stores it as a transparency percentage, so 0.5
        /// is written as 50 and 0.25 as 75.
        /// </summary>
        public static double opacity = 0.500;                                   // Minimum Transparency
        public static int delay_time = 300;                                     // Delay
        public static bool topMost = true;                                      // Stay on Top
        /// <summary>
        /// Checked in MainForm_FormClosing: when false, neither the settings nor the hotkeys are
        /// written on exit.
        /// </summary>
        public static bool autosave = true;                                     // Save User Setttings       
        public static bool tooltip = true;                                      // Show Tooltip  
        public static bool showall = false;                                     // Show Menus
        public static long jpg_quality = 90L;                                   // Default JPEG Quality - To Save Output Images
        public static bool run_NoBorder = false;                                // Run No Border Mode At Startup
        public static bool noBorder_msg  = true;                                // No Border Mode Info message box at startup
        public static bool selectColor_msg = true;
		
		/// <summary>
		/// Maps each command name to its Shortcut; Save_Settings writes one name=text line per
		/// entry and takes the text from showHotkeysList1.
		/// </summary>
		public static Dictionary<String, Shortcut> hotkeysList = new Dictionary<String, Shortcut>();
		/// <summary>
		/// Display text for each Shortcut; every Shortcut in hotkeysList needs an entry here, or
		/// Save_Settings stops at the first one that has none.
		/// </summary>
		public static Dictionary<Shortcut, String> showHotkeysList1 = new Dictionary<Shortcut, String>();
		public static int tab_index = 0;                                        // Selected Tab Color Selection gui
		
		// Selective GrayScale - Settings
	    public static int hue_SG = 20;
	    public static int saturation_SG = 100;
	    public static int brightness_SG = 100;
		// Selective Transparent - Settings
	    public static int hue_ST = 20;
	    public static int saturation_ST = 100;
	    public static int brightness_ST = 100;
		// Psychedelic - Settings
        public static int r_Psychedelic1 = 128;       // Red Filter 1
        public static int g_Psychedelic1 = 128;       // Green Filter 1
        public static int b_Psychedelic1 = 128;       // Blue Filter 1
        public static int r_Psychedelic2 = 200;       // Red Filter 2
        public static int g_Psychedelic2 = 200;       // Green Filter 2
        public static int b_Psychedelic2 = 200;       // Blue Filter 2
        public static int r_Psychedelic3 = 80;        // Red Filter 3
        public static int g_Psychedelic3 = 80;        // Green Filter 3
        public static int b_Psychedelic3 = 80;        // Blue Filter 3
		// Black and White max - Settings
        public static int contrast_BW_max = 10;
        public static int contrast_UniColor_max = 10;
		// Black and White Sketch - Settings
        public static int contrast_BW_Sketch = 10;
        public static int contrast_UniColor_Sketch = 10;
		//Custom Emboss - Settings
        public static int matrixTL_CE = -2;
        public static int matrixTM_CE = -1;
        public static int matrixTR_CE = 0;
        public static int matrixML_CE = -1;
        public static int matrixPixel_CE = 1;
        public static int matrixMR_CE = 1;
        public static int matrixBL_CE = 0;
        public static int matrixBM_CE = 1;
        public static int matrixBR_CE = 2;
        public static int convFactor_CE = 1;
        public static int convOffset_CE = 0;
        public static string combo_predef = "Color Emboss";
        // Brightness - Settings
        public static int step_Lighten = 25;            // Lighten Image
        public static int step_Darken = 25;             // Darken Image
        public static int step_Contrast_plus = 125;     // More Contrast
        public static int step_Contrast_minus = 90;     // Less Contrast
		// Colors - Settings
        public static int step_Color_plus_R = 25;       // More Red
        public static int step_Color_plus_G = 18;       // More Green
        public static int step_Color_plus_B = 25;       // More Blue

        public static int step_Color_minus_R = 18;      // Less Red
        public static int step_Color_minus_G = 25;      // Less Green
        public static int step_Color_minus_B = 18;      // Less Blue
		//Color Exceptions - Settings
        public static int step_Red_plus = 25;           // More Red       
        public static int step_Red_minus = 25;          // Less Red               
        public static int step_Green_plus = 25;         // More Green
        public static int step_Green_minus = 25;        // Less Green
        public static int step_Blue_plus = 25;          // More Blue
        public static int step_Blue_minus = 25;         // Less Blue
		// Open/Capture and Mix - Settings
        public static int om_transparency = 50;
        /// <summary>
        /// Operator name matched by exact, case-sensitive comparison in capture_mix2: AND, OR, XOR,
        /// PLUS, MINUS, MULTIPLICATION or DIVISION; any other value leaves the picture unchanged.
        /// </summary>
        public static string om_select_operator = "AND";
        /// <summary>
        /// When true, capture_mix2 inverts the enabled channels of the grab (255 minus the value)
        /// before the operator is applied.
        /// </summary>
        public static bool om_not_operator = false;
        /// <summary>
        /// Channel switches for both mix modes: a channel whose flag is false keeps the picture's
        /// value. Dissolve mode ignores them and always blends blue, green and red.
        /// </summary>
        public static bool om_red_channel = true;
        public static bool om_green_channel = true;
        public static bool om_blue_channel = true;
        public static bool om_alpha_channel = false;
        /// <summary>
        /// Direction of the lightness test in capture_mix1: true replaces picture pixels lighter
        /// than the grab, false replaces darker ones.
        /// </summary>
        public static bool om_lum_sup = true;

        #endregion

        #region News capture and merge methods
        /// <summary>
        /// Prepares a dissolve mix. It sets the grab size and origin, hides the form and its menus,
        /// enables the commands that need a picture and disables the size presets. It then sets
        /// capture_dissolving and starts timer_Capture_Mix, whose tick does the grab and the blend.
        /// </summary>
        private void menu_Capture_Dissolving_Click(object sender, System.EventArgs e)
        {
            #region Capture Screen
            // The capture keeps the size of the shown picture, which bp copies, so that it lines up
            // pixel for pixel with bp.
            if (picScreen.Image != null)
            {
                w = picScreen.Image.Width;
                h = picScreen.Image.Height;
            }

            else
            {
                // With no picture, the grab takes the picture box's own size.
                w = picScreen.Width;
                h = picScreen.Height;
            }

            // With a sizable frame, the grab origin is where the picture box sits on screen. Any
            // other border style keeps the previous x and y.
            if (this.FormBorderStyle == FormBorderStyle.Sizable)
            {
                x = picScreen.PointToScreen(Point.Empty).X;
                y = picScreen.PointToScreen(Point.Empty).Y;
            }

            else if (this.FormBorderStyle == FormBorderStyle.None)
            {
                // With no border, the form's own screen location is taken as the origin.
                x = Location.X;
                y = Location.Y;
            }

            // Hiding the form keeps it out of the grab. The grab itself runs later on the timer
            // tick, after this handler returns, and the tick's finally block shows the form again.
            this.SuspendLayout();
            this.Visible = false;
            toolTip1.Active = false;  // Tooltip Status - False

            // Context menu items are hidden here and made visible again in the tick's finally
            // block.
            foreach (MenuItem mi in contextMenu1.MenuItems)
                mi.Visible = false;

            // Normal size mode draws the picture unscaled from the box's top-left corner, so box
            // coordinates such as select_rect match bitmap pixels.
            picScreen.SizeMode = PictureBoxSizeMode.Normal;

            // Opacity goes to full unless the transparent window option is checked; the tick does
            // not restore the earlier value.
            if (menu_Transparent.Checked == false)
            {
                this.Opacity = 1.000;
            }

            // A picture will exist after the tick, so the commands that work on one are enabled
            // now.
            menu_CaptureandMix.Enabled = true;
            menu_OpenandMix.Enabled = true;
            menuSave.Enabled = true;
            menuPrint.Enabled = true;
            bool_cap = true;    // Captured Image Available
            menu_Thumbnail.Enabled = true;
            menu_Effects.Enabled = true;
            menu_Copy.Enabled = true;
            menu_selection.Enabled = true;

            temp_Text = string_Text;

            if (menu_Show_Size.Checked == true)
            {
                // Builds a title such as "400 x 300 - CaptureScreen" from the grab size.
                this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                temp_Text = string_Text;
            }
            else
                this.Text = string_Text;  // Only show image name
                
            
            menu_Size1.Enabled = false;
            menu_Size2.Enabled = false;
            menu_Size3.Enabled = false;
            menu_Size4.Enabled = false;
            menu_Size5.Enabled = false;
            menu_Set_Size.Enabled = false;
            #endregion

            // Each command sets only one mode flag. The tick tests capture_dissolving, then
            // capture_mix1, then capture_mix2, and clears all three when it is done.
            capture_dissolving = true;
            timer_Capture_Mix.Enabled = true;
        }

        /// <summary>
        /// Runs once per command. It backs up the shown picture, grabs the w by h screen area at x,
        /// y into bp2, combines bp2 into bp for whichever mode flag is set, and shows bp. Any
        /// exception ends the mix silently, but the finally block still stops the timer and
        /// restores the window and menus.
        /// </summary>
        private void timer_Capture_Mix_Tick(object sender, System.EventArgs e)
        {
            try
            {
                #region Если вход. изобр. есть - делаем его резирвную копию.
                // Skipped when nothing is shown, so no undo entry is made and bp keeps whatever it
                // held before.
                if (picScreen.Image != null)
                {
                    // Both copies are taken from the current picture: bp_undo goes to col_undo
                    // unchanged and bp receives the mix.
                    bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size); //Create Undo Bmp
                    col_undo.Add(bp_undo);
                    bp = new Bitmap(picScreen.Image, picScreen.Image.Size);
                }
                #endregion

                #region Захват экрана или указанной области в бит. bp2.
                // The previous grab is released before a new one replaces it.
                if (bp2 != null)
                    bp2.Dispose();
                bp2 = new Bitmap(w, h, PixelFormat.Format32bppArgb);
                
                // Win32 GDI capture: a memory DC compatible with the desktop DC holds a new
                // bitmap, and BitBlt copies the w by h screen area starting at x, y into it;
                // CaptureBlt includes layered windows in the copy.
                IntPtr hdesktop = GetDesktopWindow();
                IntPtr hwdc = GetWindowDC(hdesktop);
                IntPtr hmemdc = CreateCompatibleDC(hwdc);
                IntPtr hbitmap = CreateCompatibleBitmap(hwdc, w, h);
                IntPtr holdbitmap = SelectObject(hmemdc, hbitmap);
                BitBlt(hmemdc, 0, 0, w, h, hwdc, x, y, CopyPixelOperation.SourceCopy | CopyPixelOperation.CaptureBlt);
                bp2.Dispose();
                // FromHbitmap makes a GDI+ copy, so the GDI bitmap can be freed right after.
                bp2 = System.Drawing.Image.FromHbitmap(hbitmap);
                // The old bitmap goes back into the memory DC before DeleteObject, because GDI
                // cannot delete a bitmap still selected into a DC; the DCs are then freed in the
                // reverse order of their creation.
                SelectObject(hmemdc, holdbitmap);
                DeleteObject(hbitmap);
                DeleteDC(hmemdc);
                ReleaseDC(hdesktop, hwdc);
                #endregion

                #region Блокируем биты изобр-й в памяти.
                // Both bitmaps are locked as 32-bit ARGB, so each pixel is four bytes in blue,
                // green, red, alpha order.
                Rectangle rect_bp = new Rectangle(0, 0, bp.Width, bp.Height);
                Rectangle rect_bp2 = new Rectangle(0, 0, bp2.Width, bp2.Height);

                BitmapData bmpData = bp.LockBits(rect_bp,
                    ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

                BitmapData bmpData2 = bp2.LockBits(rect_bp2,
                    ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
                #endregion
                
                #region Указатели на блоки памяти первого и второго изображений.
                IntPtr ptr = bmpData.Scan0,
                       ptr2 = bmpData2.Scan0;
				#endregion

                #region Расчитываем длину массива байт для первого и второго изображений.
                // Stride is the number of bytes per row including padding, and offset is the
                // padding after each row's pixels; a 400-pixel row with a stride of 1600 gives an
                // offset of 0.
                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;
                int scanBytes = stride * bp.Height;
                int posScan = 0;

                // Both arrays take bp's length, and the second copy reads that many bytes from
                // bp2. This relies on bp2 having bp's size, which the handlers arrange by taking w
                // and h from the shown picture.
                byte[] rgbValues = new byte[scanBytes];
                byte[] rgbValues2 = new byte[scanBytes];
                #endregion

                #region Копируем значения RGB во в-й массив байт для двух изобр'ий.
                // The pixels are copied out to managed arrays, changed there, and only rgbValues
                // is copied back.
                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, scanBytes);
                System.Runtime.InteropServices.Marshal.Copy(ptr2, rgbValues2, 0, scanBytes);
                #endregion
                
                #region mix the images
                if (capture_dissolving)
                {
                    /* We replace the bp image (rgbValues) by a blend between the
                    bp (rgbValues) and the default screen capture image (rgbValues2).
                    
                    The blending coefficient depends of the om_transparency value.
                    A weighted average of both images */

                    double red,green,blue;
                    // At om_transparency 50, tempFac is 0.5, so a picture byte of 200 and a grab
                    // byte of 100 give 0.5 × 200 + 0.5 × 100 = 150; at 25 they give 0.75 × 200 +
                    // 0.25 × 100 = 175.
                    double tempFac = om_transparency/100.0;
                    // Rows and columns are walked in memory order, so (j, k) is the pixel whose
                    // bytes start at posScan.
                    for (int k = 0; k < bp.Height; k++)  // For each row
                        {
                            for (int j = 0; j < bp.Width; j++)
                            {
                                // A pixel is mixed when selection mode is off, when the selection
                                // rectangle is empty (zero width and height), or when the pixel
                                // lies strictly inside the rectangle; otherwise it keeps the
                                // picture's value.
                                if (!menu_selection.Checked ||
                                   ((select_rect.Width == 0 &&
                                   select_rect.Height == 0) ||
                                   (menu_selection.Checked == true &&
                                   PointInSelectRect(j, k) == true)))
                                {
                                    blue = (1-tempFac) * rgbValues[posScan] + tempFac * rgbValues2[posScan];
                                    green = (1-tempFac) * rgbValues[posScan + 1] + tempFac * rgbValues2[posScan + 1];
                                    red = (1-tempFac) * rgbValues[posScan + 2] + tempFac * rgbValues2[posScan + 2];

                                    // The casts truncate toward zero, so 150.9 becomes 150; alpha
                                    // at posScan + 3 is not blended.
                                    rgbValues[posScan] = (byte)blue;
                                    rgbValues[posScan + 1] = (byte)green;
                                    rgbValues[posScan + 2] = (byte)red;
                                }
                                // posScan advances four bytes per pixel whether or not the pixel
                                // was mixed, and by offset at the end of each row, so it stays on
                                // the current pixel.
                                posScan += 4;
                            } // For each column
                        posScan += offset;
                    } // For each row
                }
                                    
                else if (capture_mix1)
                {
                    /* We replace the pixel of bp image (here rgbValues) by the pixel
                    of the default screen image (rgbValues2) if the brightness of the
                    pixel of the bp image is superior (or inferior) to the brightness
                    of the pixel of the screen image */
                    
                    int r1, g1, b1, r2, g2, b2;
                    for (int k = 0; k < bp.Height; k++)  // For each row
                        {
                            for (int j = 0; j < bp.Width; j++)
                            {
                                if (!menu_selection.Checked ||
                                   ((select_rect.Width == 0 &&
                                   select_rect.Height == 0) ||
                                   (menu_selection.Checked == true &&
                                   PointInSelectRect(j, k) == true)))
                                {
                                    // posScan holds blue and posScan + 2 holds red.
                                    b1 = rgbValues[posScan];
                                    g1 = rgbValues[posScan + 1];
                                    r1 = rgbValues[posScan + 2];
                                    Color c1 = Color.FromArgb(r1, g1, b1);
                                    // GetBrightness is the HSL lightness, (max + min) / 2 of the
                                    // channels scaled to 0–1: white is 1, black is 0, and (200,
                                    // 200, 200) gives about 0.78.
                                    float lum1 = c1.GetBrightness();

                                    b2 = rgbValues2[posScan];
                                    g2 = rgbValues2[posScan + 1];
                                    r2 = rgbValues2[posScan + 2];
                                    Color c2 = Color.FromArgb(r2, g2, b2);
                                    float lum2 = c2.GetBrightness();

                                    // With om_lum_sup true, a picture pixel of lightness 0.78 over
                                    // a grab pixel of 0.20 is replaced by the grab on the enabled
                                    // channels, so the darker of the two shows; false keeps the
                                    // lighter one.
                                    if (om_lum_sup == true)
                                    {
                                        if (lum1 > lum2)
                                        {
                                            if (om_blue_channel == true)
                                                rgbValues[posScan] = rgbValues2[posScan];

                                            if (om_green_channel == true)
                                                rgbValues[posScan + 1] = rgbValues2[posScan + 1];

                                            if (om_red_channel == true)
                                                rgbValues[posScan + 2] = rgbValues2[posScan + 2];

                                            // Alpha is copied only when om_alpha_channel is set,
                                            // and that flag defaults to false.
                                            if (om_alpha_channel == true)
                                                rgbValues[posScan + 3] = rgbValues2[posScan + 3];
                                        }
                                    }

                                    else
                                    {
                                        // Equal lightness never triggers a copy in either
                                        // direction.
                                        if (lum1 < lum2)
                                        {
                                            if (om_blue_channel == true)
                                                rgbValues[posScan] = rgbValues2[posScan];

                                            if (om_green_channel == true)
                                                rgbValues[posScan + 1] = rgbValues2[posScan + 1];

                                            if (om_red_channel == true)
                                                rgbValues[posScan + 2] = rgbValues2[posScan + 2];

                                            if (om_alpha_channel == true)
                                                rgbValues[posScan + 3] = rgbValues2[posScan + 3];
                                        }
                                    }
                                }
                                posScan += 4;
                            } // For each column
                        posScan += offset;
                    } // For each row
                }
                                    
                else if (capture_mix2)
                {
                    /* We apply a boolean operator between the corresponding pixel
                    channels (A, R, G and B) of the two images */
                    
                    for (int k = 0; k < bp.Height; k++)  // For each row
                    {
                        for (int j = 0; j < bp.Width; j++)
                        {
                            if (!menu_selection.Checked ||
                               ((select_rect.Width == 0 &&
                               select_rect.Height == 0) ||
                               (menu_selection.Checked == true &&
                               PointInSelectRect(j, k) == true)))
                            {
                                // The inversion writes only into rgbValues2, which is never copied
                                // back to bp2, so it changes this pixel's operand and never the
                                // grab itself.
                                if (om_not_operator == true)
                                {
                                    if (om_blue_channel == true)
                                        rgbValues2[posScan] = (byte)(255 - rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues2[posScan + 1] = (byte)(255 - rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues2[posScan + 2] = (byte)(255 - rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues2[posScan + 3] = (byte)(255 - rgbValues2[posScan + 3]);

                                }

                                // Each operator works on whole bytes for each enabled channel; the
                                // name must match exactly, so "and" matches nothing.
                                if (om_select_operator == "AND")
                                {
                                    if (om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] & rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] & rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] & rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] & rgbValues2[posScan + 3]);
                                }

                                else if (om_select_operator == "OR")
                                {
                                    if (om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] | rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] | rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] | rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] | rgbValues2[posScan + 3]);
                                }

                                else if (om_select_operator == "XOR")
                                {
                                    if (om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] ^ rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] ^ rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] ^ rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] ^ rgbValues2[posScan + 3]);
                                }

                                else if (om_select_operator == "PLUS")
                                {
                                    // Byte casts wrap in the default unchecked context: 200 + 100
                                    // = 300 is stored as 44.
                                    if (om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] + rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] + rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] + rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] + rgbValues2[posScan + 3]);
                                }

                                else if (om_select_operator == "MINUS")
                                {
                                    // Results below zero wrap too: 100 − 200 = −100 is stored as
                                    // 156.
                                    if (om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] - rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] - rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] - rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] - rgbValues2[posScan + 3]);
                                }

                                else if (om_select_operator == "MULTIPLICATION")
                                {
                                    // Products wrap modulo 256: 20 × 20 = 400 is stored as 144.
                                    if (om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] * rgbValues2[posScan]);

                                    if (om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] * rgbValues2[posScan + 1]);

                                    if (om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] * rgbValues2[posScan + 2]);

                                    if (om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] * rgbValues2[posScan + 3]);
                                }

                                else if (om_select_operator == "DIVISION")
                                {
                                    // Integer division, so 200 / 3 gives 66; a zero divisor leaves
                                    // that channel unchanged.
                                    if (rgbValues2[posScan] != 0 && om_blue_channel == true)
                                        rgbValues[posScan] = (byte)(rgbValues[posScan] / rgbValues2[posScan]);

                                    if (rgbValues2[posScan + 1] != 0 && om_green_channel == true)
                                        rgbValues[posScan + 1] = (byte)(rgbValues[posScan + 1] / rgbValues2[posScan + 1]);

                                    if (rgbValues2[posScan + 2] != 0 && om_red_channel == true)
                                        rgbValues[posScan + 2] = (byte)(rgbValues[posScan + 2] / rgbValues2[posScan + 2]);

                                    if (rgbValues2[posScan + 3] != 0 && om_alpha_channel == true)
                                        rgbValues[posScan + 3] = (byte)(rgbValues[posScan + 3] / rgbValues2[posScan + 3]);
                                }
                            }
                            posScan += 4;
                        } // For each column
                        posScan += offset;
                    } // For each row
                }
                #endregion

                #region Копируем измененные байты в первое изображение
                // Only the picture's bytes are written back; bp2 is unlocked without changes.
                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, scanBytes);
                #endregion

                #region Разблокируем биты обработанного изображения в памяти.
                bp.UnlockBits(bmpData);
                bp2.UnlockBits(bmpData2);
                #endregion
                
                #region Присваиваем первому изображ. (PictureBox) обработанное изобр. из памяти и рисуем его
                // bp becomes the shown image; the next mix copies from it again into new bitmaps.
                picScreen.Image = bp;
                if (menu_Show_Size.Checked == true)
                {
                    this.Text =w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                    this.Text = string_Text;  // Only show image name
                #endregion
            } // End Try

            catch  // --catch-- //
            {
            } // End Catch
            
            finally  // --finally-- //
            {
                #region Show Captured Image
                // Stopping the timer here means each start of the timer leads to one mix, even
                // when the mix failed.
                timer_Capture_Mix.Enabled = false;
                toolTip1.Active = true;    // Tooltip Status - True
                
                foreach (MenuItem mi in contextMenu1.MenuItems)
                    mi.Visible = true;

                // The menu command's text names what its next click does, so "Show All" means the
                // simple menu is in effect and the extra items stay hidden.
                if (menu_full_menu.Text == "Show All")
                    Menus_visible_false();

                else
                    Menus_visible_true();

                // Layout suspended by the capture handler is resumed, and the form reappears with
                // the mixed picture.
                this.ResumeLayout();
                this.Refresh();
                this.Visible = true;
                #endregion

                // Clearing every mode flag keeps a later tick from reusing this command's mode.
                capture_dissolving = false;
                capture_mix1 = false;
                capture_mix2 = false;
            } // End finally
        }

        /// <summary>
        /// Does the same preparation as menu_Capture_Dissolving_Click but sets capture_mix1, so the
        /// tick swaps pixels by lightness.
        /// </summary>
        private void menu_Capture_Mix1_Click(object sender, System.EventArgs e)
        {
            #region Capture Screen
            if (picScreen.Image != null)
            {
                w = picScreen.Image.Width;
                h = picScreen.Image.Height;
            }

            else
            {
                w = picScreen.Width;
                h = picScreen.Height;
            }

            if (this.FormBorderStyle == FormBorderStyle.Sizable)
            {
                x = picScreen.PointToScreen(Point.Empty).X;
                y = picScreen.PointToScreen(Point.Empty).Y;
            }

            else if (this.FormBorderStyle == FormBorderStyle.None)
            {
                x = Location.X;
                y = Location.Y;
            }

            this.SuspendLayout();
            this.Visible = false;
            toolTip1.Active = false;  // Tooltip Status - False

            foreach (MenuItem mi in contextMenu1.MenuItems)
                mi.Visible = false;

            picScreen.SizeMode = PictureBoxSizeMode.Normal;

            if (menu_Transparent.Checked == false)
            {
                this.Opacity = 1.000;
            }

            menu_CaptureandMix.Enabled = true;
            menu_OpenandMix.Enabled = true;
            menuSave.Enabled = true;
            menuPrint.Enabled = true;
            bool_cap = true;    // Captured Image Available
            menu_Thumbnail.Enabled = true;
            menu_Effects.Enabled = true;
            menu_Copy.Enabled = true;
            menu_selection.Enabled = true;

            temp_Text = string_Text;

            if (menu_Show_Size.Checked == true)
            {
                this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                temp_Text = string_Text;
            }
            else
                this.Text = string_Text;  // Only show image name
                
            
            menu_Size1.Enabled = false;
            menu_Size2.Enabled = false;
            menu_Size3.Enabled = false;
            menu_Size4.Enabled = false;
            menu_Size5.Enabled = false;
            menu_Set_Size.Enabled = false;
            #endregion

            capture_mix1 = true;
            timer_Capture_Mix.Enabled = true;
        }

        /// <summary>
        /// Does the same preparation again but sets capture_mix2, so the tick combines channels
        /// with om_select_operator.
        /// </summary>
        private void menu_Capture_Mix2_Click(object sender, System.EventArgs e)
        {
            #region Capture Screen
            if (picScreen.Image != null)
            {
                w = picScreen.Image.Width;
                h = picScreen.Image.Height;
            }

            else
            {
                w = picScreen.Width;
                h = picScreen.Height;
            }

            if (this.FormBorderStyle == FormBorderStyle.Sizable)
            {
                x = picScreen.PointToScreen(Point.Empty).X;
                y = picScreen.PointToScreen(Point.Empty).Y;
            }

            else if (this.FormBorderStyle == FormBorderStyle.None)
            {
                x = Location.X;
                y = Location.Y;
            }

            this.SuspendLayout();
            this.Visible = false;
            toolTip1.Active = false;  // Tooltip Status - False

            foreach (MenuItem mi in contextMenu1.MenuItems)
                mi.Visible = false;

            picScreen.SizeMode = PictureBoxSizeMode.Normal;

            if (menu_Transparent.Checked == false)
            {
                this.Opacity = 1.000;
            }

            menu_CaptureandMix.Enabled = true;
            menu_OpenandMix.Enabled = true;
            menuSave.Enabled = true;
            menuPrint.Enabled = true;
            bool_cap = true;    // Captured Image Available
            menu_Thumbnail.Enabled = true;
            menu_Effects.Enabled = true;
            menu_Copy.Enabled = true;
            menu_selection.Enabled = true;

            temp_Text = string_Text;

            if (menu_Show_Size.Checked == true)
            {
                this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                temp_Text = string_Text;
            }
            else
                this.Text = string_Text;  // Only show image name
                
            
            menu_Size1.Enabled = false;
            menu_Size2.Enabled = false;
            menu_Size3.Enabled = false;
            menu_Size4.Enabled = false;
            menu_Size5.Enabled = false;
            menu_Set_Size.Enabled = false;
            #endregion

            capture_mix2 = true;
            timer_Capture_Mix.Enabled = true;
        }
        #endregion

        #region Save and apply user settings - Program Exit
        /// <summary>
        /// Settings are saved on close only when autosave is on; Save_Settings runs first, then
        /// Options.Save_Hotkeys_List.
        /// </summary>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			if (autosave == true)
			{
				Save_Settings();
				Options.Save_Hotkeys_List();
			}
		}

        /// <summary>
        /// Rewrites CS_UserSettings.txt in the application folder as name=value lines: the general
        /// options, a blank line, then one line per hotkey. Any failure is ignored.
        /// </summary>
        private void Save_Settings()
        {
            try
            {
                // The old file is removed first, so a failure after this point can leave no
                // settings file or a partial one.
                if (File.Exists(Application.StartupPath + @"\CS_UserSettings.txt") == true)
                {
                    File.Delete(Application.StartupPath + @"\CS_UserSettings.txt");
                }

                using (StreamWriter sw = File.CreateText(Application.StartupPath + @"\CS_UserSettings.txt"))
                {                    
                    sw.WriteLine("showHotkeys={0}", showHotkeys.ToString());
                    // Opacity is stored inverted as a percentage: an opacity of 0.5 writes
                    // transparency=50, and 0.25 writes 75.
                    sw.WriteLine("transparency={0}", (100 * (1 - opacity)).ToString());
                    sw.WriteLine("delay_time={0}", delay_time.ToString());
                    sw.WriteLine("topMost={0}", topMost.ToString());
                    sw.WriteLine("autosave={0}", autosave.ToString());
                    sw.WriteLine("tooltip={0}", tooltip.ToString());
                    sw.WriteLine("showall={0}", showall.ToString());
                    sw.WriteLine("jpg_quality={0}", jpg_quality.ToString());
                    sw.WriteLine("run_NoBorder={0}", run_NoBorder.ToString());
                    sw.WriteLine("noBorder_msg={0}", noBorder_msg.ToString());
                    sw.WriteLine("selectColor_msg={0}", selectColor_msg.ToString());
					sw.WriteLine("");

                    foreach (KeyValuePair<String, Shortcut> kv in hotkeysList)
                    {
                        // Each line pairs the command name with the shortcut's display text. A
                        // shortcut missing from showHotkeysList1 throws, and the empty catch ends
                        // the save there, keeping the lines already written.
                        sw.WriteLine(kv.Key + "=" + showHotkeysList1[kv.Value]);
                    }

                    sw.Close();
                }
            }

            catch
            {
            }
        } 
        #endregion

        #region Menus and Visibility
        
        /// <summary>
        /// Toggles between the simple and the full context menu and records the choice in showall.
        /// It then reopens the menu at lastPoint_context so the change shows at once.
        /// </summary>
        private void menu_full_menu_Click(object sender, System.EventArgs e)
        {
            if (menu_full_menu.Text == "Show All")
            {
                Menus_visible_true();
                menu_full_menu.Text = "Simple Menu";
                showall = true;
                // Under Mono the closed menu's pointer release is still queued: handled once the
                // reopened menu holds the pointer, it keeps dialogs opened from there from clicks.
                Application.DoEvents();
                contextMenu1.Show(picScreen, lastPoint_context);
            }

            else
            {
                Menus_visible_false();
                menu_full_menu.Text = "Show All";
                showall = false;
                Application.DoEvents();
                contextMenu1.Show(picScreen, lastPoint_context);
            }
        }

        /// <summary>
        /// Shows the 18 items that the simple menu hides; Menus_visible_false hides the same list,
        /// so an item added to one must be added to the other.
        /// </summary>
        private void Menus_visible_true()
        {
            menu_bar2.Visible = true;
            menu_bar3.Visible = true;
            menu_bar4.Visible = true;
            menu_bar5.Visible = true;
            menu_bar6.Visible = true;
            menu_bar7.Visible = true;
            menu_more_commands.Visible = true;
            menu_Open.Visible = true;
            menu_Image_Size.Visible = true;
            menu_Thumbnail.Visible = true;
            menu_Effects.Visible = true;
            menu_EffectsSettings.Visible = true;
            menu_Transparent.Visible = true;
            menu_Top.Visible = true;
            menu_No_Border_Mode.Visible = true;
            menu_selection.Visible = true;
            menu_Options.Visible = true;
            menu_Exit.Visible = true;
        }

        private void Menus_visible_false()
        {
            menu_bar2.Visible = false;
            menu_bar3.Visible = false;
            menu_bar4.Visible = false;
            menu_bar5.Visible = false;
            menu_bar6.Visible = false;
            menu_bar7.Visible = false;
            menu_more_commands.Visible = false;
            menu_Open.Visible = false;
            menu_Image_Size.Visible = false;
            menu_Thumbnail.Visible = false;
            menu_Effects.Visible = false;
            menu_EffectsSettings.Visible = false;
            menu_Transparent.Visible = false;
            menu_Top.Visible = false;
            menu_No_Border_Mode.Visible = false;
            menu_selection.Visible = false;
            menu_Options.Visible = false;
            menu_Exit.Visible = false;
        }
        #endregion

        #region Screenshot Selection
        /// <summary>
        /// Draws the selection rectangle as a dashed orange-red outline while selection mode is on.
        /// Otherwise the transparent pen draws nothing visible, so the outline is gone after the
        /// Invalidate in menu_selection_Click.
        /// </summary>
        private void picScreen_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
        {
            if (menu_selection.Enabled)
            {
                if (menu_selection.Checked == true)
                {
                    using (Pen p = new Pen(Color.OrangeRed, 1.0f))
                    {
                        p.DashStyle = DashStyle.Dash;
                        e.Graphics.DrawRectangle(p, select_rect);
                    }
                }

                else
                {
                    using (Pen p = new Pen(Color.Transparent, 1.0f))
                    {
                        p.DashStyle = DashStyle.Dash;
                        e.Graphics.DrawRectangle(p, select_rect);
                    }
                }
            }
        }

        /// <summary>
        /// Toggles selection mode and its cross cursor. Turning it off repaints the picture box so
        /// the outline disappears; turning it on does not repaint, so the outline appears on the
        /// next paint.
        /// </summary>
        private void menu_selection_Click(object sender, System.EventArgs e)
        {
            if (menu_selection.Enabled)
            {
                menu_selection.Checked = !menu_selection.Checked;

                if (menu_selection.Checked == true)
                    this.Cursor = Cursors.Cross;

                else
                {
                    picScreen.Invalidate();
                    this.Cursor = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// Uses strict bounds: for a rectangle at (10, 10) of size 5 by 5, Right and Bottom are 15,
        /// so only x and y from 11 to 14 count and the outline's own pixels are left out. The
        /// parameters hide the grab origin fields x and y.
        /// </summary>
        private bool PointInSelectRect(int x, int y)
        {
            if (x > select_rect.Left && x < select_rect.Right &&
                y > select_rect.Top && y < select_rect.Bottom)
                return true;

            return false;
        }
		#endregion

        #region Custom Fonctions
        /// <summary>
        /// Forces a full garbage collection on each tick of its timer; any exception is ignored.
        /// </summary>
        private void Timer_GCTick(object sender, System.EventArgs e)
        {
            try
            {
                GC.Collect();
            }

            catch
            {
            }
        }

        #endregion
		
    } // End captureScreenCS
} // End namespace
