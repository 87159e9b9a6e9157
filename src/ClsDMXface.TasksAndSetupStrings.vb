' Moves a controller's task table, general setup and network settings between a ClsSETUP object,
' the device link reached through MyCOMM.SEND, and a line-based text format. LOAD_TASKS and
' SAVE_TASKS exchange the four task slots (a time and an object each) with the device, scaling the
' times by a factor that depends on Version. CreateSetupStringFromSetup writes a setup as
' "TAG:payload" lines, mostly hex-encoded, and CreateSetupFromSetupString parses such lines back,
' setting HasChanged and one ChangeBits flag per recognised tag. Those flags let a parsed setup be
' written out again with only its touched sections. LOAD_NETWORK_SETUP reads the addresses and MAC
' into NETWORK_SETUP, and the device calls return OK without exchanging anything while offline
' mode is on.
Imports System.Text
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ClsDMXface
    '********************************************
    '        GLOBAL DATA and FUNCTIONS
    '********************************************
    '-----------------------------
    '-----------------------------

    '-----------------------------

#Region "GLOBAL Function to load and save the TASK table"

    ''' <summary>
    ''' Asks the device for its four task slots and stores them in DestSetup. A 10-character reply
    ''' carries one time byte and one call byte per slot, and a 14-character reply carries two time
    ''' bytes (high first) per slot. The last two characters of either reply are not read. With
    ''' TaskMul 25, bytes &amp;H01 &amp;H2C give (1 &lt;&lt; 8) + 44 = 300, so the time is 7500. A
    ''' reply of any other length leaves DestSetup unchanged, and ErrNum is still returned.
    ''' </summary>
    Public Function LOAD_TASKS(ByRef DestSetup As ClsSETUP) As COMM_ERRORS
        Dim ReturnString As String = ""
        Dim ErrNum As COMM_ERRORS
        Dim i As Integer

        ' Offline, DestSetup is left exactly as passed in.
        If OfflineMode Then Return COMM_ERRORS.OK

        ' The same scale is used in SAVE_TASKS, so stored times are in the same units whichever
        ' firmware is attached.
        Dim TaskMul As Integer = 50
        If Version >= 5.14F Then TaskMul = 25

        ' Command "3" with sub-byte 0 reads the table, and SAVE_TASKS uses sub-byte 1 to write it.
        ErrNum = MyCOMM.SEND("3" & Chr(0), ReturnString, 100, Me.MyBUSADDRESS)
        If ReturnString.Length = 10 Then
            DestSetup.TASK_TIME(0) = Asc(ReturnString(0)) * TaskMul
            ' Each call byte is converted to an object number, with ObjectNr.NOTHNG passed as the
            ' second argument.
            DestSetup.TASK_OBJECT(0) = CallOldToObject(Asc(ReturnString(1)), ObjectNr.NOTHNG)
            DestSetup.TASK_TIME(1) = Asc(ReturnString(2)) * TaskMul
            DestSetup.TASK_OBJECT(1) = CallOldToObject(Asc(ReturnString(3)), ObjectNr.NOTHNG)
            DestSetup.TASK_TIME(2) = Asc(ReturnString(4)) * TaskMul
            DestSetup.TASK_OBJECT(2) = CallOldToObject(Asc(ReturnString(5)), ObjectNr.NOTHNG)
            DestSetup.TASK_TIME(3) = Asc(ReturnString(6)) * TaskMul
            DestSetup.TASK_OBJECT(3) = CallOldToObject(Asc(ReturnString(7)), ObjectNr.NOTHNG)

        ElseIf ReturnString.Length = 14 Then
            '*** NEW TIMING RESOLUTION
            DestSetup.TASK_TIME(0) = ((Asc(ReturnString(0)) << 8) + Asc(ReturnString(1))) * TaskMul
            DestSetup.TASK_OBJECT(0) = CallOldToObject(Asc(ReturnString(2)), ObjectNr.NOTHNG)
            DestSetup.TASK_TIME(1) = ((Asc(ReturnString(3)) << 8) + Asc(ReturnString(4))) * TaskMul
            DestSetup.TASK_OBJECT(1) = CallOldToObject(Asc(ReturnString(5)), ObjectNr.NOTHNG)
            DestSetup.TASK_TIME(2) = ((Asc(ReturnString(6)) << 8) + Asc(ReturnString(7))) * TaskMul
            DestSetup.TASK_OBJECT(2) = CallOldToObject(Asc(ReturnString(8)), ObjectNr.NOTHNG)
            DestSetup.TASK_TIME(3) = ((Asc(ReturnString(9)) << 8) + Asc(ReturnString(10))) * TaskMul
            DestSetup.TASK_OBJECT(3) = CallOldToObject(Asc(ReturnString(11)), ObjectNr.NOTHNG)
        End If

        Return ErrNum
    End Function

    ''' <summary>
    ''' Encodes the four slots and sends them to the device. SourceSetup is modified in place:
    ''' negative times become 0, and any slot whose object is not a PROGRAM is cleared to object
    ''' 65535 with time 0. Before 5.14 each slot is one byte of time/50 plus the call byte. From
    ''' 5.14 each slot is time/25 split into a high and a low byte, plus the call byte. For example,
    ''' 7500 / 25 = 300 gives Chr(1) and Chr(44).
    ''' </summary>
    Public Function SAVE_TASKS(ByRef SourceSetup As ClsSETUP) As COMM_ERRORS
        Dim SerialSTRING As String = ""
        Dim i As Integer

        If OfflineMode Then Return COMM_ERRORS.OK

        Dim TaskMul As Integer = 50
        If Version >= 5.14F Then TaskMul = 25

        ' Exactly four slots are sent, matching the fixed layout that LOAD_TASKS reads back.
        For i = 0 To 3
            If SourceSetup.TASK_TIME(i) < 0 Then SourceSetup.TASK_TIME(i) = 0

            Dim testSCENE As Integer = 0
            ' Only program objects may sit in a task slot, and anything else is blanked before
            ' encoding.
            If TYPEofOBJECT(SourceSetup.TASK_OBJECT(i), testSCENE) <> ObjectNr.PROGRAM Then
                SourceSetup.TASK_OBJECT(i) = 65535
                SourceSetup.TASK_TIME(i) = 0
            End If

            If Version < 5.14F Then
                ' CInt rounds the scaled time, so a time of 30 becomes 1 at scale 25.
                SerialSTRING = SerialSTRING & Chr(CInt(SourceSetup.TASK_TIME(i) / TaskMul))
                SerialSTRING = SerialSTRING & Chr(OBJECTtoCALLold(SourceSetup.TASK_OBJECT(i), 0))
            Else
                '*** NEW TIMING RESOLUTION
                SerialSTRING = SerialSTRING & Chr((CLng(SourceSetup.TASK_TIME(i) / TaskMul) >> 8))
                SerialSTRING = SerialSTRING & Chr((CLng(SourceSetup.TASK_TIME(i) / TaskMul) And &HFF))
                SerialSTRING = SerialSTRING & Chr(OBJECTtoCALLold(SourceSetup.TASK_OBJECT(i), 0))
            End If
        Next

        Dim ReturnString As String = ""
        Return MyCOMM.SEND("3" & Chr(1) & SerialSTRING, ReturnString, 200, Me.MyBUSADDRESS)
    End Function

    ''' <summary>
    ''' Resets every slot to time 0 and object &amp;HFFFF, the same empty marker SAVE_TASKS writes
    ''' for non-program slots. The loop runs over TASK_TIME's length, so TASK_OBJECT must be at
    ''' least that long.
    ''' </summary>
    Public Sub CLEAR_TASKS(ByRef ToSetup As ClsSETUP)
        Dim i As Integer
        For i = 0 To ToSetup.TASK_TIME.Length - 1
            ToSetup.TASK_TIME(i) = 0
            ToSetup.TASK_OBJECT(i) = &HFFFF
        Next
    End Sub
#End Region

#Region "CREATE SETUP FROM FILE or FROM XML DATA"
    ''' <summary>
    ''' Builds the text form of a setup: an optional header, then one CRLF-terminated line per
    ''' section. With OnlyChangeBits set, a section is written only if its bit is set in
    ''' SourceSetup.ChangeBits. Otherwise every section is written, except RGB, which also needs
    ''' XRGB.
    ''' </summary>
    Public Function CreateSetupStringFromSetup(ByRef SourceSetup As ClsSETUP, Optional OnlyChangeBits As Boolean = False, Optional WithHeader As Boolean = True) As String
        Dim sSTRING As String = ""

        ' The header records Version with any comma replaced by a period, so the decimal separator
        ' does not depend on culture. It is followed by the channel limit and the sizes of this
        ' instance's SCENE, TRIGGER, PROGRAM and SEQUENCE arrays.
        If WithHeader Then
            '*************************
            sSTRING = sSTRING & "********** VERSION INFO" & vbCrLf
            '*************************
            sSTRING = sSTRING & "VER:" & Replace(Version.ToString, ",", ".") & vbCrLf
            ' CHN comes from the shared console instance, not from this object.
            sSTRING = sSTRING & "CHN:" & DMXFACEconsole.DMXface.DMX_LIMIT_SCENE & vbCrLf
            sSTRING = sSTRING & "SZC:" & SCENE.Length.ToString & vbCrLf
            sSTRING = sSTRING & "TGN:" & TRIGGER.Length.ToString & vbCrLf
            sSTRING = sSTRING & "PGC:" & PROGRAM.Length.ToString & vbCrLf
            sSTRING = sSTRING & "SQC:" & SEQUENCE.Length.ToString & vbCrLf
            '*************************
        End If


        ' The STM line carries the fixed characters "01" before the hex call byte, and
        ' CreateSetupFromSetupString skips them by reading from character 7.
        Dim SourceDATA As ClsSETUP = SourceSetup
        '*************************
        sSTRING = sSTRING & "********** BASIC SETUP DATA " & "****" & vbCrLf
        '*************************
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.StartObject)) Then sSTRING = sSTRING & "STM:" &
            "01" & BYTEtoHEX8(OBJECTtoCALLold(SourceDATA.StartObject, 0)) & vbCrLf '<-- DMXFACE ASCII OK

        ' The DMX start is split around the divider, with its low byte first and its high byte
        ' last. On reading, byte 0 is the low start byte, bytes 1 and 2 are the divider
        ' high-first, and byte 3 is the high start byte.
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.RGBsetup)) AndAlso XRGB Then
            sSTRING = sSTRING & "RGB:" & BYTEtoHEX8(CByte(OBJECTtoDMXOLD(SourceDATA.RGBstartDMX) And &HFF)) '<-- DMXFACE ASCII
            sSTRING = sSTRING & INTtoHEX16(SourceDATA.RGBclkDIVIDER) '<-- DMXFACE ASCII
            sSTRING = sSTRING & BYTEtoHEX8(CByte(OBJECTtoDMXOLD(SourceDATA.RGBstartDMX) >> 8)) '<-- DMXFACE ASCII
            sSTRING = sSTRING & vbCrLf
        End If

        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.OutportToDMX)) Then
            '>>> DMXFACE ASCII
            sSTRING = sSTRING & "PWM:"
            ' Eight 16-bit values are written. The parser accepts either 8 bytes (one per output)
            ' or 16 bytes (two per output, high first).
            For i As Integer = 0 To 7   'PWMs
                sSTRING = sSTRING & INTtoHEX16(SourceDATA.OutportToDMX(i)) '<-- DMXFACE ASCII
            Next
            sSTRING = sSTRING & vbCrLf
        End If

        ' When read back, a trigger value of 255 is turned into 1.
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.TriggerSetup)) Then sSTRING = sSTRING & "TTS:" &
            BYTEtoHEX8(CByte(SourceDATA.TriggerSetup)) & vbCrLf '<-- DMXFACE ASCII OK

        ' The name is written as plain text, not hex, and the parser keeps at most 32 characters
        ' after "SYN:".
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.DMXfaceName)) Then sSTRING = sSTRING & "SYN:" &
            SourceDATA.DMXfaceName & vbCrLf '<-- DMXFACE ASCII OK

        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.BusAddress)) Then sSTRING = sSTRING & "SYA:" &
            BYTEtoHEX8(CByte(SourceDATA.BUSaddress)) & vbCrLf '<-- DMXFACE ASCII OK

        ' Only parity and baud are read back from this line, and the parser zeroes serial port 1's
        ' mode, start and window.
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.SerialPort1)) Then
            '>>> DMXFACE ASCII (Changed 2022-03-14)
            sSTRING = sSTRING & "RS2:" & BYTEtoHEX8(SourceDATA.SerialPort1_PARITY) & BYTEtoHEX8(SourceDATA.SerialPort1_BAUD)
            sSTRING = sSTRING & Chr(0) & Chr(0) & Chr(0)
            sSTRING = sSTRING & vbCrLf
        End If


        ' The byte order is parity, baud, mode, start low, window, start high. Start 261 (&H0105)
        ' with window 10 is written as "05", "0A", "01", and the parser rebuilds it as 5 + (1 <<
        ' 8).
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.SerialPort2)) Then
            '>>> DMXFACE ASCII (Changed 2022-03-14)
            sSTRING = sSTRING & "SP2:" & BYTEtoHEX8(SourceDATA.SerialPort2_PARITY) & BYTEtoHEX8(SourceDATA.SerialPort2_BAUD)
            sSTRING = sSTRING & BYTEtoHEX8(SourceDATA.SerialPort2_MODE)
            sSTRING = sSTRING & BYTEtoHEX8(SourceDATA.SerialPort2_DMXSTART And 255) & BYTEtoHEX8(SourceDATA.SerialPort2_DMX_WINDOW And 255)
            sSTRING = sSTRING & BYTEtoHEX8((SourceDATA.SerialPort2_DMXSTART >> 8) And 255) '>>> DMXFACE ASCII (Changed 2022-03-14)
            sSTRING = sSTRING & vbCrLf
        End If

        ' Three bytes in the order mode, item, address, which the parser reads back only when all
        ' three are present.
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.ActiveSend)) Then
            sSTRING = sSTRING & "ACS:" &
                BYTEtoHEX8(SourceSetup.ACTIVE_SEND_MODE) & BYTEtoHEX8(SourceSetup.ACTIVE_SEND_ITEM) & BYTEtoHEX8(SourceSetup.ACTIVE_SEND_ADR) '<-- DMXFACE ASCII OK
            sSTRING = sSTRING & vbCrLf
        End If

        ' Each slot is a 24-bit time written as three bytes high to low, plus the call byte,
        ' giving 16 bytes in all. Times are written unscaled: 7500 = &H001D4C becomes "00", "1D",
        ' "4C". The 16-byte form of the parser reassembles them unchanged.
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.Tasks)) Then
            '>>> DMXFACE ASCII
            sSTRING = sSTRING & "TPR:"
            For i As Integer = 0 To 3
                sSTRING = sSTRING & BYTEtoHEX8((SourceDATA.TASK_TIME(i) >> 16) And &HFF) '<-- DMXFACE ASCII
                sSTRING = sSTRING & BYTEtoHEX8((SourceDATA.TASK_TIME(i) >> 8) And &HFF) '<-- DMXFACE ASCII
                sSTRING = sSTRING & BYTEtoHEX8((SourceDATA.TASK_TIME(i)) And &HFF) '<-- DMXFACE ASCII
                sSTRING = sSTRING & BYTEtoHEX8(OBJECTtoCALLold(SourceDATA.TASK_OBJECT(i), 0)) '<-- DMXFACE ASCII
            Next i
            sSTRING = sSTRING & vbCrLf
        End If

        ' Blue is written only when it is not negative, so the line carries two or three bytes.
        ' The parser resets blue to -1 unless exactly three values are present.
        If ((Not OnlyChangeBits) Or (SourceSetup.ChangeBits And ClsSETUP.SetupBits.LedSetup)) Then
            '>>> DMXFACE ASCII
            sSTRING = sSTRING & "LED:"
            sSTRING = sSTRING & BYTEtoHEX8(SourceDATA.LEDgreen) '<-- DMXFACE ASCII
            sSTRING = sSTRING & BYTEtoHEX8(SourceDATA.LEDorange) '<-- DMXFACE ASCII
            If SourceDATA.LEDblue >= 0 Then sSTRING = sSTRING & BYTEtoHEX8(SourceDATA.LEDblue)
            sSTRING = sSTRING & vbCrLf '<-- DMXFACE ASCII
        End If

        SourceDATA = Nothing
        Return sSTRING
    End Function

    ''' <summary>
    ''' Applies every recognised line to DestSetup and ignores lines with an unknown three-letter
    ''' tag. Fields whose tags are absent keep their current values. Each recognised tag sets
    ''' HasChanged and ORs its bit into ChangeBits, even when its payload is too short to change
    ''' anything. SetupData is ByRef, so the caller's string comes back with CRLF reduced to CR. The
    ''' result is always OK.
    ''' </summary>
    Public Function CreateSetupFromSetupString(ByRef SetupData As String, ByRef DestSetup As ClsSETUP) As COMM_ERRORS

        SetupData = Replace(SetupData, vbCrLf, vbCr)
        ' Line endings are reduced to CR before splitting, so CRLF input does not leave stray
        ' characters on each line.
        Dim Lines() As String = SetupData.Split(vbCr)
        With DestSetup
            Dim i As Integer
            For i = 0 To Lines.Count - 1
                Select Case Mid(Lines(i), 1, 3)
                    Case "SYN"
                        ' Takes up to 32 characters after "SYN:".
                        .DMXfaceName = Mid(Lines(i), 1 + 4, 32)
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.DMXfaceName

                    Case "SYA"
                        ' The two hex digits after the colon are read as one byte, so "SYA:1F"
                        ' gives 31.
                        .BUSaddress = CInt(Val("&H" & Mid(Lines(i), 1 + 4, 2)))
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.BusAddress

                    Case "STM"
                        ' A converted start object of &HFFF is stored as &HFFE.
                        .StartObject = CallOldToObject(CByte(Val("&H" & Mid(Lines(i), 1 + 6, 2))), ObjectNr.ALLOFF)
                        If .StartObject = &HFFF Then .StartObject = &HFFE
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.StartObject

                    Case "TPR"
                        ' An 8-byte payload uses one time byte per slot multiplied by a fixed 50,
                        ' whatever Version is. A 16-byte payload uses the unscaled 24-bit times
                        ' written by CreateSetupStringFromSetup. Any other length leaves the tasks
                        ' untouched.
                        Dim TaskString As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        If TaskString.Length = 8 Then
                            .TASK_TIME(0) = Asc(TaskString(0)) * 50
                            .TASK_OBJECT(0) = CallOldToObject(Asc(TaskString(1)), ObjectNr.NOTHNG)
                            .TASK_TIME(1) = Asc(TaskString(2)) * 50
                            .TASK_OBJECT(1) = CallOldToObject(Asc(TaskString(3)), ObjectNr.NOTHNG)
                            .TASK_TIME(2) = Asc(TaskString(4)) * 50
                            .TASK_OBJECT(2) = CallOldToObject(Asc(TaskString(5)), ObjectNr.NOTHNG)
                            .TASK_TIME(3) = Asc(TaskString(6)) * 50
                            .TASK_OBJECT(3) = CallOldToObject(Asc(TaskString(7)), ObjectNr.NOTHNG)

                        ElseIf TaskString.Length = 16 Then
                            .TASK_TIME(0) = (Asc(TaskString(0)) << 16) + (Asc(TaskString(1)) << 8) + Asc(TaskString(2))
                            .TASK_OBJECT(0) = CallOldToObject(Asc(TaskString(3)), ObjectNr.NOTHNG)
                            .TASK_TIME(1) = (Asc(TaskString(4)) << 16) + (Asc(TaskString(5)) << 8) + Asc(TaskString(6))
                            .TASK_OBJECT(1) = CallOldToObject(Asc(TaskString(7)), ObjectNr.NOTHNG)
                            .TASK_TIME(2) = (Asc(TaskString(8)) << 16) + (Asc(TaskString(9)) << 8) + Asc(TaskString(10))
                            .TASK_OBJECT(2) = CallOldToObject(Asc(TaskString(11)), ObjectNr.NOTHNG)
                            .TASK_TIME(3) = (Asc(TaskString(12)) << 16) + (Asc(TaskString(13)) << 8) + Asc(TaskString(14))
                            .TASK_OBJECT(3) = CallOldToObject(Asc(TaskString(15)), ObjectNr.NOTHNG)
                        End If
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.Tasks

                    Case "RGB"
                        Dim RgbString As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        Dim RGBstart As Integer = 0
                        ' Shorter payloads are accepted: a missing high byte leaves the start
                        ' below 256, and a missing divider keeps the current RGBclkDIVIDER.
                        If RgbString.Length >= 1 Then RGBstart = Asc(RgbString(0))
                        If RgbString.Length >= 3 Then .RGBclkDIVIDER = (Asc(RgbString(1)) << 8) + Asc(RgbString(2))
                        If RgbString.Length >= 4 Then RGBstart += Asc(RgbString(3)) * 256
                        .RGBstartDMX = DMXOLDtoOBJECT(RGBstart)
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.RGBsetup

                    Case "PWM"
                        Dim PwmString As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        ' Eight bytes give one value per output, and sixteen give high/low pairs.
                        ' Any other length leaves OutportToDMX unchanged.
                        If PwmString.Length = 8 Then
                            For n = 0 To 7
                                .OutportToDMX(n) = Asc(PwmString(n))
                            Next n
                        ElseIf PwmString.Length = 16 Then
                            For n = 0 To 7
                                .OutportToDMX(n) = (Asc(PwmString(n * 2)) << 8) + Asc(PwmString(n * 2 + 1))
                            Next n
                        End If
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.OutportToDMX

                    Case "TTS"
                        ' A value of 255 is treated as 1.
                        .TriggerSetup = CInt(Val("&H" & Mid(Lines(i), 1 + 4, 2)))
                        If .TriggerSetup = 255 Then .TriggerSetup = 1
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.TriggerSetup

                    Case "RS2"
                        ' Only parity and baud come from the payload. Port 1's mode, DMX start and
                        ' window are always reset to 0.
                        Dim rs232String As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        If rs232String.Length >= 2 Then
                            .SerialPort1_PARITY = Asc(rs232String(0))
                            .SerialPort1_BAUD = Asc(rs232String(1))
                        End If
                        .SerialPort1_MODE = 0
                        .SerialPort1_DMXSTART = 0
                        .SerialPort1_DMX_WINDOW = 0
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.SerialPort1

                    Case "SP2"
                        ' Mode, start and window are cleared first, so a line with only parity and
                        ' baud leaves them zero rather than keeping older values.
                        .SerialPort2_MODE = 0
                        .SerialPort2_DMXSTART = 0
                        .SerialPort2_DMX_WINDOW = 0

                        '>>> DMXFACE ASCII (Changed 2022-03-14)
                        Dim Port2_string As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        If Port2_string.Length >= 2 Then
                            .SerialPort2_PARITY = Asc(Port2_string(0))
                            .SerialPort2_BAUD = Asc(Port2_string(1))
                        End If

                        If Port2_string.Length >= 5 Then
                            .SerialPort2_MODE = Asc(Port2_string(2))
                            .SerialPort2_DMXSTART = Asc(Port2_string(3))
                            .SerialPort2_DMX_WINDOW = Asc(Port2_string(4))
                        End If
                        If Port2_string.Length >= 6 Then
                            .SerialPort2_DMXSTART += (Asc(Port2_string(5)) << 8)
                        End If

                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.SerialPort2

                    Case "ACS"
                        Dim ACS_SEND_String As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        If ACS_SEND_String.Length >= 3 Then
                            .ACTIVE_SEND_MODE = Asc(ACS_SEND_String(0))
                            .ACTIVE_SEND_ITEM = Asc(ACS_SEND_String(1))
                            .ACTIVE_SEND_ADR = Asc(ACS_SEND_String(2))
                        End If
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.ActiveSend

                    Case "DAL"
                        ' The DAL line sets the SerialPort2 bit, so a setup read from it is
                        ' written back as an SP2 line. The bit is also set when the firmware is
                        ' not DALI and nothing was changed.
                        Dim dali_String As String = STRINGofHEX(Mid(Lines(i), 1 + 4), 2)
                        ' Only a DALI firmware uses this line. It maps onto serial port 2: the
                        ' start is the first byte plus one, and the window is the low 7 bits of
                        ' the second byte. The top bit of that byte selects mode 41 over 40 (group),
                        ' so &H85 gives a window of 5 and mode 41.
                        If DMXFACEconsole.DMXface.DALI Then
                            '*** THIS IS A DALI FIRMWARE
                            .SerialPort2_MODE = MODE.DALI_SENDCHANNEL
                            .SerialPort2_DMXSTART = Asc(dali_String(0)) + 1
                            .SerialPort2_DMX_WINDOW = Asc(dali_String(1)) And &H7F
                            If Asc(dali_String(1)) And &H80 Then .SerialPort2_MODE = MODE.DALI_SENDGROUP
                        End If
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.SerialPort2

                    Case "LED"
                        Dim LedArray() As Integer = Nothing
                        ' If fewer than two values are decoded, green and orange keep their
                        ' previous values, but blue is still reset to -1.
                        ARRAYfromHEXstring(Mid(Lines(i), 1 + 4), LedArray, -1)
                        .LEDblue = -1
                        If LedArray.Length >= 2 Then
                            .LEDgreen = LedArray(0)
                            .LEDorange = LedArray(1)
                        End If
                        If LedArray.Length = 3 Then .LEDblue = LedArray(2)
                        .HasChanged = True
                        DestSetup.ChangeBits = DestSetup.ChangeBits Or ClsSETUP.SetupBits.LedSetup

                End Select
            Next i

            '*** IF CAME HERE ASUME ALL IS OK ;-)
            Return COMM_ERRORS.OK
        End With
    End Function
