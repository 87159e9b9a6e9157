' Holds the host-side model of a DMXface device: its identity, feature flags and the arrays of
' scenes, channels, triggers, programs, sequences, ports, buffers, tables and timers that mirror
' its memory. INITIALIZE builds a small default model. GETPROPERTIES then obtains an
' identification string, either by sending "V" over MyCOMM to MyBUSADDRESS or, when OfflineMode is
' set, by building a fixed string for the chosen type. It parses tokens such as "Ch:", "Sz:",
' "Tg:", "Pg:" and "Ver:" from that string to size every array, and online it also reads the port
' map, name and serial number with further commands. INITIALIZE must run first, because it clears
' OfflineMode and creates currentSCENE, which GETPROPERTIES uses.
Partial Public Class ClsDMXface
    Public Sub New()
    End Sub
    Public Const INTcalibration As Integer = 20

    'V5.2
    Public Property MyCOMM() As COMM_CHANNEL
    Public Property MyBUSADDRESS() As Integer
    'Communication SEND - Status:
    Public Property COMMstatus() As COMM_ERRORS
    Public Property COMMerrorcode() As Integer

    Public Property DMXface_PROPERTYS_LOADED() As Boolean

    '======================== DMXface SPECIFIC VARIABLES ==================================
    Public SerienNummer As String
    Public SerienNummer_programmed As Boolean
    Public Kennung As String
    Public Version As Single
    Public DMXfaceModell As DMXfaceTYPES

    Public MIDI As Integer
    Public DALI As Integer
    Public AUDIOtrigger As Integer
    Public XRGB As Boolean
    Public RELAIS As Integer
    Public REALTIME As Integer
    Public RS232 As Integer
    Public TASKPRO As Integer
    Public LANintegrated As Boolean
    Public FLASH_WRITES As Integer
    Public HARDWARE_STATUS As String
    Public SETUP As New ClsSETUP
    Public NETWORK_SETUP As New ClsNETWORK_SETUP
    Public STATUS As New ClsSTATUS
    Public INPORT() As ClsPort
    Public BUSPORT() As ClsPort
    Public OUTPORT() As ClsPort

    Public SCENE() As ClsSCENE
    Public DMX_Channels() As ClsDMXchannel
    Public DMX_LIMIT_SCENE As Integer = 0
    ''' <summary>
    ''' Upper bound of DMX channels; GETPROPERTIES sets it back to 544 on every successful parse.
    ''' </summary>
    Public DMX_LIMIT_SYSTEM As Integer = 544
    Public DMX_LIMIT_TOTAL As Integer = 0
    Public DMX_PRO_EDITION As Boolean = False

    Public TEXTPAGE_LAST_USED As Integer = 255

    Public TRIGGER() As ClsTRIGGER
    Public SEQUENCE() As ClsSEQUENZ
    Public PROGRAM() As ClsPROGRAM
    Public PROGRAM_BYTES As Integer
    Public PROGRAM_LINES As Integer

    Public LCD_MAX_PAGES As Integer = 16
    ''' <summary>
    ''' Field initializers run in declaration order, so LCD_MAX_PAGES is already 16 here;
    ''' GETPROPERTIES replaces this object once the page count is known.
    ''' </summary>
    Public LCD_DATA As New ClsLCD_DATA(Me.LCD_MAX_PAGES)

    Public CHARbuffer() As clsCHARBUFFER
    ''' <summary>
    ''' Starts at 20 and becomes 32 only for firmware 5.4 or later; GETPROPERTIES never lowers it
    ''' again, so it keeps its last value on later calls.
    ''' </summary>
    Public CHARBUFFER_LENGTH As Integer = INTcalibration

    ''' <summary>
    ''' Declares eight slots that stay Nothing until GETPROPERTIES fills them.
    ''' </summary>
    Public TIMER(7) As clsTIMER

    Public currentSCENE As ClsSCENE
    Public SENDstack As New ClsDATASEND
    ''' <summary>
    ''' Sixteen slots here, but GETPROPERTIES resizes the array to DATA_TABLE_LAST_IDX + 1 entries
    ''' for the detected firmware.
    ''' </summary>
    Public DATA_TABLE(15) As ClsTABLE
    Public DATA_TABLE_LAST_IDX As Integer = 3

    Public TIMELINE() As ClsTIMELINE
    Public TIMELINE_MAX As Integer = 8
    '======================== OFFLINE MODE FLAG ==========================================
    Public OfflineMode As Boolean = False
    Public OFFLINE As DMXfaceOFFLINE

    Private GetCHANNELSETandSTATUS_LAST_CHANNEL_REQUESTED = -1

    Private Const SMART_CONNECT_PAGE_507 As Integer = 251
    Private Const SMART_CONNECT_PAGE_508 As Integer = 239

    ''' <summary>
    ''' Resets the model to a minimal 16-channel layout with empty scene, trigger, program and
    ''' sequence arrays, 24 input, 16 output and 32 bus ports, and 8 timelines of which TIMELINE_MAX
    ''' exposes 4; OfflineMode is cleared, so set it after this call if needed.
    ''' </summary>
    Public Sub INITIALIZE()
        Me.DMX_RESIZE(16)
        Me.currentSCENE = New ClsSCENE
        Me.SCENE = New ClsSCENE() {}
        Me.TRIGGER = New ClsTRIGGER() {}

        'create instances of ports
        ReDim Me.INPORT(23)
        ReDim Me.OUTPORT(15)
        For i As Integer = 0 To Me.INPORT.Length - 1
            Me.INPORT(i) = New ClsPort
            Me.INPORT(i).INITIALIZE(i)
        Next
        For i As Integer = 0 To Me.OUTPORT.Length - 1
            Me.OUTPORT(i) = New ClsPort
            Me.OUTPORT(i).INITIALIZE(i)
        Next
        ReDim Me.BUSPORT(31)
        For i As Integer = 0 To Me.BUSPORT.Length - 1
            Me.BUSPORT(i) = New ClsPort
            Me.BUSPORT(i).INITIALIZE(i)
        Next

        Me.PROGRAM = New ClsPROGRAM() {}
        Me.SEQUENCE = New ClsSEQUENZ() {}
        Me.OfflineMode = False
        Me.DMXfaceModell = DMXfaceTYPES.NOT_SELECTED
        Me.LCD_DATA.INITIALIZE()

        Me.DMXface_PROPERTYS_LOADED = False

        Me.Kennung = ""
        Me.SerienNummer = ""
        Me.SerienNummer_programmed = False
        Me.Version = 0
        Me.DMXfaceModell = DMXfaceTYPES.NOT_SELECTED
        Me.MIDI = 0
        Me.DALI = 0
        Me.AUDIOtrigger = 0
        Me.XRGB = False
        Me.RELAIS = 0
        Me.REALTIME = 0
        Me.TASKPRO = 0
        Me.LANintegrated = False

        Me.DMX_PRO_EDITION = False
        Me.LCD_MAX_PAGES = 16

        Me.DMX_LIMIT_SCENE = 16
        Me.DMX_LIMIT_TOTAL = 16

        Me.SETUP.SET_DEFAULT(Nothing)
        Me.NETWORK_SETUP.INITIALIZE()
        Me.STATUS.INITALIZE()
        Me.SENDstack.INITIALIZE()

        '-----------Timeline------------------------------
        ReDim Me.TIMELINE(7)
        For i As Integer = 0 To Me.TIMELINE.Length - 1
            Me.TIMELINE(i) = New ClsTIMELINE
            Me.TIMELINE(i).Initialize(i)
        Next
        Me.TIMELINE_MAX = 4

    End Sub

    ''' <summary>
    ''' OFFLINEtype is read only in offline mode; any type outside the four listed cases leaves
    ''' reply empty, and the call returns RECEIVE_TIMOUT_FRAME_ERROR.
    ''' </summary>
    Public Function GETPROPERTIES(Optional ByVal OFFLINEtype As DMXfaceTYPES = DMXfaceTYPES.DMXfaceXH) As COMM_ERRORS
        Dim reply As String
        Dim COMstatus As COMM_ERRORS
        Dim lengh As Integer = 0, laufVar As Integer = 0
        ' Cleared first so any early return or exception leaves the model marked as not loaded; it
        ' is set again only after the timers are created.
        DMXface_PROPERTYS_LOADED = False

        reply = ""
        '------------------------------------------------------------
        If IsNothing(OFFLINE) = False Then
            ' A previous offline simulator is stopped and dropped before the model is rebuilt; a
            ' new one is created at the end of a successful offline parse.
            OFFLINE.STOP_THREADS()
            OFFLINE = Nothing
        End If
        '------------------------------------------------------------

        Dim Vstr As String = "Ver:" & Replace(_REVISION.SWversion.ToString, ",", ".")
        '-------------- OFFLINE MODE ------------------------------------------------
        If Me.OfflineMode = True Then
            COMstatus = COMM_ERRORS.OK
            Select Case OFFLINEtype
                Case DMXfaceTYPES.DMXfaceXH
                    reply = "DMXfaceXH " & Vstr & " RTC SP2MF R2X RS232 XRGB Sz:180 Ch:224 Pg:28 Tg:64 Seq:32 Out:8  In:8"
                Case DMXfaceTYPES.DMXfaceXHpro
                    reply = "DMXfaceXH " & Vstr & " RTC SP2MF R2X RS232 XRGB Sz:180 Ch:544 Pg:56 Tg:80 Seq:48 Out:8  In:8"
                Case DMXfaceTYPES.DMXfaceXP
                    reply = "DMXfaceXP " & Vstr & " RTC SP2MF R2X RS232 LANMOD XRGB Sz:180 Ch:224 Pg:28 Tg:64 Seq:32 Out:8  In:8"
                Case DMXfaceTYPES.DMXfaceXPpro
                    reply = "DMXfaceXP " & Vstr & " RTC SP2MF R2X RS232 LANMOD XRGB Sz:180 Ch:544 Pg:56 Tg:80 Seq:48 Out:8  In:8"
                Case Else

            End Select
        Else
            '----------- ONLINE MODE -------------------------------------
            '------------ FEST EINGESTELLT ------------------------------

            If IsNothing(Me.MyCOMM) Then Return COMM_ERRORS.Invalid_Index
            COMstatus = Me.MyCOMM.SEND("V", reply, 500, Me.MyBUSADDRESS)
            If COMstatus <> COMM_ERRORS.OK Then Return COMstatus
            'Passwort abfrage

            If Mid(reply, 1, 6) = "PASSWD" Then
                Return COMM_ERRORS.PASSWORD_REQUIRED
            End If
        End If

        '----------------------------------------------------------

        Try
            If reply <> "" Then
                Me.Kennung = reply
                ' XP is the default; the checks on the upper-cased string switch it to XH or XE,
                ' with XE winning if both markers appear.
                Me.DMXfaceModell = DMXfaceTYPES.DMXfaceXP
                If InStr(Me.Kennung.ToUpper, "DMXFACEXH") <> 0 Then Me.DMXfaceModell = DMXfaceTYPES.DMXfaceXH
                If InStr(Me.Kennung.ToUpper, "DMXFACEXE") <> 0 Then Me.DMXfaceModell = DMXfaceTYPES.DMXfaceXE

                laufVar = InStr(Me.Kennung, "Ch:")
                ' InStr gives the 1-based start of "Ch:", so Mid reads the three characters after
                ' the colon; for "Ch:544" this yields 544.
                Me.DMX_LIMIT_TOTAL = DMXfaceLIB.ToInteger(Mid(Me.Kennung, laufVar + 3, 3), 0, Integer.MaxValue, 0, True)
                Me.DMX_LIMIT_SYSTEM = 544

                ' Only a channel count above 224 selects the pro layout; of the offline strings,
                ' the two "pro" ones (Ch:544) take this branch and the others (Ch:224) do not. The
                ' model value moves to the next enum member.
                If DMX_LIMIT_TOTAL > 224 Then
                    Me.DMXfaceModell += 1
                    Me.DMX_LIMIT_SCENE = 224
                    Me.TEXTPAGE_LAST_USED = TEXTPAGE_HIGHEST_NUMBER - 120 '327
                    Me.LCD_MAX_PAGES = 32
                    Me.TIMELINE_MAX = 8
                    ReDim Me.CHARbuffer(7)
                    Me.DMX_PRO_EDITION = True
                Else
                    Me.DMX_LIMIT_SCENE = 224
                    Me.TEXTPAGE_LAST_USED = TEXTPAGE_HIGHEST_NUMBER - 192 '255
                    Me.LCD_MAX_PAGES = 16
                    Me.TIMELINE_MAX = 8

                    ReDim Me.CHARbuffer(7)
                    Me.DMX_PRO_EDITION = False
                End If
                ' The LCD store is rebuilt, because its page count may have changed from 16 to 32.
                Me.LCD_DATA = Nothing
                Me.LCD_DATA = New ClsLCD_DATA(Me.LCD_MAX_PAGES)

                Me.DMX_RESIZE(Me.DMX_LIMIT_TOTAL)

                laufVar = InStr(Me.Kennung, "Sz:")
                lengh = DMXfaceLIB.ToInteger(Mid(Me.Kennung, laufVar + 3, 3), 0, Integer.MaxValue, 0, True)
                ' ReDim to lengh - 1 gives exactly lengh scenes, e.g. Sz:180 gives indices 0 to
                ' 179; a count of 0 gives an empty array.
                ReDim Me.SCENE(lengh - 1)

                For laufVar = 0 To Me.SCENE.Length - 1
                    Me.SCENE(laufVar) = New ClsSCENE
                    Me.SCENE(laufVar).Initialize(Me.DMX_LIMIT_TOTAL, laufVar)
                Next
                ' currentSCENE comes from INITIALIZE; if that was not called first, this throws
                ' and the Catch returns Wrong_Packet_Received.
                Me.currentSCENE.Initialize(Me.DMX_LIMIT_TOTAL, 61440)


                laufVar = InStr(Me.Kennung, "Ver:")
                ' Val stops at the first character that is not numeric, so "Ver:5.12 RTC" gives
                ' 5.12.
                Me.Version = Val(Mid(Me.Kennung, laufVar + 4, 4))
                REMOVE_CMD_REFLECT(Me.Kennung)

                laufVar = InStr(Me.Kennung, "Tg:")
                lengh = DMXfaceLIB.ToInteger(Mid(Me.Kennung, laufVar + 3, 3), 0, Integer.MaxValue, 0, True)
                ReDim Me.TRIGGER(lengh - 1)
                For laufVar = 0 To Me.TRIGGER.Length - 1
                    Me.TRIGGER(laufVar) = New ClsTRIGGER
                    Me.TRIGGER(laufVar).Initialize(laufVar)
                Next

                laufVar = InStr(Me.Kennung, "In:")
                ' Port counts are read as two characters, so "In:8" at the end of the string
                ' yields just "8".
                lengh = DMXfaceLIB.ToInteger(Mid(Me.Kennung, laufVar + 3, 2), 0, Integer.MaxValue, 0, True)
                Me.PORT_SET_ON_HARDWARE(Me.INPORT, lengh)

                laufVar = InStr(Me.Kennung, "Out:")
                lengh = DMXfaceLIB.ToInteger(Mid(Me.Kennung, laufVar + 4, 2), 0, Integer.MaxValue, 0, True)
                Me.PORT_SET_ON_HARDWARE(Me.OUTPORT, lengh)

                laufVar = InStr(Me.Kennung, "Pg:")
                lengh = DMXfaceLIB.ToInteger(Mid(Me.Kennung, laufVar + 3, 2), 0, Integer.MaxValue, 0, True)
                ReDim Me.PROGRAM(lengh - 1)

                ' An exact 5.11 gives 4 bytes by 6 lines, 5.12 or later gives 8 bytes by 6 lines,
                ' and any other version gives 4 by 4; every program slot is then created with that
                ' shape.
                Select Case Me.Version 'DMXFACEconsole.DMXface.Version
                    Case 5.11F '...bis 5.12
                        Me.PROGRAM_BYTES = 4
                        Me.PROGRAM_LINES = 6
                    Case Is >= 5.12F '...bis 5.12
                        Me.PROGRAM_BYTES = 8
                        Me.PROGRAM_LINES = 6
                    Case Else
                        Me.PROGRAM_BYTES = 4
                        Me.PROGRAM_LINES = 4
                End Select
                For laufVar = 0 To Me.PROGRAM.Length - 1 'Programmspeicher
                    Me.PROGRAM(laufVar) = New ClsPROGRAM(Me.PROGRAM_LINES, Me.PROGRAM_BYTES)
                    Me.PROGRAM(laufVar).INITIALIZE(laufVar)

                Next

                ' Both branches above created 8 char buffers; firmware 5.4 or later widens this to
                ' 12 buffers of 32 characters.
                If Me.Version >= 5.4F Then
                    ReDim Me.CHARbuffer(11)
                    Me.CHARBUFFER_LENGTH = 32
                End If
                For laufVar = 0 To Me.CHARbuffer.Length - 1 '7
                    Me.CHARbuffer(laufVar) = New clsCHARBUFFER
                    Me.CHARbuffer(laufVar).Initialize(laufVar)
                Next
                ' Table count follows firmware: 4 tables up to 5.07, 8 above 5.07, and 16 from
                ' 5.31; e.g. version 5.2 gives index 7 and 8 tables.
                Me.DATA_TABLE_LAST_IDX = 3
                If Me.Version > 5.07F Then Me.DATA_TABLE_LAST_IDX = 7
                If Me.Version >= 5.31F Then Me.DATA_TABLE_LAST_IDX = 15
                ReDim Me.DATA_TABLE(Me.DATA_TABLE_LAST_IDX)
                For laufVar = 0 To Me.DATA_TABLE.Length - 1 '3
                    Me.DATA_TABLE(laufVar) = New ClsTABLE
                    Me.DATA_TABLE(laufVar).INITIALIZE(laufVar)
                Next

                If InStr(Me.Kennung, "MIDI") <> 0 Then
                    Me.MIDI = 1
                Else
                    Me.MIDI = 0
                End If
                If InStr(Me.Kennung, "DALI") <> 0 Then
                    Me.DALI = 1
                Else
                    Me.DALI = 0
                End If
                If InStr(Me.Kennung, "RS232") <> 0 Then
                    Me.RS232 = 1
                Else
                    Me.RS232 = 0
                End If

                '------------------- Output Port Settings ------------------------------------------------
                If Not Me.OfflineMode Then
                    If InStr(Me.Kennung, "XPWM") <> 0 Then
                        ' reply is reused for this answer, which is why the remaining parsing
                        ' reads Kennung instead. An 18-character reply holds eight 16-bit values,
                        ' high byte first, so bytes 1 and 32 give 288. Any other reply of 8 or
                        ' more characters is read as eight single bytes.
                        Select Case Me.MyCOMM.SEND("p" & Chr(0), reply, 100, Me.MyBUSADDRESS)
                            Case COMM_ERRORS.OK
                                If reply.Length = 18 Then 'Modern
                                    For laufVar = 0 To 7
                                        Me.SETUP.OutportToDMX(laufVar) = (Asc(reply(laufVar * 2)) << 8) + Asc(reply(laufVar * 2 + 1))
                                    Next
                                ElseIf reply.Length >= 8 Then 'Old
                                    For laufVar = 0 To 7
                                        Me.SETUP.OutportToDMX(laufVar) = Asc(reply(laufVar))
                                    Next
                                End If
                        End Select
                    End If
                End If

                '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                ' dies verguckt sich wenn Leerzeichen eingegeben wurden und da ist XRGB-
                If InStr(Me.Kennung, "XRGB") <> 0 Then
                    Me.XRGB = True '-----------V3.0.3
                Else
                    Me.XRGB = False '-----------V3.0.3
                End If
                If InStr(Me.Kennung, "ADTG") <> 0 Then
                    Me.AUDIOtrigger = 1
                Else
                    Me.AUDIOtrigger = 0
                End If

                laufVar = InStr(Me.Kennung, "Seq:")
                If laufVar <> 0 Then
                    ' Seq: is optional; without it the count is 0 and ReDim to -1 leaves SEQUENCE
                    ' empty.
                    laufVar = Val(Mid(Me.Kennung, laufVar + 4, 2))
                Else
                    laufVar = 0
                End If

                ReDim Me.SEQUENCE(laufVar - 1)
                For laufVar = 0 To Me.SEQUENCE.Count - 1
                    Me.SEQUENCE(laufVar) = New ClsSEQUENZ
                    Me.SEQUENCE(laufVar).INITIALIZE(laufVar)
                Next

                Me.RELAIS = 0
                If InStr(Me.Kennung, "R2X") <> 0 Then
                    ' R2X sets the relay count to 3; without the marker it stays 0.
                    Me.RELAIS = 3
                End If

                If InStr(Me.Kennung, "RTC") > 0 Then
                    Me.REALTIME = 1
                Else
                    Me.REALTIME = 0
                End If

                If InStr(Me.Kennung, "LANMOD") <> 0 Then
                    Me.LANintegrated = True
                Else
                    Me.LANintegrated = False
                End If

                If Me.OfflineMode = False Then
                    Me.SETUP.DMXfaceName = ""
                    ' A failed or throwing name query is ignored and leaves the name empty, so it
                    ' never aborts property loading.
                    Try
                        If Me.MyCOMM.SEND("M" & Chr(0), reply, 100, Me.MyBUSADDRESS) = COMM_ERRORS.OK Then
                            Me.SETUP.DMXfaceName = Trim(reply)
                            REMOVE_CMD_REFLECT(Me.SETUP.DMXfaceName)
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' The eight timers are recreated on every call, which discards any earlier timer
                ' objects.
                ReDim Me.TIMER(7)
                For laufVar = 0 To Me.TIMER.Count - 1
                    Me.TIMER(laufVar) = New clsTIMER
                    Me.TIMER(laufVar).Initialize(laufVar)
                Next

                ' Set before the serial number query, so a failure there does not mark the model
                ' as unloaded.
                Me.DMXface_PROPERTYS_LOADED = True

                If Me.OfflineMode = False Then
                    ' The reply is written straight into SerienNummer. A first byte of 255 or 0
                    ' takes the branch below. Otherwise only embedded Chr(0) characters are
                    ' removed.
                    If Me.MyCOMM.SEND("N" & Chr(0), Me.SerienNummer, 200, Me.MyBUSADDRESS) = COMM_ERRORS.OK Then
                        REMOVE_CMD_REFLECT(Me.SerienNummer)
                        If Me.SerienNummer.Length > 0 Then
                            If Asc(Me.SerienNummer(0)) = 255 Or Asc(Me.SerienNummer(0)) = 0 Then
                                ' Only on the ECP_DEFAULT protocol with a known channel serial is
                                ' that serial copied. It is padded with Chr(0) to 10 characters
                                ' and sent with "N" & Chr(1), and SerienNummer_programmed records
                                ' that it was written.
                                If Me.MyCOMM.PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT Then
                                    If Me.MyCOMM.SERIALnumber <> "" Then
                                        Me.SerienNummer = Me.MyCOMM.SERIALnumber
                                        Dim sn As String = Me.MyCOMM.SERIALnumber
                                        While sn.Length < 10
                                            sn = sn & Chr(0)
                                        End While
                                        Me.MyCOMM.SEND("N" & Chr(1) & sn, reply, 200, Me.MyBUSADDRESS)
                                        Me.SerienNummer_programmed = True
                                    End If
                                End If
                            Else
                                Me.SerienNummer = Replace(Me.SerienNummer, Chr(0), "")
                            End If
                        End If
                    End If
                Else
                    Me.SerienNummer = "Offline Mode!"
                End If

                If Me.OfflineMode = True Then
                    ' The offline simulator receives this instance, so it works on the arrays
                    ' sized above.
                    OFFLINE = New DMXfaceOFFLINE(Me)
                End If
            Else
                ' An empty reply, online or from an unknown offline type, is reported as a receive
                ' error with no parsing done.
                Return COMM_ERRORS.RECEIVE_TIMOUT_FRAME_ERROR
            End If

        Catch
            ' Any exception during parsing, such as an index past the end of a short reply,
            ' becomes Wrong_Packet_Received. Fields already assigned keep their new values.
            Return COMM_ERRORS.Wrong_Packet_Received
        End Try
        Return COMM_ERRORS.OK
    End Function

End Class
