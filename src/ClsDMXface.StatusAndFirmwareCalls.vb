' Holds two groups of members for the device interface class: private helpers that rewrite object
' references inside a program line's OPoption bytes, and public calls that query or command the
' device through MyCOMM.SEND. Each REPLACE_ helper decodes the stored reference for its kind (DMX
' channel, port, timer, timeline, char buffer, scene or program), compares it with the old object
' number and, on a match, encodes the new one in place and returns True. The device calls check
' OfflineMode first and then either answer from the OFFLINE state or fixed defaults, or send a
' short command to MyBUSADDRESS and parse the reply bytes into OUTPORT, INPORT, BUSPORT,
' DMX_Channels, STATUS and SETUP. GetCHANNELSETandSTATUS remembers the last requested start index
' between calls, and GetCHANNELSETandSTATUS_RESET clears it. Status blocks from the combined
' channel query or the separate C command are decoded by ApplyRXtoSTATUS.
Partial Public Class ClsDMXface

#Region "REPLACE part of PROGRAMM + ADDRESS translation"

    ''' <summary>
    ''' Reads the 16-bit reference stored big-endian at OPoption(IDXhigh) and IDXhigh + 1. For
    ''' program objects the low four bits hold a sub-address that survives the swap, so only the
    ''' upper twelve bits are compared; e.g. bytes &amp;H12,&amp;H35 give &amp;H1235, sub-address 5
    ''' and compare value &amp;H1230, and replacing &amp;H1230 with &amp;H1240 writes
    ''' &amp;H12,&amp;H45.
    ''' </summary>
    Private Function REPLACE_OBJECT(ByVal IDXhigh As Integer, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal oldOBJECT As UShort, ByVal newOBJECT As UShort) As Boolean
        Dim opt As UShort = PGLINE.OPoption(IDXhigh)
        opt = opt << 8
        opt += PGLINE.OPoption(IDXhigh + 1)
        Dim oldOBJ As UInt16 = oldOBJECT

        Dim max As Integer = 0
        If TYPEofOBJECT(oldOBJ, max) = ObjectNr.PROGRAM Then
            Dim subAddress As Integer = opt And &HF&
            opt = opt And &HFFF0
            If opt = oldOBJECT Then
                PGLINE.OPoption(IDXhigh) = (newOBJECT + subAddress) >> 8
                PGLINE.OPoption(IDXhigh + 1) = (newOBJECT + subAddress) And &HFF
                Return True
            End If

        ElseIf opt = oldOBJECT Then
            PGLINE.OPoption(IDXhigh) = newOBJECT >> 8
            PGLINE.OPoption(IDXhigh + 1) = newOBJECT And &HFF
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Applies only when the old object is a scene or program; the option is a single byte in the
    ''' form OBJECTtoCALLold produces, so both old and new objects go through it (second argument 0)
    ''' before comparing and writing.
    ''' </summary>
    Private Function REPLACE_CALLold(ByVal IDXoption As Integer, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal oldOBJECT As UInt16, ByVal newOBJECT As UInt16) As Boolean
        Dim oldOBJ As UInt16 = oldOBJECT
        Dim max As Integer = 0
        Dim tp As UInt16
        tp = TYPEofOBJECT(oldOBJ, max)
        If tp = ObjectNr.SCENE Or tp = ObjectNr.PROGRAM Then
            If PGLINE.OPoption(IDXoption) = OBJECTtoCALLold(oldOBJECT, 0) Then
                PGLINE.OPoption(IDXoption) = OBJECTtoCALLold(newOBJECT, 0)
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' DMX output objects are numbered from &amp;H2000, so the stored channel is the object minus
    ''' &amp;H2000, kept as a 16-bit value whose high and low bytes may sit at any two option
    ''' indices. With BASE0 = False the line counts channels from 1: stored 0,10 becomes 9 and
    ''' matches &amp;H2009, and new object &amp;H2014 is written as 20 + 1 = 21, i.e. bytes 0,21.
    ''' </summary>
    Private Function REPLACE_DMXout(ByVal IDXoptionHIGH As Integer, ByVal IDXoptionLOW As Integer, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal oldOBJECT As UInt16, ByVal newOBJECT As UInt16, Optional ByVal BASE0 As Boolean = True) As Boolean
        Dim oldOBJ As UInt16 = oldOBJECT
        Dim max As Integer = 0
        Dim tp As UInt16
        tp = TYPEofOBJECT(oldOBJ, max)
        If tp = ObjectNr.DMXOUT Then
            Dim dmxch As Integer = PGLINE.OPoption(IDXoptionHIGH)
            dmxch = (dmxch << 8) + PGLINE.OPoption(IDXoptionLOW)
            If BASE0 = False Then dmxch -= 1
            If dmxch = (oldOBJECT - &H2000) Then
                dmxch = newOBJECT - &H2000
                If BASE0 = False Then dmxch += 1
                PGLINE.OPoption(IDXoptionHIGH) = dmxch >> 8
                PGLINE.OPoption(IDXoptionLOW) = dmxch And &HFF
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same scheme as REPLACE_DMXout for DMX inputs, whose object numbers start at &amp;H3000; e.g.
    ''' with BASE0 left True, stored bytes 1,4 give channel 260 and match object &amp;H3104.
    ''' </summary>
    Private Function REPLACE_DMXin(ByVal IDXoptionHIGH As Integer, ByVal IDXoptionLOW As Integer, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal oldOBJECT As UInt16, ByVal newOBJECT As UInt16, Optional ByVal BASE0 As Boolean = True) As Boolean
        Dim oldOBJ As UInt16 = oldOBJECT
        Dim max As Integer = 0
        Dim tp As UInt16
        tp = TYPEofOBJECT(oldOBJ, max)
        If tp = ObjectNr.DMXIN Then
            Dim dmxch As Integer = PGLINE.OPoption(IDXoptionHIGH)
            dmxch = (dmxch << 8) + PGLINE.OPoption(IDXoptionLOW)
            If BASE0 = False Then dmxch -= 1
            If dmxch = (oldOBJECT - &H3000) Then
                dmxch = newOBJECT - &H3000
                If BASE0 = False Then dmxch += 1
                PGLINE.OPoption(IDXoptionHIGH) = dmxch >> 8
                PGLINE.OPoption(IDXoptionLOW) = dmxch And &HFF
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' ADPORT chooses which types qualify: analog input or bus ports when True, digital input or
    ''' bus ports when False; any other type returns False and leaves the line alone. The port from
    ''' ObjectToPortOld is shifted by one when BASE0 is False before it is compared with the single
    ''' option byte, and the new port is shifted the same way before it is written.
    ''' </summary>
    Private Function REPLACE_PORT(ByVal IDXoption As Integer, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal oldOBJECT As UInt16, ByVal newOBJECT As UInt16, ByVal ADPORT As Boolean, Optional ByVal BASE0 As Boolean = True) As Boolean

        Dim maxi As Integer = 0
        Dim port As Integer
        Dim tp As UInt16
        Dim oldOBJ As UInt16 = oldOBJECT
        tp = TYPEofOBJECT(oldOBJ, maxi)
        If ADPORT Then
            If tp = ObjectNr.INPORT_AD Or tp = ObjectNr.BUSPORT_AD Then
                port = ObjectToPortOld(oldOBJECT)
            Else
                Return False
            End If
        Else
            If tp = ObjectNr.INPORT Or tp = ObjectNr.BUSPORT Then
                port = ObjectToPortOld(oldOBJECT)
            Else
                Return False
            End If
        End If
        If BASE0 = False Then port += 1

        If port = PGLINE.OPoption(IDXoption) Then
            port = ObjectToPortOld(newOBJECT)
            If BASE0 = False Then port += 1
            PGLINE.OPoption(IDXoption) = port
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' The option byte is a character-buffer index whose object number is the byte plus &amp;HA000,
    ''' e.g. byte 3 matches &amp;HA003, and replacing it with &amp;HA007 stores 7. The value
    ''' &amp;H80 is never treated as a buffer reference.
    ''' </summary>
    Private Function REPLACE_CHARBUFFER(ByVal IDXoption As Integer, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal oldOBJECT As UInt16, ByVal newOBJECT As UInt16) As Boolean
        Dim UIcharno As Integer

        UIcharno = PGLINE.OPoption(IDXoption)
        If UIcharno = &H80 Then
            'its MY OPTION TEXT
            Return False
        Else
            UIcharno = UIcharno + &HA000
            If UIcharno = oldOBJECT Then
                PGLINE.OPoption(IDXoption) = (CUShort(newOBJECT - &HA000) And &HFF)
                Return True
            End If
        End If
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Builds an unsigned value of up to 32 bits from single bytes at arbitrary option positions,
    ''' least significant first; a position of -1 omits that byte. E.g. BytePos0 = 4 and BytePos8 =
    ''' 5 holding &amp;H34 and &amp;H12 yield &amp;H1234.
    ''' </summary>
    Private Function GetPortValueFromOPoption(ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal BytePos0 As Integer, Optional ByVal BytePos8 As Integer = -1, Optional ByVal BytePos16 As Integer = -1, Optional ByVal BytePos24 As Integer = -1)
        Dim ui As UInt32 = PGLINE.OPoption(BytePos0)
        If BytePos8 >= 0 Then ui += CUInt(PGLINE.OPoption(BytePos8)) << 8
        If BytePos16 >= 0 Then ui += CUInt(PGLINE.OPoption(BytePos16)) << 16
        If BytePos24 >= 0 Then ui += CUInt(PGLINE.OPoption(BytePos24)) << 24
        Return ui
    End Function

    ''' <summary>
    ''' Inverse of GetPortValueFromOPoption: splits Value into bytes and writes each to its given
    ''' position, skipping positions left at -1; bits above the highest written byte are dropped,
    ''' and Value itself is only read.
    ''' </summary>
    Private Sub SetPortValueToOPoption(ByRef Value As UInt32, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal BytePos0 As Integer, Optional ByVal BytePos8 As Integer = -1, Optional ByVal BytePos16 As Integer = -1, Optional ByVal BytePos24 As Integer = -1)
        PGLINE.OPoption(BytePos0) = (Value) And &HFF
        If BytePos8 >= 0 Then PGLINE.OPoption(BytePos8) = (Value >> 8) And &HFFUI
        If BytePos16 >= 0 Then PGLINE.OPoption(BytePos16) = (Value >> 16) And &HFFUI
        If BytePos24 >= 0 Then PGLINE.OPoption(BytePos24) = (Value >> 24) And &HFFUI
    End Sub

    ''' <summary>
    ''' Timer objects start at &amp;H9000, so a stored byte of 2 refers to &amp;H9002; on a match
    ''' the new object's offset from &amp;H9000 is stored.
    ''' </summary>
    Private Function REPLACE_TimerIndex(ByVal IDXoption As Byte, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal OldObject As UInt16, ByVal NewObject As UInt16) As Boolean
        Dim tmpObject As UInt16 = CUShort(PGLINE.OPoption(IDXoption) + &H9000)
        If OldObject = tmpObject Then
            PGLINE.OPoption(IDXoption) = (NewObject - &H9000)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same as REPLACE_TimerIndex for timeline objects based at &amp;H4000.
    ''' </summary>
    Private Function REPLACE_TimeLineIndex(ByVal IDXoption As Byte, ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal OldObject As UInt16, ByVal NewObject As UInt16) As Boolean
        Dim tmpObject As UInt16 = CUShort(PGLINE.OPoption(IDXoption) + &H4000)
        If OldObject = tmpObject Then
            PGLINE.OPoption(IDXoption) = (NewObject - &H4000)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' With -1 remembered, the next GetCHANNELSETandSTATUS call reports all sixteen channels as
    ''' changed, provided it asks for any start index other than -1.
    ''' </summary>
    Public Sub GetCHANNELSETandSTATUS_RESET()
        GetCHANNELSETandSTATUS_LAST_CHANNEL_REQUESTED = -1
    End Sub

    ''' <summary>
    ''' Fetches sixteen DMX channel values from DMXstartINDEX plus the device status, and fills
    ''' channelCHANGES(0 to 15) with which of those slots need refreshing; channelCHANGES needs at
    ''' least sixteen entries and DMX_Channels at least DMXstartINDEX + 16.
    ''' </summary>
    Public Function GetCHANNELSETandSTATUS(ByVal DMXstartINDEX As Integer, ByRef channelCHANGES As Boolean()) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        ' Offline, bit i of OFFLINE.OUTPORT drives output i, bit i of OFFLINE.IO_INPORT drives
        ' input i, and bus port i uses bit i + 24 of that same IO_INPORT mask; every channel is
        ' then reported as changed.
        If OfflineMode Then
            Dim i As Integer
            For i = 0 To OUTPORT.Count - 1
                If OFFLINE.OUTPORT And (1 << i) Then
                    OUTPORT(i).DIGITAL = 1
                Else
                    OUTPORT(i).DIGITAL = 0
                End If
            Next
            For i = 0 To INPORT.Count - 1
                If OFFLINE.IO_INPORT And (1 << i) Then
                    INPORT(i).DIGITAL = 1
                Else
                    INPORT(i).DIGITAL = 0
                End If
            Next
            For i = 0 To BUSPORT.Count - 1
                ' The mask is built in 64 bits so bus ports from index 8 upward map to bits above
                ' 31.
                Dim l As UInt64 = 1
                l = l << (i + 24)
                If OFFLINE.IO_INPORT And l Then
                    BUSPORT(i).DIGITAL = 1
                Else
                    BUSPORT(i).DIGITAL = 0
                End If
            Next
            For i = 0 To 15
                channelCHANGES(i) = True
            Next
            Return COMM_ERRORS.OK
        End If


        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Device_not_opened
        Try
            Dim nResp As String = ""
            ' Start indexes up to 255 go out as one byte, larger ones as low byte then high byte,
            ' e.g. 300 becomes Chr(44) + Chr(1).
            If (DMXstartINDEX <= 255) Then
                rslt = MyCOMM.SEND("Q" + Chr(DMXstartINDEX), nResp, 100, MyBUSADDRESS)
            Else
                rslt = MyCOMM.SEND("Q" + Chr(DMXstartINDEX And &HFF) + Chr(DMXstartINDEX >> 8), nResp, 100, MyBUSADDRESS)
            End If
            If rslt = COMM_ERRORS.OK Then
                ' A reply shorter than sixteen characters leaves DMX_Channels and channelCHANGES
                ' as they were.
                If nResp.Length >= 16 Then
                    Dim tmpV As Integer
                    Dim i As Integer
                    For i = 0 To 15
                        tmpV = Asc(nResp(i))
                        ' A slot is flagged when its value changed or when this window starts
                        ' somewhere other than the previous call, because the sixteen slots then
                        ' refer to different channels.
                        If DMX_Channels(i + DMXstartINDEX).VALUE <> tmpV Then
                            DMX_Channels(i + DMXstartINDEX).VALUE = tmpV
                            channelCHANGES(i) = True
                        ElseIf GetCHANNELSETandSTATUS_LAST_CHANNEL_REQUESTED <> DMXstartINDEX Then
                            channelCHANGES(i) = True
                        Else
                            channelCHANGES(i) = False
                        End If
                    Next
                End If
                ' Whatever follows the sixteen channel bytes is the status block; Mid from
                ' position 17 yields an empty string when nothing follows.
                nResp = Mid(nResp, 17)
            Else
                Return rslt
            End If

            ' The start index is remembered before the status is read, so a failing C request
            ' still counts this window as the last one requested.
            GetCHANNELSETandSTATUS_LAST_CHANNEL_REQUESTED = DMXstartINDEX
            ' If the Q reply carried no status block, the status is requested separately with C.
            If (nResp = "") Then
                rslt = MyCOMM.SEND("C", nResp, 100, MyBUSADDRESS)
            End If
            If rslt <> COMM_ERRORS.OK Then Return rslt
            ApplyRXtoSTATUS(nResp)
            Return COMM_ERRORS.OK

        Catch
        End Try

        ' Any exception while sending or parsing ends here and is reported as INVALID_ARGS.
        Return COMM_ERRORS.INVALID_ARGS
    End Function


    ''' <summary>
    ''' Polls only the status block with C and decodes it through ApplyRXtoSTATUS; offline it
    ''' returns OK and changes nothing.
    ''' </summary>
    Public Function GET_STATUS() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If

        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim nResp As String = ""
        rslt = MyCOMM.SEND("C", nResp, 100, MyBUSADDRESS)

        If rslt <> COMM_ERRORS.OK Then
            ' A receive timeout or frame error also closes the device through DevCLOSE before the
            ' error is returned.
            If rslt = COMM_ERRORS.RECEIVE_TIMOUT_FRAME_ERROR Then
                MyCOMM.DevCLOSE()
            End If
            Return rslt
        End If
        ApplyRXtoSTATUS(nResp)
        Return COMM_ERRORS.OK
    End Function

    'NEU seit 3.6
    Public Function GET_STATUSandPORTS(ByVal NRofCHANNELS As Integer) As COMM_ERRORS
        ' Reads digital and analog port states plus the first NRofCHANNELS DMX values in one &H14
        ' request; offline nothing changes.
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        ' The channel count travels as one byte, so it is capped at the smaller of DMX_LIMIT_TOTAL
        ' and 255.
        Dim maxChan As Integer = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL
        If maxChan > 255 Then maxChan = 255
        If NRofCHANNELS > maxChan Then NRofCHANNELS = maxChan

        Dim rslt As Integer = 0
        Dim nResp As String = ""
        rslt = MyCOMM.SEND(Chr(&H14) + Chr(NRofCHANNELS), nResp, 250, MyBUSADDRESS)
        If rslt <> COMM_ERRORS.OK Then Return rslt
        ' The reply must hold a 32-byte port block followed by one byte per channel; anything
        ' shorter is rejected before parsing.
        If nResp.Length < (32 + NRofCHANNELS) Then
            Return COMM_ERRORS.Non_Expected_Data_Received
        End If
        'OK, WE GOT $00 $00 $9F to $FF $FE $BF 
        'git übersetzt als 3 x Rr01 Tr3F und  0V4L 0V3L restliche Analog


        Dim tmp As Long = 0
        ' Output bits come from bytes 1 to 3, byte 3 carrying outputs 0 to 7 and byte 1 outputs 16
        ' to 23; e.g. byte 3 = &H05 switches outputs 0 and 2 on.
        Dim xx As Integer
        tmp += Asc(nResp(1)) << 16
        tmp += Asc(nResp(2)) << 8
        tmp += Asc(nResp(3))
        For xx = 0 To OUTPORT.Length - 1
            If tmp And 2 ^ xx Then
                OUTPORT(xx).DIGITAL = 1
            Else
                OUTPORT(xx).DIGITAL = 0
            End If
        Next

        ' Inputs use bytes 13 to 15 in the same order.
        tmp = 0
        tmp += Asc(nResp(13)) << 16
        tmp += Asc(nResp(14)) << 8
        tmp += Asc(nResp(15))
        For xx = 0 To INPORT.Length - 1
            If tmp And 2 ^ xx Then
                INPORT(xx).DIGITAL = 1
            Else
                INPORT(xx).DIGITAL = 0
            End If
        Next

        ' Bus ports use bytes 9 to 12 with byte 12 holding ports 0 to 7; all 32 bus ports are
        ' written whenever the array is non-empty.
        If BUSPORT.Length > 0 Then
            tmp = 0
            tmp = (Asc(nResp(9))) << 24
            tmp += Asc(nResp(10)) << 16
            tmp += Asc(nResp(11)) << 8
            tmp += Asc(nResp(12))
            For xx = 0 To 31
                If tmp And 2 ^ xx Then
                    BUSPORT(xx).DIGITAL = 1
                Else
                    BUSPORT(xx).DIGITAL = 0
                End If
            Next
        End If

        ' Bytes 16 to 23 are analog values for inputs 0 to 7, and bytes 24 to 31 for bus ports 0,
        ' 1, 8, 9, 16, 17, 24 and 25, the first two of each group of eight.
        For xx = 0 To 7
            INPORT(xx).ANALOG = Asc(nResp(16 + xx))
        Next
        If BUSPORT.Length > 0 Then
            BUSPORT(0).ANALOG = Asc(nResp(24))
            BUSPORT(1).ANALOG = Asc(nResp(25))
            BUSPORT(8).ANALOG = Asc(nResp(26))
            BUSPORT(9).ANALOG = Asc(nResp(27))
            BUSPORT(16).ANALOG = Asc(nResp(28))
            BUSPORT(17).ANALOG = Asc(nResp(29))
            BUSPORT(24).ANALOG = Asc(nResp(30))
            BUSPORT(25).ANALOG = Asc(nResp(31))
        End If

        'OK, now channelvalues
        For xx = 0 To NRofCHANNELS - 1
            ' Channel values start at byte 32 and always begin at channel 0.
            DMX_Channels(xx).VALUE = Asc(nResp(32 + xx))
        Next


        Return COMM_ERRORS.OK
    End Function
    ''' <summary>
    ''' Decodes a 10 to 14 byte status block; any other length leaves all state unchanged. Byte 0 is
    ''' the last triggered scene, bytes 1, 9 and 8 are input bits 0-7, 8-15 and 16-23, bytes 2 and
    ''' 10 output bits, byte 3 timer status, bytes 4 and 5 flags, bytes 6 and 7 last timer and
    ''' program scene, byte 11 the DMX master.
    ''' </summary>
    Private Sub ApplyRXtoSTATUS(ByVal myresp As String)
        Dim rslt As Integer = 0
        If (myresp.Length >= 10) And (myresp.Length <= 14) Then 'OK,somehing decent in there
            rslt = Asc(myresp(1))
            rslt += Asc(myresp(9)) << 8
            rslt += Asc(myresp(8)) << 16
            Dim j As Integer
            For j = 0 To INPORT.Length - 1
                ' DIGITAL receives the masked bit value rather than 1, so input 3 reads 8 when
                ' set; test it for non-zero.
                INPORT(j).DIGITAL = CInt(CLng(2 ^ j) And rslt)
            Next
            rslt = Asc(myresp(2))
            ' Outputs 8 to 15 arrive only in replies of 11 bytes or more; shorter replies leave
            ' them off.
            If myresp.Length >= 11 Then
                rslt += Asc(myresp(10)) << 8
            End If
            ' Only a full 14-byte reply carries the DMX master level; otherwise it is set to 255.
            If myresp.Length > 13 Then
                STATUS.DMX_MASTER = Asc(myresp(11))
            Else
                STATUS.DMX_MASTER = 255
            End If
            For j = 0 To OUTPORT.Length - 1
                OUTPORT(j).DIGITAL = CInt(CLng(2 ^ j) And rslt)
            Next
            ' Byte 4: bit 0 timer block, bit 7 inner-loop error, bit 6 flash-write error;
            ' RESET_ERRORS acts on the two error flags.
            rslt = Asc(myresp(4))
            STATUS.TIMERblock = CBool(rslt And &H1)
            STATUS.ERRinnerLOOP = CBool(rslt And &H80)
            STATUS.ERRflashWRITE = CBool(rslt And &H40)

            STATUS.TIMER_STATUS = Asc(myresp(3))
            STATUS.LAST_SCENE_TRIG = Asc(myresp(0))
            STATUS.LAST_SCENE_TMR = Asc(myresp(6))
            STATUS.LAST_SCENE_PG = Asc(myresp(7))

            ' Byte 5: bit 0 DMX read mode active, bit 7 DMX read not available.
            rslt = Asc(myresp(5))
            STATUS.DMXreadMODE = CBool(rslt And &H1)
            STATUS.DMXreadNOTavailable = CBool(rslt And &H80)
        End If
    End Sub


    ''' <summary>
    ''' The reply passes through REMOVE_CMD_REFLECT before it is stored, and SerienNummer keeps its
    ''' old value when the send fails.
    ''' </summary>
    Public Function GET_SERIALNUMBER() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            SerienNummer = "Offline Mode!"
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("N" & Chr(&H0), nResp, 100, MyBUSADDRESS)
        If rslt = COMM_ERRORS.OK Then
            REMOVE_CMD_REFLECT(nResp)
            SerienNummer = nResp
        End If
        Return rslt
    End Function


    Public Function GET_HARDWARESTATUS() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            FLASH_WRITES = 0
            HARDWARE_STATUS = 0
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("s", nResp, 100, MyBUSADDRESS)
        ' Both results are cleared before parsing, so a failed or short reply leaves
        ' HARDWARE_STATUS empty and FLASH_WRITES at 0.
        HARDWARE_STATUS = ""
        FLASH_WRITES = 0
        If rslt = COMM_ERRORS.OK Then
            ' Needs at least four bytes; the first three become six hex digits through BYTEtoHEX8.
            If nResp.Length > 3 Then
                HARDWARE_STATUS = BYTEtoHEX8(CByte(Asc(nResp(0)))) + BYTEtoHEX8(CByte(Asc(nResp(1)))) + BYTEtoHEX8(CByte(Asc(nResp(2))))
            End If
            ' The flash write count is a 24-bit big-endian number in bytes 3 to 5, e.g. 0, 1, 2
            ' gives 258; a 5-byte reply supplies only the upper two bytes and the lowest counts as
            ' zero.
            If nResp.Length >= 6 Then
                FLASH_WRITES = Asc(nResp(3)) * &H10000 + Asc(nResp(4)) * &H100 + Asc(nResp(5))
            ElseIf nResp.Length >= 5 Then
                FLASH_WRITES = Asc(nResp(3)) * &H10000 + Asc(nResp(4)) * &H100
            End If
        End If
        Return rslt
    End Function


    Public Function SET_DMXreadmode_ON() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        ' The local flag is set before the X command is sent and stays set even if the send fails;
        ' offline it is left unchanged.
        STATUS.DMXreadMODE = True
        rslt = MyCOMM.SEND("X" + Chr(&H1), nResp, 100, MyBUSADDRESS)
        Return rslt
    End Function
    Public Function SET_DMXreadmode_OFF() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        ' Unlike SET_DMXreadmode_ON, the flag is cleared in offline mode too.
        STATUS.DMXreadMODE = False
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("X" + Chr(&H0), nResp, 100, MyBUSADDRESS)
        Return rslt
    End Function
    ''' <summary>
    ''' Sends a reset only for the error flags currently set, 1 for the inner-loop error and 4 for
    ''' the flash-write error, and clears each local flag whether or not its send succeeded; the
    ''' result returned is that of the last command sent.
    ''' </summary>
    Public Function RESET_ERRORS() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            STATUS.ERRinnerLOOP = False
            STATUS.ERRflashWRITE = False
            Return COMM_ERRORS.OK
        End If
        If STATUS.ERRinnerLOOP = True Then
            rslt = MyCOMM.SEND("1", nResp, 100, MyBUSADDRESS)
            STATUS.ERRinnerLOOP = False
        End If

        If STATUS.ERRflashWRITE = True Then
            rslt = MyCOMM.SEND("4", nResp, 100, MyBUSADDRESS)
            STATUS.ERRflashWRITE = False
        End If
        Return rslt


    End Function


