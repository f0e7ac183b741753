' Turns the typed text into a Code 128 barcode string through Code128Fonts and draws it with a
' barcode font, both on the form and in a print preview. The option buttons pick subset A, B or C,
' and the height, point size and human-readable settings build a font name. UpdateDisplayFont uses
' that name to replace the shared m_font. Every option change rebuilds the font and then repaints.
' The Paint and PrintPage handlers both re-encode txtInput through GetBarcode and draw it with
' m_font.
Imports System.Drawing.Printing

Public Class MainForm

    ''' <summary>
    ''' Keeps UpdateDisplayFont from creating any font until Load has run, so control events raised
    ''' earlier do nothing.
    ''' </summary>
    Private m_formLoaded As Boolean = False
    ''' <summary>
    ''' Current barcode font, used for painting, measuring and printing; UpdateDisplayFont replaces
    ''' it and disposes the previous one.
    ''' </summary>
    Private m_font As Font


#Region "Form Events"

    Private Sub MainForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim g As Graphics = e.Graphics
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

        ' get the barcode text to draw out
        Dim barcode As String = GetBarcode(txtInput.Text)

        ' Empty input, or no subset option checked, yields an empty string and nothing is drawn.
        If String.IsNullOrEmpty(barcode) Then
            Return
        End If

        ' set the format data here
        Dim sf As StringFormat = Nothing
        ' MeasureBarcodeDimensions fills sf, so the DrawString below uses the same format that
        ' produced the measured width.
        Dim rc As Rectangle = Rectangle.Round(MeasureBarcodeDimensions(g, barcode, sf))

        ' Centres the barcode horizontally; / yields a Double that is rounded to even when stored,
        ' e.g. a form width of 500 and a barcode width of 301 give 99.5, stored as 100.
        Dim x As Integer = (Me.ClientSize.Width - rc.Width) / 2
        Dim y As Integer = 160

        g.DrawString(barcode, m_font, Brushes.Black, x, y, sf)
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Sets the default height before raising the flag, then builds the first font explicitly.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.cboFontHeight.Text = "3"
        m_formLoaded = True
        UpdateDisplayFont()
    End Sub

    ''' <summary>
    ''' Repaints so the barcode stays centred after a resize.
    ''' </summary>
    Private Sub MainForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

#End Region


#Region "Form Contols Event"

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim dlgPrintPreview As New PrintPreviewDialog
        Dim printDoc As New PrintDocument

        ' The preview dialog drives printing, and this handler draws the page.
        AddHandler printDoc.PrintPage, AddressOf printDoc_PrintPage
        dlgPrintPreview.Document = printDoc
        dlgPrintPreview.ShowDialog(Me)
        dlgPrintPreview.Dispose()
        printDoc.Dispose()
    End Sub


    Private Sub printDoc_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ' Re-encodes the current input and draws it at a fixed offset of 100,100 on a single page.
        ev.Graphics.DrawString(Me.GetBarcode(txtInput.Text), m_font, Brushes.Black, 100, 100)
        ev.HasMorePages = False
    End Sub

    Private Sub cboFontHeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontHeight.SelectedIndexChanged
        UpdateDisplayFont()
        Me.Refresh()
    End Sub

    Private Sub cboPointSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPointSize.TextChanged
        UpdateDisplayFont()
        Me.Refresh()
    End Sub

    Private Sub chkHumanReadable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHumanReadable.CheckedChanged
        UpdateDisplayFont()
        Me.Refresh()
    End Sub

    Private Sub optCode128A_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCode128A.CheckedChanged
        UpdateDisplayFont()
        Me.Refresh()
    End Sub

    Private Sub optCode128B_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCode128B.CheckedChanged
        UpdateDisplayFont()
        Me.Refresh()
    End Sub

    Private Sub optCode128C_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCode128C.CheckedChanged
        UpdateDisplayFont()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only re-encodes and repaints; new text leaves the font unchanged.
    ''' </summary>
    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged
        Me.txtEncodedText.Text = Me.GetBarcode(txtInput.Text)
        Me.Refresh()
    End Sub

#End Region


#Region "Form Utility Functions"

    ''' <summary>
    ''' Sends the text to the encoder for the checked subset, calling subset C with False as its
    ''' second argument, and returns "" when no option is checked.
    ''' </summary>
    Private Function GetBarcode(ByVal input As String) As String
        Dim result As String = ""

        If Me.optCode128A.Checked Then
            result = Code128Fonts.Code128A(input)
        ElseIf Me.optCode128B.Checked Then
            result = Code128Fonts.Code128B(input)
        ElseIf Me.optCode128C.Checked Then
            result = Code128Fonts.Code128C(input, False)
        End If

        Return result
    End Function

    ' Dynamically find and work out the font types we can use, based on the exported Font Names
    Private Function GetFontName() As String

        ' base template  (example:  BCW_Code128B_2, BCW_Code128C_2, BCW_UPCEan13_3)
        ' "BCW_<symbology>_<height>"
        Dim height As String = Me.cboFontHeight.Text

        ' the symbology part of the font names
        Dim sb As String = "B"

        If Me.optCode128A.Checked Then
            sb = "A"
        ElseIf Me.optCode128B.Checked Then
            sb = "B"
        ElseIf Me.optCode128C.Checked Then
            sb = "C"
        End If

        ' Without human-readable text the subset letter is dropped, e.g. height "3" with B gives
        ' BCW_Code128B_3 when checked and BCW_Code128_3 when unchecked.
        If Not Me.chkHumanReadable.Checked Then
            sb = ""
        End If

        Dim fontname As String = "BCW" & "_" & "Code128" & sb & "_" & height

        Return fontname
    End Function

    Private Function MeasureBarcodeDimensions(ByRef g As Graphics, ByVal str As String, ByRef refStrFormat As StringFormat) As RectangleF
        'set the System.Drawing.StringFormat object so that it measures each character in the string.
        Dim ranges() As CharacterRange = New CharacterRange(0) {}
        ' A single range spans the whole string, so the one region returned bounds the entire
        ' barcode.
        ranges(0) = New CharacterRange(0, str.Length)

        refStrFormat = StringFormat.GenericTypographic
        refStrFormat.SetMeasurableCharacterRanges(ranges)

        ' Measure the area that is required to draw the specified string.
        Dim allRect As RectangleF = New RectangleF(0.0F, 0.0F, 5000.0F, 5000.0F)
        Dim charRegions() As Region = g.MeasureCharacterRanges(str, m_font, allRect, refStrFormat)
        Dim regionRect As RectangleF = charRegions(0).GetBounds(g)
        charRegions(0).Dispose()
        Return regionRect
    End Function

    Private Sub UpdateDisplayFont()
        If m_formLoaded Then

            Dim fname As String = Me.GetFontName()

            ' Non-numeric point-size text makes Convert.ToInt32 throw, and the message box shows
            ' the error. m_font keeps the previous font because it is only assigned after the new
            ' one is built.
            Try
                Dim oldFont As Font = m_font
                m_font = New Font(fname, Convert.ToInt32(cboPointSize.Text))
                ' The old font is disposed only after its replacement exists, so m_font never
                ' refers to a disposed font.
                If oldFont IsNot Nothing Then oldFont.Dispose()
                Me.txtFontUsed.Text = fname
                Me.txtEncodedText.Text = Me.GetBarcode(txtInput.Text)

            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
            End Try
        End If
    End Sub

#End Region


End Class