#End Region

#Region "GLOBAL Function to load the NETWORK_SETUP from NODE"
    ''' <summary>
    ''' Reads the node's network settings into NETWORK_SETUP. Bytes 0-3 are the IP address, 4-7 the
    ''' gateway and 8-11 the subnet, and 12-17 are the MAC, written as six dot-separated hex pairs.
    ''' Each field is filled only if the reply reaches it, so a short reply leaves the later fields
    ''' as they were. NW_COMMON_UPtoDATE is still set to True in that case.
    ''' </summary>
    Public Function LOAD_NETWORK_SETUP() As COMM_ERRORS
        Dim ReturnString As String = ""
        Dim ErrNum As COMM_ERRORS
        Dim SendData As String = "k" & Chr(0)

        ' This checks the shared console's offline flag rather than this instance's, unlike
        ' LOAD_TASKS.
        If DMXFACEconsole.DMXface.OfflineMode Then Return COMM_ERRORS.OK

        ErrNum = MyCOMM.SEND(SendData, ReturnString, 200, Me.MyBUSADDRESS)
        ' Any nonzero result code is returned before the reply is read, and NW_COMMON_UPtoDATE is
        ' left unchanged.
        If ErrNum <> 0 Then Return ErrNum

        If ReturnString.Length >= 4 Then NETWORK_SETUP.NW_IPADRESS = GET_IP_FROM_STRING(ReturnString, 0)
        If ReturnString.Length >= 8 Then NETWORK_SETUP.NW_GATEWAY = GET_IP_FROM_STRING(ReturnString, 4)
        If ReturnString.Length >= 12 Then NETWORK_SETUP.NW_SUBNET = GET_IP_FROM_STRING(ReturnString, 8)
        If ReturnString.Length >= 18 Then
            NETWORK_SETUP.NW_MACADR = BYTEtoHEX8(Asc(ReturnString(12))) & "." &
                BYTEtoHEX8(Asc(ReturnString(13))) & "." &
                BYTEtoHEX8(Asc(ReturnString(14))) & "." &
                BYTEtoHEX8(Asc(ReturnString(15))) & "." &
                BYTEtoHEX8(Asc(ReturnString(16))) & "." &
                BYTEtoHEX8(Asc(ReturnString(17)))
        End If
        NETWORK_SETUP.NW_COMMON_UPtoDATE = True
        Return COMM_ERRORS.OK
    End Function
#End Region

End Class
