Public Class Code128Fonts

    ' CODE 128 A
    Public Shared Function Code128A(ByVal input As String)

        Dim i As Integer
        Dim v_curpos As Integer ' current position in string
        Dim l_value As Integer ' Current ascii value of the string character
        Dim v_bco As Integer ' Current character value
        Dim v_checksum As Integer ' checksum character's value
        Dim StrLen As Integer ' string length
        Dim code As String ' code for entire string

        StrLen = input.Length
        ' Empty input returns "" with no start or stop character. A Nothing input throws on
        ' Length.
        If StrLen = 0 Then Return ""
        v_checksum = 103 ' start A code value

        For v_curpos = 1 To StrLen
            l_value = Asc(input(v_curpos - 1))

            ' ASCII 32 to 95 become values 0 to 63 and control codes 0 to 31 become 64 to 95.
            ' Lowercase letters and anything above 95 give an empty result.
            If l_value >= 32 And l_value <= 95 Then
                v_bco = l_value - 32
            ElseIf l_value >= 0 And l_value <= 31 Then
                v_bco = l_value + 64
            Else
                Return ""
            End If

            ' The first character has weight 1. A rejected character returns before any output is
            ' built.
            v_checksum = v_checksum + (v_bco * v_curpos) 'compute checksum
        Next v_curpos

        v_checksum = (v_checksum Mod 103) 'the checksum is MOD 103
        code = "" 'initialize the Code 128 encoded string

        code = code & Chr(203) 'Start A

        ' add on the data
        For i = 0 To StrLen - 1
            If input(i) = " "c Then
                ' print "SPACE" for blanks, when using ascii font
                code = code & Chr(232)
            ElseIf Asc(input(i)) < 32 Then
                ' control codes take the values 64 to 95, printed as in subset C: 64 to 94 as
                ' value + 32 and 95 as value + 132
                code = code & If(Asc(input(i)) = 31, Chr(227), Chr(Asc(input(i)) + 96))
            Else
                code += input(i)
            End If
        Next i

        ' The checksum bars must follow the data and come before the stop character.
        code = code & C128ToBars(v_checksum)
        code = code & Chr(206) ' when printed with ascii font provides the Stop Pattern

        Return code
    End Function

    ' CODE 128 B
    Public Shared Function Code128B(ByVal input As String)

        Dim i As Integer
        Dim v_curpos As Integer ' current position in string
        Dim l_value As Integer ' Current ascii value of the string character
        Dim v_bco As Integer ' Current character value
        Dim v_checksum As Integer ' checksum character's value
        Dim StrLen As Integer ' string length
        Dim code As String ' code for entire string

        StrLen = input.Length
        If StrLen = 0 Then Return ""
        v_checksum = 104 ' start B code value

        For v_curpos = 1 To StrLen
            l_value = Asc(input(v_curpos - 1))

            If l_value >= 32 And l_value <= 126 Then
                v_bco = l_value - 32
            Else
                Return ""
            End If

            ' For "AB" the checksum is 104 + 33*1 + 34*2 = 205, and Mod 103 gives 102.
            v_checksum = v_checksum + (v_bco * v_curpos) 'compute checksum
        Next v_curpos

        v_checksum = (v_checksum Mod 103) 'the checksum is MOD 103
        code = "" 'initialize the Code 128 encoded string

        code = code & Chr(204) 'Start B

        ' add on the data
        For i = 0 To StrLen - 1
            If input(i) = " "c Then
                ' print "SPACE" for blanks, when using ascii font
                code = code & Chr(232)
            Else
                code += input(i)
            End If
        Next i

        code = code & C128ToBars(v_checksum)
        code = code & Chr(206) ' when printed with ascii font provides the Stop Pattern

        Return code
    End Function


    ' CODE 128 C
    ' The following code will automatically "pack" a numeric-only
    ' string for print.
    Public Shared Function Code128C(ByVal input As String, Optional ByVal insertLeadingZero As Boolean = False)

        Dim i As Integer
        Dim v_curpos As Integer ' current position in string
        Dim v_pos As Integer ' position of the current digit pair
        Dim v_checksum As Integer ' checksum character's value
        Dim StrLen As Integer ' string length
        Dim code As String ' code for entire string
        Dim l_pairValue As Integer


        StrLen = input.Length
        If StrLen = 0 Then Return ""
        v_curpos = 1
        v_checksum = 105 'start C code value

        'make sure whole string is numeric only() [0 ~ 9]
        For i = 0 To StrLen - 1
            ' Only the digits 0 to 9 pass. Signs, spaces and decimal points give an empty result.
            If input(i) > "9" Or input(i) < "0" Then
                Return ""
            End If
        Next i

        'make sure the string is an even number of digits (code C packs 2 digits)
        If StrLen Mod 2 Then
            ' If number of digits is odd...

            If insertLeadingZero = True Then
                'insert a leading "0" if the user requests it
                input = "0" & input
                ' Validation has already run, so the added zero is never checked. "123" becomes
                ' "0123".
                StrLen = StrLen + 1
            Else
                'otherwise exit here
                Return ""
            End If
        End If

        code = ""
        For v_pos = 0 To StrLen - 1 Step 2
            ' Each pair is one symbol value from 0 to 99, weighted by its pair index starting at
            ' 1. For "1234" the checksum is 105 + 12*1 + 34*2 = 185, and Mod 103 gives 82.
            l_pairValue = Convert.ToInt32(input.Substring(v_pos, 2))
            v_checksum = v_checksum + (v_curpos * l_pairValue) ' compute checksum
            v_curpos = v_curpos + 1 ' increment counter

            ' Value 0 uses the same glyph as a space does in A and B. Values 95 to 99 map to
            ' Chr(227) to Chr(231).
            If l_pairValue = 0 Then
                code = code & Chr(232)
            ElseIf l_pairValue >= 1 And l_pairValue <= 94 Then
                code = code & Chr(l_pairValue + 32) ' pair values less than 94 match to the proper character in the font
            ElseIf l_pairValue >= 95 And l_pairValue <= 99 Then
                code = code & Chr(l_pairValue + 132) ' pair values from 95 to 99 must be adjusted by 132 to match proper ascii character
            End If
        Next v_pos

        v_checksum = (v_checksum Mod 103) ' the checksum is MOD 103
        code = Chr(205) & code
        ' begin the code string with the start symbol
        code = code & C128ToBars(v_checksum)
        ' add the checksum to the string
        code = code & Chr(206) ' add the stop symbol
        Return code
    End Function

    Private Shared Function C128ToBars(ByVal chkDigit As Integer) As String
        'Bar widths of every Code 128 symbol, six digits per symbol.
        Dim C128Keys As String = "2122222221222222211212231213221312221222131223121322122212132213122312121122321221321222311132221231221232212232112211322212312132122231123121313112223211223212213122123221123222112121232123212321211113231311231313211123131321131323112113132311132313111121331123311321311131231133211331213131212113312311312131132133112131313111233113213311213121133123113321113141112214114311111112241114221211241214211411221412211122141124121221141224111421121422112412112211144131112411121341111112421211421212411142121241121242114112124211124212112121412141214121211111431113411311411141131143114111134113111131411141313111414111312114122112142112322331112"

        Dim barChar As Integer
        Dim pat As String
        Dim i As Integer
        Dim chkInt As Integer

        ' Each symbol takes six width digits, so checksum 82 reads the table from offset 492.
        ' chkDigit must be 0 to 102, which the Mod 103 in each caller guarantees.
        chkInt = chkDigit * 6
        pat = ""

        For i = 0 To 6 - 1

            ' Even offsets are bars and odd offsets are spaces. Asc reads only the first character
            ' of the substring, so a width digit w becomes Chr(179 + w) for a bar and Chr(183 + w)
            ' for a space. For example, width 2 as a bar gives Chr(181).
            If (i Mod 2) = 0 Then
                ' Black bar.  We do this by computing the character
                ' value of the character -- Char(val) -- for the
                ' character with decimal value 'n'.  Black bar
                ' characters start at 180
                barChar = 180 + (Asc(C128Keys.Substring(chkInt + i)) - 48) - 1
            Else
                ' White bar.  We do this by computing the character
                ' value of the character -- Char(val) -- for the
                ' character with decimal value 'n'.  White bar
                ' characters start at 184
                barChar = 184 + (Asc(C128Keys.Substring(chkInt + i)) - 48) - 1
            End If

            pat = pat & Chr(barChar)

        Next

        Return pat
    End Function

End Class
