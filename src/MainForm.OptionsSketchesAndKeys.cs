/*
 * Handles the options dialog and the settings file, maps user hotkeys onto the context menu,
 * applies the sketch and emboss effects, switches the borderless view, and handles keys and the
 * first mouse press on the picture. Settings live in shared fields: ParseSettingsFile or
 * SetDefaultSettings fill them, menu_Options_Click applies them, and SethotkeysList and SetHotkeys
 * copy shortcuts between hotkeysList and the menu items, matched by item Text. Each effect pushes
 * a copy of the current picture onto col_undo and works on a second copy, bp, through locked
 * 32-bit pixel buffers; Convolution applies whatever 3x3 kernel the matrix fields hold to bp.
 */
#region

using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;

#endregion

namespace CaptureScreen
{
	public partial class MainForm : Form
	{
		#region menu_Options

		/// <summary>
		/// Opens the options dialog and re-applies the settings held in the shared fields only when
		/// ok is true after it closes. TopMost is off while the dialog is open and is then set from
		/// topMost, whether or not ok is true.
		/// </summary>
		void menu_Options_Click(object sender, EventArgs e)
		{
			TopMost = false;
			// Copies the shortcuts now on the menu into hotkeysList before the dialog opens, so
			// the dialog starts from the keys in use.
			SethotkeysList();
			// Cleared before the dialog so that a true left over from an earlier call cannot apply
			// settings after a cancel.
			ok = false;
			Options options = new Options();
			options.ShowDialog();
			if (ok) {
				// Shortcut display follows showHotkeys on three menu levels; items nested any
				// deeper keep their current setting.
				if (showHotkeys) {
					foreach (MenuItem menu_item_parent in contextMenu1.MenuItems) {
						menu_item_parent.ShowShortcut = true;
						if (menu_item_parent.IsParent) {
							foreach (MenuItem menu_item_child in menu_item_parent.MenuItems) {
								menu_item_child.ShowShortcut = true;
								if (menu_item_child.IsParent) {
									foreach (MenuItem menu_item_sub_child in menu_item_child.MenuItems) {
										menu_item_sub_child.ShowShortcut = true;
									}
								}
							}
						}
					}
				} else {
					foreach (MenuItem menu_item_parent in contextMenu1.MenuItems) {
						menu_item_parent.ShowShortcut = false;
						if (menu_item_parent.IsParent) {
							foreach (MenuItem menu_item_child in menu_item_parent.MenuItems) {
								menu_item_child.ShowShortcut = false;
								if (menu_item_child.IsParent) {
									foreach (MenuItem menu_item_sub_child in menu_item_child.MenuItems) {
										menu_item_sub_child.ShowShortcut = false;
									}
								}
							}
						}
					}
				}

				// Both capture timers use the same delay; the parser limits it to 1 to 60000, and
				// Timer.Interval is in milliseconds.
				timer_Capture_Normal.Interval = delay_time;
				timer_Capture_Mix.Interval = delay_time;
				// Opacity is applied only while transparency mode is on or no picture is shown.
				if (menu_Transparent.Checked || picScreen.Image == null)
					Opacity = opacity;
				// showall picks the full or the short menu; the item's text names the other
				// choice.
				if (showall) {
					Menus_visible_true();
					menu_full_menu.Text = "Simple Menu";
				} else {
					Menus_visible_false();
					menu_full_menu.Text = "Show All";
				}

				// Puts hotkeysList, as the dialog left it, back onto the menu items.
				SetHotkeys();
			}

			TopMost = topMost;
			menu_Top.Checked = topMost;
		}
		/// <summary>
		/// Reads CS_UserSettings.txt from the program folder in a fixed order: showHotkeys, a
		/// transparency percent, the delay, topMost, optional groups, then command=hotkey lines.
		/// Each value is the text after the first '='; a line with no '=' is parsed whole, since
		/// IndexOf gives -1. Any out-of-range value or exception shows one message and resets every
		/// field through SetDefaultSettings, which also overwrites values already read.
		/// </summary>
		void ParseSettingsFile()
		{
			try {
				string str;
				using (StreamReader sr = new StreamReader(Application.StartupPath + "\\CS_UserSettings.txt")) {
					str = sr.ReadLine();
					showHotkeys = bool.Parse(str.Substring(str.IndexOf('=') + 1));
					str = sr.ReadLine();
					// The file stores transparency as a percent: 30 gives (100 - 30) / 100 = 0.7.
					// The check below accepts 10 to 90, i.e. opacity 0.1 to 0.9.
					opacity = (100 - double.Parse(str.Substring(str.IndexOf('=') + 1))) / 100;
					if (opacity < 0.1 || opacity > 0.9) {
						// TopMost is off while the message box is open and is then set from
						// topMost, which still holds its earlier value here because the file's
						// topMost line comes later.
						TopMost = false;
						MessageBox.Show("CS_UserSettings.txt could not be read.\r\n\r\nRestoring default settings", "CaptureScreen");
						TopMost = topMost;
						menu_Top.Checked = topMost;
						SetDefaultSettings();
						return;
					}
					str = sr.ReadLine();
					delay_time = int.Parse(str.Substring(str.IndexOf('=') + 1));
					// Accepted delays run from 1 to 60000; zero or a negative value resets
					// everything.
					if (delay_time < 1 || delay_time > 60000) {
						TopMost = false;
						MessageBox.Show("CS_UserSettings.txt could not be read.\r\n\r\nRestoring default settings", "CaptureScreen");
						TopMost = topMost;
						menu_Top.Checked = topMost;
						SetDefaultSettings();
						return;
					}
					str = sr.ReadLine();
					topMost = bool.Parse(str.Substring(str.IndexOf('=') + 1));
					str = sr.ReadLine();

					// An empty fifth line ends the settings part of a file that stops after
					// topMost; it is consumed here, so the hotkey loop starts on the next line.
					// End of file gives null, which passes this test and then fails in Substring,
					// landing in the catch.
					if (str != "") {
						autosave = bool.Parse(str.Substring(str.IndexOf('=') + 1));
						str = sr.ReadLine();
						tooltip = bool.Parse(str.Substring(str.IndexOf('=') + 1));
						str = sr.ReadLine();
						showall = bool.Parse(str.Substring(str.IndexOf('=') + 1));
						str = sr.ReadLine();
						jpg_quality = long.Parse(str.Substring(str.IndexOf('=') + 1));
						if (jpg_quality < 0 || jpg_quality > 100) {
							TopMost = false;
							MessageBox.Show("CS_UserSettings.txt could not be read.\r\n\r\nRestoring default settings", "CaptureScreen");
							TopMost = topMost;
							menu_Top.Checked = topMost;
							SetDefaultSettings();
							return;
						}

						str = sr.ReadLine();

						// The same test for the group of three flags; after them one more line,
						// the separator before the hotkey lines, is read and discarded.
						if (str != "") {
							run_NoBorder = bool.Parse(str.Substring(str.IndexOf('=') + 1));
							str = sr.ReadLine();
							noBorder_msg = bool.Parse(str.Substring(str.IndexOf('=') + 1));
							str = sr.ReadLine();
							selectColor_msg = bool.Parse(str.Substring(str.IndexOf('=') + 1));
							str = sr.ReadLine();
						}
					}

					string[] result = null;
					string command = "";
					string userHotkeyS = "";
					// Each remaining line is command=hotkey name, looked up in
					// Options.showHotkeysList2. Commands not already in hotkeysList are skipped,
					// while a line without '=', including a blank one, throws on result[1] and
					// resets all settings.
					while ((str = sr.ReadLine()) != null) {
						result = str.Split('=');
						command = result[0];
						userHotkeyS = result[1];
						if (hotkeysList.ContainsKey(command)) {
							hotkeysList[command] = Options.showHotkeysList2[userHotkeyS];
						}
					}
				}

			} catch {
				// A missing file, a short file or any parse failure ends here.
				TopMost = false;
				MessageBox.Show("CS_UserSettings.txt could not be read.\r\n\r\nRestoring default settings", "CaptureScreen");
				TopMost = topMost;
				menu_Top.Checked = topMost;
				SetDefaultSettings();
				return;
			}
			return;
		}
		/// <summary>
		/// Static, so it writes the shared setting fields directly; it covers every field the
		/// parser reads, so a half-read file leaves none of its values behind.
		/// </summary>
		public static void SetDefaultSettings()
		{
			showHotkeys = DefaultSettings.showHotkeys;
			opacity = DefaultSettings.opacity;
			delay_time = DefaultSettings.delay_time;
			topMost = DefaultSettings.topMost;
			autosave = DefaultSettings.autosave;
			tooltip = DefaultSettings.tooltip;
			showall = DefaultSettings.showall;
			jpg_quality = DefaultSettings.jpg_quality;
			run_NoBorder = DefaultSettings.run_NoBorder;
			noBorder_msg = DefaultSettings.noBorder_msg;
			selectColor_msg = DefaultSettings.selectColor_msg;

			// InitHotkeysList runs before the list is taken, so hotkeysList receives
			// DefaultSettings' list in its initial state.
			DefaultSettings.InitHotkeysList();
			hotkeysList = DefaultSettings.hotkeysList;
		}
		/// <summary>
		/// Sets each menu item's Shortcut from hotkeysList, keyed by the item's Text, for top-level
		/// items and two levels below; items whose Text is not a key keep their shortcut.
		/// </summary>
		void SetHotkeys()
		{
			// Mono's Shortcut setter keeps the old key in the menu's table; taken off the menu,
			// the items drop their old keys there, and put back they add the new ones.
			MenuItem[] items = new MenuItem[contextMenu1.MenuItems.Count];
			contextMenu1.MenuItems.CopyTo(items, 0);
			contextMenu1.MenuItems.Clear();
			try {
				// An exception stops the remaining assignments but is swallowed, and the items are
				// still put back by AddRange below in their original order.
				foreach (MenuItem menu_item_parent in items) {
					if (hotkeysList.ContainsKey(menu_item_parent.Text)) {
						menu_item_parent.Shortcut = hotkeysList[menu_item_parent.Text];
					}
					if (menu_item_parent.IsParent) {
						foreach (MenuItem menu_item_child in menu_item_parent.MenuItems) {
							if (hotkeysList.ContainsKey(menu_item_child.Text)) {
								menu_item_child.Shortcut = hotkeysList[menu_item_child.Text];
							}
							if (menu_item_child.IsParent) {
								foreach (MenuItem menu_item_sub_child in menu_item_child.MenuItems) {
									if (hotkeysList.ContainsKey(menu_item_sub_child.Text)) {
										menu_item_sub_child.Shortcut = hotkeysList[menu_item_sub_child.Text];
									}
								}
							}
						}
					}
				}
			} catch {
			}
			// Runs even after a failure; without it the context menu would be left empty.
			contextMenu1.MenuItems.AddRange(items);
		}
		/// <summary>
		/// Mirror of SetHotkeys: reads each item's current Shortcut back into hotkeysList under its
		/// Text, over the same three levels. Only existing keys are updated and none is added, so
		/// the key set of hotkeysList decides which items are tracked.
		/// </summary>
		void SethotkeysList()
		{
			try {
				foreach (MenuItem menu_item_parent in contextMenu1.MenuItems) {
					if (hotkeysList.ContainsKey(menu_item_parent.Text)) {
						hotkeysList[menu_item_parent.Text] = menu_item_parent.Shortcut;
					}
					if (menu_item_parent.IsParent) {
						foreach (MenuItem menu_item_child in menu_item_parent.MenuItems) {
							if (hotkeysList.ContainsKey(menu_item_child.Text)) {
								hotkeysList[menu_item_child.Text] = menu_item_child.Shortcut;
							}
							if (menu_item_child.IsParent) {
								foreach (MenuItem menu_item_sub_child in menu_item_child.MenuItems) {
									if (hotkeysList.ContainsKey(menu_item_sub_child.Text)) {
										hotkeysList[menu_item_sub_child.Text] = menu_item_sub_child.Shortcut;
									}
								}
							}
						}
					}
				}
			} catch {
			}
		}

