' Moves the labels of LCD pages, char buffers and timers, and the contents of char buffers,
' between this object and the connected device, and turns char buffer and timer labels into
' setup-file lines and back. Each transfer returns without contacting the device in offline mode
' and picks its protocol from the device firmware version. From 5.5 on, the bulk helpers are given
' a base address (&HB000, &HA000 or &H9000), and single objects are addressed as that base plus
' their index. The setup-line writers and readers share one layout: a three-letter prefix, four
' hex digits of index, a colon and an optional ";text" tail.
Imports VelvaLin.DMXfaceLIB


Partial Public Class ClsDMXface

    ''' <summary>
    ''' dient der Übertragung des Textes der LCD-Pages an die Software
    ''' </summary>
    Public Function SAVE_LCDPAGE_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        ' Firmware below 5.14 has no LCD page texts, so nothing is sent and OK is returned.
        If Version < 5.14F Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' Versions are tested from newest to oldest, so exactly one transfer method runs for a
        ' given firmware.
        If Version >= 5.5F Then
            Return SAVE_ALL_OBJECT_TEXTS(&HB000, LCD_DATA.LCDpage)

        ElseIf Version >= 5.4F Then
            Dim TextPageAddress As UShort = &HB82C
            SAVE_TEXTPAGE_OBJECT(TextPageAddress, LCD_DATA.LCDpage, 0, -1, Nothing)
        Else
            Dim I As Integer = 0

            Dim TEXT As String = ""
            Dim Address As Integer = &H160
            Dim AddressLo As Integer = 0
            Dim DATA As String = ""

            ' Older firmware takes four page texts per "E" record, each formatted to 32 characters
            ' and concatenated.
            For I = 0 To LCD_DATA.LCDpage.Count - 1 Step 4
                TEXT = FORMAT_OBJECT_TEXT(LCD_DATA.LCDpage(I).TEXT, True, 32)
                TEXT &= FORMAT_OBJECT_TEXT(LCD_DATA.LCDpage(I + 1).TEXT, True, 32)
                TEXT &= FORMAT_OBJECT_TEXT(LCD_DATA.LCDpage(I + 2).TEXT, True, 32)
                TEXT &= FORMAT_OBJECT_TEXT(LCD_DATA.LCDpage(I + 3).TEXT, True, 32)
                ' One record address per group of four pages: I=8 gives &H160 + 2 = &H162, sent as
                ' the bytes &H01, &H62.
                AddressLo = (Address + (I >> 2))

                Dim RET_VAL = MyCOMM.SEND("E" & Chr((AddressLo) >> 8) & Chr((AddressLo) And &HFF) & TEXT, DATA, 500, MyBUSADDRESS)
                ' The first failed record aborts the loop and its error is returned; earlier
                ' records stay written.
                If RET_VAL <> COMM_ERRORS.OK Then Return RET_VAL
            Next
        End If

        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' führt einen READ CHARBUFFER COMMAND aus
    ''' </summary>
    Function GET_CHARBUFFER(ByVal CharBufferIndex As Integer, Optional ByVal FULLread As Boolean = False) As COMM_ERRORS

        ' The index is checked before the offline test, so a bad index fails in both modes.
        If CharBufferIndex < 0 Or CharBufferIndex >= CHARbuffer.Count Then
            Return COMM_ERRORS.INVALID_ARGS
        End If

        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If

        ' The version is taken from DMXFACEconsole.DMXface, not from this instance; firmware below
        ' 5.4 only gets the short read.
        If DMXFACEconsole.DMXface.Version < 5.4F Then
            FULLread = False
        End If

        Dim DATA As String = ""
        If FULLread = False Then
            ' Short read: ESC followed by Chr(225 + index), so buffer 2 is requested with
            ' Chr(227).
            Dim RET_VAL = MyCOMM.SEND(Chr(27) & Chr(CharBufferIndex + 225), DATA, 100, MyBUSADDRESS)
            If RET_VAL <> COMM_ERRORS.OK Then
                Return RET_VAL
            End If

            If DATA.Length >= 2 Then
                ' The first reply character holds the payload length and the payload starts at
                ' character 3, e.g. Chr(5) & "?HELLOxyz" yields "HELLO".
                Dim NoOfReturnedChars As Integer = Asc(DATA.Chars(0))
                CHARbuffer(CharBufferIndex).DATA = Mid(DATA, 3)
                CHARbuffer(CharBufferIndex).DATA = Mid(CHARbuffer(CharBufferIndex).DATA, 1, NoOfReturnedChars)
            Else
                CHARbuffer(CharBufferIndex).DATA = ""
            End If
        Else
            CHARbuffer(CharBufferIndex).DATA = ""
            ' Full read addresses the buffer as &HA000 + index; buffer 3 is sent as the bytes
            ' &HA0, &H03.
            Dim AddressLo As UShort = &HA000 + CharBufferIndex
            Dim RET_VAL = MyCOMM.SEND("(" & ChrW(0) & Chr(AddressLo >> 8) & Chr((AddressLo) And &HFF), DATA, 150, MyBUSADDRESS)
            If RET_VAL <> COMM_ERRORS.OK Then
                Return RET_VAL
            End If

            ' Replies shorter than 10 characters are rejected; otherwise everything from character
            ' 5 on becomes the buffer content.
            If DATA.Length < 10 Then
                Return COMM_ERRORS.Non_Expected_Data_Received
            End If

            CHARbuffer(CharBufferIndex).DATA = Mid(DATA, 5)
        End If

        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' führt SET CHARBUFFER COMMAND aus
    ''' </summary>
    Function SET_CHARBUFFER(ByVal CharBufferIndex As Integer, ByVal NewData As String) As COMM_ERRORS
        ' An empty value becomes a buffer of zero characters, so SET_CHARBUFFER with "" clears the
        ' buffer on the device.
        If NewData = "" Then NewData = New String(ChrW(0), CHARBUFFER_LENGTH)

        If CharBufferIndex < 0 Then
            Return COMM_ERRORS.INVALID_ARGS
        End If
        If CharBufferIndex >= CHARbuffer.Count Then
            Return COMM_ERRORS.INVALID_ARGS
        End If

        ' The data is cut to CHARBUFFER_LENGTH and a zero character is appended as terminator.
        NewData = Mid(NewData, 1, CHARBUFFER_LENGTH) & ChrW(0)

        ' Offline, only the local copy is updated; online, the local DATA is not touched and the
        ' device has to be read back to see the new content.
        If OfflineMode Then
            CHARbuffer(CharBufferIndex).DATA = NewData
            Return COMM_ERRORS.OK
        End If

        Dim DATA As String = ""
        Dim AddressLo As UShort = &HA000 + CharBufferIndex
        Return MyCOMM.SEND(")" & Chr(1) & Chr(AddressLo >> 8) & Chr((AddressLo) And &HFF) & NewData, DATA, 100, MyBUSADDRESS)
    End Function

    ''' <summary>
    ''' liest die Texte der Char_Buffer aus
    ''' </summary>
    Public Function LOAD_CHARBUFFER_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then
            Return COMM_ERRORS.Invalid_Index
        End If

        ' Firmware before 5.5 returns OK without loading any char buffer texts.
        If Version >= 5.5F Then
            Return LOAD_ALL_OBJECT_TEXTS(&HA000, CHARbuffer)
        End If

        Return COMM_ERRORS.OK

    End Function

    ''' <summary>
    ''' dient der Übertragung der Char_Buffer-Texte an die Software
    ''' </summary>
    Public Function SAVE_CHARBUFFER_TEXTS() As COMM_ERRORS

        If OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        If Version >= 5.5F Then
            Return SAVE_ALL_OBJECT_TEXTS(&HA000, CHARbuffer)
        End If

        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' dient der Übertragung des Textes eines Char_Buffers an die Software
    ''' </summary>
    Public Function SAVE_CHARBUFFER_TEXT(ByVal CharBufferIndex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        ' Formatting happens before the index check, so the text stored locally is already
        ' formatted.
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)


        If CharBufferIndex >= CHARbuffer.Count Then
            Return COMM_ERRORS.Invalid_Index
        End If

        ' The local text is set before the offline and connection checks, so an offline edit is
        ' kept locally.
        CHARbuffer(CharBufferIndex).TEXT = newTEXT

        If OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then
            Return COMM_ERRORS.Invalid_Index
        End If

        If Version >= 5.5F Then
            Dim AddressLo As UShort = &HA000 + CharBufferIndex
            Return SAVE_OBJECT_TEXT(AddressLo, CHARbuffer(CharBufferIndex).TEXT)
        End If

        Return COMM_ERRORS.OK
    End Function

    Function CreateSetupStringFromCharBuffer(ByRef FromClass As clsCHARBUFFER, Optional WithText As Boolean = False) As String

        Dim TMP As String

        ' The line layout mirrors what CreateCharbufferfromSetupString parses: four hex digits of
        ' index read from position 4, then a colon.
        TMP = "CHA" & INTtoHEX16(FromClass.MyIndex) & ":"

        TMP &= "  " 'Never any command time

        If WithText = True Then
            TMP &= ";" & FORMAT_OBJECT_TEXT(FromClass.TEXT, False, 32)
        End If


        Return TMP
    End Function

    ''' <summary>
    ''' When ToClass is given, the text goes to that object and ToIndex stays unchanged; otherwise
    ''' the index comes from the line, e.g. "CHA000A:  ;Lamp" selects buffer 10.
    ''' </summary>
    Function CreateCharbufferfromSetupString(ByRef FILEstring As String, ByRef ToIndex As Integer, _
                                             Optional ByRef ToClass As clsCHARBUFFER = Nothing, _
                                             Optional ByRef SetupText As String = Nothing) As COMM_ERRORS

        Dim tmpTimer As clsCHARBUFFER

        If IsNothing(ToClass) = False Then
            tmpTimer = ToClass
        Else
            'Content zu einem CHARBUFFER zuordnen
            ToIndex = Val("&H" & Mid(FILEstring, 4, 4)) 'A char buffer in the object array, read AFTER the index in the FILE
            If ToIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            ' An index past the local array means the device has fewer char buffers than the file
            ' expects, and this is reported as DMXFACE_PRO_REQUIRED.
            If ToIndex >= CHARbuffer.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            tmpTimer = CHARbuffer(ToIndex)
        End If

        If InStr(FILEstring, ";") > 0 Then
            Dim TMP As String() = FILEstring.Split(";")
            ' Only when exactly one semicolon splits the line is FILEstring, passed ByRef, cut
            ' back to the part before the text.
            If TMP.Length = 2 Then
                FILEstring = TMP(0)
            End If

            ' Passing a non-Nothing SetupText makes the text come back to the caller instead of
            ' being stored on the object.
            If IsNothing(SetupText) = False Then
                SetupText = TMP(1)
            Else
                tmpTimer.TEXT = FORMAT_OBJECT_TEXT(TMP(1), False, 32)
            End If
        End If


        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' dient der Übertragung des Textes eines Timers an die Software
    ''' </summary>
    Public Function SAVE_TIMER_TEXT(ByVal TIMERindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)


        ' The local timer text is only changed on firmware 5.5 or newer; older firmware leaves it
        ' and returns OK.
        If Version >= 5.5F Then
            Dim AddressLo As UShort = &H9000 + TIMERindex
            TIMER(TIMERindex).TEXT = newTEXT
            Return SAVE_OBJECT_TEXT(AddressLo, TIMER(TIMERindex).TEXT)
        End If

        Return COMM_ERRORS.OK
    End Function

    Public Function LOAD_TIMER_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then
            Return COMM_ERRORS.Invalid_Index
        End If

        ' Firmware before 5.5 returns OK without loading timer texts.
        If Version >= 5.5F Then
            Return LOAD_ALL_OBJECT_TEXTS(&H9000, TIMER)
        End If

        Return COMM_ERRORS.OK

    End Function

    ''' <summary>
    ''' dient der Übertragung der Timer-Texte an die Software
    ''' </summary>
    Public Function SAVE_TIMER_TEXTS() As COMM_ERRORS

        If OfflineMode Then Return COMM_ERRORS.OK

        If Version < 5.14F Then Return COMM_ERRORS.OK

        If IsNothing(MyCOMM) Then
            Return COMM_ERRORS.Invalid_Index
        End If

        If Version >= 5.5F Then
            Return SAVE_ALL_OBJECT_TEXTS(&H9000, TIMER)
        End If

        Return COMM_ERRORS.OK
    End Function


    Function GET_TIMERstatus(ByRef TIMERstatus As String) As COMM_ERRORS

        If OfflineMode Then
            ' Offline, the status comes from the OFFLINE simulation instead of the device.
            OFFLINE.READ_TIMER_STATUS(TIMERstatus)
            Return COMM_ERRORS.OK
        End If

        Dim RET_VAL = MyCOMM.SEND("b", TIMERstatus, 100, MyBUSADDRESS)
        ' The reply is passed through REMOVE_CMD_REFLECT even when the send failed, and the send
        ' result is returned unchanged.
        REMOVE_CMD_REFLECT(TIMERstatus)

        Return RET_VAL
    End Function

    Function SET_TIMERblock_ON() As COMM_ERRORS
        ' The local flag is set first, so offline mode and a failed send both leave STATUS showing
        ' the block as on.
        STATUS.TIMERblock = True
        If OfflineMode Then Return COMM_ERRORS.OK

        Dim DATA As String = ""
        Return MyCOMM.SEND("B", DATA, 100, MyBUSADDRESS)
    End Function
    Function SET_TIMERblock_OFF() As COMM_ERRORS
        ' Same order as SET_TIMERblock_ON; the device command to lift the block is "R".
        STATUS.TIMERblock = False
        If OfflineMode Then Return COMM_ERRORS.OK

        Dim DATA As String = ""
        Return MyCOMM.SEND("R", DATA, 100, MyBUSADDRESS)
    End Function
    Function CreateSetupStringFromTimer(ByRef FromClass As clsTIMER, Optional WithText As Boolean = False) As String

        Dim TMP As String

        ' Same layout as the char buffer lines with the prefix "TMR", so
        ' CreateTimerfromSetupString reads the index from the same position.
        TMP = "TMR" & INTtoHEX16(FromClass.MyIndex) & ":"

        TMP &= "  " 'Never any command time

        If WithText = True Then
            TMP &= ";" & FORMAT_OBJECT_TEXT(FromClass.TEXT, False, 32)
        End If


        Return TMP
    End Function

    Function CreateTimerfromSetupString(ByRef FILEstring As String, ByRef ToIndex As Integer, _
                                             Optional ByRef ToClass As clsTIMER = Nothing, _
                                             Optional ByRef SetupText As String = Nothing) As COMM_ERRORS

        Dim tmpTimer As clsTIMER

        If IsNothing(ToClass) = False Then
            tmpTimer = ToClass
        Else
            'Content zu einem LOW-TIMER zuordnen
            ToIndex = Val("&H" & Mid(FILEstring, 4, 4)) 'A Timer in the IN-Object-Array, read AFTER the index in the FILE
            If ToIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            ' An index beyond the local TIMER array is reported as DMXFACE_PRO_REQUIRED, the same
            ' way as for char buffers.
            If ToIndex >= TIMER.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            tmpTimer = TIMER(ToIndex)
        End If

        If InStr(FILEstring, ";") > 0 Then
            Dim TMP As String() = FILEstring.Split(";")
            If TMP.Length = 2 Then
                FILEstring = TMP(0)
            End If

            ' As for char buffers, a non-Nothing SetupText takes the text and the timer object is
            ' left unchanged.
            If IsNothing(SetupText) = False Then
                SetupText = TMP(1)
            Else
                tmpTimer.TEXT = FORMAT_OBJECT_TEXT(TMP(1), False, 32)
            End If
        End If


        Return COMM_ERRORS.OK
    End Function

    Public Delegate Sub ShowProgress(ByVal TEXT As String)
End Class

''' <summary>
''' Local timer record whose TEXT is the label sent to and loaded from the device at &amp;H9000 +
''' MyIndex.
''' </summary>
Public Class clsTIMER

    Public HasChanged As Boolean
    Public MyIndex As Integer
    Public TEXT As String

    Sub New()

    End Sub

    Public Sub Initialize(Optional ByVal Index As Integer = -1)

        ' A negative or omitted index keeps the current MyIndex while still marking the record
        ' changed and clearing its text.
        If Index >= 0 Then MyIndex = Index
        HasChanged = True

        TEXT = ""

    End Sub

End Class

''' <summary>
''' Local char buffer record: TEXT is its label and DATA its content, as read and written by
''' GET_CHARBUFFER and SET_CHARBUFFER.
''' </summary>
Public Class clsCHARBUFFER

    Public HasChanged As Boolean
    Public MyIndex As Integer

    Public TEXT As String
    Public DATA As String

    Sub New()

    End Sub

    Public Sub Initialize(Optional ByVal Index As Integer = -1)

        ' Like clsTIMER.Initialize, but it clears the buffer content as well as the label.
        If Index >= 0 Then MyIndex = Index
        HasChanged = True

        TEXT = ""
        DATA = ""

    End Sub


End Class
