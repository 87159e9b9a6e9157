' Converts values between text and numeric or byte forms for the rest of the module's users. It
' covers port strings such as "1on,3off" paired with a value and a bit mask, digit-filtering
' integer and float parsers, big-endian two-byte words in strings and arrays, and single-bit
' operations on UInt32. It also renders raw data as escaped text and back, and builds short
' display strings for times, percentages and repeat counts. ToInteger is the shared parser:
' STRINGtoPORT, CheckNUMERICend, DATAofTEXT and READ_FONT_FROM_STRING all pass text through it.
' CheckIRforREPEATcode keeps state across calls in the module arrays IR_CODEBUFF_A and
' IR_CODEBUFF_B, appending to them on every call.
Option Explicit On
Option Infer Off
Imports System.Runtime.InteropServices
Imports System.IO.Path

Partial Module DMXfaceLIB

    ''' <summary>
    ''' Clamps the count to 0..255 first, with negatives treated as 1, so -5 gives "ONE TIME", 0
    ''' gives "LOOP" and 300 gives "255".
    ''' </summary>
    Public Sub SHOW_TIMER_RUNS(ByVal TIMER_RUNS As Int32, ByRef toTEXT As String)
        '##############################################################################
        '#   shows a string for the timer-runs
        '#### 
        If TIMER_RUNS < 0 Then TIMER_RUNS = 1
        If TIMER_RUNS > 255 Then TIMER_RUNS = 255
        If TIMER_RUNS = 0 Then
            toTEXT = "LOOP"
        ElseIf TIMER_RUNS = 1 Then
            toTEXT = "ONE TIME"
        Else
            toTEXT = TIMER_RUNS.ToString
        End If

    End Sub

    ''' <summary>
    ''' Walks bits 0 to 23, and each bit set in MASK adds a 1-based entry whose on/off comes from
    ''' the same bit of PORT. Example: MASK=5, PORT=1 gives "1on,3off". Bits above 23 are ignored,
    ''' and an empty mask yields "no change".
    ''' </summary>
    Public Sub PORTtoSTRING(ByRef PORT_STRING As String, ByRef PORT As UInt32, ByRef MASK As UInt32)
        '##############################################################################
        '#   converts a port value and its bit-mask to a port-string
        '#### 
        Dim IDX As Integer

        PORT_STRING = ""
        For IDX = 0 To 23
            If (MASK And (2 ^ IDX)) <> 0 Then
                ' Length is nonzero only after the first entry, so commas go between entries and
                ' never lead.
                If PORT_STRING.Length Then PORT_STRING = PORT_STRING + ","
                If (PORT And (2 ^ IDX)) Then
                    PORT_STRING = PORT_STRING + (IDX + 1).ToString + "on"
                Else
                    PORT_STRING = PORT_STRING + (IDX + 1).ToString + "off"
                End If
            End If
        Next
        If PORT_STRING = "" Then
            PORT_STRING = "no change"
        End If

    End Sub

    ''' <summary>
    ''' Inverse of PORTtoSTRING: each comma-separated entry numbered 1..24 sets that bit in MASK,
    ''' and also in PORT when the entry contains ON, so "1on,3off" gives MASK=5, PORT=1.
    ''' CONVERT_BITS only gates the work: for values other than the four listed, PORT and MASK are
    ''' left as passed in.
    ''' </summary>
    Public Sub STRINGtoPORT(ByRef PORT_STRING As String, ByRef PORT As UInt32, ByRef MASK As UInt32, Optional ByVal CONVERT_BITS As UInt32 = &HFFUI)
        '##############################################################################
        '#   converts a port-string to its value and bit-mask
        '####
        Dim INSTRING As String = PORT_STRING.ToUpper.Trim
        Dim IDX As Integer
        Dim DEC_IDX As Integer
        Dim B() As String

        ' The raw PORT_STRING is tested here, not the uppercased trimmed copy, so this match is
        ' case- and whitespace-sensitive; an empty string clears both outputs.
        If PORT_STRING = "NO CHANGE" Or PORT_STRING = "" Then
            PORT = 0
            MASK = 0
        Else
            Select Case CONVERT_BITS
                Case &HFFUI, &HFF00UI, &HFFFFUI, &HFFFFFFUI
                    PORT = 0
                    MASK = 0
                    B = INSTRING.Split(CChar(","))

                    For IDX = 0 To B.Count - 1
                        ' ToInteger drops letters, so "3OFF" parses to 3; entries without digits
                        ' give 0 and fail the range test below.
                        DEC_IDX = ToInteger(B(IDX))
                        If DEC_IDX > 0 And DEC_IDX <= 24 Then
                            DEC_IDX = DEC_IDX - 1
                            MASK = MASK + (2 ^ DEC_IDX)
                            If InStr(B(IDX), "ON") Then
                                PORT = PORT + (2 ^ DEC_IDX)
                            End If
                        End If
                    Next

                Case Else
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Returns 1 when the uppercased text contains ON or the digit 1 anywhere, else 0, so "ONE" and
    ''' "10" also give 1 while "OFF" gives 0.
    ''' </summary>
    Public Function GEToff_on(ByVal indata As String) As Integer
        '##############################################################################
        ' tests a STRING, if it contains the text "ON" or "1" ... 
        Dim meinDATA As String = indata.ToUpper.Trim
        Dim RES As Integer

        If InStr(meinDATA, "ON") Then
            RES = 1
        ElseIf InStr(meinDATA, "1") Then
            RES = 1
        Else
            RES = 0
        End If
        Return (RES)

    End Function
    
    ''' <summary>
    ''' Scales a 0..255 value to percent by dividing by 2.55 and rounding the Double back into the
    ''' Integer INVAL: 128 gives 50 (from 50.196), 255 gives 100.
    ''' </summary>
    Public Function PROZENT(ByVal INVAL As Integer, Optional ByVal UNIT As String = "%") As String
        '##############################################################################
        INVAL = INVAL / (255 / 100)
        Return INVAL.ToString + UNIT

    End Function

    ''' <summary>
    ''' Writes the byte as three zero-padded digits (7 gives "007") and picks a red shade: 0 stays
    ''' black, any other value maps to (INDATA/2)+127, so 200 gives red 227.
    ''' </summary>
    Public Sub VALUEandCOLOR(ByRef INDATA As Byte, ByRef TEXT As String, ByRef COL As Color)
        '##############################################################################
        TEXT = INDATA.ToString
        While Len(TEXT) < 3
            TEXT = "0" + TEXT
        End While
        Dim RGB As Integer = INDATA
        If INDATA > 0 Then RGB = (INDATA / 2) + 127
        COL = Color.FromArgb(RGB, 0, 0)
    End Sub
    
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToInteger(ByVal INDATA As String,
                    Optional ByVal LOWLIMIT As Integer = 0,
                    Optional ByVal HIGHLIMIT As Integer = Int32.MaxValue,
                    Optional ByVal EmptyInputReturn As Integer = 0,
                    Optional ByVal IgnoreMinus As Boolean = True) As Integer
        '##############################################################################
        ' works similar to VAL ...
        ' if something invalid is found, the parse will break and the parsed value will
        ' be bound to the limits. If invalid text was found, the result can be invalid.
        'calls with empty string will return EmptyInputReturn
        '##############################################################################
        Dim AUS As String = ""
        Dim IDX As Integer = 0
        Dim INDATA4 As Integer

        If IsNothing(INDATA) Then Return EmptyInputReturn
        If INDATA.Trim = "" Then Return EmptyInputReturn
        For IDX = 1 To Len(INDATA)
            INDATA4 = Asc(Mid(INDATA, IDX, 1))
            ' ASCII 48..57 are the digits 0..9 and 45 is the minus sign.
            If INDATA4 >= 48 And INDATA4 <= 57 Then
                AUS = AUS + Mid(INDATA, IDX, 1)
            ElseIf INDATA4 = 45 Then
                If (IgnoreMinus = False) AndAlso (AUS = "") Then
                    AUS = AUS + Mid(INDATA, IDX, 1)
                End If
            ElseIf INDATA4 = 40 Then ' ( klammer auf
                ' Parsing stops at the first "(", so "12on(5)" keeps only "12". Text with no
                ' digits returns LOWLIMIT rather than EmptyInputReturn.
                Exit For
            End If
        Next
        Dim AUSi As Integer = 0
        If AUS = "" Then
            Return LOWLIMIT
        Else
            Try
                ' A digit string too long for Int32, or a lone "-", fails conversion and becomes
                ' Int32.MaxValue, which the HIGHLIMIT clamp then limits.
                AUSi = CType(AUS, Integer)
            Catch
                AUSi = Int32.MaxValue
            End Try
            If AUSi > HIGHLIMIT Then AUSi = HIGHLIMIT
            If AUSi < LOWLIMIT Then AUSi = LOWLIMIT
            Return AUSi
        End If

    End Function

    ''' <summary>
    ''' Keeps digits, minus signs and, when allowed, e/E, turning both comma and point into a point
    ''' before Val. Val reads up to the first character it can't use, so "1,5 V" gives 1.5 and
    ''' "1.2.3" gives 1.2.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToSingle(ByVal INDATA As String, ByVal Allow_Exponents As Boolean) As Single
        '##############################################################################
        ' works similar to VAL ... 
        ' if something invalid is found, the parse will break and the parsed value will
        ' returned. No limits can be specified.
        '##############################################################################

        Dim caracter As String
        Dim RES As String = ""
        For i As Integer = 1 To Len(INDATA)
            caracter = Mid(INDATA, i, 1)
            Select Case caracter
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "-"
                    RES = RES + caracter
                Case "e", "E"
                    If Allow_Exponents Then RES = RES + caracter
                Case ",", "."
                    RES = RES + "." ' decimal point must be the point for VAL to work.
            End Select
        Next
        Return CType(Val(RES), Single)

    End Function

    '*****************************************************************************************
    Public Sub CheckNUMERICend(ByRef INDATEN As String, ByRef NUMBER As Int32, ByRef NUMpos As Int32)
        '##############################################################################
        ' tests a given STRING, if there is a number on the end, for this purpose, the
        ' last visible character must be numeric ...
        ' if possible, the number gets parsed
        '##############################################################################
        Dim dataFMTi As Integer
        Dim NumString As String
        Dim INDATEN_BU As String

        ' -1 in both outputs means no trailing number was found, including for blank input.
        NUMpos = -1
        NUMBER = -1
        INDATEN_BU = INDATEN.Trim

        If INDATEN_BU.Trim = "" Then Return

        NumString = ""
        ' Scans back from the last character over digits until the first non-digit. NUMpos ends as
        ' the 0-based index of the first digit in the trimmed copy, not in INDATEN, so "Dimmer 12"
        ' gives NUMpos 7 and NUMBER 12.
        For dataFMTi = Len(INDATEN_BU) - 1 To 0 Step -1 '--- suche anfang der Number
            If IsNumeric(INDATEN_BU(dataFMTi)) Then
                NUMpos = dataFMTi
                NumString = INDATEN_BU(dataFMTi) & NumString
            Else
                Exit For
            End If
        Next
        If NUMpos <> -1 Then NUMBER = ToInteger(NumString)

        Return

    End Sub

    ''' <summary>
    ''' Big-endian: the character at the 0-based Index is the high byte and the next one the low
    ''' byte, so characters with codes 1 and 2 give 258. Any exception, such as an index past the
    ''' end or a value too large for UInt16, yields 0.
    ''' </summary>
    Public Function ToWord(ByRef SOURCE As String, ByVal Index As Integer) As UInt16
        '##############################################################################
        ' converts a string to a word.
        '##############################################################################
        Try
            Return (Asc(SOURCE(Index)) << 8) + Asc(SOURCE(Index + 1))
        Catch
            Return 0
        End Try

    End Function

    Public Function ToWord(ByRef SOURCE() As Byte, ByVal Index As Integer) As UInt16
        '##############################################################################
        ' converts a byte-array into a word.
        '##############################################################################
        Try
            ' CInt widens before the shift; shifting a Byte by 8 would mask the count to 0 and
            ' lose the high byte.
            Return CType((CInt(SOURCE(Index)) << 8) + SOURCE(Index + 1), UInt16)
        Catch
            Return 0
        End Try

    End Function

    Public Function ToWord(ByRef SOURCE() As Int32, ByVal Index As Integer) As UInt16
        '##############################################################################
        ' converts an int32 array into a word.
        '##############################################################################
        Try
            ' Elements outside 0..255 push the sum outside the UInt16 range, the conversion throws
            ' and 0 is returned.
            Return CType((SOURCE(Index) << 8) + SOURCE(Index + 1), UInt16)
        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Stores the high byte at Index and the low byte at Index+1, the layout ToWord reads back, so
    ''' 258 becomes 1,2. There is no catch here, so an index past the array end throws.
    ''' </summary>
    Public Sub FromWord(ByRef DEST() As Byte, ByVal Index As Integer, ByVal Value As UInt16)
        '##############################################################################
        ' copies a word to a byte-array.
        '##############################################################################
        DEST(Index) = CType(Value >> 8, Byte)
        DEST(Index + 1) = CType(Value And &HFF, Byte)

    End Sub

    Public Sub FromWord(ByRef DEST() As Int32, ByVal Index As Integer, ByVal Value As UInt16)
        '##############################################################################
        ' copies a word to an Int32-array.
        '##############################################################################
        DEST(Index) = Value >> 8
        DEST(Index + 1) = (Value) And &HFF

    End Sub

    ''' <summary>
    ''' Turns each delimited number into the character with that code: "65,66" gives "AB", and with
    ''' InputIsHEX "41,42" does too. Only the first character of Delimiter is used. At the first
    ''' entry that fails to convert the loop ends, and the characters built so far are returned.
    ''' </summary>
    Public Function StringToBinary(ByVal Indata As String, ByVal Delimiter As String, Optional ByVal InputIsHEX As Boolean = False) As String
        '##############################################################################
        ' converts delimiter-separated decimal/hex numbers to binary string
        '##############################################################################
        Dim Args() As String = Indata.Split(CType(Delimiter, Char))
        Dim RES As String = ""
        Dim IDX As Integer
        Try
            For IDX = 0 To Args.Count - 1
                If InputIsHEX Then
                    RES = RES + Chr(CInt("&H" + Args(IDX).Trim))
                Else
                    RES = RES + Chr(CInt(Args(IDX).Trim))
                End If
            Next
        Catch
        End Try
        Return (RES)

    End Function

    ''' <summary>
    ''' Trims spaces before stripping NULs, so "a " followed by a NUL keeps its inner space and
    ''' becomes "a ".
    ''' </summary>
    Public Function TrimAndRemoveCHR0(ByVal INDATA As String) As String
        '##############################################################################
        INDATA = Trim(INDATA)
        INDATA = Replace(INDATA, Chr(0), "")
        Return (INDATA)

    End Function

    ''' <summary>
    ''' Rounds to Kommas decimals, swaps a culture comma for a point, then truncates or zero-pads
    ''' the fraction to exactly Kommas digits: 2.5 with 2 gives "2.50", 3 with 2 gives "3.00", and 3
    ''' with 0 gives "3." with the point kept.
    ''' </summary>
    Public Function SINGLEtoSTRING(ByVal Indata As Single, ByVal Kommas As Integer) As String
        '##############################################################################
        Dim Vorkomma As String
        Dim Nachkomma As String
        Indata = CType(Math.Round(Indata, Kommas), Single)
        Dim TEXT As String = Indata.ToString
        TEXT = Replace(TEXT, ",", ".")
        Dim PUNKTPOS As Integer
        PUNKTPOS = InStr(TEXT, ".")
        If PUNKTPOS = 0 Then
            TEXT = TEXT & "."
            PUNKTPOS = Len(TEXT)
        End If
        ' Vorkomma includes the point itself, and Nachkomma is everything after it.
        Vorkomma = Mid(TEXT, 1, PUNKTPOS)
        Nachkomma = Mid(TEXT, PUNKTPOS + 1)
        Nachkomma = Mid(Nachkomma, 1, Kommas)
        While Len(Nachkomma) < Kommas
            Nachkomma = Nachkomma & "0"
        End While
        Return Vorkomma & Nachkomma

    End Function

    ''' <summary>
    ''' StartIndex0 is 0-based while Mid is 1-based, hence the +1; a start past the end gives an
    ''' empty result before the replacements.
    ''' </summary>
    Public Function MidReplace0(ByRef TEXT As String, ByVal StartIndex0 As Integer, ByVal Länge As Integer, Optional ByVal REMOVExFF As Boolean = False) As String
        '##############################################################################
        If IsNothing(TEXT) Then Return ""
        Dim TMPR As String = Mid(TEXT, StartIndex0 + 1, Länge)
        TMPR = Replace(TMPR, Chr(0), "")
        TMPR = Replace(TMPR, ";", ",")
        If REMOVExFF Then TMPR = Replace(TMPR, Chr(255), "")
        If IsNothing(TMPR) Then TMPR = ""
        Return TMPR

    End Function

    ''' <summary>
    ''' Cuts text to 32 characters, swaps semicolons for commas and character 255 for NUL, and can
    ''' right-pad with NULs to 32. Length is used only for Nothing input; the other path pads to 32
    ''' regardless.
    ''' </summary>
    Public Function FORMAT_OBJECT_TEXT(ByVal Indata As String, Optional ByVal PadRightWith0 As Boolean = False, Optional ByVal Length As Integer = 32) As String
        '##############################################################################

        If IsNothing(Indata) Then
            If PadRightWith0 Then
                Return New String(Chr(0), Length)
            Else
                Return ""
            End If
        End If

        Indata = Mid(Indata, 1, 32)
        Indata = Replace(Indata, ";", ",")
        Indata = Replace(Indata, Chr(255), Chr(0))
        If IsNothing(Indata) Then Indata = ""
        If PadRightWith0 Then
            Indata = Indata.PadRight(32, Chr(0))
        End If
        Return Indata
    End Function

    ''' <summary>
    ''' Clears four consecutive DEST entries from INDEX, then fills each from one 32-character block
    ''' of TEXT. A block is copied only when TEXT reaches that block's end, so a 70-character text
    ''' fills two entries and leaves the partial third blank. DEST entries are late-bound and must
    ''' expose a text property.
    ''' </summary>
    Public Sub SPLITtextPAGE(ByRef TEXT As String, ByRef DEST() As Object, ByVal INDEX As Integer)
        '##############################################################################
        DEST(INDEX + 0).text = ""
        DEST(INDEX + 1).text = ""
        DEST(INDEX + 2).text = ""
        DEST(INDEX + 3).text = ""
        If TEXT.Length >= 32 Then
            DEST(INDEX + 0).TEXT = MidReplace0(TEXT, 0, 32, True)
        End If
        If TEXT.Length >= 64 Then
            DEST(INDEX + 1).TEXT = MidReplace0(TEXT, 32, 32, True)
        End If
        If TEXT.Length >= 96 Then
            DEST(INDEX + 2).TEXT = MidReplace0(TEXT, 64, 32, True)
        End If
        If TEXT.Length >= 128 Then
            DEST(INDEX + 3).TEXT = MidReplace0(TEXT, 96, 32, True)
        End If

    End Sub

    ''' <summary>
    ''' Any nonzero NewValue sets the bit, zero clears it, and indexes outside 0..31 return DATA
    ''' unchanged: BitSet(5, 1, 1) gives 7, BitSet(7, 0, 0) gives 6.
    ''' </summary>
    Public Function BitSet(ByVal DATA As UInt32, ByVal BitIndex As Integer, ByVal NewValue As UInt32) As UInt32
        '##############################################################################
        If BitIndex < 0 Or BitIndex > 31 Then
            Return DATA
        End If
        If NewValue Then
            DATA = DATA Or (1UI << BitIndex)
        Else
            DATA = DATA And Not (1 << BitIndex)
        End If
        Return DATA

    End Function

    ''' <summary>
    ''' Returns the bit in its own position, not shifted down, so BitGet(4, 2) is 4; indexes outside
    ''' 0..31 give 0.
    ''' </summary>
    Public Function BitGet(ByVal DATA As UInt32, ByVal BitIndex As Integer) As UInt32
        '##############################################################################
        If BitIndex < 0 Or BitIndex > 31 Then Return 0
        Return (DATA And (1 << BitIndex))

    End Function

    ''' <summary>
    ''' Clears the source bit and writes its old value into the target bit, leaving the other bits
    ''' alone: VALUE=1 moved from 0 to 3 gives 8. With equal indexes the bit keeps its value.
    ''' </summary>
    Public Sub MoveBit(ByRef VALUE As UInt32, ByVal FromBitIDX As Integer, ByVal ToBitIDX As Integer)
        '##############################################################################
        Dim X As UInt32
        X = VALUE And (1 << FromBitIDX)
        VALUE = VALUE And Not (1 << FromBitIDX)
        If X <> 0 Then
            VALUE = VALUE Or (1UI << ToBitIDX)
        Else
            VALUE = VALUE And Not (1 << ToBitIDX)
        End If

    End Sub

    ''' <summary>
    ''' Appends the pair to the history on every call, then checks earlier entries in order and
    ''' returns at the first one where exactly one half matches: 2 when only CODEB matches, 1 when
    ''' only CODEA matches. Entries matching both or neither are passed over, and 0 means no such
    ''' entry, as on the first call.
    ''' </summary>
    Public Function CheckIRforREPEATcode(ByVal CODEA As String, ByVal CODEB As String) As Integer
        '##############################################################################
        Dim IDX As Integer

        If IsNothing(IR_CODEBUFF_A) Then
            ReDim IR_CODEBUFF_A(0)
            ReDim IR_CODEBUFF_B(0)
        Else
            ReDim Preserve IR_CODEBUFF_A(IR_CODEBUFF_A.Count)
            ReDim Preserve IR_CODEBUFF_B(IR_CODEBUFF_A.Count)
        End If
        ' The new pair sits at the last index of A; entries 0..Count-2 are the history scanned
        ' below.
        IR_CODEBUFF_A(IR_CODEBUFF_A.Count - 1) = CODEA
        IR_CODEBUFF_B(IR_CODEBUFF_A.Count - 1) = CODEB

        If IR_CODEBUFF_A.Count = 1 Then
            Return 0
        End If
        Dim REPEATCOUNTER As Integer = 0
        For IDX = 0 To IR_CODEBUFF_A.Count - 2
            REPEATCOUNTER = 0
            If IR_CODEBUFF_A(IDX) = CODEA Then REPEATCOUNTER = REPEATCOUNTER + 1
            If IR_CODEBUFF_B(IDX) = CODEB Then
                If REPEATCOUNTER = 0 Then
                    Return 2
                End If
                REPEATCOUNTER = REPEATCOUNTER + 1
            End If
            If REPEATCOUNTER = 1 Then
                Return 1
            End If
        Next

        CheckIRforREPEATcode = 0

    End Function

    ''' <summary>
    ''' MIXED keeps printable ASCII 32..126 and the German umlauts and writes any other character as
    ''' its decimal code in angle brackets, so Chr(7) becomes "&lt;7&gt;". FULLHEX writes
    ''' comma-separated "0x" codes such as "0x41,0x42", and HEX writes "41,42", each padded to at
    ''' least two digits.
    ''' </summary>
    Function TEXTofDATA(ByVal INDATA As String, Optional ByVal DATAFORMAT As TEXTofDATAFormat = TEXTofDATAFormat.MIXED) As String
        '##############################################################################
        Dim IDX As Integer
        Dim ReadAS As Integer
        Dim RES As String = ""
        Dim ReadASHex As String
        If IsNothing(INDATA) Then Return ""

        For IDX = 0 To INDATA.Length - 1
            Select Case DATAFORMAT
                Case TEXTofDATAFormat.MIXED
                    ReadAS = Asc(INDATA(IDX))
                    If (ReadAS >= 32 AndAlso ReadAS <= 126) OrElse ReadAS = Asc("Ä") OrElse ReadAS = Asc("ä") OrElse
                    ReadAS = Asc("Ö") OrElse ReadAS = Asc("ö") OrElse
                    ReadAS = Asc("Ü") OrElse ReadAS = Asc("ü") Then

                        RES = RES & INDATA(IDX)
                    Else
                        RES = RES & "<" & Asc(INDATA(IDX)) & ">"
                    End If
                Case TEXTofDATAFormat.FULLHEX
                    If RES.Length > 0 Then RES = RES & ","
                    ReadASHex = Hex(Asc(INDATA(IDX))).PadLeft(2, "0"c)
                    RES = RES & "0x" & ReadASHex
                Case TEXTofDATAFormat.HEX
                    If RES.Length > 0 Then RES = RES & ","
                    Dim ReadASHex2 As String = Hex(Asc(INDATA(IDX))).PadLeft(2, "0"c)
                    RES = RES & ReadASHex2
            End Select
        Next
        TEXTofDATA = RES

    End Function

    ''' <summary>
    ''' Reverses the escapes: each "&lt;n&gt;" or "&lt;0xNN&gt;" holding 0..255 becomes that
    ''' character, so "A&lt;66&gt;" gives "AB". Replace swaps every copy of the same escape at once.
    ''' Escapes longer than six characters, brackets included, stay as text.
    ''' </summary>
    Function DATAofTEXT(ByVal INDATA As String) As String
        '##############################################################################
        Dim IDX As Integer
        Dim AUS_tmp As Integer
        Dim AUS As String = INDATA
        If IsNothing(AUS) Then Return ""

        Dim HEX_TMP As String = ""
        Dim klammer As String
        Dim KLAMMER2 As Integer
        IDX = 0
        ' A "<" in the final position cannot start an escape, so the scan stops one short.
        While IDX < AUS.Length - 1
            If AUS(IDX) = "<" Then
                HEX_TMP = Mid(AUS, IDX + 1, 6)
                KLAMMER2 = InStr(HEX_TMP, ">")
                If KLAMMER2 <> 0 Then
                    HEX_TMP = Mid(HEX_TMP, 1, KLAMMER2)
                    klammer = HEX_TMP.ToUpper
                    If InStr(klammer, "0X") Then
                        Try
                            ' Val accepts the &H prefix, so "<0x41>" becomes "&H41" and reads as
                            ' 65.
                            klammer = Replace(klammer, "0X", "&H")
                            klammer = Replace(klammer, "<", "")
                            klammer = Replace(klammer, ">", "")
                            AUS_tmp = Val(klammer)
                            If AUS_tmp >= 0 And AUS_tmp <= 255 Then
                                AUS = Replace(AUS, HEX_TMP, Chr(AUS_tmp))
                            End If
                        Catch
                        End Try
                    ElseIf HEX_TMP.Length < 6 And HEX_TMP.Length > 2 Then
                        ' LOWLIMIT -1 makes an escape without digits, such as "<ab>", return -1
                        ' and stay unchanged.
                        AUS_tmp = ToInteger(HEX_TMP, -1)
                        If AUS_tmp >= 0 And AUS_tmp <= 255 Then
                            AUS = Replace(AUS, HEX_TMP, Chr(AUS_tmp))
                        End If
                    End If
                End If
            End If
            IDX = IDX + 1
        End While
        DATAofTEXT = AUS

    End Function

    ''' <summary>
    ''' Returns the index of the first item whose text matches the box's current Text, ignoring
    ''' case, or -1. Items are late-bound and must support ToUpper.
    ''' </summary>
    Public Function GetINDEXfromCOMBO(ByRef CMBBOX As ComboBox) As Integer
        '##############################################################################
        Dim IDX As Integer
        For IDX = 0 To CMBBOX.Items.Count - 1
            If CMBBOX.Items(IDX).Toupper = CMBBOX.Text.ToUpper Then
                Return IDX
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' 0 reads "not active" and 1..1000 stays in milliseconds. Any other value, negatives included,
    ''' is shown in seconds rounded to three decimals, so 1500 shows as 1.5 seconds.
    ''' </summary>
    Public Function GetTIMEofINT(ByVal TIME_MSEK As Integer) As String
        '##############################################################################
        Select Case TIME_MSEK
            Case 0
                Return "not active"
            Case 1 To 1000
                Return TIME_MSEK & "msec"
            Case Else
                Dim FTMP As Single = TIME_MSEK
                FTMP = Math.Round(FTMP / 1000.0!, 3)
                Return FTMP.ToString + " Sec."
        End Select

    End Function

    ''' <summary>
    ''' Packs comma-separated flags and a number into one integer. An entry containing BO adds 16,
    ''' one containing TR adds 32, and any other entry is parsed as a number cut to six bits, with
    ''' the last such entry winning. Bits 0..3 of the number stay in place and bits 4..5 move up two
    ''' places to 64 and 128. Example: "BO,20" gives 4 + 64 + 16 = 84.
    ''' </summary>
    Public Function READ_FONT_FROM_STRING(ByVal INDATA As String, Optional ByVal DEFAULTwhenBLANK As Integer = 0) As Integer
        Dim BITVAL As Integer = 0
        Dim VOLUMEBOLDTMP As Integer = 0

        If IsNothing(INDATA) Then Return DEFAULTwhenBLANK
        If INDATA.Trim = "" Then Return DEFAULTwhenBLANK
        Dim INDATA2 As String() = INDATA.ToUpper.Split(CType(",", Char))
        Dim ToFill As Integer
        For fNr As Integer = 0 To INDATA2.Count - 1
            If InStr(INDATA2(fNr), "BO") Then
                BITVAL = BITVAL Or 16
            ElseIf InStr(INDATA2(fNr), "TR") Then
                BITVAL = BITVAL Or 32
            Else
                VOLUMEBOLDTMP = ToInteger(INDATA2(fNr)) And 63
            End If
        Next
        ToFill = (VOLUMEBOLDTMP And 48) << 2
        VOLUMEBOLDTMP = (VOLUMEBOLDTMP And 15) + ToFill + BITVAL
        Return VOLUMEBOLDTMP

    End Function

End Module