		#endregion


		#region Effetcts

		/// <summary>
		/// Pencil-sketch effect: the current picture goes into col_undo first so the step can be
		/// undone, then a sharpening kernel runs on the colour copy bp, followed by grayscale and
		/// contrast passes on the same pixels.
		/// </summary>
		void menu_BW_Sketch_Click(object sender, EventArgs e)
		{
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

			//Sketch filter
			matrixTL = 0;
			// Centre 11, the four edge neighbours -2, corners 0; the weights sum to 3 and
			// convFactor is 3, so flat areas keep their value (11*100 - 8*100 = 300, / 3 = 100)
			// and edges are pushed toward 0 or 255.
			matrixTM = -2;
			matrixTR = 0;
			matrixML = -2;
			matrixPixel = 11;
			matrixMR = -2;
			matrixBL = 0;
			matrixBM = -2;
			matrixBR = 0;
			convFactor = 3;
			convOffset = 0;

			try {
				Convolution();

				Rectangle r = new Rectangle(0, 0, bp.Width, bp.Height);

				// Format32bppArgb stores each pixel as blue, green, red and alpha bytes;
				// correction is the row padding beyond Width * 4 bytes, skipped after each row.
				BitmapData bmpData = bp.LockBits(r, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

				IntPtr ptr = bmpData.Scan0;
				int stride = bmpData.Stride;

				int correction = stride - bp.Width * 4;
				int bytesQty = stride * bp.Height;

				byte[] bytes = new byte[bytesQty];

				// Copy the RGB values into the array.
				Marshal.Copy(ptr, bytes, 0, bytesQty);

				//convert to gray scale
				byte blue, green, red;

				int index = 0;
				for (int y = 0; y < bp.Height; y++) {
					for (int x = 0; x < bp.Width; x++) {
						// A pixel changes when selection mode is off, when the selection rectangle
						// is empty, or when PointInSelectRect accepts it.
						if (!menu_selection.Checked || ((select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked && PointInSelectRect(x, y)))) {
							blue = bytes[index];
							green = bytes[index + 1];
							red = bytes[index + 2];

							// Luminance weights: pure red 255 becomes (byte)76.245 = 76. All three
							// colour bytes get that value; alpha stays.
							bytes[index] = bytes[index + 1] = bytes[index + 2] =
								((byte)(0.299 * red + 0.587 * green + 0.114 * blue));
						}
						index += 4;
					}
					index += correction;
				}

				//contrast
				double c;

				index = 0;
				for (int y = 0; y < bp.Height; y++) {
					for (int x = 0; x < bp.Width; x++) {
						if (!menu_selection.Checked || ((select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked && PointInSelectRect(x, y)))) {
							blue = bytes[index];
							green = bytes[index + 1];
							red = bytes[index + 2];

							//Contrast red
							c = red / 255.0;
							c -= 0.5;
							c *= contrast_BW_Sketch;
							c += 0.5;
							c *= 255;
							if (c < 0.0)
								c = 0;
							if (c > 255.0)
								c = 255;
							bytes[index + 2] = (byte)c;

							//Contrast green
							c = green / 255.0;
							c -= 0.5;
							c *= contrast_BW_Sketch;
							c += 0.5;
							c *= 255;
							if (c < 0.0)
								c = 0;
							if (c > 255.0)
								c = 255;
							bytes[index + 1] = (byte)c;

							//Contrast blue
							c = blue / 255.0;
							c -= 0.5;
							c *= contrast_BW_Sketch;
							c += 0.5;
							c *= 255;
							if (c < 0.0)
								c = 0;
							if (c > 255.0)
								c = 255;
							bytes[index] = (byte)c;

						}
						index += 4;
					}
					index += correction;
				}

				// Copy the RGB values back to the bitmap
				Marshal.Copy(bytes, 0, ptr, bytesQty);

				// Unlock the bits.
				bp.UnlockBits(bmpData);

				// bp becomes the shown picture; the copy taken before the change stays in
				// col_undo.
				picScreen.Image = bp;

				// The title is rebuilt from w, h and string_Text; temp_Text keeps string_Text for
				// later title changes.
				if (menu_Show_Size.Checked) {
					Text = w + " x " + h + " - " + string_Text;
					temp_Text = string_Text;
				} else {
					Text = string_Text;
				}
			} catch {
				// ignored
			}
		}
		/// <summary>
		/// Applies the 3x3 kernel in matrixTL..matrixBR to bp's blue, green and red bytes, divides
		/// by convFactor and adds convOffset. It reads from pixelBufferBak, an untouched copy of
		/// bp's pixels, so each result uses original neighbours rather than ones already filtered
		/// in this pass. bp must not be locked by the caller when this runs.
		/// </summary>
		void Convolution()
		{
			try {
				BitmapData bmpData = bp.LockBits(new Rectangle(0, 0, bp.Width, bp.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
				BitmapData bmpData_Backup = bp_undo.LockBits(new Rectangle(0, 0, bp_undo.Width, bp_undo.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

				int stride = bmpData.Stride;
				// offset reaches the third row of the window; index always points at the window's
				// top-left pixel, and results go to its centre at index + 4 + stride.
				int offset = stride * 2;
				IntPtr scan0 = bmpData.Scan0;
				int byteCount = stride * bp.Height;

				byte[] pixelBuffer = new byte[byteCount];
				byte[] pixelBufferBak = new byte[byteCount];

				Marshal.Copy(scan0, pixelBuffer, 0, byteCount);
				Marshal.Copy(scan0, pixelBufferBak, 0, byteCount);

				// After W - 2 windows index has moved W*4 - 8 bytes; adding stride + 8 - W*4 lands
				// on the start of the next row. The outer one-pixel frame is never written, and
				// images under 3 pixels wide or high are left unchanged.
				int correction = stride + 8 - bp.Width * 4;
				int nWidth = bp.Width - 2;
				int nHeight = bp.Height - 2;

				int nPixel;
				int index = 0;

				for (int y = 0; y < nHeight; y++) {
					for (int x = 0; x < nWidth; x++) {
						// The selection test uses the window's top-left x, y, one pixel up and
						// left of the pixel written.
						if (!menu_selection.Checked || ((select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked && PointInSelectRect(x, y)))) {
							nPixel = (((((pixelBufferBak[index + 2] * matrixTL) + (pixelBufferBak[index + 6] * matrixTM)) + (pixelBufferBak[index + 10] * matrixTR)) + ((pixelBufferBak[index + 2 + stride] * matrixML) + (pixelBufferBak[index + 6 + stride] * matrixPixel))) + (pixelBufferBak[index + 10 + stride] * matrixMR)) + ((pixelBufferBak[index + 2 + offset] * matrixBL) + (pixelBufferBak[index + 6 + offset] * matrixBM)) + (pixelBufferBak[index + 10 + offset] * matrixBR);
							// Integer division truncates toward zero before the offset is added,
							// then the sum is clamped to a byte. index + 6 is red, + 5 green, + 4
							// blue; alpha is left alone.
							nPixel = nPixel / convFactor + convOffset;
							if (nPixel < 0)
								nPixel = 0;
							if (nPixel > 255)
								nPixel = 255;
							pixelBuffer[index + 6 + stride] = (byte)nPixel;

							nPixel = (((((pixelBufferBak[index + 1] * matrixTL) + (pixelBufferBak[index + 5] * matrixTM)) + (pixelBufferBak[index + 9] * matrixTR)) + ((pixelBufferBak[index + 1 + stride] * matrixML) + (pixelBufferBak[index + 5 + stride] * matrixPixel))) + (pixelBufferBak[index + 9 + stride] * matrixMR)) + ((pixelBufferBak[index + 1 + offset] * matrixBL) + (pixelBufferBak[index + 5 + offset] * matrixBM)) + (pixelBufferBak[index + 9 + offset] * matrixBR);
							nPixel = nPixel / convFactor + convOffset;
							if (nPixel < 0)
								nPixel = 0;
							if (nPixel > 255)
								nPixel = 255;
							pixelBuffer[index + 5 + stride] = (byte)nPixel;

							nPixel = (((((pixelBufferBak[index] * matrixTL) + (pixelBufferBak[index + 4] * matrixTM)) + (pixelBufferBak[index + 8] * matrixTR)) + ((pixelBufferBak[index + stride] * matrixML) + (pixelBufferBak[index + 4 + stride] * matrixPixel))) + (pixelBufferBak[index + 8 + stride] * matrixMR)) + ((pixelBufferBak[index + offset] * matrixBL) + (pixelBufferBak[index + 4 + offset] * matrixBM)) + (pixelBufferBak[index + 8 + offset] * matrixBR);
							nPixel = nPixel / convFactor + convOffset;
							if (nPixel < 0)
								nPixel = 0;
							if (nPixel > 255)
								nPixel = 255;
							pixelBuffer[index + 4 + stride] = (byte)nPixel;
						}

						index += 4;
					}
					index += correction;
				}

				// Only pixelBuffer is written back to bp; any exception is swallowed and the
				// calling effect carries on.
				Marshal.Copy(pixelBuffer, 0, scan0, byteCount);

				bp.UnlockBits(bmpData);
				bp_undo.UnlockBits(bmpData_Backup);
			} catch {
				// ignored
			}
		}
		/// <summary>
		/// The same sketch as the black-and-white one, after which pixels darker than a threshold
		/// are painted in a colour the user picks. Cancelling the colour dialog returns before any
		/// undo entry is made.
		/// </summary>
		void menu_UniColor_Sketch_Click(object sender, EventArgs e)
		{
			// TopMost is on while the colour dialog is open and is set back from topMost on both
			// paths.
			TopMost = true;
			if (colorDialog1.ShowDialog() == DialogResult.OK) {
				red_user = colorDialog1.Color.R;
				green_user = colorDialog1.Color.G;
				blue_user = colorDialog1.Color.B;
				TopMost = topMost;
			} else {
				TopMost = topMost;
				return;
			}

			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

			//Sketch filter
			matrixTL = 0;
			matrixTM = -2;
			matrixTR = 0;
			matrixML = -2;
			matrixPixel = 11;
			matrixMR = -2;
			matrixBL = 0;
			matrixBM = -2;
			matrixBR = 0;
			convFactor = 3;
			convOffset = 0;

			try {

				Convolution();

				Rectangle r = new Rectangle(0, 0, bp.Width, bp.Height);

				BitmapData bmpData = bp.LockBits(r, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

				IntPtr ptr = bmpData.Scan0;
				int stride = bmpData.Stride;

				int correction = stride - bp.Width * 4;
				int bytesQty = stride * bp.Height;

				byte[] bytes = new byte[bytesQty];

				Marshal.Copy(ptr, bytes, 0, bytesQty);

				//convert to gray scale
				byte blue, green, red;

				int index = 0;
				for (int y = 0; y < bp.Height; y++) {
					for (int x = 0; x < bp.Width; x++) {
						if (!menu_selection.Checked || ((select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked && PointInSelectRect(x, y)))) {
							blue = bytes[index];
							green = bytes[index + 1];
							red = bytes[index + 2];

							bytes[index] = bytes[index + 1] = bytes[index + 2] =
								((byte)(0.299 * red + 0.587 * green + 0.114 * blue));
						}
						index += 4;
					}
					index += correction;
				}

				//contrast and user color

				double gray;
				double c;

				index = 0;
				for (int y = 0; y < bp.Height; y++) {
					for (int x = 0; x < bp.Width; x++) {
						if (!menu_selection.Checked || ((select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked && PointInSelectRect(x, y)))) {
							blue = bytes[index];
							green = bytes[index + 1];
							red = bytes[index + 2];

							//Contrast red
							c = red / 255.0;
							c -= 0.5;
							c *= contrast_UniColor_Sketch;
							c += 0.5;
							c *= 255;
							if (c < 0.0)
								c = 0;
							if (c > 255.0)
								c = 255;
							bytes[index + 2] = (byte)c;

							//Contrast green
							c = green / 255.0;
							c -= 0.5;
							c *= contrast_UniColor_Sketch;
							c += 0.5;
							c *= 255;
							if (c < 0.0)
								c = 0;
							if (c > 255.0)
								c = 255;
							bytes[index + 1] = (byte)c;

							//Contrast blue
							c = blue / 255.0;
							c -= 0.5;
							c *= contrast_UniColor_Sketch;
							c += 0.5;
							c *= 255;
							if (c < 0.0)
								c = 0;
							if (c > 255.0)
								c = 255;
							bytes[index] = (byte)c;

							blue = bytes[index];
							green = bytes[index + 1];
							red = bytes[index + 2];

							// Gray is measured after contrast, and the threshold rises with
							// contrast_UniColor_Sketch: below 10, pixels under 100 are painted;
							// from 10 to under 20, under 200; from 20 up, under 220. With factor
							// 15 a pixel of gray 150 takes the user colour, while lighter pixels
							// keep their contrasted gray.
							gray = 0.299 * red + 0.587 * green + 0.114 * blue;

							if (contrast_UniColor_Sketch < 10) {
								if (gray < 100) {
									bytes[index] = (byte)(blue_user);
									bytes[index + 1] = (byte)(green_user);
									bytes[index + 2] = (byte)(red_user);
								}
							} else if (contrast_UniColor_Sketch >= 10 && contrast_UniColor_Sketch < 20) {
								if (gray < 200) {
									bytes[index] = (byte)(blue_user);
									bytes[index + 1] = (byte)(green_user);
									bytes[index + 2] = (byte)(red_user);
								}
							} else if (contrast_UniColor_Sketch >= 20) {
								if (gray < 220) {
									bytes[index] = (byte)(blue_user);
									bytes[index + 1] = (byte)(green_user);
									bytes[index + 2] = (byte)(red_user);
								}
							}
						}
						index += 4;
					}
					index += correction;
				}

				// Copy the RGB values back to the bitmap
				Marshal.Copy(bytes, 0, ptr, bytesQty);

				// Unlock the bits.
				bp.UnlockBits(bmpData);

				picScreen.Image = bp;

				if (menu_Show_Size.Checked) {
					Text = w + " x " + h + " - " + string_Text;
					temp_Text = string_Text;
				} else {
					Text = string_Text;
				}
			} catch {
				// ignored
			}
		}
		/// <summary>
		/// Grayscale emboss: bp is made gray first and the kernel runs afterwards, so the relief
		/// has no colour.
		/// </summary>
		void menu_GrayScale_Emboss_Click(object sender, EventArgs e)
		{
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

			//Emboss_G filter
			matrixTL = 2;
			matrixTM = 0;
			matrixTR = 0;
			matrixML = 0;
			matrixPixel = -1;
			matrixMR = 0;
			matrixBL = 0;
			matrixBM = 0;
			matrixBR = -1;
			convFactor = 1;
			convOffset = 128;

			try {
				Rectangle r = new Rectangle(0, 0, bp.Width, bp.Height);

				BitmapData bmpData = bp.LockBits(r, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

				IntPtr ptr = bmpData.Scan0;
				int stride = bmpData.Stride;

				int correction = stride - bp.Width * 4;
				int bytesQty = stride * bp.Height;

				byte[] bytes = new byte[bytesQty];

				// Copy the RGB values into the array.
				Marshal.Copy(ptr, bytes, 0, bytesQty);

				byte blue, green, red;

				int index = 0;
				for (int y = 0; y < bp.Height; y++) {
					for (int x = 0; x < bp.Width; x++) {
						if (!menu_selection.Checked || ((select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked && PointInSelectRect(x, y)))) {
							blue = bytes[index];
							green = bytes[index + 1];
							red = bytes[index + 2];

							bytes[index] = bytes[index + 1] = bytes[index + 2] =
								((byte)(0.299 * red + 0.587 * green + 0.114 * blue));
						}
						index += 4;
					}
					index += correction;
				}

				// Copy the RGB values back to the bitmap
				Marshal.Copy(bytes, 0, ptr, bytesQty);

				// Unlock the bits.
				bp.UnlockBits(bmpData);

				// The lock above is released first because Convolution locks bp itself, and
				// locking an already locked bitmap fails.
				Convolution();

				picScreen.Image = bp;

				if (menu_Show_Size.Checked) {
					Text = w + " x " + h + " - " + string_Text;
					temp_Text = string_Text;
				} else {
					Text = string_Text;
				}
			} catch {
				// ignored
			}
		}
		/// <summary>
		/// Colour emboss: with no grayscale pass each channel is filtered on its own, using the
		/// kernel, factor and offset from the *_CE fields, which this file only reads.
		/// </summary>
		void menu_Color_Emboss_Click(object sender, EventArgs e)
		{
			bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
			col_undo.Add(bp_undo);

			bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

			matrixTL = matrixTL_CE;
			matrixTM = matrixTM_CE;
			matrixTR = matrixTR_CE;
			matrixML = matrixML_CE;
			matrixPixel = matrixPixel_CE;
			matrixMR = matrixMR_CE;
			matrixBL = matrixBL_CE;
			matrixBM = matrixBM_CE;
			matrixBR = matrixBR_CE;
			convFactor = convFactor_CE;
			convOffset = convOffset_CE;

			try {
				Convolution();

				picScreen.Image = bp;
				if (menu_Show_Size.Checked) {
					Text = w + " x " + h + " - " + string_Text;
					temp_Text = string_Text;
				} else {
					Text = string_Text;
				}
			} catch {
				// ignored
			}
		}
		#endregion Effetcts


		#region No Border Mode
		/// <summary>
		/// Toggles a frameless view that keeps the picture at the same place on screen; nothing
		/// happens while the form is maximized.
		/// </summary>
		void menu_No_Border_Mode_Click(object sender, EventArgs e)
		{
			if (WindowState == FormWindowState.Maximized)
				return;

			menu_No_Border_Mode.Checked = !menu_No_Border_Mode.Checked;

			if (menu_No_Border_Mode.Checked) {
				// The form is hidden and layout suspended while its border, position and size
				// change, so the steps in between are not drawn.
				Visible = false;
				SuspendLayout();
				// Moving the form to where the picture sits on screen keeps the image in place when
				// the frame disappears; leaving this mode moves it back by the frame's offset.
				Location = picScreen.PointToScreen(Point.Empty);
				FormBorderStyle = FormBorderStyle.None;

				if (menu_Transparent.Checked)
					picScreen.BackColor = Color.Transparent;
				else
					picScreen.BackColor = Color.Gainsboro;

				// Without stretching, the form takes the picture size w by h; a stretched picture
				// keeps the current size.
				if (picScreen.SizeMode != PictureBoxSizeMode.StretchImage) {
					Width = w;
					Height = h;
				}

				ResumeLayout();
				Refresh();
				Visible = true;

				// temp_Text saves the current title so that turning the size display off brings it
				// back. With a capture (bool_cap) the size shown is w by h, otherwise the picture
				// box size.
				if (menu_Show_Size.Checked) {
					temp_Text = Text;
					if (bool_cap) {
						Text = w + " x " + h + " - " + string_Text;
					} else {
						Text = picScreen.Width + " x " + picScreen.Height + " - " + string_Text;
					}
				} else {
					Text = temp_Text;
				}

				if (anbm != null)
					anbm.Close();

				// Any open help window is closed above so only one exists; a new one opens only
				// when all three flags allow it.
				if (show_AboutNoBorderMode && !run_NoBorder && noBorder_msg) {
					anbm = new AboutNoBorderMode();
					anbm.Show();
				}
			} else {
				Visible = false;
				SuspendLayout();
				FormBorderStyle = FormBorderStyle.Sizable;
				// With the frame back, the picture sits one frame offset right of and below the
				// form's corner; subtracting that offset from Left and Top returns it to its
				// earlier screen spot, e.g. an 8-pixel border and 31-pixel caption move the form 8
				// left and 31 up.
				Left -= picScreen.PointToScreen(Point.Empty).X - Left;
				Top -= picScreen.PointToScreen(Point.Empty).Y - Top;

				if (menu_Transparent.Checked)
					picScreen.BackColor = Color.Transparent;
				else
					picScreen.BackColor = Color.GhostWhite;

				ResumeLayout();
				Refresh();
				Visible = true;

				if (menu_Show_Size.Checked) {
					temp_Text = Text;
					if (picScreen.Image != null) {
						Text = w + " x " + h + " - " + string_Text;
					} else {
						Text = picScreen.Width + " x " + picScreen.Height + " - " + string_Text;
					}
				} else {
					Text = temp_Text;
				}

				if (anbm != null)
					anbm.Close();
			}
		}
		#endregion No Border Mode

		/// <summary>
		/// Shortcut values are Keys combinations, so the cast lets keyData be compared with item
		/// shortcuts; for a key under a disabled menu the base call is skipped and false is
		/// returned.
		/// </summary>
		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			// Mono runs the shortcut of an item under a disabled menu (Effects while there is no
			// picture); as on Windows, such a key runs nothing.
			return !UnderDisabledMenu(contextMenu1, (Shortcut)keyData, false) && base.ProcessCmdKey(ref msg, keyData);
		}

		/// <summary>
		/// Searches the whole menu tree. disabled turns true below any disabled item, and from
		/// there on an item whose Shortcut equals key makes the result true; an item's own Enabled
		/// flag affects only its children.
		/// </summary>
		static bool UnderDisabledMenu(Menu menu, Shortcut key, bool disabled)
		{
			foreach (MenuItem item in menu.MenuItems)
				if ((disabled && item.Shortcut == key) || UnderDisabledMenu(item, key, disabled || !item.Enabled))
					return true;
			return false;
		}

		/// <summary>
		/// Any key first clears the colour-pick and selective modes, even when the form is
		/// maximized and nothing else happens.
		/// </summary>
		void MainForm_KeyDown(object sender, KeyEventArgs e)
		{
			color_dbclic = false;
			selective_GrayScale = colorToTransparent = selectiveTransparent = false;
			if (WindowState == FormWindowState.Maximized)
				return;

			// Checks run Alt, then Shift, then Control, then plain arrows, so Alt+Shift+Right
			// takes the Alt branch. Alt resizes by 10 and Shift by 1, Up lowering the height;
			// Control moves by 10 and a plain arrow by 1.
			if (e.KeyCode == Keys.Right && e.Alt) {
				Width += 10;
			} else if (e.KeyCode == Keys.Left && e.Alt) {
				Width -= 10;
			} else if (e.KeyCode == Keys.Up && e.Alt) {
				Height -= 10;
			} else if (e.KeyCode == Keys.Down && e.Alt) {
				Height += 10;
			} else if (e.KeyCode == Keys.Right && e.Shift) {
				Width += 1;
			} else if (e.KeyCode == Keys.Left && e.Shift) {
				Width -= 1;
			} else if (e.KeyCode == Keys.Up && e.Shift) {
				Height -= 1;
			} else if (e.KeyCode == Keys.Down && e.Shift) {
				Height += 1;
			} else if (e.KeyCode == Keys.Right && e.Control) {
				Left += 10;
			} else if (e.KeyCode == Keys.Left && e.Control) {
				Left -= 10;
			} else if (e.KeyCode == Keys.Up && e.Control) {
				Top -= 10;
			} else if (e.KeyCode == Keys.Down && e.Control) {
				Top += 10;
			} else if (e.KeyCode == Keys.Right) {
				Left += 1;
			} else if (e.KeyCode == Keys.Left) {
				Left -= 1;
			} else if (e.KeyCode == Keys.Up) {
				Top -= 1;
			} else if (e.KeyCode == Keys.Down) {
				Top += 1;
			}
		}
		/// <summary>
		/// A left press in enabled selection mode, outside colour-pick mode, starts a new selection
		/// at the pointer, even when maximized.
		/// </summary>
		void picScreen_MouseDown(object sender, MouseEventArgs e)
		{
			if (!color_dbclic && menu_selection.Enabled && menu_selection.Checked && e.Button == MouseButtons.Left) {
				// The rectangle starts with zero size at the press point, select_point keeps the
				// anchor, and Invalidate asks for a repaint.
				select_rect = new Rectangle(e.X, e.Y, 0, 0);
				select_point.X = e.X;
				select_point.Y = e.Y;
				picScreen.Invalidate();
			} else if (WindowState == FormWindowState.Maximized) {
				return;
			} else if (e.Button == MouseButtons.Right && !menu_selection.Checked) {
				return;
			} else {
				mouseDown = true;
				lastPoint = new Point(e.X, e.Y);
			}
		}
	}
}
