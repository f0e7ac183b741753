' Drives MainForm as the program shows it: the form is opened on the display, controls are set by
' name and the result boxes, the drawn form and the print-preview page are read back.
Public Class MainFormTests

    ' 1234 in subset B, check value 88
    Private Const SetB1234 As String = ChrW(&HCC) & "1234" & ChrW(&HB7) & ChrW(&HB9) & ChrW(&HB4) & ChrW(&HB9) & ChrW(&HB4) & ChrW(&HB8) & ChrW(&HCE)

    Private Shared Function Open() As MainForm
        Dim form As New MainForm
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Private Shared Function Find(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Function FontSize(ByVal form As MainForm) As Single
        Return CType(GetType(MainForm).GetField("m_font", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), Font).Size
    End Function

    ' True when the form's paint drew anything dark below the properties group.
    Private Shared Function DrawsBarcode(ByVal form As Form) As Boolean
        ' Renders the whole client area off-screen and scans it column by column from row 150
        ' down, so anything drawn above that row is ignored; it returns True at the first pixel
        ' with brightness under 0.5.
        Using bmp As New Bitmap(form.ClientSize.Width, form.ClientSize.Height)
            form.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 150 To bmp.Height - 1
                    If bmp.GetPixel(x, y).GetBrightness() < 0.5F Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    ' Runs open, which shows a modal dialog; check gets the first dialog seen, and every dialog is closed.
    Private Shared Sub WhileModal(ByVal open As Action, ByVal check As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim seen As Boolean = False
        ' A Forms timer ticks through the UI thread's message loop, which the modal dialog keeps
        ' pumping, so ticks still fire while open() is blocked inside the dialog.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub(s, e)
                                   ' Takes the most recently opened modal form; on ticks before
                                   ' any dialog appears, or after all are closed, it finds none
                                   ' and the tick does nothing.
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   ' Stopping first keeps another tick from running while check
                                   ' runs or while the dialog closes.
                                   timer.Stop()
                                   If Not seen Then
                                       Try
                                           check(dialog)
                                       Catch ex As Exception
                                           ' The failure is stored rather than thrown, because an
                                           ' exception raised inside the tick handler would
                                           ' surface in the dialog's message loop instead of in
                                           ' the test; it is rethrown once open returns.
                                           failure = ex
                                       End Try
                                   End If
                                   seen = True
                                   dialog.Close() ' and any dialog still open after it, on later ticks
                                   ' Restarting lets later ticks close any further dialog that
                                   ' opens after this one.
                                   timer.Start()
                               End Sub
        timer.Start()
        ' Blocks until the dialog is closed, so the timer is disposed only after every tick that
        ' matters has run.
        open()
        timer.Dispose()
        Assert.True(seen, "no dialog was shown")
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub StartsWithSubsetBEncodingOf1234()
        Using form As MainForm = Open()
            Assert.Equal("1234", Find(form, "txtInput").Text)
            Assert.True(CType(Find(form, "optCode128B"), RadioButton).Checked)
            Assert.Equal("3", Find(form, "cboFontHeight").Text)
            Assert.Equal("24", Find(form, "cboPointSize").Text)
            Assert.True(CType(Find(form, "chkHumanReadable"), CheckBox).Checked)
            Assert.Equal("BCW_Code128B_3", Find(form, "txtFontUsed").Text)
            ' The starting input must already be encoded in subset B when the form first appears,
            ' before any control is touched.
            Assert.Equal(SetB1234, Find(form, "txtEncodedText").Text)
            Assert.True(DrawsBarcode(form))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingSubsetsReencodesAndRejectedInputDrawsNothing()
        Using form As MainForm = Open()
            ' The encoded box is read straight after the change, so the form must re-encode while
            ' the Checked change is handled.
            CType(Find(form, "optCode128C"), RadioButton).Checked = True
            Assert.Equal(Code128Fonts.Code128C("1234"), Find(form, "txtEncodedText").Text)
            Assert.Equal("BCW_Code128C_3", Find(form, "txtFontUsed").Text)
            CType(Find(form, "optCode128A"), RadioButton).Checked = True
            Assert.Equal(Code128Fonts.Code128A("1234"), Find(form, "txtEncodedText").Text)

            ' The boxes and the drawing follow typing and a switch of subset.
            For Each rejected As String() In {New String() {"optCode128A", "ab"}, New String() {"optCode128C", "123"},
                                              New String() {"optCode128C", "12a4"}, New String() {"optCode128A", ""}}
                ' Each pair is a subset and an input it must reject: lower case in A, an odd digit
                ' count or a non-digit in C, and empty input in A.
                Find(form, "txtInput").Text = rejected(1)
                ' Switching to B first fills the encoded box, so the empty box after the next
                ' switch shows that the rejecting subset cleared it.
                CType(Find(form, "optCode128B"), RadioButton).Checked = True
                Assert.Equal(Code128Fonts.Code128B(rejected(1)), Find(form, "txtEncodedText").Text)
                CType(Find(form, rejected(0)), RadioButton).Checked = True
                Assert.Equal("", Find(form, "txtEncodedText").Text)
                Assert.False(DrawsBarcode(form), rejected(0) & " drew " & rejected(1))
            Next
            ' The last pair leaves subset A selected, so typing valid input again must re-encode
            ' in A and draw once more.
            Find(form, "txtInput").Text = "1234"
            Assert.Equal(Code128Fonts.Code128A("1234"), Find(form, "txtEncodedText").Text)
            Assert.True(DrawsBarcode(form))
        End Using
    End Sub

    <Fact>
    Public Sub FontNameFollowsHeightAndReadabilityAndBadPointSizeShowsError()
        Using form As MainForm = Open()
            Find(form, "cboFontHeight").Text = "6"
            Assert.Equal("BCW_Code128B_6", Find(form, "txtFontUsed").Text)
            CType(Find(form, "chkHumanReadable"), CheckBox).Checked = False
            ' With human-readable text off, the expected font name leaves out the subset letter
            ' but keeps the height.
            Assert.Equal("BCW_Code128_6", Find(form, "txtFontUsed").Text)
            Find(form, "cboPointSize").Text = "48"
            ' The size is read from the form's private font field, because no control shows the
            ' font in use.
            Assert.Equal(48.0F, FontSize(form))

            ' A bad point size leaves the font and both boxes as they were.
            Find(form, "txtInput").Text = "AB"
            ' A non-numeric size and a zero size must both pop an error box.
            For Each bad As String In {"x", "0"}
                ' The text is set inside WhileModal because the error box opens modally while the
                ' change is handled and would otherwise block the test.
                WhileModal(Sub() Find(form, "cboPointSize").Text = bad,
                           Sub(dialog) Assert.Contains(MessageOf(dialog), Function(s) s.StartsWith("Error: ")))
                Assert.Equal(48.0F, FontSize(form))
                Assert.Equal("BCW_Code128_6", Find(form, "txtFontUsed").Text)
                Assert.Equal(Code128Fonts.Code128B("AB"), Find(form, "txtEncodedText").Text)
            Next
        End Using
    End Sub

    ' The strings a message box holds, wherever its form keeps them.
    Private Shared Function MessageOf(ByVal dialog As Form) As String()
        ' Collects the dialog's private string fields as text, with null ones as empty, so the
        ' caller can look for the message among them.
        Return dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Where(Function(f) f.FieldType Is GetType(String)) _
            .Select(Function(f) If(CStr(f.GetValue(dialog)), "")).ToArray()
    End Function

    <Fact>
    Public Sub EncoderAddsStartCheckAndStopCharacters()
        ' Each result is a start character, the data, then check and stop characters; the exact
        ' strings for short input fix the check digits for all three subsets.
        Assert.Equal(ChrW(&HCB) & "AB" & ChrW(&HB6) & ChrW(&HB8) & ChrW(&HB4) & ChrW(&HB8) & ChrW(&HB7) & ChrW(&HB8) & ChrW(&HCE), Code128Fonts.Code128A("AB")) ' check 101
        Assert.Equal(ChrW(&HCC) & "AB" & ChrW(&HB7) & ChrW(&HB8) & ChrW(&HB4) & ChrW(&HB8) & ChrW(&HB6) & ChrW(&HB8) & ChrW(&HCE), Code128Fonts.Code128B("AB")) ' check 102
        ' Subset C turns each pair of digits into one character, so four digits give two data
        ' characters.
        Assert.Equal(ChrW(&HCD) & ",B" & ChrW(&HB4) & ChrW(&HB9) & ChrW(&HB4) & ChrW(&HB9) & ChrW(&HB7) & ChrW(&HB8) & ChrW(&HCE), Code128Fonts.Code128C("1234")) ' check 82

        ' Only the start and data characters are checked, so the check characters for these mixed
        ' inputs are left unasserted.
        Assert.StartsWith(ChrW(&HCB) & "A" & ChrW(&HE8) & "i" & ChrW(&HE3), Code128Fonts.Code128A("A " & vbTab & ChrW(31))) ' space, control values 73 and 95
        ' One character that subset B cannot hold makes the whole result empty, not just that
        ' character.
        Assert.Equal("", Code128Fonts.Code128B("A" & ChrW(1)))
        Assert.StartsWith(ChrW(&HCC) & "ab~", Code128Fonts.Code128B("ab~"))
        Assert.StartsWith(ChrW(&HCD) & ChrW(&HE8) & ChrW(&HE3) & ChrW(&HE7), Code128Fonts.Code128C("009599"))

        ' An odd digit count is rejected unless the second argument is True, which pads a leading
        ' zero, so "123" encodes as "0123".
        Assert.Equal("", Code128Fonts.Code128C("123"))
        Assert.Equal(Code128Fonts.Code128C("0123"), Code128Fonts.Code128C("123", True))
        ' Padding does not rescue input that has a non-digit.
        Assert.Equal("", Code128Fonts.Code128C("12 4", True))
        Assert.Equal("", Code128Fonts.Code128C(""))
    End Sub

    <Fact>
    Public Sub PrintPreviewDrawsTheCurrentEncodingOnOnePage()
        Using form As MainForm = Open()
            CType(Find(form, "optCode128C"), RadioButton).Checked = True
            WhileModal(Sub() CType(Find(form, "btnPrint"), Button).PerformClick(),
                       Sub(dialog)
                           ' The preview is read while its dialog is still open, before WhileModal
                           ' closes it.
                           Dim page As Integer() = Pixels(PreviewPage(CType(dialog, PrintPreviewDialog).Document))
                           Dim expected As New PrintDocument
                           ' The expected page is drawn on its own from the form's boxes, using
                           ' the named font at 24 points at (100, 100); equal pixels mean the
                           ' preview draws exactly that.
                           AddHandler expected.PrintPage, Sub(s, e) e.Graphics.DrawString(Find(form, "txtEncodedText").Text,
                                                                                          New Font(Find(form, "txtFontUsed").Text, 24), Brushes.Black, 100, 100)
                           Assert.Equal(Pixels(PreviewPage(expected)), page)
                           ' Rules out two pages that match only because both are blank.
                           Assert.Contains(page, Function(argb) argb <> Color.White.ToArgb())
                       End Sub)
        End Using
    End Sub

    ' Prints the document to a preview and returns its only page.
    Private Shared Function PreviewPage(ByVal document As PrintDocument) As Image
        ' The preview controller renders each page to an image instead of sending it to a printer.
        Dim controller As New PreviewPrintController
        document.PrintController = controller
        document.Print()
        Dim info As PreviewPageInfo() = controller.GetPreviewPageInfo()
        ' Fails the test unless printing produced exactly one page.
        Assert.Single(info)
        Return info(0).Image
    End Function

    ' The top left of a page, where the barcode is drawn at (100, 100).
    Private Shared Function Pixels(ByVal image As Image) As Integer()
        Dim bmp As New Bitmap(image)
        ' Reads a 600 by 300 block row by row: i Mod 600 is x and i \ 600 is y, so index 601 is
        ' the pixel at (1, 1); a page smaller than that makes GetPixel throw.
        Return Enumerable.Range(0, 600 * 300).Select(Function(i) bmp.GetPixel(i Mod 600, i \ 600).ToArgb()).ToArray()
    End Function

End Class
