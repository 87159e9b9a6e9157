' Moves trigger settings and trigger, input, output and bus port texts between the in-memory
' TRIGGER, INPORT, OUTPORT and BUSPORT arrays and the device through MyCOMM.SEND. The
' device-facing methods here check OfflineMode first; offline they update only local state and
' return OK, and online they return Invalid_Index when MyCOMM is Nothing. Version selects the wire
' format. From 5.5, texts are addressed per object at a base (&H6000, &H7000, &H8000, &H8800) plus
' index. Between 5.4 and 5.5, text-page helpers are used. Older firmware exchanges "E"/"F" pages
' of four 32-character texts. Triggers can also be turned into, and rebuilt from, a hex setup
' string.
Partial Public Class ClsDMXface

    '-----------------------------------------------------------------
    ' TRIGGER CODE
    '-----------------------------------------------------------------

    ''' <summary>
    ''' Saves single Trigger selected by index to device.
    ''' </summary>
    Public Function SAVE_TRIGGER(ByVal TriggerIndex As Integer) As COMM_ERRORS
        ' An index beyond the loaded trigger array is reported as DMXFACE_PRO_REQUIRED, not as an
        ' index error.
        If TriggerIndex >= TRIGGER.Count Then
            Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
        End If

        ' Offline nothing is sent; the trigger is only marked as saved.
        If OfflineMode Then
            TRIGGER(TriggerIndex).HasChanged = False
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim SendBuffer As String = ""
        Dim DummyResponse As String = ""

        'build the string
        SendBuffer &= Chr(TRIGGER(TriggerIndex).INPORTnumber)
        SendBuffer &= Chr(TRIGGER(TriggerIndex).INPORTvalue)
        ' Routing 0 means the trigger calls objects, so each of the four CALL_OBJECTS is packed
        ' into one old-style call byte. Any other routing sends four zero bytes so that the later
        ' fields keep their offsets.
        If TRIGGER(TriggerIndex).TRIG_ROUTING = 0 Then
            'put the next 4 calls in..
            SendBuffer &= Chr(OBJECTtoCALLold(TRIGGER(TriggerIndex).CALL_OBJECTS(0), 0))
            SendBuffer &= Chr(OBJECTtoCALLold(TRIGGER(TriggerIndex).CALL_OBJECTS(1), 0))
            SendBuffer &= Chr(OBJECTtoCALLold(TRIGGER(TriggerIndex).CALL_OBJECTS(2), 0))
            SendBuffer &= Chr(OBJECTtoCALLold(TRIGGER(TriggerIndex).CALL_OBJECTS(3), 0))
        Else
            'no calls are made
            SendBuffer &= ChrW(0) & ChrW(0) & ChrW(0) & ChrW(0)
        End If
        ' Text fields are zero-padded to fixed widths (MIDI 3, DALI 3, IR 9, timer 8, serial 17).
        ' The record is 2 + 4 + 3 + 3 + 1 + 1 + 9 + 1 + 8 + 17 = 49 bytes before the LAN socket
        ' byte.
        SendBuffer &= TRIGGER(TriggerIndex).MIDI.PadRight(3, Chr(0))
        SendBuffer &= TRIGGER(TriggerIndex).DALI.PadRight(3, Chr(0))
        SendBuffer &= Chr(TRIGGER(TriggerIndex).TRIG_ROUTING)
        SendBuffer &= Chr(TRIGGER(TriggerIndex).COM_SELECT)
        SendBuffer &= TRIGGER(TriggerIndex).IRCODE.PadRight(9, Chr(0))
        SendBuffer &= Chr(TRIGGER(TriggerIndex).INPORTtime)
        SendBuffer &= TRIGGER(TriggerIndex).TIMER.tmrDATA.PadRight(8, Chr(0))
        SendBuffer &= TRIGGER(TriggerIndex).SERIAL.PadRight(17, Chr(0))
        ' Firmware above 5.21 takes the LAN socket as byte 49, for 50 bytes. Above 5.55 the record
        ' is then zero-padded to 64.
        If Version > 5.21F Then
            SendBuffer &= Chr(TRIGGER(TriggerIndex).LAN_SOCKET)
        End If
        If Version > 5.55F Then
            SendBuffer = SendBuffer.PadRight(64, Chr(0))
        End If

        ' The frame is "A", the trigger index as one byte, then the record, with an 800 ms
        ' timeout; the reply is ignored. HasChanged is cleared only when SEND returns OK (0), so a
        ' failed save stays pending.
        Dim RET As COMM_ERRORS = MyCOMM.SEND("A" & Chr(TriggerIndex) & SendBuffer, DummyResponse, 800, MyBUSADDRESS)
        If RET = 0 Then TRIGGER(TriggerIndex).HasChanged = False
        Return RET
    End Function

    Public Function LOAD_TRIGGER_TEXTS() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' 5.5 and later read every trigger text from object base &H6000; 5.4 up to 5.5 use the
        ' text-page helper at &HB810; older firmware falls through to the page loop.
        If Version >= 5.5 Then
            Return LOAD_ALL_OBJECT_TEXTS(&H6000, TRIGGER)
        ElseIf Version >= 5.4 Then
            Return LOAD_TEXTPAGE_OBJECT(&HB810, TRIGGER, 0, -1, Nothing)
        End If

        Dim RET As COMM_ERRORS
        Dim TextPage As String = ""
        Dim READ_OFFSET As Integer = 128
        ' Each legacy page carries four 32-character texts, so there are TRIGGER.Length >> 2 pages
        ' starting at 128. For example, 64 triggers request pages 128 to 143. A reply shorter than
        ' 128 characters is skipped, leaving those four texts unchanged. A SEND error returns at
        ' once, keeping the pages already applied.
        For j As Integer = 0 To (TRIGGER.Length >> 2) - 1
            RET = MyCOMM.SEND("F" & Chr(j + READ_OFFSET), TextPage, 150, MyBUSADDRESS)
            If RET = COMM_ERRORS.OK Then
                If TextPage.Length >= 128 Then
                    SPLITtextPAGE(TextPage, TRIGGER, j * 4)    'each page has 4 objects
                End If
            Else
                Return RET
            End If
        Next
        Return COMM_ERRORS.OK
    End Function

    Public Function SAVE_TRIGGER_TEXTS() As COMM_ERRORS

        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' 5.5 and later write every text to object base &H6000; all other versions use the page
        ' writes below.
        If Version >= 5.5 Then
            Return SAVE_ALL_OBJECT_TEXTS(&H6000, TRIGGER)
        End If
        Dim i As Integer = 0
        Dim TextPage As String = ""
        Dim WriteOFFSET As Integer = 128
        Dim WriteIDX As Integer = 0
        Dim newTXT As String = ""
        Dim RET As COMM_ERRORS
        ' Trigger i lands on page 128 + (i >> 2); triggers 8 to 11 go to page 130. The loop reads
        ' i + 3 on every step, so TRIGGER.Length must be a multiple of 4.
        For i = 0 To TRIGGER.Length - 1 Step 4
            TextPage = FORMAT_OBJECT_TEXT(TRIGGER(i).TEXT, True, 32)
            TextPage &= FORMAT_OBJECT_TEXT(TRIGGER(i + 1).TEXT, True, 32)
            TextPage &= FORMAT_OBJECT_TEXT(TRIGGER(i + 2).TEXT, True, 32)
            TextPage &= FORMAT_OBJECT_TEXT(TRIGGER(i + 3).TEXT, True, 32)
            WriteIDX = WriteOFFSET + (i >> 2)
            RET = MyCOMM.SEND("E" & Chr(WriteIDX) & TextPage, newTXT, 500, MyBUSADDRESS)
            If Not RET = COMM_ERRORS.OK Then Return RET
        Next
        Return COMM_ERRORS.OK
    End Function

    Public Function SAVE_TRIGGER_TEXT(ByVal INDEX As Integer, ByVal newTEXT As String) As COMM_ERRORS
        ' The text is normalised before it is stored locally. The local copy changes before any
        ' send, so it keeps the new text even if the device write fails.
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)
        Dim NewTextPage As String = ""
        If Not OfflineMode Then
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            TRIGGER(INDEX).TEXT = newTEXT
        Else
            TRIGGER(INDEX).TEXT = newTEXT
            Return COMM_ERRORS.OK
        End If

        ' From 5.5 only this one object is written, at &H6000 + index; trigger 5 goes to &H6005.
        ' Below 5.5, including 5.4, the whole legacy page is rewritten.
        If Version >= 5.5 Then
            Return SAVE_OBJECT_TEXT(CUShort(INDEX + &H6000), TRIGGER(INDEX).TEXT)
        End If

        Dim WriteOFFSET As Integer = 128
        ' Legacy writes cover whole pages, so all four texts sharing the page are resent. INDEX
        ' And &HFC rounds down to a multiple of 4; index 6 gives FirstO 4 and page 129, carrying
        ' texts 4 to 7.
        Dim WriteIDX As Integer = (INDEX >> 2) + WriteOFFSET
        Dim FirstO = INDEX And &HFC
        Dim TXT As String = ""
        For i = FirstO To FirstO + 3
            TXT &= FORMAT_OBJECT_TEXT(TRIGGER(i).TEXT, True, 32)
        Next

        Return MyCOMM.SEND("E" & Chr(WriteIDX) & TXT, NewTextPage, 100, MyBUSADDRESS)
    End Function


    ''' <summary>
    ''' Copies all members of one class to another
    ''' </summary>
    ''' <param name="Source">The class to copy from</param>
    ''' <param name="Destination">The class to copy to..</param>
    ''' <remarks>includes class members text and serialstring. Does NOT copy trigger Index!</remarks>
    Public Sub COPY_TRIGGER(ByVal Source As ClsTRIGGER, ByVal Destination As ClsTRIGGER)
        ' Destination is cleared and then flagged as changed, so that SAVE_TRIGGER will later send
        ' it. MyIndex is left alone. The CALL_OBJECTS loop runs over Destination's length, so
        ' Source needs at least that many entries. TIMER values are assigned field by field into
        ' Destination's own TIMER.
        Destination.CLEAR()
        Destination.HasChanged = True
        Destination.DALI = Source.DALI
        Destination.INPORTnumber = Source.INPORTnumber
        Destination.INPORTtime = Source.INPORTtime
        Destination.INPORTvalue = Source.INPORTvalue
        Destination.IRCODE = Source.IRCODE
        Destination.MIDI = Source.MIDI
        Destination.COM_SELECT = Source.COM_SELECT
        Destination.LAN_SOCKET = Source.LAN_SOCKET
        For j As Integer = 0 To Destination.CALL_OBJECTS.Length - 1
            Destination.CALL_OBJECTS(j) = Source.CALL_OBJECTS(j)
        Next
        Destination.SERIAL = Source.SERIAL
        Destination.TEXT = Source.TEXT
        Destination.TRIG_ROUTING = Source.TRIG_ROUTING
        Destination.TIMER.tmrACTIVE = Source.TIMER.tmrACTIVE
        Destination.TIMER.tmrDATA = Source.TIMER.tmrDATA
        Destination.TIMER.tmrDATE = Source.TIMER.tmrDATE
        Destination.TIMER.tmrDAYS = Source.TIMER.tmrDAYS
        Destination.TIMER.tmrHASDATA = Source.TIMER.tmrHASDATA
        Destination.TIMER.tmrTIME = Source.TIMER.tmrTIME
    End Sub

    Public Function CreateSetupStringFromTrigger(ByRef FromTrigger As ClsTRIGGER, Optional ByVal WithText As Boolean = False) As String
        ' The string starts with "TRG", four hex digits of MyIndex and ":". Each field follows as
        ' hex in the same order as the SAVE_TRIGGER record. Unlike SAVE_TRIGGER, the four calls
        ' are encoded whatever the routing, and the LAN socket is always appended.
        Dim SerialString As String = "TRG" & INTtoHEX16(FromTrigger.MyIndex) & ":"
        With FromTrigger
            SerialString &= BYTEtoHEX8(CByte(.INPORTnumber))
            SerialString &= BYTEtoHEX8(CByte(.INPORTvalue))

            SerialString &= BYTEtoHEX8(OBJECTtoCALLold(.CALL_OBJECTS(0), 0))
            SerialString &= BYTEtoHEX8(OBJECTtoCALLold(.CALL_OBJECTS(1), 0))
            SerialString &= BYTEtoHEX8(OBJECTtoCALLold(.CALL_OBJECTS(2), 0))
            SerialString &= BYTEtoHEX8(OBJECTtoCALLold(.CALL_OBJECTS(3), 0))

            SerialString &= HEXofSTRING(.MIDI, 2)
            SerialString &= HEXofSTRING(.DALI, 2)
            SerialString &= BYTEtoHEX8(CByte(.TRIG_ROUTING))
            SerialString &= BYTEtoHEX8(CByte(.COM_SELECT))
            SerialString &= HEXofSTRING(.IRCODE, 2)
            SerialString &= BYTEtoHEX8(CByte(.INPORTtime))
            SerialString &= HEXofSTRING(.TIMER.tmrDATA, 2)
            SerialString &= HEXofSTRING(.SERIAL, 2)
            SerialString &= BYTEtoHEX8(CByte(.LAN_SOCKET))
        End With
        ' The optional text follows a ";" separator, which the parser below splits off again.
        If WithText Then
            SerialString &= ";" & FORMAT_OBJECT_TEXT(FromTrigger.TEXT, False, 32)
        End If
        Return SerialString
    End Function

    Public Function CreateTriggerfromSetupString(ByRef FILEstring As String, ByRef TriggerIndex As Integer, Optional ByRef ToTrigger As ClsTRIGGER = Nothing, Optional ByRef SetupText As String = Nothing) As COMM_ERRORS
        Dim T As ClsTRIGGER
        Const PARSELENGTH As Integer = 43
        ' When ToTrigger is given, parsing fills it and TriggerIndex is not read. Otherwise a
        ' "TRG:" string carries no index, so the caller's TriggerIndex is used. Any other string
        ' takes its index from characters 4 to 7 as hex; "TRG000A:" gives 10.
        If Not IsNothing(ToTrigger) Then
            T = ToTrigger
        Else
            If InStr(FILEstring, "TRG:") <> 0 Then
                If TriggerIndex < 0 Then Return COMM_ERRORS.Invalid_Index
            Else
                TriggerIndex = CInt(Val("&H" & Mid(FILEstring, 4, 4)))
                If TriggerIndex < 0 Then Return COMM_ERRORS.Invalid_Index
                If TriggerIndex >= TRIGGER.Length Then Return COMM_ERRORS.DMXFACE_PRO_REQUIRED
            End If
            T = TRIGGER(TriggerIndex)
        End If
        T.Initialize(-1)

        ' Everything after ";" is text. The hex part is cut back only when the split gives exactly
        ' two parts. The text goes to SetupText when the caller supplied one; otherwise it is
        ' stored in the trigger.
        If InStr(FILEstring, ";") > 0 Then
            Dim P() As String = FILEstring.Split(";"c)
            If P.Length = 2 Then FILEstring = P(0)
            If Not IsNothing(SetupText) Then
                SetupText = P(1)
            Else
                T.TEXT = FORMAT_OBJECT_TEXT(P(1), False, 32)
            End If
        End If

        Dim RET As Integer() = Nothing
        ' The hex data starts at character 9, after "TRG", four index digits and ":". It is
        ' decoded into one integer per byte, which is then mapped onto the fields in record order.
        Dim S As String = Mid(FILEstring, 9)
        ARRAYfromHEXstring(S, RET, -1)

        With T
            .INPORTnumber = RET(0)
            .INPORTvalue = RET(1)
            .CALL_OBJECTS(0) = CallOldToObject(RET(2), ObjectNr.NOTHNG)
            .CALL_OBJECTS(1) = CallOldToObject(RET(3), ObjectNr.NOTHNG)
            .CALL_OBJECTS(2) = CallOldToObject(RET(4), ObjectNr.NOTHNG)
            .CALL_OBJECTS(3) = CallOldToObject(RET(5), ObjectNr.NOTHNG)
            ARRAYtoSTRING(RET, .MIDI, 6, 3, 3)
            ARRAYtoSTRING(RET, .DALI, 9, 3, 3)
            .TRIG_ROUTING = RET(12)
            .COM_SELECT = RET(13)
            ARRAYtoSTRING(RET, .IRCODE, 14, 9, 9)
            .INPORTtime = RET(23)
            ARRAYtoSTRING(RET, .TIMER.tmrDATA, 24, 8, 8)
            .TIMER.DATAtoREGISTERS()
            ' &HFF is the LAN socket kept when the string does not carry one.
            .LAN_SOCKET = &HFF
            ' The decoded length selects the layout. 43 bytes means the old format with an 11-byte
            ' serial, 49 means a 17-byte serial, and 50 adds the LAN socket at byte 49. Any other
            ' length leaves SERIAL unparsed and LAN_SOCKET at &HFF, yet the result is still OK.
            Select Case RET.Length
                Case PARSELENGTH
                    ARRAYtoSTRING(RET, .SERIAL, 32, 11, 11)     'old format
                Case PARSELENGTH + 6
                    ARRAYtoSTRING(RET, .SERIAL, 32, 17, 17)     'new format, does not have lan socket
                Case PARSELENGTH + 7
                    ARRAYtoSTRING(RET, .SERIAL, 32, 17, 17)     'new format, with lan socket
                    .LAN_SOCKET = RET(49)
            End Select
        End With
        Return COMM_ERRORS.OK
    End Function

    Public Function CALL_TRIGGER(ByVal TRIGGER_IDX As Integer) As COMM_ERRORS
        ' Offline the trigger event is raised in the OFFLINE model. Online the command is byte
        ' &H16 followed by the trigger index byte.
        If OfflineMode Then
            OFFLINE.IO_CALL_TRIGGER_EVENT(TRIGGER_IDX)
            Return COMM_ERRORS.OK
        End If
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim ReadString As String = ""
        Return MyCOMM.SEND(ChrW(&H16) & Chr(TRIGGER_IDX), ReadString, 100, MyBUSADDRESS)
    End Function

    '------------------------------------------------------------------
    ' INPORT,BUS AND OUTPORT CODE
    '------------------------------------------------------------------

    Public Function PORT_SET_ON_HARDWARE(ByRef PORTclass() As ClsPort, ByVal COUNT As Integer) As COMM_ERRORS
        ' The first COUNT ports are marked present and the rest absent. COUNT 0 clears all of
        ' them, and a COUNT at or above the length sets all of them.
        For i = 0 To PORTclass.Length - 1
            If i < COUNT Then
                PORTclass(i).ON_HARDWARE = True
            Else
                PORTclass(i).ON_HARDWARE = False
            End If
        Next
        Return COMM_ERRORS.OK
    End Function

    Public Function GET_INPORT_AD() As COMM_ERRORS
        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        Dim NEW_DEVICE As Boolean = False
        ' Firmware 4.98 and later take "a" with parameter byte 3 and reply in a fixed layout;
        ' older firmware takes a bare "a".
        If Version >= 4.98 Then NEW_DEVICE = True
        Dim ReadString As String = ""
        Dim RET As COMM_ERRORS
        If Not NEW_DEVICE Then
            RET = MyCOMM.SEND("a", ReadString, 100, MyBUSADDRESS)
        Else
            RET = MyCOMM.SEND("a" & ChrW(3), ReadString, 100, MyBUSADDRESS)
        End If
        If Not RET = COMM_ERRORS.OK Then Return RET

        Dim p As Integer
        If Not NEW_DEVICE Then
            ' In the old layout each reply character is one analog value. The first INPORT.Length
            ' values fill INPORT and the rest go to BUSPORT(p - 9); reply character 9 lands in
            ' BUSPORT(0). That mapping lines up only when INPORT has 8 entries.
            For p = 1 To ReadString.Length
                If p <= INPORT.Length Then
                    INPORT(p - 1).ANALOG = Asc(ReadString.Chars(p - 1))
                Else
                    BUSPORT(p - 9).ANALOG = Asc(ReadString.Chars(p - 1))
                End If
            Next
        Else
            ' The new layout needs at least 56 characters: inputs from the start and 32 bus values
            ' from offset 24 (24 + 32 = 56). A shorter reply updates nothing but still returns OK.
            If ReadString.Length >= 56 Then
                For p = 0 To INPORT.Length - 1
                    INPORT(p).ANALOG = Asc(ReadString.Chars(p))
                Next
                For p = 0 To 31
                    BUSPORT(p).ANALOG = Asc(ReadString.Chars(p + 24))
                Next
            End If
        End If
        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' Saves the texts of all input and bus ports
    ''' </summary>
    Public Function SAVE_PORT_TEXTS() As COMM_ERRORS

        If OfflineMode Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index

        ' 5.5 and later write input texts at &H8000 and then bus texts at &H8800, stopping at the
        ' first error. 5.4 up to 5.5 send both arrays in one text-page call at &HB814.
        If Version >= 5.5 Then
            Dim RET1 As COMM_ERRORS
            RET1 = SAVE_ALL_OBJECT_TEXTS(&H8000, INPORT)
            If Not RET1 = COMM_ERRORS.OK Then Return RET1
            Return SAVE_ALL_OBJECT_TEXTS(&H8800, BUSPORT)
        ElseIf Version >= 5.4 Then
            Return SAVE_TEXTPAGE_OBJECT(&HB814, INPORT, 0, -1, BUSPORT)
        End If

        Dim i As Integer = 0
        ' Input pages start at 160 and bus pages at 166, so six input pages (24 inputs) fit before
        ' the bus range. As with triggers, each array length must be a multiple of 4.
        Dim OFFSET As Integer = 160
        Dim WriteIDX As Integer = 0
        Dim S As String = ""
        Dim TextPage As String = ""
        Dim RET As COMM_ERRORS
        For i = 0 To INPORT.Length - 1 Step 4
            S = FORMAT_OBJECT_TEXT(INPORT(i).TEXT, True, 32)
            S &= FORMAT_OBJECT_TEXT(INPORT(i + 1).TEXT, True, 32)
            S &= FORMAT_OBJECT_TEXT(INPORT(i + 2).TEXT, True, 32)
            S &= FORMAT_OBJECT_TEXT(INPORT(i + 3).TEXT, True, 32)
            WriteIDX = OFFSET + (i >> 2)
            RET = MyCOMM.SEND("E" & Chr(WriteIDX) & S, TextPage, 100, MyBUSADDRESS)
            If Not RET = COMM_ERRORS.OK Then Return RET
        Next
        OFFSET = 166
        For i = 0 To BUSPORT.Length - 1 Step 4
            S = FORMAT_OBJECT_TEXT(BUSPORT(i).TEXT, True, 32)
            S &= FORMAT_OBJECT_TEXT(BUSPORT(i + 1).TEXT, True, 32)
            S &= FORMAT_OBJECT_TEXT(BUSPORT(i + 2).TEXT, True, 32)
            S &= FORMAT_OBJECT_TEXT(BUSPORT(i + 3).TEXT, True, 32)
            WriteIDX = OFFSET + (i >> 2)
            RET = MyCOMM.SEND("E" & Chr(WriteIDX) & S, TextPage, 100, MyBUSADDRESS)
            If Not RET = COMM_ERRORS.OK Then Return RET
        Next
        Return COMM_ERRORS.OK
    End Function

    Public Function SAVE_INPORT_TEXT(ByVal INPORTindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)
        Dim NewTextPage As String = ""
        If Not OfflineMode Then
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            INPORT(INPORTindex).TEXT = newTEXT
        Else
            INPORT(INPORTindex).TEXT = newTEXT
            Return COMM_ERRORS.OK
        End If

        ' Unlike triggers, single input texts use the per-object write from 5.4; input 3 goes to
        ' &H8003.
        If Version >= 5.4 Then
            Return SAVE_OBJECT_TEXT(CUShort(INPORTindex + &H8000), INPORT(INPORTindex).TEXT)
        End If

        Dim WriteOFFSET As Integer = 160
        Dim WriteIDX As Integer = (INPORTindex >> 2) + WriteOFFSET
        ' Legacy path: input 13 rounds down to 12 and goes to page 160 + 3 = 163, carrying texts
        ' 12 to 15.
        Dim FirstO = INPORTindex And &HFC
        Dim TXT As String = ""
        For i = FirstO To FirstO + 3
            TXT &= FORMAT_OBJECT_TEXT(INPORT(i).TEXT, True, 32)
        Next
        Return MyCOMM.SEND("E" & Chr(WriteIDX) & TXT, NewTextPage, 100, MyBUSADDRESS)
    End Function

    Public Function SAVE_OUTPORT_TEXT(ByVal OUTPORTindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)
        Dim NewTextPage As String = ""
        If Not OfflineMode Then
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            OUTPORT(OUTPORTindex).TEXT = newTEXT
        Else
            OUTPORT(OUTPORTindex).TEXT = newTEXT
            Return COMM_ERRORS.OK
        End If

        ' Output texts use object base &H7000 from 5.4. Their legacy pages start at 192, so output
        ' 9 goes to page 194 together with outputs 8 to 11.
        If Version >= 5.4 Then
            Return SAVE_OBJECT_TEXT(CUShort(OUTPORTindex + &H7000), OUTPORT(OUTPORTindex).TEXT)
        End If

        Dim WriteOFFSET As Integer = 192
        Dim WriteIDX As Integer = (OUTPORTindex >> 2) + WriteOFFSET
        Dim FirstO = OUTPORTindex And &HFC
        Dim TXT As String = ""
        For i = FirstO To FirstO + 3
            TXT &= FORMAT_OBJECT_TEXT(OUTPORT(i).TEXT, True, 32)
        Next
        Return MyCOMM.SEND("E" & Chr(WriteIDX) & TXT, NewTextPage, 100, MyBUSADDRESS)
    End Function

    Public Function SAVE_BUSPORT_TEXT(ByVal BUSindex As Integer, ByVal newTEXT As String) As COMM_ERRORS
        newTEXT = FORMAT_OBJECT_TEXT(newTEXT, False, 32)
        Dim NewTextPage As String = ""
        If Not OfflineMode Then
            If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            BUSPORT(BUSindex).TEXT = newTEXT
        Else
            BUSPORT(BUSindex).TEXT = newTEXT
            Return COMM_ERRORS.OK
        End If

        ' Bus texts use object base &H8800 from 5.4. Their legacy pages start at 166, the same
        ' range SAVE_PORT_TEXTS writes.
        If Version >= 5.4 Then
            Return SAVE_OBJECT_TEXT(CUShort(BUSindex + &H8800), BUSPORT(BUSindex).TEXT)
        End If

        Dim WriteOFFSET As Integer = 166
        Dim WriteIDX As Integer = (BUSindex >> 2) + WriteOFFSET
        Dim FirstO = BUSindex And &HFC
        Dim TXT As String = ""
        For i = FirstO To FirstO + 3
            TXT &= FORMAT_OBJECT_TEXT(BUSPORT(i).TEXT, True, 32)
        Next
        Return MyCOMM.SEND("E" & Chr(WriteIDX) & TXT, NewTextPage, 100, MyBUSADDRESS)
    End Function

End Class
