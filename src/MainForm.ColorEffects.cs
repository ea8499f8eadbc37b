/*
 * Menu handlers that apply per-pixel color effects to the image shown in picScreen: brightening,
 * darkening, adding to or subtracting from the blue, green and red channels, keeping a single
 * channel, or zeroing one channel. Every handler follows the same sequence: it adds a copy of the
 * current image to col_undo as an undo snapshot, makes a second working copy in bp, locks its
 * pixels as 32-bit ARGB, copies them into a byte array, edits the chosen channel bytes, copies
 * them back, unlocks, and shows bp. When menu_selection is checked and select_rect is not 0 by 0,
 * only pixels that PointInSelectRect accepts are changed; otherwise the whole image is. Each
 * handler ends by rewriting the window title from string_Text, prefixed with w and h when
 * menu_Show_Size is checked.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace CaptureScreen
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Raises the blue, green and red bytes of each affected pixel by step_Lighten, capping
        /// each at 255 and leaving alpha alone, so pixels move toward white; repeated clicks stack
        /// because each one starts from the image the previous click left in picScreen.
        /// </summary>
        private void menu_Lighten_Click(object sender, EventArgs e)
        {

            // The snapshot is built from picScreen.Image before any edit and added to col_undo, so
            // the pre-effect image can be brought back. These lines run outside the try, so a null
            // picScreen.Image throws to the caller instead of being swallowed, and the col_undo
            // entry stays even if a later step inside the try fails.
            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            // A second, separate copy is edited so the snapshot already stored in col_undo is not
            // changed by the pixel work below.
            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            // Any exception thrown inside is caught by the empty catch below and discarded; if
            // that happens before picScreen.Image is reassigned, the displayed image stays as it
            // was.
            try
            {

                // The lock covers the whole bitmap; the selection is applied per pixel in the
                // loop, not by shrinking this rectangle.
                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                // Locking as Format32bppArgb gives a fixed layout of four bytes per pixel whatever
                // format the copy has, and ReadWrite is needed because the edited bytes are
                // written back through the same pointer before UnlockBits.
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                // Scan0 is the address of the first byte of the top row; bytes are copied out of
                // it and back into it with Marshal.Copy rather than edited in place.
                IntPtr ptr = bmpData.Scan0;

                // Stride is the byte length of one row in the locked buffer, which can be larger
                // than width times four when rows are padded.
                int stride = bmpData.Stride;
                // Offset is the padding at the end of each row, skipped after the last pixel of
                // every row. For a 10-pixel-wide row the pixels take 40 bytes; with a stride of 40
                // the offset is 0 and i simply runs on into the next row.
                int offset = stride - bp.Width * 4;

                // In 32bpp ARGB memory order each pixel is four bytes: blue at i, green at i+1,
                // red at i+2 and alpha at i+3.
                int bytePixel = 4;

                // Count covers every row including padding, so a single Marshal.Copy moves the
                // whole buffer; a 10 x 5 image with a stride of 40 gives 200 bytes.
                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                // Pixel bytes are copied into the managed array so they can be read and edited by
                // index without unsafe pointer code.
                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                // Temp is an int so a sum above 255 can be detected and capped before it is cast
                // back to a byte.
                int temp = 0;
                // i is the array index of the current pixel's blue byte; it advances by four per
                // column and by offset per row, so it stays in step with (col, row).
                int i = 0;
                // Rows run top to bottom and columns left to right, matching the order of bytes in
                // the buffer.
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        // A pixel is changed when selection mode is off, when select_rect has both
                        // width and height zero, which treats the whole image as selected, or when
                        // PointInSelectRect accepts the bitmap coordinates col and row. A
                        // rectangle with only one zero side still goes through PointInSelectRect.
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Blue first. With step_Lighten at 70, a byte of 200 gives 270, which
                            // is capped to 255; without the cap the cast would wrap 270 to 14 and
                            // the pixel would turn dark.
                            temp = rgbValues[i + 0] + step_Lighten;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 0] = (byte)temp;

                            // Green gets the same add-and-cap treatment as blue.
                            temp = rgbValues[i + 1] + step_Lighten;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 1] = (byte)temp;

                            // Red last; alpha at i+3 is never touched, so transparency is kept.
                            temp = rgbValues[i + 2] + step_Lighten;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 2] = (byte)temp;

                        }

                        // Moves to the next pixel whether or not this one was changed, so pixels
                        // outside the selection keep their place in the index.
                        i += bytePixel;
                    }

                    // Steps over the row padding so i lands on the first pixel of the next row.
                    i += offset;
                }

                // The edited bytes must go back into the locked buffer before UnlockBits; bytes
                // written after the unlock would not reach the bitmap.
                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // Only now does the display switch to the edited copy; the previous
                // picScreen.Image is what the snapshot in col_undo was taken from.
                picScreen.Image = bp;

                // The title is rebuilt after every effect. With menu_Show_Size checked it is w, "
                // x ", h, " - " and string_Text, so w at 800 and h at 600 give "800 x 600 - "
                // followed by string_Text, and temp_Text is set to string_Text; otherwise the
                // title is string_Text alone and temp_Text is left as it was.
                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch {

            }

        }

        /// <summary>
        /// Mirror of the lighten handler: lowers blue, green and red by step_Darken with a floor of
        /// 0, so pixels move toward black; the undo snapshot, selection rule and title update are
        /// the same.
        /// </summary>
        private void menu_Darken_Click(object sender, EventArgs e)
        {

            // Snapshot first, as in every effect here, so each click adds exactly one entry to
            // col_undo.
            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                // Offset is zero whenever stride equals width times four; any larger stride leaves
                // padding that is skipped at each row end.
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        // Same selection rule as the other effects: every pixel unless selection
                        // mode is on and select_rect is not 0 by 0.
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // With step_Darken at 50, a byte of 30 gives -20, which is floored to
                            // 0; uncapped, the cast would wrap -20 to 236 and a dark pixel would
                            // turn bright.
                            temp = rgbValues[i + 0] - step_Darken;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 0] = (byte)temp;

                            // Green is lowered and floored the same way.
                            temp = rgbValues[i + 1] - step_Darken;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 1] = (byte)temp;

                            // Red last; alpha is left unchanged.
                            temp = rgbValues[i + 2] - step_Darken;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 2] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    // Row padding is skipped here, never edited, so it is copied back as it was
                    // read.
                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The darkened copy replaces the displayed image.
                picScreen.Image = bp;

                // Same title rule as the lighten handler: w and h are shown only while
                // menu_Show_Size is checked.
                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Adds a separate amount to each channel, step_Color_plus_B to blue, step_Color_plus_G to
        /// green and step_Color_plus_R to red, each capped at 255, so the tint can be shifted
        /// toward any mix of the three.
        /// </summary>
        private void menu_Color_plus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            // The working copy bp is distinct from bp_undo, so editing it cannot alter the stored
            // snapshot.
            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                // After this copy the array holds the pixels in B, G, R, A order, row by row,
                // including any padding.
                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Blue takes the blue step. Example with all three steps at 20: a
                            // pixel with B 100, G 250, R 0 becomes B 120, G 255 (270 capped), R
                            // 20.
                            temp = rgbValues[i + 0] + step_Color_plus_B;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 0] = (byte)temp;

                            // Green uses its own step, which can differ from the blue and red
                            // ones.
                            temp = rgbValues[i + 1] + step_Color_plus_G;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 1] = (byte)temp;

                            // Red sits at i+2, not i+0, because the locked ARGB buffer stores
                            // bytes in B, G, R, A order.
                            temp = rgbValues[i + 2] + step_Color_plus_R;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 2] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    // Jumps over any padding to the start of the next row.
                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The tinted copy becomes the shown image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Counterpart of the color-plus handler: subtracts step_Color_minus_B, step_Color_minus_G
        /// and step_Color_minus_R from blue, green and red, each floored at 0.
        /// </summary>
        private void menu_Color_minus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                // A 1 x 1 image has a count of one stride, at least four bytes, so even the
                // smallest image takes one pass of the loop.
                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        // Pixels outside an active selection keep their original bytes, since they
                        // are read into the array and written back unchanged.
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Example with all three steps at 30: B 10, G 128, R 255 becomes B 0
                            // (-20 floored), G 98, R 225.
                            temp = rgbValues[i + 0] - step_Color_minus_B;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 0] = (byte)temp;

                            temp = rgbValues[i + 1] - step_Color_minus_G;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 1] = (byte)temp;

                            // Red is reduced by its own step; a red step of 0 leaves red as it
                            // was.
                            temp = rgbValues[i + 2] - step_Color_minus_R;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 2] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The reduced copy replaces the shown image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Changes only the red byte at i+2 by adding step_Red_plus with a cap of 255; blue, green
        /// and alpha are written back with their original values because the whole buffer is copied
        /// back.
        /// </summary>
        private void menu_Red_plus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                // temp holds only the red sum in this handler.
                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Example with step_Red_plus at 40: red 230 becomes 255 (270 capped)
                            // and red 100 becomes 140.
                            temp = rgbValues[i + 2] + step_Red_plus;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 2] = (byte)temp;

                        }

                        // Four bytes per pixel even though only one is changed.
                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The display shows the copy with the stronger red.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Subtracts step_Red_minus from the red byte alone, flooring it at 0; blue, green and
        /// alpha keep their values.
        /// </summary>
        private void menu_Red_minus_Click(object sender, EventArgs e)
        {

            // The snapshot lets a single undo reverse this red reduction.
            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        // Same selection rule as the other effects, with col and row as bitmap
                        // pixel coordinates.
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Example with step_Red_minus at 40: red 25 gives -15, floored to 0,
                            // while red 200 becomes 160.
                            temp = rgbValues[i + 2] - step_Red_minus;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 2] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The copy with less red replaces the shown image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Adds step_Green_plus to the green byte at i+1 only, capped at 255.
        /// </summary>
        private void menu_Green_plus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                // Count is stride times height, so padding bytes are included in the copy and
                // returned unchanged.
                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Example with step_Green_plus at 60: green 220 gives 280, capped to
                            // 255, and green 50 becomes 110.
                            temp = rgbValues[i + 1] + step_Green_plus;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 1] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The greener copy becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Subtracts step_Green_minus from the green byte at i+1 only, floored at 0.
        /// </summary>
        private void menu_Green_minus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                // Padding per row is the stride minus four bytes for each pixel in the row.
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Example with step_Green_minus at 60: green 40 gives -20, floored to
                            // 0, and green 180 becomes 120.
                            temp = rgbValues[i + 1] - step_Green_minus;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 1] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The copy with less green replaces the shown image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }
            }
            catch
            {

            }

        }

        /// <summary>
        /// Adds step_Blue_plus to the blue byte at i+0 only, capped at 255.
        /// </summary>
        private void menu_Blue_plus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Blue is the first byte of each pixel in this layout. Example with
                            // step_Blue_plus at 30: blue 240 gives 270, capped to 255.
                            temp = rgbValues[i + 0] + step_Blue_plus;
                            if (temp > 255)
                            {
                                temp = 255;
                            }
                            rgbValues[i + 0] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The bluer copy becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }
            }
            catch
            {

            }

        }

        /// <summary>
        /// Subtracts step_Blue_minus from the blue byte at i+0 only, floored at 0.
        /// </summary>
        private void menu_Blue_minus_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int temp = 0;
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {

                            // Example with step_Blue_minus at 30: blue 20 gives -10, floored to 0,
                            // and blue 100 becomes 70.
                            temp = rgbValues[i + 0] - step_Blue_minus;
                            if (temp < 0)
                            {
                                temp = 0;
                            }
                            rgbValues[i + 0] = (byte)temp;

                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The copy with less blue replaces the shown image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }
            }
            catch
            {

            }

        }

        /// <summary>
        /// Keeps only the red channel by setting the blue and green bytes of each affected pixel to
        /// 0; red and alpha keep their values, so the affected area shows shades of red only.
        /// </summary>
        private void menu_Red_only_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                // No temp is declared here because bytes are set to 0 rather than summed and
                // clamped.
                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {
                            // Example: a pixel stored as B 10, G 20, R 30, A 255 becomes 0, 0, 30,
                            // 255.
                            rgbValues[i + 0] = 0;
                            rgbValues[i + 1] = 0;
                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The red-only copy becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Keeps only the green channel by zeroing blue at i+0 and red at i+2.
        /// </summary>
        private void menu_Green_only_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {
                            // Example: B 10, G 20, R 30 becomes 0, 20, 0; green and alpha are left
                            // as they were.
                            rgbValues[i + 0] = 0;
                            rgbValues[i + 2] = 0;
                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The green-only copy becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Keeps only the blue channel by zeroing green at i+1 and red at i+2.
        /// </summary>
        private void menu_Blue_only_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {
                            // Example: B 10, G 20, R 30 becomes 10, 0, 0; blue and alpha are left
                            // as they were.
                            rgbValues[i + 1] = 0;
                            rgbValues[i + 2] = 0;
                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The blue-only copy becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Removes red by zeroing the byte at i+2 while blue and green stay, the reverse of the
        /// red-only effect.
        /// </summary>
        private void menu_Red_null_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {
                            // Example: B 10, G 20, R 30 becomes 10, 20, 0. Running it twice gives
                            // the same result as once, but each click still adds an undo snapshot.
                            rgbValues[i + 2] = 0;
                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The copy without red becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Removes green by zeroing the byte at i+1 while blue and red stay.
        /// </summary>
        private void menu_Green_null_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {
                            // Example: B 10, G 20, R 30 becomes 10, 0, 30.
                            rgbValues[i + 1] = 0;
                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The copy without green becomes the displayed image.
                picScreen.Image = bp;

                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

        /// <summary>
        /// Removes blue by zeroing the byte at i+0 while green and red stay.
        /// </summary>
        private void menu_Blue_null_Click(object sender, EventArgs e)
        {

            bp_undo = new Bitmap(picScreen.Image, picScreen.Image.Size);
            col_undo.Add(bp_undo);

            bp = new Bitmap(picScreen.Image, picScreen.Image.Size);

            try
            {

                Rectangle rect = new Rectangle(0, 0, bp.Width, bp.Height);
                System.Drawing.Imaging.BitmapData bmpData = bp.LockBits(rect,
                    System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb);

                IntPtr ptr = bmpData.Scan0;

                int stride = bmpData.Stride;
                int offset = stride - bp.Width * 4;

                int bytePixel = 4;

                int count = stride * bp.Height;

                byte[] rgbValues = new byte[count];

                System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, count);

                int i = 0;
                for (int row = 0; row < bp.Height; ++row)
                {
                    for (int col = 0; col < bp.Width; ++col)
                    {
                        if (menu_selection.Checked == false || (select_rect.Width == 0 && select_rect.Height == 0) || (menu_selection.Checked == true && PointInSelectRect(col, row)))
                        {
                            // Example: B 10, G 20, R 30 becomes 0, 20, 30.
                            rgbValues[i + 0] = 0;
                        }

                        i += bytePixel;
                    }

                    i += offset;
                }

                System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, count);
                bp.UnlockBits(bmpData);

                // The copy without blue becomes the displayed image.
                picScreen.Image = bp;

                // Title rule shared by every effect: size prefix from w and h only while
                // menu_Show_Size is checked, and temp_Text updated only in that branch.
                if (menu_Show_Size.Checked == true)
                {
                    this.Text = w.ToString() + " x " + h.ToString() + " - " + string_Text;
                    temp_Text = string_Text;
                }
                else
                {
                    this.Text = string_Text;
                }

            }
            catch
            {

            }

        }

    }
}