#Region "Firmware X14"
    Public Function CALL_OLD(ByVal SZENENorPGNR As Integer) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        ' The number goes out as a single byte after P, so only 0 to 255 are accepted.
        If SZENENorPGNR < 0 Or SZENENorPGNR > 255 Then Return COMM_ERRORS.INVALID_ARGS
        If OfflineMode Then
            OFFLINE.CALL_SCENE(SZENENorPGNR)
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("P" + Chr(SZENENorPGNR), nResp, 100, MyBUSADDRESS)
        If rslt = COMM_ERRORS.OK Then
            ' The last triggered scene is recorded through DMXFACEconsole.DMXface.STATUS rather
            ' than this object's own STATUS field.
            DMXFACEconsole.DMXface.STATUS.LAST_SCENE_TRIG = SZENENorPGNR
        End If
        Return rslt
    End Function
#End Region

#Region "Firmware X33"

    Public Function GET_RS232lastRX(ByRef SERIALDATA As String, Optional ByVal SERIALPORTindex As Integer = 0) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            SERIALDATA = ""
            Return COMM_ERRORS.OK
        End If
        ' Serial port 1 reads buffer 18, any other index buffer 2.
        Dim IDbuffer As Integer = 2
        If SERIALPORTindex = 1 Then IDbuffer = 18
        rslt = MyCOMM.SEND("w" + Chr(IDbuffer), nResp, 100, MyBUSADDRESS)
        If rslt = COMM_ERRORS.OK Then
            ' A reply whose first byte is 0 means no data; otherwise that first byte is dropped.
            If nResp = "" Then
                SERIALDATA = ""
            ElseIf Asc(nResp(0)) = 0 Then
                SERIALDATA = ""
            Else
                SERIALDATA = Mid(nResp, 2)   'cutoff first for Reply
            End If
        End If
        ' REMOVE_CMD_REFLECT runs on SERIALDATA even when the send failed.
        REMOVE_CMD_REFLECT(SERIALDATA)
        Return rslt
    End Function
    Public Function GET_DALIlastRX(ByRef DALIDATA As String) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        If OfflineMode Then
            DALIDATA = ""
            Return COMM_ERRORS.OK
        End If
        ' The raw reply is written straight into DALIDATA.
        rslt = MyCOMM.SEND("2" + Chr(2), DALIDATA, 100, MyBUSADDRESS)
        REMOVE_CMD_REFLECT(DALIDATA)
        Return rslt
    End Function

