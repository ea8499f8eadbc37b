/*
 * Turns the text boxes on a settings form into integer settings held on MainForm: a nine-entry
 * convolution matrix with a factor and an offset, plus step values for lighten, darken, contrast
 * and colour shifts. The per-box error text in errorProvider1 is the shared state that links the
 * steps: a validation handler sets or clears that text, and each Apply handler reads it and
 * returns without copying anything while any relevant box still has an error. Presets and files
 * only fill the matrix boxes; they then call the validation handlers directly and then Apply, so
 * values reach MainForm only after the same checks as typed input. Save and Load use a plain text
 * .convmat layout of three rows of three integers, a blank line, the factor and the offset, and
 * strFileName remembers the last path saved to.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.IO;

namespace CaptureScreen
{
	public partial class EffectsSettings : System.Windows.Forms.Form
	{
        /// <summary>
        /// Copies the eleven convolution values to MainForm as a group. The error check runs before
        /// any assignment, so one bad box leaves every MainForm field at its previous value rather
        /// than updating part of the matrix.
        /// </summary>
        private void button_Apply_CE_Click(object sender, System.EventArgs e)
        {
                // An empty error string is the only sign that a box passed its last validation;
                // the text itself is not checked again before the parse below.
                if (errorProvider1.GetError(textBox_matrixTL_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixTM_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixTR_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixML_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixPixel_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixMR_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixBL_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixBM_CE) != "" ||
                    errorProvider1.GetError(textBox_matrixBR_CE) != "" ||
                    errorProvider1.GetError(textBox_convFactor_CE) != "" ||
                    errorProvider1.GetError(textBox_convOffset_CE) != "")
                {
                    return;
                }
                else
                {
                    // The nine matrix boxes are copied in the same row order that Save writes and
                    // Load reads, followed by the factor and the offset.
                    MainForm.matrixTL_CE = int.Parse(textBox_matrixTL_CE.Text);
                    MainForm.matrixTM_CE = int.Parse(textBox_matrixTM_CE.Text);
                    MainForm.matrixTR_CE = int.Parse(textBox_matrixTR_CE.Text);
                    MainForm.matrixML_CE = int.Parse(textBox_matrixML_CE.Text);
                    MainForm.matrixPixel_CE = int.Parse(textBox_matrixPixel_CE.Text);
                    MainForm.matrixMR_CE = int.Parse(textBox_matrixMR_CE.Text);
                    MainForm.matrixBL_CE = int.Parse(textBox_matrixBL_CE.Text);
                    MainForm.matrixBM_CE = int.Parse(textBox_matrixBM_CE.Text);
                    MainForm.matrixBR_CE = int.Parse(textBox_matrixBR_CE.Text);
                    MainForm.convFactor_CE = int.Parse(textBox_convFactor_CE.Text);
                    MainForm.convOffset_CE = int.Parse(textBox_convOffset_CE.Text);
                }
        }

        /// <summary>
        /// Writes the current convolution values to a file the user picks. It uses the same
        /// eleven-box error gate as Apply, so a file is only written from values that passed
        /// validation.
        /// </summary>
        private void button_Save_CE_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_matrixTL_CE) != "" ||
                errorProvider1.GetError(textBox_matrixTM_CE) != "" ||
                errorProvider1.GetError(textBox_matrixTR_CE) != "" ||
                errorProvider1.GetError(textBox_matrixML_CE) != "" ||
                errorProvider1.GetError(textBox_matrixPixel_CE) != "" ||
                errorProvider1.GetError(textBox_matrixMR_CE) != "" ||
                errorProvider1.GetError(textBox_matrixBL_CE) != "" ||
                errorProvider1.GetError(textBox_matrixBM_CE) != "" ||
                errorProvider1.GetError(textBox_matrixBR_CE) != "" ||
                errorProvider1.GetError(textBox_convFactor_CE) != "" ||
                errorProvider1.GetError(textBox_convOffset_CE) != "")
            {
                return;
            }

            // Any exception raised while preparing the dialog from strFileName shows its message,
            // and the handler stops before the dialog opens.
            try
            {
                // The dialog starts in the folder and with the name of the last file this handler
                // saved successfully, because strFileName is only updated after a completed write.
                saveFileDialog1.InitialDirectory = Path.GetDirectoryName(strFileName);
                saveFileDialog1.FileName = Path.GetFileName(strFileName);
                saveFileDialog1.AddExtension = true;
                saveFileDialog1.Filter = "convmat File (*.convmat)|*.convmat";
            }
            catch (Exception err)
            {
                MessageBox.Show(err.Message, "CaptureScreen");
                return;
            }

            if (saveFileDialog1.ShowDialog() == DialogResult.OK)
            {
                try
                {
                    // Each value is parsed and turned back into text, so leading zeros or a plus
                    // sign do not reach the file. For the Gaussian Blur preset the text is "1    2
                    // 1", "2    4    2", "1    2    1", an empty line, "16" and "0", joined by
                    // CRLF, with no line break after the offset.
                    string strTemp = int.Parse(textBox_matrixTL_CE.Text) + "    " + int.Parse(textBox_matrixTM_CE.Text) + "    " + int.Parse(textBox_matrixTR_CE.Text) + "\r\n" +
                        int.Parse(textBox_matrixML_CE.Text) + "    " + int.Parse(textBox_matrixPixel_CE.Text) + "    " + int.Parse(textBox_matrixMR_CE.Text) + "\r\n" +
                        int.Parse(textBox_matrixBL_CE.Text) + "    " + int.Parse(textBox_matrixBM_CE.Text) + "    " + int.Parse(textBox_matrixBR_CE.Text) + "\r\n\r\n" +
                        int.Parse(textBox_convFactor_CE.Text) + "\r\n" + int.Parse(textBox_convOffset_CE.Text);

                    // This StreamWriter constructor replaces an existing file. The using block
                    // closes the file before strFileName changes, so a failed write or close skips
                    // that update through the catch below.
                    using (StreamWriter myStream = new StreamWriter(saveFileDialog1.FileName))
                    {
                        myStream.Write(strTemp);
                    }
                }
                catch (Exception err)
                {
                    MessageBox.Show(err.Message, "CaptureScreen");
                    return;
                }

                // Only reached after a write with no exception, because the catch above returns
                // first.
                strFileName = saveFileDialog1.FileName;
            }
        }

        /// <summary>
        /// Reads a .convmat file into the eleven boxes, then validates and applies them the same
        /// way a preset does. A row that does not split into exactly three parts leaves its three
        /// boxes unchanged without any message, and the other rows still load.
        /// </summary>
        private void button_Load_CE_Click(object sender, System.EventArgs e)
        {
            try
            {
                // The dialog opens with no file name filled in.
                openFileDialog1.FileName = "";
                openFileDialog1.Filter = "convmat File (*.convmat)|*.convmat";
            }
            catch (Exception err)
            {
                MessageBox.Show(err.Message, "CaptureScreen");
                return;
            }

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                try
                {
                    // A file with fewer than three matrix lines ends in the catch below, and the
                    // boxes keep whatever was already filled in before the failure.
                    using (StreamReader myStream = new StreamReader(openFileDialog1.FileName))
                    {
                        // The same collapse-and-split steps run on each matrix row.
                        string[] splitted = null;
                        string strTemp = "";

                        strTemp = myStream.ReadLine();
                        // Runs of spaces are reduced from longest to shortest. For a run of four
                        // spaces, the four-space replace leaves one space, so "1    2    1"
                        // becomes "1 2 1" and splits into three parts. For a run of seven spaces,
                        // the six-space replace leaves two spaces, and the last replace reduces
                        // them to one.
                        strTemp = strTemp.Replace("      ", " ");
                        strTemp = strTemp.Replace("     ", " ");
                        strTemp = strTemp.Replace("    ", " ");
                        strTemp = strTemp.Replace("   ", " ");
                        strTemp = strTemp.Replace("  ", " ");
                        // Split keeps empty entries, so a leading or trailing space or a tab
                        // between values gives a count other than three, and the row is skipped.
                        splitted = strTemp.Split(' ');
                        if (splitted.Length == 3)
                        {
                            textBox_matrixTL_CE.Text = splitted[0];
                            textBox_matrixTM_CE.Text = splitted[1];
                            textBox_matrixTR_CE.Text = splitted[2];
                        }

                        strTemp = myStream.ReadLine();
                        strTemp = strTemp.Replace("      ", " ");
                        strTemp = strTemp.Replace("     ", " ");
                        strTemp = strTemp.Replace("    ", " ");
                        strTemp = strTemp.Replace("   ", " ");
                        strTemp = strTemp.Replace("  ", " ");
                        splitted = strTemp.Split(' ');
                        if (splitted.Length == 3)
                        {
                            textBox_matrixML_CE.Text = splitted[0];
                            textBox_matrixPixel_CE.Text = splitted[1];
                            textBox_matrixMR_CE.Text = splitted[2];
                        }

                        strTemp = myStream.ReadLine();
                        strTemp = strTemp.Replace("      ", " ");
                        strTemp = strTemp.Replace("     ", " ");
                        strTemp = strTemp.Replace("    ", " ");
                        strTemp = strTemp.Replace("   ", " ");
                        strTemp = strTemp.Replace("  ", " ");
                        splitted = strTemp.Split(' ');
                        if (splitted.Length == 3)
                        {
                            textBox_matrixBL_CE.Text = splitted[0];
                            textBox_matrixBM_CE.Text = splitted[1];
                            textBox_matrixBR_CE.Text = splitted[2];
                        }

                        // The separator line is read and thrown away without checking what it
                        // holds.
                        myStream.ReadLine();

                        // Unlike the matrix rows, a missing line here does not throw: the null
                        // from ReadLine is not equal to "", so the box text is set to null, which
                        // a TextBox shows as empty. An empty line keeps the box's previous value,
                        // and the text is not trimmed.
                        strTemp = myStream.ReadLine();
                        if (strTemp != "") { textBox_convFactor_CE.Text = strTemp; }

                        strTemp = myStream.ReadLine();
                        if (strTemp != "") { textBox_convOffset_CE.Text = strTemp; }
                    }

                    // Setting Text in code does not raise a control's Validated event, so the
                    // handlers are called by hand to refresh the error text before Apply reads it.
                    // They receive the Load button's sender and event args.
                    textBox_matrixTL_CE_Validated(sender, e);
                    textBox_matrixTM_CE_Validated(sender, e);
                    textBox_matrixTR_CE_Validated(sender, e);
                    textBox_matrixML_CE_Validated(sender, e);
                    textBox_matrixPixel_CE_Validated(sender, e);
                    textBox_matrixMR_CE_Validated(sender, e);
                    textBox_matrixBL_CE_Validated(sender, e);
                    textBox_matrixBM_CE_Validated(sender, e);
                    textBox_matrixBR_CE_Validated(sender, e);
                    textBox_convFactor_CE_Validated(sender, e);
                    textBox_convOffset_CE_Validated(sender, e);

                    // Apply runs last so that it reads the error state just set by the validation
                    // calls. Any box that failed leaves every MainForm matrix field unchanged.
                    button_Apply_CE_Click(sender, e);
                }
                catch (Exception err)
                {
                    MessageBox.Show(err.Message, "CaptureScreen");
                }
            }
        }

        /// <summary>
        /// Records the chosen item's text in MainForm.combo_predef, then fills the eleven boxes
        /// with a fixed kernel for a recognised name. A name that matches none of the branches
        /// stores the text but leaves the boxes as they were, and those values are still validated
        /// and applied below.
        /// </summary>
        private void comboBox_predef_effects_SelectedValueChanged(object sender, System.EventArgs e)
        {
            MainForm.combo_predef = comboBox_predef_effects.SelectedItem.ToString();
            // The comparisons are exact and case-sensitive, so an item's text must match one of
            // these literals character for character to select its values.
            if (comboBox_predef_effects.SelectedItem.ToString() == "Color Emboss")
            {
                // The nine weights here sum to 1, the same as the factor: -2 - 1 + 0 - 1 + 1 + 1 +
                // 0 + 1 + 2 = 1.
                textBox_matrixTL_CE.Text = "-2";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "1";
                textBox_matrixMR_CE.Text = "1";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "1";
                textBox_matrixBR_CE.Text = "2";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Emboss 2")
            {
                // The weights sum to 0 (2 - 1 - 1), and the offset is 128 rather than 0.
                textBox_matrixTL_CE.Text = "2";
                textBox_matrixTM_CE.Text = "0";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "-1";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "0";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "128";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Emboss 3")
            {
                // The weights sum to 0 (four corner -1s against a centre 4), with an offset of
                // 127.
                textBox_matrixTL_CE.Text = "-1";
                textBox_matrixTM_CE.Text = "0";
                textBox_matrixTR_CE.Text = "-1";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "4";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "-1";
                textBox_matrixBM_CE.Text = "0";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "127";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Sharpening")
            {
                // The weights sum to 3 (11 minus four 2s), which matches the factor of 3; Test3
                // below uses the same nine weights with a factor of 1.
                textBox_matrixTL_CE.Text = "0";
                textBox_matrixTM_CE.Text = "-2";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "-2";
                textBox_matrixPixel_CE.Text = "11";
                textBox_matrixMR_CE.Text = "-2";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "-2";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "3";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Sharpening 2")
            {
                // The weights sum to 1 (5 minus four 1s), matching the factor of 1.
                textBox_matrixTL_CE.Text = "0";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "5";
                textBox_matrixMR_CE.Text = "-1";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Sharpening 3")
            {
                // The weights sum to 1 (9 minus eight 1s), matching the factor.
                textBox_matrixTL_CE.Text = "-1";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "-1";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "9";
                textBox_matrixMR_CE.Text = "-1";
                textBox_matrixBL_CE.Text = "-1";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Sharpening 4")
            {
                // The only difference from "Sharpening 3" is a centre weight of 10, which makes
                // the weights sum to 2 while the factor stays 1.
                textBox_matrixTL_CE.Text = "-1";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "-1";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "10";
                textBox_matrixMR_CE.Text = "-1";
                textBox_matrixBL_CE.Text = "-1";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Edge Detect")
            {
                // The weights sum to 0 (8 minus eight 1s).
                textBox_matrixTL_CE.Text = "-1";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "-1";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "8";
                textBox_matrixMR_CE.Text = "-1";
                textBox_matrixBL_CE.Text = "-1";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Edge Detect 2")
            {
                // The top row is +1 and the bottom row is -1, so the weights sum to 0.
                textBox_matrixTL_CE.Text = "1";
                textBox_matrixTM_CE.Text = "1";
                textBox_matrixTR_CE.Text = "1";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "0";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "-1";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Edge Detect 3")
            {
                // The weights sum to 0, with an offset of 127, like "Emboss 3".
                textBox_matrixTL_CE.Text = "0";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "4";
                textBox_matrixMR_CE.Text = "-1";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "127";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Edge Detect 4")
            {
                // Only two corners are non-zero (-5 and 5), and this is the only preset with a
                // negative factor.
                textBox_matrixTL_CE.Text = "-5";
                textBox_matrixTM_CE.Text = "0";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "0";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "0";
                textBox_matrixBR_CE.Text = "5";
                textBox_convFactor_CE.Text = "-1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Sobel Filter")
            {
                // The top row is the negation of the bottom row, so the weights sum to 0.
                textBox_matrixTL_CE.Text = "-1";
                textBox_matrixTM_CE.Text = "-2";
                textBox_matrixTR_CE.Text = "-1";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "0";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "1";
                textBox_matrixBM_CE.Text = "2";
                textBox_matrixBR_CE.Text = "1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Scharr")
            {
                // The same layout as "Sobel Filter" with the rows swapped in sign and larger
                // weights (3, 10, 3); the sum is still 0.
                textBox_matrixTL_CE.Text = "3";
                textBox_matrixTM_CE.Text = "10";
                textBox_matrixTR_CE.Text = "3";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "0";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "-3";
                textBox_matrixBM_CE.Text = "-10";
                textBox_matrixBR_CE.Text = "-3";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Basic Blur")
            {
                // Five weights of 1 sum to 5, matching the factor of 5.
                textBox_matrixTL_CE.Text = "0";
                textBox_matrixTM_CE.Text = "1";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "1";
                textBox_matrixPixel_CE.Text = "1";
                textBox_matrixMR_CE.Text = "1";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "1";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "5";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Gaussian Blur")
            {
                // The weights sum to 16 (4 + 4×2 + 4×1), matching the factor of 16.
                textBox_matrixTL_CE.Text = "1";
                textBox_matrixTM_CE.Text = "2";
                textBox_matrixTR_CE.Text = "1";
                textBox_matrixML_CE.Text = "2";
                textBox_matrixPixel_CE.Text = "4";
                textBox_matrixMR_CE.Text = "2";
                textBox_matrixBL_CE.Text = "1";
                textBox_matrixBM_CE.Text = "2";
                textBox_matrixBR_CE.Text = "1";
                textBox_convFactor_CE.Text = "16";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Test1")
            {
                // The weights sum to 2 (six -1s against 2 + 4 + 2) with a factor of 1.
                textBox_matrixTL_CE.Text = "-1";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "-1";
                textBox_matrixML_CE.Text = "2";
                textBox_matrixPixel_CE.Text = "4";
                textBox_matrixMR_CE.Text = "2";
                textBox_matrixBL_CE.Text = "-1";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "-1";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Test2")
            {
                // The weights sum to 2 (6 minus four 1s).
                textBox_matrixTL_CE.Text = "0";
                textBox_matrixTM_CE.Text = "-1";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "-1";
                textBox_matrixPixel_CE.Text = "6";
                textBox_matrixMR_CE.Text = "-1";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "-1";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Test3")
            {
                // The same nine weights as "Sharpening", but with a factor of 1 instead of 3.
                textBox_matrixTL_CE.Text = "0";
                textBox_matrixTM_CE.Text = "-2";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "-2";
                textBox_matrixPixel_CE.Text = "11";
                textBox_matrixMR_CE.Text = "-2";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "-2";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }
            else if (comboBox_predef_effects.SelectedItem.ToString() == "Test4")
            {
                // Only the first matrix entry is non-zero.
                textBox_matrixTL_CE.Text = "1";
                textBox_matrixTM_CE.Text = "0";
                textBox_matrixTR_CE.Text = "0";
                textBox_matrixML_CE.Text = "0";
                textBox_matrixPixel_CE.Text = "0";
                textBox_matrixMR_CE.Text = "0";
                textBox_matrixBL_CE.Text = "0";
                textBox_matrixBM_CE.Text = "0";
                textBox_matrixBR_CE.Text = "0";
                textBox_convFactor_CE.Text = "1";
                textBox_convOffset_CE.Text = "0";
            }

            // The preset values are set in code, which does not raise Validated, so each handler
            // is called directly before Apply reads the error text.
            textBox_matrixTL_CE_Validated(sender, e);
            textBox_matrixTM_CE_Validated(sender, e);
            textBox_matrixTR_CE_Validated(sender, e);
            textBox_matrixML_CE_Validated(sender, e);
            textBox_matrixPixel_CE_Validated(sender, e);
            textBox_matrixMR_CE_Validated(sender, e);
            textBox_matrixBL_CE_Validated(sender, e);
            textBox_matrixBM_CE_Validated(sender, e);
            textBox_matrixBR_CE_Validated(sender, e);
            textBox_convFactor_CE_Validated(sender, e);
            textBox_convOffset_CE_Validated(sender, e);

            // Apply runs after every box has been validated, so a preset takes effect right away
            // without pressing the Apply button.
            button_Apply_CE_Click(sender, e);

            button_Apply_CE.Focus();
        }

        /// <summary>
        /// Accepts a whole number from 1 to 100 inclusive. A parse failure, such as empty text,
        /// letters or a value past the int range, sets the error and leaves the text as typed.
        /// </summary>
        private void textBox_Lighten_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Lighten.Text);
                // The text is rewritten in canonical form even when the value is out of range, so
                // "007" becomes "7" and passes, while "0250" becomes "250" and still gets the
                // error.
                textBox_Lighten.Text = temp.ToString();
                if (temp > 100 || temp < 1)
                {
                    errorProvider1.SetError(textBox_Lighten, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Lighten, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Lighten, "Invalid input");
            }
        }

        /// <summary>
        /// Uses the error text left by the last validation as its gate and parses the box again
        /// instead of storing the value from validation.
        /// </summary>
        private void button_Apply_Lighten_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_Lighten) != "")
            {
                return;
            }
            MainForm.step_Lighten = int.Parse(textBox_Lighten.Text);
        }

        /// <summary>
        /// Uses the same 1 to 100 rule as the lighten box: "0" and "101" are rejected, and "1" and
        /// "100" are accepted.
        /// </summary>
        private void textBox_Darken_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Darken.Text);
                textBox_Darken.Text = temp.ToString();
                if (temp > 100 || temp < 1)
                {
                    errorProvider1.SetError(textBox_Darken, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Darken, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Darken, "Invalid input");
            }
        }

        /// <summary>
        /// Copies the darken value only while the darken box has no error text.
        /// </summary>
        private void button_Apply_Darken_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_Darken) != "")
            {
                return;
            }

            MainForm.step_Darken = int.Parse(textBox_Darken.Text);
        }

        /// <summary>
        /// Sets both MainForm values and both boxes to 25, then clears the errors directly. 25 is
        /// inside the 1 to 100 range, and setting Text here does not run validation.
        /// </summary>
        private void button_Default_LightDark_Click(object sender, System.EventArgs e)
        {
            MainForm.step_Lighten = 25;
            MainForm.step_Darken = 25;
            textBox_Lighten.Text = "25";
            textBox_Darken.Text = "25";

            errorProvider1.SetError(textBox_Lighten, "");
            errorProvider1.SetError(textBox_Darken, "");
        }

        /// <summary>
        /// Accepts 101 to 500 inclusive, so 100 and 501 are rejected. The default of 125 is inside
        /// this range.
        /// </summary>
        private void textBox_Contrast_plus_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Contrast_plus.Text);
                textBox_Contrast_plus.Text = temp.ToString();
                if (temp > 500 || temp < 101)
                {
                    errorProvider1.SetError(textBox_Contrast_plus, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Contrast_plus, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Contrast_plus, "Invalid input");
            }
        }

        /// <summary>
        /// Copies the contrast-plus value only while its box has no error text.
        /// </summary>
        private void button_Apply_Contrast_plus_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_Contrast_plus) != "")
            {
                return;
            }
            MainForm.step_Contrast_plus = int.Parse(textBox_Contrast_plus.Text);
        }

        /// <summary>
        /// Accepts 20 to 99 inclusive. Together with the 101 to 500 range above, 100 is rejected by
        /// both contrast boxes.
        /// </summary>
        private void textBox_Contrast_minus_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Contrast_minus.Text);
                textBox_Contrast_minus.Text = temp.ToString();
                if (temp > 99 || temp < 20)
                {
                    errorProvider1.SetError(textBox_Contrast_minus, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Contrast_minus, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Contrast_minus, "Invalid input");
            }
        }

        /// <summary>
        /// Copies the contrast-minus value only while its box has no error text.
        /// </summary>
        private void button_Apply_Contrast_minus_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_Contrast_minus) != "")
            {
                return;
            }

            MainForm.step_Contrast_minus = int.Parse(textBox_Contrast_minus.Text);
        }

        /// <summary>
        /// Resets the two contrast values to 125 and 90, each inside its own range, and clears both
        /// errors without going through validation.
        /// </summary>
        private void button_Default_Contrast_Click(object sender, System.EventArgs e)
        {
            MainForm.step_Contrast_plus = 125;
            MainForm.step_Contrast_minus = 90;
            textBox_Contrast_plus.Text = "125";
            textBox_Contrast_minus.Text = "90";

            errorProvider1.SetError(textBox_Contrast_plus, "");
            errorProvider1.SetError(textBox_Contrast_minus, "");
        }

        /// <summary>
        /// Accepts 0 to 100 inclusive. Unlike lighten and darken, 0 passes here.
        /// </summary>
        private void textBox_Color_plus_R_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Color_plus_R.Text);
                textBox_Color_plus_R.Text = temp.ToString();
                if (temp > 100 || temp < 0)
                {
                    errorProvider1.SetError(textBox_Color_plus_R, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Color_plus_R, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Color_plus_R, "Invalid input");
            }
        }

        /// <summary>
        /// Same rule as the red box: a whole number from 0 to 100, rewritten in canonical form.
        /// </summary>
        private void textBox_Color_plus_G_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Color_plus_G.Text);
                textBox_Color_plus_G.Text = temp.ToString();
                if (temp > 100 || temp < 0)
                {
                    errorProvider1.SetError(textBox_Color_plus_G, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Color_plus_G, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Color_plus_G, "Invalid input");
            }
        }

        /// <summary>
        /// Same 0 to 100 rule as the red and green boxes.
        /// </summary>
        private void textBox_Color_plus_B_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Color_plus_B.Text);
                textBox_Color_plus_B.Text = temp.ToString();
                if (temp > 100 || temp < 0)
                {
                    errorProvider1.SetError(textBox_Color_plus_B, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Color_plus_B, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Color_plus_B, "Invalid input");
            }
        }

        /// <summary>
        /// All three colour values are copied only when none of the three boxes has error text, so
        /// one bad channel keeps every channel at its previous MainForm value.
        /// </summary>
        private void button_Apply_Color_plus_Click(object sender, System.EventArgs e)
        {
            if (errorProvider1.GetError(textBox_Color_plus_R) != "" ||
                errorProvider1.GetError(textBox_Color_plus_G) != "" ||
                errorProvider1.GetError(textBox_Color_plus_B) != "")
            {
                return;
            }
            MainForm.step_Color_plus_R = int.Parse(textBox_Color_plus_R.Text);
            MainForm.step_Color_plus_G = int.Parse(textBox_Color_plus_G.Text);
            MainForm.step_Color_plus_B = int.Parse(textBox_Color_plus_B.Text);
        }

        /// <summary>
        /// Resets the three channels to 25, 18 and 25, all inside 0 to 100, and clears their errors
        /// directly.
        /// </summary>
        private void button_Default_Color_plus_Click(object sender, System.EventArgs e)
        {
            MainForm.step_Color_plus_R = 25;
            MainForm.step_Color_plus_G = 18;
            MainForm.step_Color_plus_B = 25;
            textBox_Color_plus_R.Text = "25";
            textBox_Color_plus_G.Text = "18";
            textBox_Color_plus_B.Text = "25";

            errorProvider1.SetError(textBox_Color_plus_R, "");
            errorProvider1.SetError(textBox_Color_plus_G, "");
            errorProvider1.SetError(textBox_Color_plus_B, "");
        }

        /// <summary>
        /// Uses the same 0 to 100 rule as the colour-plus boxes.
        /// </summary>
        private void textBox_Color_minus_R_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Color_minus_R.Text);
                textBox_Color_minus_R.Text = temp.ToString();
                if (temp > 100 || temp < 0)
                {
                    errorProvider1.SetError(textBox_Color_minus_R, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Color_minus_R, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Color_minus_R, "Invalid input");
            }
        }

        /// <summary>
        /// Same 0 to 100 rule as the red box of this group.
        /// </summary>
        private void textBox_Color_minus_G_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Color_minus_G.Text);
                textBox_Color_minus_G.Text = temp.ToString();
                if (temp > 100 || temp < 0)
                {
                    errorProvider1.SetError(textBox_Color_minus_G, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Color_minus_G, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Color_minus_G, "Invalid input");
            }
        }

        /// <summary>
        /// Same 0 to 100 rule as the red and green boxes of this group.
        /// </summary>
        private void textBox_Color_minus_B_Validated(object sender, System.EventArgs e)
        {
            try
            {
                int temp = int.Parse(textBox_Color_minus_B.Text);
                textBox_Color_minus_B.Text = temp.ToString();
                if (temp > 100 || temp < 0)
                {
                    errorProvider1.SetError(textBox_Color_minus_B, "Invalid input");
                }
                else
                {
                    errorProvider1.SetError(textBox_Color_minus_B, "");
                }
            }
            catch
            {
                errorProvider1.SetError(textBox_Color_minus_B, "Invalid input");
            }
        }
    }
}
