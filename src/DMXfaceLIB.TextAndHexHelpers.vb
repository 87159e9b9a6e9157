' Converts between display text and raw values: packed font codes, auto-numbered names, byte
' labels, MIDI note names, hex strings, integer arrays and dotted IP text. It also clones WinForms
' template controls onto a parent. Several conversions come in mirrored pairs, such as
' VISIBLEofASCII and ASCIIofVISIBLE, MIDItoNOTE and NOTEtoMIDI, STRINGtoHEX and HEXtoSTRING, or
' HEXofSTRING and STRINGofHEX, so a format change on one side needs the matching change on the
' other. The routines keep no shared state. The hex helpers produce uppercase digits, and the
' array helpers hold one value per Integer element.
Partial Module DMXfaceLIB


'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Structure _UNDO
        Public ID As Integer
        Public TEXT As String
        Public DATA As String
        Public OBJNR As ObjectNr
        Public Marker As Boolean

        ''' <summary>
        ''' Resets the text fields, object number and marker to empty defaults but leaves ID at its
        ''' current value, so callers that reuse an entry must set ID themselves.
        ''' </summary>
        Public Sub INITIALIZE()
            TEXT = ""
            DATA = ""
            OBJNR = ObjectNr.NOTHNG
            Marker = False
        End Sub
    End Structure
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Structure _ObjectMove
        Public FromObject As String
        Public ToObject As String
        Public TEXT As String

        ''' <summary>
        ''' All three strings become empty rather than Nothing, so a fresh entry can be compared or
        ''' concatenated without null checks.
        ''' </summary>
        Public Sub Initialize()
            FromObject = ""
            ToObject = ""
            TEXT = ""
        End Sub
    End Structure
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Structure MIDI_DATA
        ''' <summary>
        ''' Dim inside a Structure declares public fields, so these four bytes are reachable like
        ''' the Public members of the other structures.
        ''' </summary>
        Dim CHANNEL As Byte
        Dim COMMAND As Byte
        Dim DATA1 As Byte
        Dim DATA2 As Byte
    End Structure
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Enum TEXTofDATAFormat
        MIXED
        FULLHEX
        HEX
    End Enum

    ''' <summary>
    ''' Unpacks one font byte. Bits 0-3 give the low part of the font number, and bits 6-7, shifted
    ''' down two places, add 16, 32 or 48. Bit 4 appends Bold and bit 5 appends Transp. Values
    ''' outside 1 to 255 give an empty string. Example: &amp;H53 gives 3 + (&amp;H40 &gt;&gt; 2 =
    ''' 16) = Font19, and bit 4 is set, so the result is "Font19,Bold".
    ''' </summary>
    Public Function GET_FONT_STRING_FROM_VALUE(ByVal INDATA As Integer) As String
        If INDATA <= 0 Then
            Return ""
        Else
            If INDATA > &HFF Then
                Return ""
            Else
                Dim BOLD As Integer = INDATA And &H10
                Dim TRANSP As Integer = INDATA And &H20
                Dim FONT As Integer = (INDATA And &HF) + ((INDATA And &HC0) >> 2)
                Dim result As String = "Font" & FONT.ToString()
                If BOLD <> 0 Then result = result & ",Bold"
                If TRANSP <> 0 Then result = result & ",Transp"
                Return result
            End If
        End If
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function GETautoNUMBEREDfromSTRING(ByVal INDATA As String, ByVal OFFSET As Integer) As String
        ' Adds OFFSET to every run of ASCII digits and keeps all other characters unchanged. The
        ' text is first split into alternating digit and non-digit parts, with PART_flags marking
        ' the digit runs. Example: "Dim12A3" with OFFSET 5 gives "Dim17A8". Leading zeros are lost
        ' because each run is parsed with Val, so "Ch05" with OFFSET 1 becomes "Ch6".
        If OFFSET = 0 Then Return INDATA
        If INDATA.Length = 0 Then Return ""
        Dim PART_strings() As String = Nothing
        Dim PART_flags() As Boolean = Nothing
        Dim cur As Integer = -1
        ' Starting at -1, which matches neither 0 nor 1, guarantees that the first character opens
        ' a new part.
        Dim curCODEFLAG As Integer = -1
        Dim PartValue As Integer
        For X = 0 To INDATA.Length - 1
            Dim CODE = Asc(INDATA.Chars(X))
            If CODE >= &H30 AndAlso CODE <= &H39 Then
                If curCODEFLAG = 1 Then
                Else
                    curCODEFLAG = 1
                    cur += 1
                    ReDim Preserve PART_strings(cur)
                    ReDim Preserve PART_flags(cur)
                    PART_flags(cur) = True
                End If
            Else
                If curCODEFLAG = 0 Then
                Else
                    curCODEFLAG = 0
                    cur += 1
                    ReDim Preserve PART_strings(cur)
                    ReDim Preserve PART_flags(cur)
                    PART_flags(cur) = False
                End If
            End If

            ' cur is at least 0 here, because the first character always passes through one of the
            ' branches that opens a part.
            PART_strings(cur) &= INDATA.Chars(X)
        Next

        Dim RESULT As String = ""
        For n = 0 To PART_strings.Count - 1
            If PART_flags(n) = False Then
                RESULT &= PART_strings(n)
            Else
                ' A negative OFFSET can put a minus sign into the output; for example, "A2" with
                ' OFFSET -5 gives "A-3".
                PartValue = Val(PART_strings(n))
                PartValue += OFFSET
                RESULT &= PartValue.ToString
            End If
        Next
        Return RESULT
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Enum OFFreturnVALUE
        ''' <summary>
        ''' return_OFF is the first member and the default MODE of ReturnOFForVALUE.
        ''' </summary>
        return_OFF
        return_BLANK
    End Enum

    ''' <summary>
    ''' Zero or below counts as switched off and is shown as "OFF", or as empty text when MODE is
    ''' return_BLANK. Positive values come back as plain decimal text.
    ''' </summary>
    Public Function ReturnOFForVALUE(ByVal INDATA As Integer, Optional ByVal MODE As OFFreturnVALUE = OFFreturnVALUE.return_OFF) As String
        If INDATA <= 0 Then
            If MODE = OFFreturnVALUE.return_OFF Then
                Return "OFF"
            Else
                Return ""
            End If
        Else
            Return INDATA.ToString()
        End If
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function VISIBLEofASCII(ByVal Indata As Byte, Optional ByVal HEXMODE As Boolean = False) As String
        ' Builds labels such as "ASCII<065>  A". Decimal is zero-padded to three digits, and hex
        ' mode gives "0x" plus two uppercase digits. Codes 33 to 126 get the character itself
        ' after two spaces, 13 gets "CR", and everything else, including space, gets only the
        ' bracketed number.
        Dim RESULT As String

        If Not HEXMODE Then
            RESULT = Indata.ToString()
            While Len(RESULT) < 3
                RESULT = "0" & RESULT
            End While
        Else
            RESULT = Hex(Indata)
            While Len(RESULT) < 2
                RESULT = "0" & RESULT
            End While
            RESULT = "0x" & RESULT
        End If

        Select Case Indata
            Case 13
                Return "ASCII<" & RESULT & ">  CR"

            Case 33 To 126
                Return "ASCII<" & RESULT & ">  " & Chr(Indata)

            Case Else
                Return "ASCII<" & RESULT & ">"
        End Select
    End Function

    ''' <summary>
    ''' Turns a VISIBLEofASCII label, or a single typed character, back into a byte. A one-character
    ''' input returns its own code. The "CR" check runs before upper-casing, so it is
    ''' case-sensitive.
    ''' </summary>
    Public Function ASCIIofVISIBLE(ByVal indata As String) As Byte
        If indata.Length = 0 Then Return 0
        If indata.Length = 1 Then Return Asc(indata)

        'special types
        If indata = "CR" Then Return 13

        'search for hex values
        indata = indata.ToUpper()
        ' Prefix words and brackets are stripped so only the number and any trailing character
        ' remain: "ASCII<0x41>  A" becomes "0X41  A", and "ASCII<065>  A" becomes "065  A".
        indata = Replace(indata, "ASCII", "")
        indata = Replace(indata, "END BYTE:", "")
        indata = Replace(indata, "FILL BYTE:", "")
        indata = Replace(indata, "TERMINATION:", "")
        indata = Replace(indata, "<", "")
        indata = Replace(indata, ">", "")

        Dim NEWBYTE As Integer
        ' The hex branch reads the characters at positions 3 and 4, so it expects "0X" at the
        ' start of the stripped text. The decimal branch passes the first three characters to
        ' ToInteger.
        If InStr(indata, "0X") > 0 Then
            NEWBYTE = Val("&H" & Mid(indata, 3, 2))
        Else
            NEWBYTE = ToInteger(Mid(indata, 1, 3), 0, Integer.MaxValue, 0, True)
        End If
        ' The mask keeps the returned value within 0 to 255.
        Return NEWBYTE And &HFF
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function MIDItoNOTE(ByVal MIDIbyte As Integer) As String
        ' Int floors the division, so the remainder below is always 0 to 11. Example: 61 gives
        ' octave 5 and remainder 1, "C#5"; -1 gives octave -1 and remainder 11, "B-1".
        Dim Oct As Integer = Int(MIDIbyte / 12)
        Select Case MIDIbyte - Oct * 12
            Case 0 : Return "C" & Oct.ToString()
            Case 1 : Return "C#" & Oct.ToString()
            Case 2 : Return "D" & Oct.ToString()
            Case 3 : Return "D#" & Oct.ToString()
            Case 4 : Return "E" & Oct.ToString()
            Case 5 : Return "F" & Oct.ToString()
            Case 6 : Return "F#" & Oct.ToString()
            Case 7 : Return "G" & Oct.ToString()
            Case 8 : Return "G#" & Oct.ToString()
            Case 9 : Return "A" & Oct.ToString()
            Case 10 : Return "A#" & Oct.ToString()
            Case 11 : Return "B" & Oct.ToString()
        End Select
        Return "FAIL" & MIDIbyte.ToString()
    End Function

    ''' <summary>
    ''' Finds the note name by substring search, checking each sharp before its plain letter so "C#"
    ''' is not read as "C". OCT receives the semitone 0 to 11. The name is then removed and the
    ''' remaining text gives the octave, so "A#3" yields 3 * 12 + 10 = 46. Text without a note
    ''' letter, or any exception, returns 0.
    ''' </summary>
    Public Function NOTEtoMIDI(ByVal Note As String) As Integer
        Dim OCT As Integer
        Note = Note.ToUpper()

        Dim NOTE8 As String = ""
        Try
            If InStr(Note, "C#") > 0 Then
                NOTE8 = "C#" : OCT = 1
            ElseIf InStr(Note, "C") > 0 Then
                NOTE8 = "C" : OCT = 0
            ElseIf InStr(Note, "D#") > 0 Then
                NOTE8 = "D#" : OCT = 3
            ElseIf InStr(Note, "D") > 0 Then
                NOTE8 = "D" : OCT = 2
            ElseIf InStr(Note, "E") > 0 Then
                NOTE8 = "E" : OCT = 4
            ElseIf InStr(Note, "F#") > 0 Then
                NOTE8 = "F#" : OCT = 6
            ElseIf InStr(Note, "F") > 0 Then
                NOTE8 = "F" : OCT = 5
            ElseIf InStr(Note, "G#") > 0 Then
                NOTE8 = "G#" : OCT = 8
            ElseIf InStr(Note, "G") > 0 Then
                NOTE8 = "G" : OCT = 7
            ElseIf InStr(Note, "A#") > 0 Then
                NOTE8 = "A#" : OCT = 10
            ElseIf InStr(Note, "A") > 0 Then
                NOTE8 = "A" : OCT = 9
            ElseIf InStr(Note, "B") > 0 Then
                NOTE8 = "B" : OCT = 11
            End If

            If NOTE8 = "" Then Return 0
            Note = Replace(Note, NOTE8, "")
            Return ToInteger(Note, 0, Integer.MaxValue, 0, True) * 12 + OCT
        Catch
            Return 0
        End Try
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub CopyLABEL(ByRef sourceLABEL As Label, ByRef destLABEL As Label, ByRef toCONTROL As Object,
                                           ByVal destNAME As String, Optional ByVal TEXT As String = "")
        'dont change sequence of controls or errors may occur
        With destLABEL
            ' Clones the look of a template label onto destLABEL inside toCONTROL and uses the
            ' TEXT argument instead of the template's text. The template is then hidden so only
            ' the copy shows. toCONTROL is late-bound, so it must expose a Controls collection at
            ' run time.
            .Parent = toCONTROL
            toCONTROL.Controls.Add(destLABEL)
            .AutoSize = sourceLABEL.AutoSize
            .TextAlign = sourceLABEL.TextAlign
            .Name = destNAME
            .Font = sourceLABEL.Font
            .ForeColor = sourceLABEL.ForeColor
            .BackColor = sourceLABEL.BackColor
            .TextAlign = sourceLABEL.TextAlign
            .Text = TEXT
            .Size = sourceLABEL.Size
            .Location = sourceLABEL.Location
            .Visible = True
        End With
        sourceLABEL.Visible = False
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub CopyBUTTON(ByVal sourceBUTTON As Button, ByRef destBUTTON As Button, ByRef toCONTROL As Object,
                                ByVal destNAME As String, Optional ByVal TEXT As String = "")
        'dont change sequence of controls or errors may occur
        With destBUTTON
            ' Same cloning for a button. Image, colors, background image, flat border, anchor and
            ' tab stop come from the template; name and text come from the arguments. The copy is
            ' added through its new Parent's Controls collection, and the template is hidden
            ' afterwards.
            .Parent = toCONTROL
            .Parent.Controls.Add(destBUTTON)
            .Name = destNAME
            .Image = sourceBUTTON.Image
            .Font = sourceBUTTON.Font
            .TextAlign = sourceBUTTON.TextAlign
            .Text = TEXT
            .ForeColor = sourceBUTTON.ForeColor
            .BackColor = sourceBUTTON.BackColor
            .BackgroundImageLayout = sourceBUTTON.BackgroundImageLayout
            .BackgroundImage = sourceBUTTON.BackgroundImage
            .Size = sourceBUTTON.Size
            .Location = sourceBUTTON.Location
            .Visible = True
            .Anchor = sourceBUTTON.Anchor
            .FlatStyle = sourceBUTTON.FlatStyle
            .FlatAppearance.BorderColor = sourceBUTTON.FlatAppearance.BorderColor
            .FlatAppearance.BorderSize = sourceBUTTON.FlatAppearance.BorderSize
            .TabStop = sourceBUTTON.TabStop
        End With
        sourceBUTTON.Visible = False
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub CopyTEXTBOX(ByRef sourceTEXTBOX As TextBox, ByRef destTEXTBOX As TextBox, ByRef toCONTROL As Object,
                                             ByVal destNAME As String, Optional ByVal TEXT As String = "")
        'dont change sequence of controls or errors may occur
        With destTEXTBOX
            ' Clones a template text box, including ReadOnly and MaxLength, fills it with TEXT and
            ' hides the template.
            .Parent = toCONTROL
            .Parent.Controls.Add(destTEXTBOX)
            .ForeColor = sourceTEXTBOX.ForeColor
            .BackColor = sourceTEXTBOX.BackColor
            .AutoSize = sourceTEXTBOX.AutoSize
            .Anchor = sourceTEXTBOX.Anchor
            .TextAlign = sourceTEXTBOX.TextAlign
            .ReadOnly = sourceTEXTBOX.ReadOnly
            .Name = destNAME
            .Font = sourceTEXTBOX.Font
            .MaxLength = sourceTEXTBOX.MaxLength
            .Text = TEXT
            .Size = sourceTEXTBOX.Size
            .Location = sourceTEXTBOX.Location
            .Visible = True
        End With
        sourceTEXTBOX.Visible = False
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub CopyCOMBOBOX(ByRef sourceCOMBO As ComboBox, ByRef destCOMBO As ComboBox, ByRef toCONTROL As Object,
                                   ByVal destNAME As String, Optional ByVal TEXT As String = "")
        'dont change sequence of controls or errors may occur
        With destCOMBO
            ' Clones a template combo box and appends every template item to destCOMBO.Items.
            ' Items already in destCOMBO are kept, so a second call on the same combo lists each
            ' item twice.
            .Parent = toCONTROL
            .Parent.Controls.Add(destCOMBO)
            .ForeColor = sourceCOMBO.ForeColor
            .BackColor = sourceCOMBO.BackColor
            .AutoSize = sourceCOMBO.AutoSize
            .Anchor = sourceCOMBO.Anchor
            .Name = destNAME
            .Font = sourceCOMBO.Font
            .MaxLength = sourceCOMBO.MaxLength
            .Text = TEXT
            .Size = sourceCOMBO.Size
            .Location = sourceCOMBO.Location
            For n = 0 To sourceCOMBO.Items.Count - 1
                destCOMBO.Items.Add(sourceCOMBO.Items(n))
            Next
            .Visible = True
        End With
        sourceCOMBO.Visible = False
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function Compare_Array(ByRef ARRAY1() As UInt16, ByRef ARRAY2() As UInt16) As Boolean
        ' Arrays count as equal only when the lengths match and every element matches in order.
        ' Both arrays must be non-Nothing because Length is read directly.
        If ARRAY1.Length <> ARRAY2.Length Then Return False

        For n = 0 To ARRAY1.Length - 1
            If ARRAY1(n) <> ARRAY2(n) Then Return False
        Next
        Return True
    End Function

    Public Sub Copy_Array(ByRef SOURCE() As UInt16, ByRef DESTINATION() As UInt16)
        ' ReDim gives the caller's DESTINATION variable a new array of exactly SOURCE's length,
        ' discarding any earlier contents. An empty SOURCE gives an empty array.
        ReDim DESTINATION(SOURCE.Length - 1)
        Array.Copy(SOURCE, DESTINATION, SOURCE.Length)
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub ARRAYfromHEXstring(ByRef sourceHEXstring As String, ByRef destARRAY() As Integer, Optional ByVal minimaleARRAYlänge As Integer = -1)
        ' Each pair of hex characters becomes one element and an odd trailing character is
        ' dropped. minimaleARRAYlänge can enlarge the array, and the extra elements stay 0.
        Dim LEN = sourceHEXstring.Length \ 2
        If (minimaleARRAYlänge > 0) AndAlso minimaleARRAYlänge > LEN Then LEN = minimaleARRAYlänge
        ReDim destARRAY(LEN - 1)

        Dim POS As Integer = 1
        For n = 0 To destARRAY.Length - 1
            ' POS is 1-based, so Length > POS means both digits of the pair exist. Example: "0A1F"
            ' with a minimum of 4 gives {10, 31, 0, 0}. A non-hex pair makes CByte throw.
            If sourceHEXstring.Length > POS Then destARRAY(n) = CByte("&H" & Mid(sourceHEXstring, POS, 2))
            POS += 2
        Next
    End Sub

    ''' <summary>
    ''' Each element becomes at least two uppercase hex digits. Values above 255 need more digits
    ''' (256 gives "100"), which shifts all later pairs.
    ''' </summary>
    Public Function ARRAYtoHEXstring(ByRef sourceARRAY() As Integer, Optional ByVal MinimumLength As Integer = -1) As String
        Dim RESULT As String = ""
        For n = 0 To sourceARRAY.Length - 1
            RESULT &= Hex(sourceARRAY(n)).PadLeft(2, "0")
        Next
        If MinimumLength > 0 Then
            ' MinimumLength counts bytes, so it is doubled into characters and the end is filled
            ' with "0". A longer result is never cut.
            RESULT = RESULT.PadRight(MinimumLength * 2, "0")
        End If
        Return RESULT
    End Function

    ''' <summary>
    ''' Turns elements into characters with Chr, starting at sourceSTARTindex and taking at most
    ''' MAXlength of them. -1 means "up to the array's end", and any larger count also stops there.
    ''' Example: {72, 105, 33} from index 1 with MINlength 4 gives "i!" plus two Chr(0).
    ''' </summary>
    Public Function ARRAYtoSTRING(ByRef sourceARRAY() As Integer, ByVal sourceSTARTindex As Integer,
                                        Optional ByVal MAXlength As Integer = -1, Optional ByVal MINlength As Integer = -1) As String
        Dim RESULT As String = ""
        If MAXlength = -1 Then
            MAXlength = sourceARRAY.Length
        End If

        Dim n As Integer = 0
        ' MAXlength counts down to 0, so a MAXlength of 0 gives an empty string before padding.
        While MAXlength <> 0
            If (n + sourceSTARTindex >= sourceARRAY.Length) Then Exit While
            RESULT &= Chr(sourceARRAY(n + sourceSTARTindex))
            MAXlength -= 1
            n += 1
        End While
        If MINlength > 0 Then
            RESULT = RESULT.PadRight(MINlength, Chr(0))
        End If
        Return RESULT
    End Function

    ''' <summary>
    ''' Reads exactly like the function overload above, but writes into destSTRING, which is cleared
    ''' first.
    ''' </summary>
    Public Sub ARRAYtoSTRING(ByRef sourceARRAY() As Integer, ByRef destSTRING As String, ByVal sourceSTARTindex As Integer,
                                            Optional ByVal MAXlength As Integer = -1, Optional ByVal MINlength As Integer = -1)
        destSTRING = ""
        If MAXlength = -1 Then
            MAXlength = sourceARRAY.Length
        End If

        Dim n As Integer = 0
        While MAXlength <> 0
            If (n + sourceSTARTindex >= sourceARRAY.Length) Then Exit While
            destSTRING &= Chr(sourceARRAY(n + sourceSTARTindex))
            MAXlength -= 1
            n += 1
        End While
        If MINlength > 0 Then
            destSTRING = destSTRING.PadRight(MINlength, Chr(0))
        End If
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub STRINGtoHEX(ByRef INstring As String, ByRef OUThex As String, Optional ByVal ANFÜGEN As Boolean = False)
        Dim HEXvalue As String
        ' With ANFÜGEN set, the new hex is appended to what OUThex already holds. Each character
        ' becomes two uppercase digits, so "AB" gives "4142".
        If Not ANFÜGEN Then OUThex = ""

        HEXvalue = ""
        For n = 0 To INstring.Length - 1

            HEXvalue = Hex(Asc(INstring.Chars(n)))
            If HEXvalue.Length = 1 Then HEXvalue = "0" + HEXvalue
            OUThex = OUThex + HEXvalue
        Next
    End Sub

    ''' <summary>
    ''' Reads hex pairs into characters and stops before the first ";" if there is one. InStr is
    ''' 1-based, so INDEXi - 2 is the 0-based index of the last character before it. Example:
    ''' "4142;xx" gives InStr 5, STOP_index 3, pairs at 0 and 2, and the result "AB". Without a ";",
    ''' an odd trailing digit is skipped.
    ''' </summary>
    Public Sub HEXtoSTRING(ByRef HEXstring As String, ByRef OUTstring As String)
        Dim INDEXi As Integer
        Dim HEXval As Byte
        Dim STOP_index As Integer

        STOP_index = HEXstring.Length - 1
        INDEXi = InStr(HEXstring, ";")
        If INDEXi > 0 Then STOP_index = INDEXi - 2

        OUTstring = ""
        For n = 0 To STOP_index - 1 Step 2
            HEXval = Val("&H" + Mid(HEXstring, n + 1, 2))
            OUTstring = OUTstring + Chr(HEXval)
        Next
    End Sub
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function BYTEtoHEX8(ByVal Indata As Byte) As String
        ' Any byte gives exactly two uppercase digits; for example, 10 gives "0A".
        Return Hex(Indata).PadLeft(2, "0")
    End Function

    ''' <summary>
    ''' Only the low 16 bits are kept, so -1 gives "FFFF" and &amp;H12345 gives "2345". The result
    ''' always has four digits.
    ''' </summary>
    Public Function INTtoHEX16(ByVal Indata As Integer) As String
        Return Hex(Indata And &HFFFF).PadLeft(4, "0")
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function HEXofSTRING(ByVal BINARYdata As String, ByVal LENofHEX As Integer) As String
        ' Each character code is padded to LENofHEX digits. PadLeft never shortens, so a code
        ' needing more digits produces a longer entry and breaks fixed-width reading by
        ' STRINGofHEX.
        Dim HEXsp As String = ""

        For n As Integer = 0 To BINARYdata.Length - 1
            HEXsp = HEXsp & Hex(Asc(BINARYdata.Chars(n))).PadLeft(LENofHEX, "0")
        Next
        HEXsp = HEXsp
        Return HEXsp
    End Function

    ''' <summary>
    ''' Takes LENofHEX digits per character from the front until fewer remain, and drops the shorter
    ''' tail. LENofHEX must be at least 1 for the loop to shorten HEXSTRING.
    ''' </summary>
    Public Function STRINGofHEX(ByVal HEXSTRING As String, ByVal LENofHEX As Integer) As String
        Dim STR As String = ""
        While Len(HEXSTRING) >= LENofHEX
            STR = STR & Chr(Val("&H" & Mid(HEXSTRING, 1, LENofHEX)))
            HEXSTRING = Mid(HEXSTRING, LENofHEX + 1)
        End While
        STR = STR
        Return STR
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function CHECK_IP_STRING(ByRef INDATA As String, ByRef OUTDATA() As Byte) As Boolean
        ' Accepts only exactly four dot-separated parts, each convertible by CByte to 0 to 255. A
        ' part such as "256" or an empty part throws inside CByte, and the function then returns
        ' False. OUTDATA is resized first, so on failure it may hold the parts read so far.
        Dim PARTS() As String = Split(INDATA, ".")
        If PARTS.Count <> 4 Then Return False

        ReDim OUTDATA(3)
        For n = 0 To PARTS.Count - 1
            Try
                OUTDATA(n) = CByte(PARTS(n))
            Catch ex As Exception
                Return False
            End Try
        Next
        Return True
    End Function

    Public Function GET_IP_FROM_STRING(ByRef INSTRING As String, ByVal POS As Integer) As String
        Try
            Return Asc(INSTRING.Chars(POS)).ToString() + "." + Asc(INSTRING.Chars(POS + 1)).ToString() + "." + Asc(INSTRING.Chars(POS + 2)).ToString() + "." + Asc(INSTRING.Chars(POS + 3)).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++




End Module