#End Region
#Region "Firmware X36"

    Public Function GET_RTCtime() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        If OfflineMode Then
            SETUP.RTC_DATESTRING = ""
            Return COMM_ERRORS.OK
        End If
        ' RTC_DATESTRING is emptied first so a failed read leaves it empty instead of holding the
        ' previous time.
        SETUP.RTC_DATESTRING = ""
        rslt = MyCOMM.SEND("ZG", SETUP.RTC_DATESTRING, 100, MyBUSADDRESS)
        REMOVE_CMD_REFLECT(SETUP.RTC_DATESTRING)
        Return rslt
    End Function
    Public Function SET_RTCtime() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        If SETUP.RTC_DATESTRING = "" Then
            Return COMM_ERRORS.INVALID_ARGS
        End If      'noTHING to SET
        ' The date string is sent unchanged after ZS, so it must already be in the device's
        ' format, such as one read by GET_RTCtime.
        rslt = MyCOMM.SEND("ZS" + SETUP.RTC_DATESTRING, nResp, 100, MyBUSADDRESS)
        Return rslt
    End Function

#End Region
#Region "Firmware X37"

    Public Function GET_IRcaptureDATA(ByRef IRDATA As String) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        If OfflineMode Then
            IRDATA = New String(Chr(0), 8)
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("I" + Chr(0), IRDATA, 100, MyBUSADDRESS)
        REMOVE_CMD_REFLECT(IRDATA)
        Return rslt
    End Function
    Public Function RESET_IRcapture() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("I" + Chr(1), nResp, 100, MyBUSADDRESS)
        Return rslt
    End Function
    Public Function GET_IRstatus(ByRef IRSTATUS As Byte) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            ' Offline the status is reported as &H10; online it is the first reply byte.
            IRSTATUS = &H10
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("i" + Chr(2), nResp, 100, MyBUSADDRESS)
        If rslt = COMM_ERRORS.OK Then
            IRSTATUS = CByte(Asc(nResp(0)))
        End If
        Return rslt
    End Function

    ''' <summary>
    ''' Lower-case i selects sequence capture: 1 enables it, 2 reads its status, 3 fetches data;
    ''' offline the data is eight zero bytes.
    ''' </summary>
    Public Function GET_IRsequenceDATA(ByRef IRSEQUENZDATA As String) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        If OfflineMode Then
            IRSEQUENZDATA = New String(Chr(0), 8)
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("i" + Chr(3), IRSEQUENZDATA, 100, MyBUSADDRESS)
        REMOVE_CMD_REFLECT(IRSEQUENZDATA)
        Return rslt
    End Function
    Public Function SET_IRsequenceCaptureEnable() As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("i" + Chr(1), nResp, 100, MyBUSADDRESS)
        Return rslt
    End Function

