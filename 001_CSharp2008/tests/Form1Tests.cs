/*
 * Drives Form1 as the program shows it: the form is opened on the display, controls are set by
 * name and the result boxes, the drawn form and the print-preview page are read back.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CSharp2008;
using RenlaLia;
using Xunit;

/// <summary>
/// Tests that use the form open a real Form1 on the display and dispose it through using. The
/// encoder test calls Code128Fonts directly, without a form.
/// </summary>
public class Form1Tests
{
    const string SetB1234 = "\u00cc1234\u00b7\u00b9\u00b4\u00b9\u00b4\u00b8\u00ce"; // 1234 in set B, check 88

    /// <summary>
    /// Shows the form and pumps the queued messages once, so its startup events are handled before
    /// a test reads any control.
    /// </summary>
    static Form1 Open()
    {
        Form1 form = new Form1();
        form.Show();
        Application.DoEvents();
        return form;
    }

    static T Find<T>(Form form, string name) where T : Control
    {
        // The true argument also searches nested containers. Indexing [0] throws when no control
        // has that name, so a wrong name fails the test instead of yielding null.
        return (T)form.Controls.Find(name, true)[0];
    }

    static string Text(Form form, string name)
    {
        return Find<Control>(form, name).Text;
    }

    static float FontSize(Form1 form)
    {
        // Reads the private m_font field by reflection. If no field has that name, GetField
        // returns null and this line throws.
        return ((Font)typeof(Form1).GetField("m_font", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form)).Size;
    }

    // True when the form's paint drew anything dark below the properties group.
    static bool DrawsBarcode(Form form)
    {
        using (Bitmap bitmap = new Bitmap(form.ClientSize.Width, form.ClientSize.Height))
        {
            form.DrawToBitmap(bitmap, new Rectangle(Point.Empty, bitmap.Size));
            // Scans column by column from row 150 down and returns at the first pixel with
            // brightness under 0.5. An area of only light pixels gives false.
            for (int x = 0; x < bitmap.Width; x++)
                for (int y = 150; y < bitmap.Height; y++)
                    if (bitmap.GetPixel(x, y).GetBrightness() < 0.5f)
                        return true;
        }
        return false;
    }

    // Runs open, which shows a modal dialog; check gets the first dialog seen, and every dialog is closed.
    static void WhileModal(Action open, Action<Form> check)
    {
        Exception error = null;
        bool seen = false;
        // This is the Windows Forms timer, so its Tick runs on the message loop the modal dialog
        // pumps. That lets the handler act while open() is still blocked. It polls every 300 ms.
        Timer timer = new Timer { Interval = 300 };
        timer.Tick += (s, e) =>
        {
            // The main form is not modal, so null means no dialog is up yet and the tick simply
            // waits.
            Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal);
            if (dialog == null) return;
            // Stopped so no further tick fires while check and Close run.
            timer.Stop();
            if (!seen)
                try { check(dialog); } catch (Exception ex) { error = ex; }
            seen = true;
            dialog.Close(); // and any dialog still open after it, on later ticks
            // Restarted so any later modal dialog is also closed.
            timer.Start();
        };
        timer.Start();
        // Blocks until the modal dialog closes. If no dialog appears it returns at once, seen
        // stays false, and the assert below fails.
        open();
        timer.Dispose();
        Assert.True(seen, "no dialog was shown");
        if (error != null) throw error;
    }

    [Fact]
    public void StartsWithSetBEncodingOf1234()
    {
        using (Form1 form = Open())
        {
            Assert.Equal("1234", Text(form, "txtInput"));
            Assert.True(Find<RadioButton>(form, "optCode128B").Checked);
            Assert.Equal("3", Text(form, "cboFontHeight"));
            Assert.Equal("24", Text(form, "cboPointSize"));
            Assert.True(Find<CheckBox>(form, "chkHumanReadable").Checked);
            Assert.Equal("ZALRONOR_Code128B_3", Text(form, "txtFontUsed"));
            Assert.Equal(SetB1234, Text(form, "txtEncodedText"));
            Assert.True(DrawsBarcode(form));
        }
    }

    [Fact]
    public void SwitchingSetsReencodesAndRejectedInputDrawsNothing()
    {
        using (Form1 form = Open())
        {
            // Setting Checked raises the form's change handling, so both result boxes are read
            // after re-encoding.
            Find<RadioButton>(form, "optCode128C").Checked = true;
            Assert.Equal(Code128Fonts.Code128C("1234"), Text(form, "txtEncodedText"));
            Assert.Equal("ZALRONOR_Code128C_3", Text(form, "txtFontUsed"));
            Find<RadioButton>(form, "optCode128A").Checked = true;
            Assert.Equal(Code128Fonts.Code128A("1234"), Text(form, "txtEncodedText"));

            // The boxes and the drawing follow typing and a switch of set.
            foreach (string[] rejected in new[] {
                new[] { "optCode128A", "ab" }, new[] { "optCode128C", "123" },
                new[] { "optCode128C", "12a4" }, new[] { "optCode128A", "" } })
            {
                // Each pair names a set and an input that set must reject: lowercase for A, odd
                // length or a non-digit for C, and empty for A.
                Find<TextBox>(form, "txtInput").Text = rejected[1];
                // Switching to B first makes the next assignment a real change. Setting Checked on
                // an already checked button raises no change event.
                Find<RadioButton>(form, "optCode128B").Checked = true;
                Assert.Equal(Code128Fonts.Code128B(rejected[1]), Text(form, "txtEncodedText"));
                Find<RadioButton>(form, rejected[0]).Checked = true;
                Assert.Equal("", Text(form, "txtEncodedText"));
                Assert.False(DrawsBarcode(form), rejected[0] + " drew " + rejected[1]);
            }
            // The last pair leaves A checked, so this shows that typing alone re-encodes and
            // redraws.
            Find<TextBox>(form, "txtInput").Text = "1234";
            Assert.Equal(Code128Fonts.Code128A("1234"), Text(form, "txtEncodedText"));
            Assert.True(DrawsBarcode(form));
        }
    }

    [Fact]
    public void FontNameFollowsHeightAndReadabilityAndBadPointSizeShowsError()
    {
        using (Form1 form = Open())
        {
            Find<ComboBox>(form, "cboFontHeight").Text = "6";
            Assert.Equal("ZALRONOR_Code128B_6", Text(form, "txtFontUsed"));
            // Clearing readability drops the set letter from the font name while keeping the
            // height.
            Find<CheckBox>(form, "chkHumanReadable").Checked = false;
            Assert.Equal("ZALRONOR_Code128_6", Text(form, "txtFontUsed"));
            Find<ComboBox>(form, "cboPointSize").Text = "48";
            Assert.Equal(48f, FontSize(form));

            // A bad point size keeps the font; both boxes are still updated.
            Find<TextBox>(form, "txtInput").Text = "AB";
            // Both a non-numeric size and zero are expected to raise an error message box.
            foreach (string bad in new[] { "x", "0" })
            {
                WhileModal(() => Find<ComboBox>(form, "cboPointSize").Text = bad, dialog =>
                    Assert.Contains(MessageOf(dialog), s => s.StartsWith("Error: ")));
                // After the rejected size the font stays at 48 points, and the name and encoding
                // boxes still hold valid values.
                Assert.Equal(48f, FontSize(form));
                Assert.Equal("ZALRONOR_Code128_6", Text(form, "txtFontUsed"));
                Assert.Equal(Code128Fonts.Code128B("AB"), Text(form, "txtEncodedText"));
            }
        }
    }

    // The strings a message box holds, wherever its form keeps them.
    static string[] MessageOf(Form dialog)
    {
        // Collects every non-public instance string field of the dialog's runtime type. Nulls
        // become empty strings so the caller's StartsWith cannot throw.
        return dialog.GetType().GetFields(BindingFlags.NonPublic | BindingFlags.Instance)
            .Where(f => f.FieldType == typeof(string)).Select(f => (string)f.GetValue(dialog) ?? "").ToArray();
    }

    [Fact]
    public void EncoderAddsStartCheckAndStopCharacters()
    {
        Assert.Equal("\u00cbAB\u00b6\u00b8\u00b4\u00b8\u00b7\u00b8\u00ce", Code128Fonts.Code128A("AB")); // check 101
        Assert.Equal("\u00ccAB\u00b7\u00b8\u00b4\u00b8\u00b6\u00b8\u00ce", Code128Fonts.Code128B("AB")); // check 102
        Assert.Equal("\u00cd,B\u00b4\u00b9\u00b4\u00b9\u00b7\u00b8\u00ce", Code128Fonts.Code128C("1234")); // check 82

        Assert.StartsWith("\u00cbA\u00e8i\u00e3", Code128Fonts.Code128A("A \t\u001f")); // space, control values 73 and 95
        // A character outside set B makes the whole result empty rather than skipping it.
        Assert.Equal("", Code128Fonts.Code128B("A\u0001"));
        Assert.StartsWith("\u00ccab~", Code128Fonts.Code128B("ab~"));
        Assert.StartsWith("\u00cd\u00e8\u00e3\u00e7", Code128Fonts.Code128C("009599"));

        // Set C rejects odd-length input unless the second argument is true.
        Assert.Equal("", Code128Fonts.Code128C("123"));
        // With true, "123" is padded with a leading zero and encodes exactly as "0123".
        Assert.Equal(Code128Fonts.Code128C("0123"), Code128Fonts.Code128C("123", true));
        // Padding does not rescue non-digits, so a space still yields empty.
        Assert.Equal("", Code128Fonts.Code128C("12 4", true));
        Assert.Equal("", Code128Fonts.Code128C(""));
    }

    [Fact]
    public void PrintPreviewDrawsTheCurrentEncodingOnOnePage()
    {
        using (Form1 form = Open())
        {
            Find<RadioButton>(form, "optCode128C").Checked = true;
            WhileModal(() => Find<Button>(form, "btnPrint").PerformClick(), dialog =>
            {
                // The form's own preview page is compared with a reference document that draws the
                // current encoding in the current font at 24 points at (100, 100).
                int[] page = Pixels(PreviewPage(((PrintPreviewDialog)dialog).Document));
                PrintDocument expected = new PrintDocument();
                expected.PrintPage += (s, e) => e.Graphics.DrawString(Text(form, "txtEncodedText"),
                    new Font(Text(form, "txtFontUsed"), 24), Brushes.Black, 100.0f, 100.0f);
                Assert.Equal(Pixels(PreviewPage(expected)), page);
                // Guards against both pages being blank and so trivially equal.
                Assert.Contains(page, argb => argb != Color.White.ToArgb());
            });
        }
    }

    // Prints the document to a preview and returns its only page.
    static Image PreviewPage(PrintDocument document)
    {
        PreviewPrintController controller = new PreviewPrintController();
        document.PrintController = controller;
        // With a PreviewPrintController, Print renders pages to images instead of a printer.
        document.Print();
        PreviewPageInfo[] info = controller.GetPreviewPageInfo();
        Assert.Single(info);
        return info[0].Image;
    }

    // The top left of a page, where the barcode is drawn at (100, 100).
    static int[] Pixels(Image image)
    {
        Bitmap bitmap = new Bitmap(image);
        // Samples a 600 by 300 block in row-major order: index i maps to x = i % 600 and y = i /
        // 600. For example, i = 1205 gives (5, 2).
        return Enumerable.Range(0, 600 * 300).Select(i => bitmap.GetPixel(i % 600, i / 600).ToArgb()).ToArray();
    }
}
