/*
 * Reads the input text, mode buttons, height and point size from the form, builds a font name and
 * an encoded string, and draws the result centered on the form or on a single print-preview page.
 * Every option change runs UpdateDisplayFont, which rebuilds m_font and the read-only result
 * boxes, then calls Refresh. The Paint handler then re-encodes the input with the current mode and
 * draws it with m_font. Nothing is built until Load sets m_formLoaded, after the starting height
 * is chosen.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using RenlaLia;

namespace CSharp2008
{
    public partial class Form1
    {
        public Form1()
        {
            this.InitializeComponent();
        }

        private void Form1_Load(System.Object sender, System.EventArgs e)
        {
            // Setting the height can raise SelectedIndexChanged while m_formLoaded is still false,
            // so that handler's update is skipped. The single update below then runs with both
            // height and point size in place.
            cboFontHeight.Text = "3";
            m_formLoaded = true;
            UpdateDisplayFont();
        }

        private void Form1_Paint(object sender, PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit;
            // Encoding runs on every paint, so the drawn barcode follows the current input and
            // mode. An empty result, from empty input or input the chosen set rejects, draws
            // nothing.
            string text = GetBarcode(txtInput.Text);

            if (string.IsNullOrEmpty(text))
            {
                return;
            }

            StringFormat myStringFormat = null;
            // Only the width of this rectangle is used. The ref call also replaces myStringFormat
            // with the typographic format used for measuring, so drawing and measuring use the
            // same format.
            Rectangle bcRect = Rectangle.Round(this.MeasureBarcodeDimensions(g, text, ref myStringFormat));

            // Center barcode horizontally
            int xPosition = (ClientSize.Width - bcRect.Width) / 2;
            // For example, a client width of 642 and a barcode width of 300 give x = 171. A
            // barcode wider than the form gives a negative x and is clipped on the left. A y of
            // 160 puts the barcode below the properties group, which ends at 137.
            int yPosition = 160;

            g.DrawString(text, m_font, System.Drawing.Brushes.Black, xPosition, yPosition, myStringFormat);
            myStringFormat.Dispose();
        }

        private void Form1_Resize(object sender, EventArgs e)
        {
            // Centering depends on ClientSize, so the whole form is repainted on every resize.
            this.Refresh();
        }

        // Calculate the size of the barcode in pixels. The barcode will be contained in a RectangleF that is returned by the procedure.
        // Also, the strFormat (string format) object will be set in order to accurately measure the ending character barcodes.
        private RectangleF MeasureBarcodeDimensions(System.Drawing.Graphics g, string str, ref System.Drawing.StringFormat refStrFormat)
        {
            // One range over the whole string gives a single region, so regArr[0] bounds the full
            // barcode, including its last characters.
            CharacterRange[] charRangeArr = {
                new CharacterRange(0, str.Length)
		    };
            refStrFormat = StringFormat.GenericTypographic;
            refStrFormat.SetMeasurableCharacterRanges(charRangeArr);
            // The 5000 by 5000 layout box only has to be large enough that the string is not
            // wrapped or clipped while it is measured.
            RectangleF rectF = new RectangleF(0, 0, 5000, 5000);
            Region[] regArr = g.MeasureCharacterRanges(str, m_font, rectF, refStrFormat);
            RectangleF measureRect = regArr[0].GetBounds(g);
            regArr[0].Dispose();
            return measureRect;
        }

        // This function updates the display font globally and resets the results fields in the form.
        private void UpdateDisplayFont()
        {
            if (m_formLoaded)
            {
                string fontName = GetFontName();
                try
                {
                    // A non-numeric, empty or non-positive point size throws here. The message is
                    // shown and m_font keeps the font from the last successful update, while the
                    // name box below still shows the new name.
                    Font oldFont = m_font;
                    m_font = new Font(fontName, Convert.ToInt32(cboPointSize.Text));
                    if (oldFont != null) oldFont.Dispose();
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Error: " + ex.Message);
                }
                txtFontUsed.Text = fontName;
                txtEncodedText.Text = GetBarcode(txtInput.Text);
            }
        }

        // This function is used to generate the name of the font to use based upon the font point size, human readable state and code128 mode.
        private string GetFontName()
        {
            // For example, set B, height 3 and human readable on give a name ending in "B_3". With
            // human readable off the mode letter is dropped and the name ends in "_3". The height
            // comes from a drop-down list of 1 through 6.
            string fontSize = cboFontHeight.Text;
            string code128mode = "B";
            if (optCode128A.Checked)
            {
                code128mode = "A";
            }
            else if (optCode128B.Checked)
            {
                code128mode = "B";
            }
            else if (optCode128C.Checked)
            {
                code128mode = "C";
            }
            if (!chkHumanReadable.Checked)
            {
                code128mode = "";
            }
            return "ZALRONOR_Code128" + code128mode + "_" + fontSize;
        }

        // This function is used to create the string that represents the barcode we want to print depending on the encoding mode selected.
        private string GetBarcode(string input)
        {
            // If no mode button is checked the result stays empty, and Paint then draws nothing.
            string retVal = "";

            if (optCode128A.Checked)
            {
                retVal = RenlaLia.Code128Fonts.Code128A(input);
            }
            else if (optCode128B.Checked)
            {
                retVal = RenlaLia.Code128Fonts.Code128B(input);
            }
            else if (optCode128C.Checked)
            {
                retVal = RenlaLia.Code128Fonts.Code128C(input);
            }

            return retVal;
        }

        // See if a value in the Font Selection code container changes the display font.
        private void cboFontHeight_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            // Height, point size, readability and mode each change the font name or the encoding,
            // so each of these handlers rebuilds the font and repaints.
            UpdateDisplayFont();
            this.Refresh();
        }

        private void cboPointSize_TextChanged(System.Object sender, System.EventArgs e)
        {
            UpdateDisplayFont();
            this.Refresh();
        }

        private void chkHumanReadable_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            UpdateDisplayFont();
            this.Refresh();
        }

        /// <summary>
        /// A mode switch raises CheckedChanged on both the button being cleared and the one being
        /// set, so the update and repaint can run twice. Both only rebuild state from the controls,
        /// so repeating them gives the same result.
        /// </summary>
        private void optCode128A_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            UpdateDisplayFont();
            this.Refresh();
        }

        private void optCode128B_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            UpdateDisplayFont();
            this.Refresh();
        }

        private void optCode128C_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            UpdateDisplayFont();
            this.Refresh();
        }

        private void txtInput_TextChanged(System.Object sender, System.EventArgs e)
        {
            // The font does not depend on the text, so only the encoded text box is updated; Paint
            // encodes the current text itself.
            txtEncodedText.Text = GetBarcode(txtInput.Text);
            this.Refresh();
        }
        private void btnPrint_Click(System.Object sender, System.EventArgs e)
        {
            // The page handler draws the same encoding with the same m_font, so the preview
            // matches the screen except for position.
            PrintPreviewDialog printPreview = new PrintPreviewDialog();
            System.Drawing.Printing.PrintDocument printDoc = new System.Drawing.Printing.PrintDocument();

            printDoc.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.printDoc_PrintPage);
            printPreview.Document = printDoc;

            printPreview.ShowDialog(this);
            printPreview.Dispose();
            printDoc.Dispose();
        }

        private void printDoc_PrintPage(System.Object sender, System.Drawing.Printing.PrintPageEventArgs ev)
        {
            // The barcode is drawn at (100, 100) in the page's default units rather than centered.
            ev.Graphics.DrawString(GetBarcode(txtInput.Text), m_font, System.Drawing.Brushes.Black, 100.0f, 100.0f);
            // Only one page is ever produced.
            ev.HasMorePages = false;
        }
    }
}