#End Region
#Region "Firmware X38"

    Public Function GET_MIDIlastEvent(ByRef MIDIDATA As String) As COMM_ERRORS
        Dim rslt As COMM_ERRORS
        ' Offline, MIDIDATA is left as the caller passed it.
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        rslt = MyCOMM.SEND("m", MIDIDATA, 100, MyBUSADDRESS)
        REMOVE_CMD_REFLECT(MIDIDATA)
        Return rslt
    End Function
#End Region
#Region "Firmware X55"

    Public Function PLAY_SEQUENCE(ByVal SEQUENZindex As Integer) As COMM_ERRORS
        'XmsG3/xopt  Play a sequence. 
        Dim rslt As COMM_ERRORS
        Dim nResp As String = ""
        Dim myTyp As UInt16
        If OfflineMode Then
            Return COMM_ERRORS.OK
        End If
        ' From version 5.5 a sequence is addressed as object &H5000 plus its index, sent high byte
        ' first after ")" and 1; e.g. index 3 becomes &H5003, bytes &H50 and &H03. Older firmware
        ' takes j, 2 and the index as one byte.
        If Version >= 5.5 Then
            myTyp = SEQUENZindex + &H5000US
            rslt = MyCOMM.SEND(")" & Chr(1) + Chr(myTyp >> 8) + Chr(myTyp And &HFFUS), nResp, 100, MyBUSADDRESS)
        Else
            rslt = MyCOMM.SEND("j" & Chr(2) + Chr(SEQUENZindex), nResp, 100, MyBUSADDRESS)
        End If
        Return rslt
    End Function

#End Region

End Class
