/*
 * Runs the settings form's pixel previews and checks its numeric inputs. A double-click on the
 * transparency source picture samples the colour under the cursor. On a copy of that picture it
 * then clears the alpha of every pixel whose hue, saturation and brightness lie within the
 * tolerances held in MainForm. Three test buttons each build a copy of the psychedelic source in
 * which every blue, green and red byte becomes a stored constant minus that byte. Each preview
 * locks the copy's bits, edits a managed byte array, copies it back and puts the copy in the
 * result picture box, disposing the earlier result unless it is the source. The Validated handlers
 * parse and normalise each text box and set or clear a mark in errorProvider1; Apply buttons copy
 * values into static MainForm fields only when their boxes carry no mark, and the previews read
 * only those fields, so a typed value counts once Validated and then Apply have run.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace CaptureScreen
{
    public partial class EffectsSettings : System.Windows.Forms.Form
    {
        /// <summary>
        /// Handles a double-click on the transparency source picture: samples one colour, makes
        /// matching pixels of a copy transparent and shows the copy in pictureBox2_ST. The
        /// tolerances come from MainForm.hue_ST, saturation_ST and brightness_ST, so edits in the
        /// text boxes take effect only after Apply.
        /// </summary>
        private void pictureBox1_ST_DoubleClick(object sender, System.EventArgs e)
        {
            // Declared outside the try so the catch can dispose the copy when any later step
            // throws.
            Bitmap bitmap = null;
            try
            {
                // The work is done on a copy at the image's own size, so the source picture is
                // only read and each double-click starts from it rather than from the previous
                // result.
                bitmap = new Bitmap(pictureBox1_ST.Image, pictureBox1_ST.Image.Size);

                // Control.MousePosition is in screen coordinates, which is why the form's Location
                // has to be taken off before the bitmap can be indexed.
                int x = Control.MousePosition.X
                        - this.Location.X
                        - MainForm.border_w
                        - 4;
                int y = Control.MousePosition.Y
                        - this.Location.Y
                        - MainForm.border_h
                        - 22;

                // The mouse position is turned into bitmap coordinates by removing the form
                // origin, the MainForm border sizes and fixed offsets of 4 and 22. If the click
                // lands outside the bitmap, GetPixel throws and the catch drops the copy, leaving
                // the result picture unchanged.
                Color pixelColor = bitmap.GetPixel(x, y);

                // The sampled alpha is replaced by 255; GetHue, GetSaturation and GetBrightness
                // read only R, G and B, so the three values below are the same either way.
                int A = 255;
                int R = pixelColor.R;
                int G = pixelColor.G;
                int B = pixelColor.B;

                Color color = Color.FromArgb(A, R, G, B);

                // For a grey sample (R = G = B) GetHue and GetSaturation both return 0, so with
                // the default tolerances every grey pixel and every red within 20 degrees of hue 0
                // would match.
                float color_hue = color.GetHue();
                float color_saturation = color.GetSaturation();
                float color_brightness = color.GetBrightness();

                // The rectangle spans the whole bitmap, so every pixel is read into the buffer and
                // written back.
                Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
                // Locking as Format32bppArgb gives four bytes per pixel in memory order blue,
                // green, red, alpha, whatever the bitmap's stored format, and the offsets 0 to 3
                // used below rely on that order.
                BitmapData bitmapData = bitmap.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

                IntPtr iptr = bitmapData.Scan0;

                // Rows are addressed by Stride, the byte length of one locked row, not by the
                // pixel width.
                int widthInBytes = bitmapData.Stride;
                // Size of the whole locked area; for example, a 10 by 5 bitmap with a stride of 40
                // gives 200 bytes.
                int totalBytes = widthInBytes * bitmap.Height;

                byte[] pixelBufferArr = new byte[totalBytes];

                // The pixels are copied to a managed array, edited there and copied back before
                // UnlockBits; changes made only to the array would never reach the bitmap.
                Marshal.Copy(iptr, pixelBufferArr, 0, totalBytes);

                {
                    int R1 = 0, G1 = 0, B1 = 0;
                    Color color1;

                    float color1_hue, color1_saturation, color1_brightness;
                    float diff_hue, diff_saturation, diff_brightness;
                    int index;

                    // The loops reuse x and y, since the clicked position is no longer needed once
                    // the sample is taken. The walk goes column by column, which still visits
                    // every pixel exactly once.
                    for (x = 0; x < bitmap.Width; x++)
                    {
                        for (y = 0; y < bitmap.Height; y++)
                        {
                            // Byte offset of pixel (x, y): for x = 3, y = 2 and a stride of 40 it
                            // is 12 + 80 = 92, so blue is at 92, green at 93, red at 94 and alpha
                            // at 95.
                            index = (x * 4) + (y * widthInBytes);
                            B1 = pixelBufferArr[0 + index];
                            G1 = pixelBufferArr[1 + index];
                            R1 = pixelBufferArr[2 + index];
                            // The three-argument FromArgb builds an opaque colour and ignores the
                            // pixel's own alpha, so pixels that are already transparent are still
                            // compared by their RGB values.
                            color1 = Color.FromArgb(R1, G1, B1);

                            color1_hue = color1.GetHue();
                            color1_saturation = color1.GetSaturation();
                            color1_brightness = color1.GetBrightness();

                            // Hue is an angle from 0 to 360, so values near both ends are close. A
                            // difference above 180 is wrapped: 350 against 10 gives 340, which
                            // becomes 20.
                            diff_hue = Math.Abs(color1_hue - color_hue);
                            if (diff_hue > 180)
                                diff_hue = 360 - diff_hue;

                            diff_saturation = Math.Abs(color1_saturation - color_saturation);
                            diff_brightness = Math.Abs(color1_brightness - color_brightness);
                            // A difference equal to the tolerance still matches, so a tolerance of
                            // 0 matches exactly the sampled colour. Saturation and brightness
                            // tolerances are entered as percentages and scaled to the 0 to 1 range
                            // of the Color getters.
                            if (
                                diff_hue <= MainForm.hue_ST
                                && diff_saturation <= MainForm.saturation_ST / 100f
                                && diff_brightness <= MainForm.brightness_ST / 100f
                                )
                            {
                                // Only the alpha byte is zeroed, so the pixel keeps its RGB but
                                // draws fully transparent. With the defaults of 20, 100 and 100
                                // the saturation and brightness tests always pass, since both
                                // differences lie between 0 and 1, and hue alone decides.
                                pixelBufferArr[3 + index] = 0;
                            }
                        }
                    }
                }

                // The edited buffer goes back into the locked memory before UnlockBits commits it
                // to the bitmap.
                Marshal.Copy(pixelBufferArr, 0, iptr, totalBytes);
                bitmap.UnlockBits(bitmapData);

                // The last result is released; the source picture, shown here at first, is kept.
                if (pictureBox2_ST.Image != pictureBox1_ST.Image) pictureBox2_ST.Image.Dispose();
                // From here the picture box holds the new bitmap, and the next successful
                // double-click disposes it through the check above.
                pictureBox2_ST.Image = bitmap;
            }
            catch { if (bitmap != null) bitmap.Dispose(); };
        }

        /// <summary>
        /// Copies the three tolerances into the MainForm fields that the double-click handler
        /// reads. It does nothing if any box carries an error text: errorProvider1 returns an empty
        /// string for a control without one, and the Validated handlers clear the text on success.
        /// </summary>
        private void button_Apply_ST_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_Hue_ST) != ""
                || errorProvider1.GetError(textBox_Saturation_ST) != ""
                || errorProvider1.GetError(textBox_Brightness_ST) != "")
                return;

            // Parse accepts this text because the Validated handler has already rewritten it as
            // the plain digits of a number in range.
            MainForm.hue_ST = Int32.Parse(textBox_Hue_ST.Text);
            MainForm.saturation_ST = Int32.Parse(textBox_Saturation_ST.Text);
            MainForm.brightness_ST = Int32.Parse(textBox_Brightness_ST.Text);
        }

        /// <summary>
        /// Restores hue 20, saturation 100 and brightness 100 in both the fields and the boxes. The
        /// error marks are cleared here because assigning Text does not raise Validated, and a
        /// leftover mark would keep Apply blocked.
        /// </summary>
        private void button_Default_ST_Click(object sender, System.EventArgs e)
        {
            MainForm.hue_ST = 20;
            MainForm.saturation_ST = 100;
            MainForm.brightness_ST = 100;

            textBox_Hue_ST.Text = "20";
            textBox_Saturation_ST.Text = "100";
            textBox_Brightness_ST.Text = "100";

            errorProvider1.SetError(textBox_Hue_ST, "");
            errorProvider1.SetError(textBox_Saturation_ST, "");
            errorProvider1.SetError(textBox_Brightness_ST, "");
        }

        /// <summary>
        /// Parses the hue text, writes it back in canonical form and marks the box unless the value
        /// lies in 0 to 360. For example, " 045" becomes "45" and passes, "361" is marked, and
        /// empty or non-numeric text makes Parse throw and is marked in the catch.
        /// </summary>
        private void textBox_Hue_ST_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_Hue_ST.Text);

                // The text is rewritten before the range check, so an out-of-range value is also
                // shown in normalised form.
                textBox_Hue_ST.Text = number.ToString();

                // Both ends pass: 0 and 360 name the same hue, and the wrap-around in the
                // double-click handler treats them alike.
                if (number > 360 || number < 0)
                {
                    errorProvider1.SetError(textBox_Hue_ST, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_Hue_ST, "");
            }
            catch
            {
                // Reached on a FormatException for empty or non-numeric text, or an
                // OverflowException past the Int32 range such as "9999999999"; the text then stays
                // as typed.
                errorProvider1.SetError(textBox_Hue_ST, "Invalid input");
            }
        }

        /// <summary>
        /// Checks the saturation tolerance as a whole percentage from 0 to 100, which the
        /// double-click handler divides by 100 before comparing it with GetSaturation. For example,
        /// "-0" parses to 0 and is written back as "0".
        /// </summary>
        private void textBox_Saturation_ST_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_Saturation_ST.Text);

                textBox_Saturation_ST.Text = number.ToString();

                // The upper bound of 100 is a tolerance of 1.0, which every saturation difference
                // meets, so 100 turns this test off.
                if (number > 100 || number < 0)
                {
                    errorProvider1.SetError(textBox_Saturation_ST, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_Saturation_ST, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_Saturation_ST, "Invalid input");
            }
        }

        /// <summary>
        /// Checks the brightness tolerance on the same 0 to 100 scale; 25, for example, lets
        /// through pixels whose GetBrightness lies within 0.25 of the sample's.
        /// </summary>
        private void textBox_Brightness_ST_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_Brightness_ST.Text);

                textBox_Brightness_ST.Text = number.ToString();

                if (number > 100 || number < 0)
                {
                    errorProvider1.SetError(textBox_Brightness_ST, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_Brightness_ST, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_Brightness_ST, "Invalid input");
            }
        }

        /// <summary>
        /// Checks the first variant's red constant against 0 to 255, the range of one colour byte;
        /// the test subtracts each pixel's red byte from this value.
        /// </summary>
        private void textBox_R_Psychedelic1_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_R_Psychedelic1.Text);

                textBox_R_Psychedelic1.Text = number.ToString();

                // "+128" parses and is written back as "128", while "256" is written back
                // unchanged and marked.
                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_R_Psychedelic1, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_R_Psychedelic1, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_R_Psychedelic1, "Invalid input");
            }
        }

        /// <summary>
        /// Same check for the first variant's green constant; the value reaches
        /// MainForm.g_Psychedelic1 only through Apply.
        /// </summary>
        private void textBox_G_Psychedelic1_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_G_Psychedelic1.Text);

                textBox_G_Psychedelic1.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_G_Psychedelic1, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_G_Psychedelic1, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_G_Psychedelic1, "Invalid input");
            }
        }

        /// <summary>
        /// Same check for the first variant's blue constant; the test writes its result into byte
        /// offset 0 of each pixel, where the locked buffer stores blue.
        /// </summary>
        private void textBox_B_Psychedelic1_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_B_Psychedelic1.Text);

                textBox_B_Psychedelic1.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_B_Psychedelic1, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_B_Psychedelic1, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_B_Psychedelic1, "Invalid input");
            }
        }

        /// <summary>
        /// Stores the first variant's three constants only when none of the three boxes is marked,
        /// so a partly valid set is never half applied.
        /// </summary>
        private void button_Apply_Psychedelic1_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_R_Psychedelic1) != ""
                || errorProvider1.GetError(textBox_G_Psychedelic1) != ""
                || errorProvider1.GetError(textBox_B_Psychedelic1) != "")
                return;

            MainForm.r_Psychedelic1 = Int32.Parse(textBox_R_Psychedelic1.Text);
            MainForm.g_Psychedelic1 = Int32.Parse(textBox_G_Psychedelic1.Text);
            MainForm.b_Psychedelic1 = Int32.Parse(textBox_B_Psychedelic1.Text);
        }

        /// <summary>
        /// Preview of the first variant: on a copy of the psychedelic source, each pixel's blue,
        /// green and red become the stored constant minus that byte, wrapped to a byte, and the
        /// copy goes into the result picture. Any exception is swallowed and the result picture
        /// stays as it was.
        /// </summary>
        private void button_Test_Psychedelic1_Click(object sender, System.EventArgs e)
        {
            try
            {
                // All three test buttons copy the same source picture, so the variants do not
                // stack on earlier results.
                Bitmap bitmap = new Bitmap(pictureBox1_Psychedelic.Image, pictureBox1_Psychedelic.Image.Size);

                Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
                // Four bytes per pixel in blue, green, red, alpha order, as in the transparency
                // handler.
                BitmapData bitmapData = bitmap.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

                IntPtr iptr = bitmapData.Scan0;

                int widthInBytes = bitmapData.Stride;
                int totalBytes = widthInBytes * bitmap.Height;

                byte[] pixelBufferArr = new byte[totalBytes];

                Marshal.Copy(iptr, pixelBufferArr, 0, totalBytes);

                int x = 0;
                int y = 0;
                int index;

                // Row-by-row walk; alpha at offset 3 is never touched, so the source's
                // transparency carries over unchanged.
                for (y = 0; y < bitmap.Height; y++)
                {
                    for (x = 0; x < bitmap.Width; x++)
                    {
                        index = (x * 4) + (y * widthInBytes);
                        // The int result is cast to byte, which in the default unchecked context
                        // keeps the low eight bits. With constant 128, a channel of 100 gives 28
                        // and a channel of 200 gives -72, stored as 184; with a constant of 255
                        // the result is 255 - v and never wraps.
                        pixelBufferArr[0 + index] = (byte)(MainForm.b_Psychedelic1
                                                    - pixelBufferArr[0 + index]);
                        pixelBufferArr[1 + index] = (byte)(MainForm.g_Psychedelic1
                                                    - pixelBufferArr[1 + index]);
                        pixelBufferArr[2 + index] = (byte)(MainForm.r_Psychedelic1
                                                    - pixelBufferArr[2 + index]);
                    }
                }

                // The edits go back into the locked memory before UnlockBits so that they reach
                // the bitmap.
                Marshal.Copy(pixelBufferArr, 0, iptr, totalBytes);
                bitmap.UnlockBits(bitmapData);

                // The result box may still show the source picture itself; the identity check
                // keeps that image from being disposed while later tests still copy it.
                if (pictureBox2_Psychedelic.Image != pictureBox1_Psychedelic.Image) pictureBox2_Psychedelic.Image.Dispose();
                pictureBox2_Psychedelic.Image = bitmap;
            }
            catch { };
        }

        /// <summary>
        /// Resets all three channels of the first variant to 128 and clears the marks, which
        /// assigning Text alone would not do.
        /// </summary>
        private void button_Default_Psychedelic1_Click(object sender, System.EventArgs e)
        {
            MainForm.r_Psychedelic1 = 128;
            MainForm.g_Psychedelic1 = 128;
            MainForm.b_Psychedelic1 = 128;

            textBox_R_Psychedelic1.Text = "128";
            textBox_G_Psychedelic1.Text = "128";
            textBox_B_Psychedelic1.Text = "128";

            errorProvider1.SetError(textBox_R_Psychedelic1, "");
            errorProvider1.SetError(textBox_G_Psychedelic1, "");
            errorProvider1.SetError(textBox_B_Psychedelic1, "");
        }

        /// <summary>
        /// Checks the second variant's red constant against the same 0 to 255 range as the first
        /// variant.
        /// </summary>
        private void textBox_R_Psychedelic2_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_R_Psychedelic2.Text);

                textBox_R_Psychedelic2.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_R_Psychedelic2, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_R_Psychedelic2, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_R_Psychedelic2, "Invalid input");
            }
        }

        /// <summary>
        /// Green constant of the second variant, same range; invalid or overflowing text is marked
        /// in the catch.
        /// </summary>
        private void textBox_G_Psychedelic2_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_G_Psychedelic2.Text);

                textBox_G_Psychedelic2.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_G_Psychedelic2, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_G_Psychedelic2, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_G_Psychedelic2, "Invalid input");
            }
        }
        /// <summary>
        /// Blue constant of the second variant, same range and same normalising rewrite.
        /// </summary>
        private void textBox_B_Psychedelic2_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_B_Psychedelic2.Text);

                textBox_B_Psychedelic2.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_B_Psychedelic2, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_B_Psychedelic2, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_B_Psychedelic2, "Invalid input");
            }
        }

        /// <summary>
        /// Stores the second variant's constants together, or none of them while any of the three
        /// boxes is marked.
        /// </summary>
        private void button_Apply_Psychedelic2_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_R_Psychedelic2) != ""
                || errorProvider1.GetError(textBox_G_Psychedelic2) != ""
                || errorProvider1.GetError(textBox_B_Psychedelic2) != "")
                return;

            MainForm.r_Psychedelic2 = Int32.Parse(textBox_R_Psychedelic2.Text);
            MainForm.g_Psychedelic2 = Int32.Parse(textBox_G_Psychedelic2.Text);
            MainForm.b_Psychedelic2 = Int32.Parse(textBox_B_Psychedelic2.Text);
        }

        /// <summary>
        /// Same transform as the first variant, but with the second variant's constants read from
        /// MainForm.
        /// </summary>
        private void button_Test_Psychedelic2_Click(object sender, System.EventArgs e)
        {
            try
            {
                Bitmap bitmap = new Bitmap(pictureBox1_Psychedelic.Image, pictureBox1_Psychedelic.Image.Size);

                Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
                BitmapData bitmapData = bitmap.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

                IntPtr iptr = bitmapData.Scan0;

                int widthInBytes = bitmapData.Stride;
                int totalBytes = widthInBytes * bitmap.Height;

                byte[] pixelBufferArr = new byte[totalBytes];

                Marshal.Copy(iptr, pixelBufferArr, 0, totalBytes);

                int x = 0;
                int y = 0;
                int index;

                for (y = 0; y < bitmap.Height; y++)
                {
                    for (x = 0; x < bitmap.Width; x++)
                    {
                        index = (x * 4) + (y * widthInBytes);
                        // With the default of 200, a channel of 50 gives 150, and a channel of 250
                        // gives -50, stored as 206.
                        pixelBufferArr[0 + index] = (byte)(MainForm.b_Psychedelic2
                                                    - pixelBufferArr[0 + index]);
                        pixelBufferArr[1 + index] = (byte)(MainForm.g_Psychedelic2
                                                    - pixelBufferArr[1 + index]);
                        pixelBufferArr[2 + index] = (byte)(MainForm.r_Psychedelic2
                                                    - pixelBufferArr[2 + index]);
                    }
                }

                Marshal.Copy(pixelBufferArr, 0, iptr, totalBytes);
                bitmap.UnlockBits(bitmapData);

                if (pictureBox2_Psychedelic.Image != pictureBox1_Psychedelic.Image) pictureBox2_Psychedelic.Image.Dispose();
                pictureBox2_Psychedelic.Image = bitmap;
            }
            catch { };
        }

        /// <summary>
        /// Restores 200 on every channel of the second variant and clears the three marks.
        /// </summary>
        private void button_Default_Psychedelic2_Click(object sender, System.EventArgs e)
        {
            MainForm.r_Psychedelic2 = 200;
            MainForm.g_Psychedelic2 = 200;
            MainForm.b_Psychedelic2 = 200;

            textBox_R_Psychedelic2.Text = "200";
            textBox_G_Psychedelic2.Text = "200";
            textBox_B_Psychedelic2.Text = "200";

            errorProvider1.SetError(textBox_R_Psychedelic2, "");
            errorProvider1.SetError(textBox_G_Psychedelic2, "");
            errorProvider1.SetError(textBox_B_Psychedelic2, "");
        }

        /// <summary>
        /// Checks the third variant's red constant against 0 to 255.
        /// </summary>
        private void textBox_R_Psychedelic3_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_R_Psychedelic3.Text);

                textBox_R_Psychedelic3.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_R_Psychedelic3, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_R_Psychedelic3, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_R_Psychedelic3, "Invalid input");
            }
        }

        /// <summary>
        /// Green constant of the third variant, same range.
        /// </summary>
        private void textBox_G_Psychedelic3_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_G_Psychedelic3.Text);

                textBox_G_Psychedelic3.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_G_Psychedelic3, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_G_Psychedelic3, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_G_Psychedelic3, "Invalid input");
            }
        }
        /// <summary>
        /// Blue constant of the third variant, same range.
        /// </summary>
        private void textBox_B_Psychedelic3_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_B_Psychedelic3.Text);

                textBox_B_Psychedelic3.Text = number.ToString();

                if (number > 255 || number < 0)
                {
                    errorProvider1.SetError(textBox_B_Psychedelic3, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_B_Psychedelic3, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_B_Psychedelic3, "Invalid input");
            }
        }

        /// <summary>
        /// Stores the third variant's constants only when all three boxes are free of marks.
        /// </summary>
        private void button_Apply_Psychedelic3_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_R_Psychedelic3) != ""
                || errorProvider1.GetError(textBox_G_Psychedelic3) != ""
                || errorProvider1.GetError(textBox_B_Psychedelic3) != "")
                return;

            MainForm.r_Psychedelic3 = Int32.Parse(textBox_R_Psychedelic3.Text);
            MainForm.g_Psychedelic3 = Int32.Parse(textBox_G_Psychedelic3.Text);
            MainForm.b_Psychedelic3 = Int32.Parse(textBox_B_Psychedelic3.Text);
        }

        /// <summary>
        /// Same transform again, with the third variant's constants and the shared psychedelic
        /// source.
        /// </summary>
        private void button_Test_Psychedelic3_Click(object sender, System.EventArgs e)
        {
            try
            {
                Bitmap bitmap = new Bitmap(pictureBox1_Psychedelic.Image, pictureBox1_Psychedelic.Image.Size);

                Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
                BitmapData bitmapData = bitmap.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);

                IntPtr iptr = bitmapData.Scan0;

                int widthInBytes = bitmapData.Stride;
                int totalBytes = widthInBytes * bitmap.Height;

                byte[] pixelBufferArr = new byte[totalBytes];

                Marshal.Copy(iptr, pixelBufferArr, 0, totalBytes);

                int x = 0;
                int y = 0;
                int index;

                for (y = 0; y < bitmap.Height; y++)
                {
                    for (x = 0; x < bitmap.Width; x++)
                    {
                        index = (x * 4) + (y * widthInBytes);
                        // With the default of 80, a channel of 30 gives 50, and a channel of 90
                        // gives -10, stored as 246.
                        pixelBufferArr[0 + index] = (byte)(MainForm.b_Psychedelic3
                                                    - pixelBufferArr[0 + index]);
                        pixelBufferArr[1 + index] = (byte)(MainForm.g_Psychedelic3
                                                    - pixelBufferArr[1 + index]);
                        pixelBufferArr[2 + index] = (byte)(MainForm.r_Psychedelic3
                                                    - pixelBufferArr[2 + index]);
                    }
                }

                Marshal.Copy(pixelBufferArr, 0, iptr, totalBytes);
                bitmap.UnlockBits(bitmapData);

                if (pictureBox2_Psychedelic.Image != pictureBox1_Psychedelic.Image) pictureBox2_Psychedelic.Image.Dispose();
                pictureBox2_Psychedelic.Image = bitmap;
            }
            catch { };
        }

        /// <summary>
        /// Restores 80 on every channel of the third variant and clears the marks.
        /// </summary>
        private void button_Default_Psychedelic3_Click(object sender, System.EventArgs e)
        {
            MainForm.r_Psychedelic3 = 80;
            MainForm.g_Psychedelic3 = 80;
            MainForm.b_Psychedelic3 = 80;

            textBox_R_Psychedelic3.Text = "80";
            textBox_G_Psychedelic3.Text = "80";
            textBox_B_Psychedelic3.Text = "80";

            errorProvider1.SetError(textBox_R_Psychedelic3, "");
            errorProvider1.SetError(textBox_G_Psychedelic3, "");
            errorProvider1.SetError(textBox_B_Psychedelic3, "");
        }

        /// <summary>
        /// Accepts a whole number from 1 to 20 for MainForm.contrast_BW_max; 0 and 21 are both
        /// marked.
        /// </summary>
        private void textBox_BW_max_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_BW_max.Text);

                textBox_BW_max.Text = number.ToString();

                if (number > 20 || number < 1)
                {
                    errorProvider1.SetError(textBox_BW_max, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_BW_max, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_BW_max, "Invalid input");
            }
        }

        /// <summary>
        /// Single-box form of the Apply rule: one mark checked and one field written.
        /// </summary>
        private void button_Apply_BW_max_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_BW_max) != "")
                return;

            MainForm.contrast_BW_max = Int32.Parse(textBox_BW_max.Text);
        }

        /// <summary>
        /// Same 1 to 20 range for MainForm.contrast_UniColor_max.
        /// </summary>
        private void textBox_UniColor_max_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_UniColor_max.Text);

                textBox_UniColor_max.Text = number.ToString();

                if (number > 20 || number < 1)
                {
                    errorProvider1.SetError(textBox_UniColor_max, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_UniColor_max, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_UniColor_max, "Invalid input");
            }
        }

        /// <summary>
        /// Writes MainForm.contrast_UniColor_max only while its box carries no mark.
        /// </summary>
        private void button_Apply_UniColor_max_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_UniColor_max) != "")
                return;

            MainForm.contrast_UniColor_max = Int32.Parse(textBox_UniColor_max.Text);
        }

        /// <summary>
        /// Resets both values to 10, inside the 1 to 20 range, and clears their marks so Apply is
        /// not left blocked.
        /// </summary>
        private void button_Default_max_Click(object sender, System.EventArgs e)
        {
            MainForm.contrast_BW_max = 10;
            MainForm.contrast_UniColor_max = 10;

            textBox_BW_max.Text = "10";
            textBox_UniColor_max.Text = "10";

            errorProvider1.SetError(textBox_BW_max, "");
            errorProvider1.SetError(textBox_UniColor_max, "");
        }

        /// <summary>
        /// Accepts 1 to 20 for MainForm.contrast_BW_Sketch, with the same normalising rewrite as
        /// the other boxes.
        /// </summary>
        private void textBox_BW_Sketch_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_BW_Sketch.Text);

                textBox_BW_Sketch.Text = number.ToString();

                if (number > 20 || number < 1)
                {
                    errorProvider1.SetError(textBox_BW_Sketch, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_BW_Sketch, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_BW_Sketch, "Invalid input");
            }
        }

        /// <summary>
        /// Writes MainForm.contrast_BW_Sketch only while its box carries no mark.
        /// </summary>
        private void button_Apply_BW_Sketch_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_BW_Sketch) != "")
                return;

            MainForm.contrast_BW_Sketch = Int32.Parse(textBox_BW_Sketch.Text);
        }

        /// <summary>
        /// Same 1 to 20 range for MainForm.contrast_UniColor_Sketch.
        /// </summary>
        private void textBox_UniColor_Sketch_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_UniColor_Sketch.Text);

                textBox_UniColor_Sketch.Text = number.ToString();

                if (number > 20 || number < 1)
                {
                    errorProvider1.SetError(textBox_UniColor_Sketch, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_UniColor_Sketch, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_UniColor_Sketch, "Invalid input");
            }
        }

        /// <summary>
        /// Writes MainForm.contrast_UniColor_Sketch only while its box carries no mark.
        /// </summary>
        private void button_Apply_UniColor_Sketch_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_UniColor_Sketch) != "")
                return;

            MainForm.contrast_UniColor_Sketch = Int32.Parse(textBox_UniColor_Sketch.Text);
        }

        /// <summary>
        /// Resets both values to 10 and clears their marks.
        /// </summary>
        private void button_Default_Sketch_Click(object sender, System.EventArgs e)
        {
            MainForm.contrast_BW_Sketch = 10;
            MainForm.contrast_UniColor_Sketch = 10;

            textBox_BW_Sketch.Text = "10";
            textBox_UniColor_Sketch.Text = "10";

            errorProvider1.SetError(textBox_BW_Sketch, "");
            errorProvider1.SetError(textBox_UniColor_Sketch, "");
        }

        /// <summary>
        /// Checks one matrix cell against -100 to 100; unlike the colour boxes, negative values
        /// pass. For example, "-100" passes and "-101" is marked.
        /// </summary>
        private void textBox_matrixTL_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixTL_CE.Text);

                textBox_matrixTL_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixTL_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixTL_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixTL_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixTM_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixTM_CE.Text);

                textBox_matrixTM_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixTM_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixTM_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixTM_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixTR_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixTR_CE.Text);

                textBox_matrixTR_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixTR_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixTR_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixTR_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixML_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixML_CE.Text);

                textBox_matrixML_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixML_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixML_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixML_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell, including 0.
        /// </summary>
        private void textBox_matrixPixel_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixPixel_CE.Text);

                textBox_matrixPixel_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixPixel_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixPixel_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixPixel_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixMR_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixMR_CE.Text);

                textBox_matrixMR_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixMR_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixMR_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixMR_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixBL_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixBL_CE.Text);

                textBox_matrixBL_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixBL_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixBL_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixBL_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixBM_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixBM_CE.Text);

                textBox_matrixBM_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixBM_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixBM_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixBM_CE, "Invalid input");
            }
        }

        /// <summary>
        /// Same -100 to 100 rule for this cell.
        /// </summary>
        private void textBox_matrixBR_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_matrixBR_CE.Text);

                textBox_matrixBR_CE.Text = number.ToString();

                if (number > 100 || number < -100)
                {
                    errorProvider1.SetError(textBox_matrixBR_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_matrixBR_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_matrixBR_CE, "Invalid input");
            }
        }

        /// <summary>
        /// The convolution factor has the same -100 to 100 range as the cells, less zero, which
        /// the convolution divides by.
        /// </summary>
        private void textBox_convFactor_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_convFactor_CE.Text);

                textBox_convFactor_CE.Text = number.ToString();

                // Zero is marked like an out-of-range value; "0", "+0" and "-0" all parse to 0 and
                // fail.
                if (number > 100 || number < -100 || number == 0)
                {
                    errorProvider1.SetError(textBox_convFactor_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_convFactor_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_convFactor_CE, "Invalid input");
            }
        }

        /// <summary>
        /// The offset may run from -255 to 255, a full byte's span in either direction; "256" and
        /// "-256" are marked.
        /// </summary>
        private void textBox_convOffset_CE_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int number = Int32.Parse(textBox_convOffset_CE.Text);

                textBox_convOffset_CE.Text = number.ToString();

                if (number > 255 || number < -255)
                {
                    errorProvider1.SetError(textBox_convOffset_CE, "Invalid input");
                    return;
                }

                errorProvider1.SetError(textBox_convOffset_CE, "");
            }
            catch
            {
                errorProvider1.SetError(textBox_convOffset_CE, "Invalid input");
            }
        }
    }
}
