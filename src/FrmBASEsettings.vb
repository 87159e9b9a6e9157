''' <summary>
''' A settings dialog that copies the device setup held in DMXFACEconsole.DMXface.SETUP into its
''' controls, lets the user edit it, and writes it back when OK is clicked. Loading fills the baud,
''' parity and mode lookup tables first, then resets and reloads SETUP, then calls SHOWDATA, which
''' relies on those tables. On OK, each control group is read back and compared with SETUP. Only
''' changed fields are overwritten, and each change ORs its SetupBits flag into ChangeBits; SETUP is
''' then added to undo and saved. The isLOAD flag keeps the port 2 mode combo from writing into
''' SETUP until SHOWDATA has run once.
''' </summary>
Public Class FrmBASEsettings

    ''' <summary>
    ''' Holds the bus address SETUP had when OK was clicked, so the dialog can tell whether the user
    ''' entered a different one.
    ''' </summary>
    Private oldADR As Integer = -1
    Private newADR As Integer = -1
    ''' <summary>
    ''' The baud and parity arrays are parallel tables filled by InitSERIALSETTINGS. Index n of a
    ''' text array belongs to index n of its byte array, and each byte value equals its index.
    ''' </summary>
    Dim RS232_BAUDbyte() As Integer
    Dim RS232_BAUDtext() As String
    Dim RS232_PARITYbyte() As Byte
    Dim RS232_PARITYtext() As String
    ''' <summary>
    ''' Parallel mode table: MODEnr(n) is a MODE value and MODEtxt(n) is the combo text shown for
    ''' it.
    ''' </summary>
    Dim MODEnr() As Integer
    Dim MODEtxt() As String

    ''' <summary>
    ''' Stays False until the first SHOWDATA ends, so CmbSP2mode_SelectedIndexChanged ignores the
    ''' combo changes made while the form is being filled.
    ''' </summary>
    Dim isLOAD As Boolean = False
    ''' <summary>
    ''' Eight slots (0 to 7), one per outport box, so SHOWDATA and CmdOK_Click can handle the
    ''' outport boxes in a loop.
    ''' </summary>
    Dim TXTREF_OUTPORT(7) As TextBox

    Private Sub FrmSTARTACTION_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TXTREF_OUTPORT(0) = txtXDMX1 : TXTREF_OUTPORT(1) = txtXDMX2 : TXTREF_OUTPORT(2) = txtXDMX3 : TXTREF_OUTPORT(3) = txtXDMX4 : TXTREF_OUTPORT(4) = txtXDMX5 : TXTREF_OUTPORT(5) = txtXDMX6 : TXTREF_OUTPORT(6) = txtXDMX7 : TXTREF_OUTPORT(7) = txtXDMX8

        ' Must run before SHOWDATA, because GetTEXTfromBAUDbytes and GetMODEtext search the arrays
        ' this call fills.
        Call InitSERIALSETTINGS()
        ' SETUP is reset to defaults first, so any field LOAD_SETUP does not supply keeps a
        ' default value rather than an old one.
        DMXFACEconsole.DMXface.SETUP.SET_DEFAULT(Nothing)        'init the default setup
        Call DMXFACEconsole.DMXface.LOAD_SETUP(DMXFACEconsole.DMXface.SETUP)    'load setup from system  
        Call SHOWDATA()

        ' On XE and XEpro models the blue LED combo is disabled, and CmdOK_Click only reads it
        ' while enabled, so LEDblue is never changed from here on those models. Other models lose
        ' the first two outport boxes, which are fixed to "OFF".
        If (DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXE) Or (DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXEpro) Then
            cmbLEDBLUE.Enabled = False
            cmbLEDBLUE.Text = "Audio trigger"
        Else
            txtXDMX1.Text = "OFF" : txtXDMX1.Enabled = False
            txtXDMX2.Text = "OFF" : txtXDMX2.Enabled = False
        End If
        ' A MIDI device locks port 2 to MIDI mode by disabling the whole port 2 group.
        If DMXFACEconsole.DMXface.MIDI = 1 Then cmbSP2mode.Text = GetMODEtext(CByte(MODE.MIDI_MODE)) : grpSP2.Enabled = False

    End Sub

    ''' <summary>
    ''' Each control is compared with its SETUP field, and only differing values are written and
    ''' flagged in ChangeBits; ports, active send, undo, save and closing follow in that order. If
    ''' the bus address check fails, the method exits with the form open. Fields assigned before
    ''' that point stay in SETUP, but SAVE_SETUP is not called.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim OBJNR As UShort
        Dim XDMX As Integer
        Dim DATAstr As String
        Dim INTdata As Integer
        Dim INTFREQ As Integer
        Dim newBAUDbyte As Integer
        Dim newPARITYbyte As Integer

        OBJNR = TEXTtoOBJECT(txtSCENE.Text, txtSCENE.Text, "", ALLOW_SCENE_PROG, "ALL OFF", False)
        ' A result of 65535 from TEXTtoOBJECT is stored as 4094 instead.
        If OBJNR = 65535 Then OBJNR = 4094  'NO INPUT 
        With DMXFACEconsole.DMXface.SETUP
            If .StartObject <> OBJNR Then .StartObject = OBJNR : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.StartObject
            Dim N As Integer
            ' The outport values are clamped by GET_DMXvalue to the range 0 to DMX_LIMIT_SCENE.
            For N = 0 To 7
                XDMX = GET_DMXvalue(TXTREF_OUTPORT(N))
                If XDMX <> .OutportToDMX(N) Then .OutportToDMX(N) = XDMX : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.OutportToDMX
            Next

            ' Only 0 or 1 is written back. SHOWDATA also shows 255 as on, so a stored 255 left on
            ' becomes 1 and sets the TriggerSetup flag.
            XDMX = 0
            If rbTRIGTIMEon.Checked Then XDMX = 1
            If .TriggerSetup <> XDMX Then .TriggerSetup = XDMX : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.TriggerSetup

            If DMXFACEconsole.DMXface.XRGB Then
                INTdata = ToInteger(txtRGBCHANNEL.Text, 0, Integer.MaxValue, 0, True)
                ' The start channel is capped at DMX_LIMIT_TOTAL - 11, which leaves room for the
                ' block that starts there.
                If INTdata > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 11 Then INTdata = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 11
                If INTdata < 0 Then INTdata = 0
                INTFREQ = FREQU_RGBteiler(txtRGBfrequenz.Text)
                ' Channel 0 means off and is stored as 65535, the value SHOWDATA shows as "OFF".
                ' Any other channel is offset by 8191; for example, channel 1 is stored as 8192.
                If INTdata > 0 Then INTdata += 8191 Else INTdata = 65535
                ' Start channel and clock divider are written together and share the LEDsetup flag
                ' with the LED fields.
                If (INTdata <> .RGBstartDMX) Or (INTFREQ <> .RGBclkDIVIDER) Then .RGBstartDMX = INTdata : .RGBclkDIVIDER = INTFREQ : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.LEDsetup
            End If

            ' STRtoLED returns -1 for text it cannot map, and that -1 is compared and stored like
            ' any other value.
            XDMX = STRtoLED(cmbLEDGREEN.Text) : If XDMX <> .LEDgreen Then .LEDgreen = XDMX : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.LEDsetup
            XDMX = STRtoLED(cmbLEDRED.Text) : If XDMX <> .LEDorange Then .LEDorange = XDMX : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.LEDsetup
            If cmbLEDBLUE.Enabled = True Then
                XDMX = STRtoLED(cmbLEDBLUE.Text) : If XDMX <> .LEDblue Then .LEDblue = XDMX : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.LEDsetup
            End If

            oldADR = .BUSaddress
            If grpADRESS.Enabled = True Then
                ' The address is clamped to 0 to LASTBUSaddress; a message appears only when the
                ' upper limit applies.
                XDMX = ToInteger(txtADRESS.Text, 0, Integer.MaxValue, 0, True)
                If XDMX < 0 Then XDMX = 0
                If XDMX > DMXFACEconsole.LASTBUSaddress Then
                    XDMX = DMXFACEconsole.LASTBUSaddress
                    MsgBox("The system address was set to the limit " & DMXFACEconsole.LASTBUSaddress.ToString, MsgBoxStyle.Information)
                End If
                If XDMX <> oldADR Then
                    ' Only with the ECP_DEFAULT protocol is the address checked against other
                    ' devices. CheckBUSadress returns the name of the device already using it, or
                    ' an empty string. A successful change is also written into CONNdata and saved
                    ' to the connection file, so the stored connection uses the new address.
                    If DMXFACEconsole.DMXface.MyCOMM.PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT Then
                        DATAstr = DMXFACEconsole.CONNdata.COMMchannel.CheckBUSadress(XDMX)
                        If DATAstr <> "" Then
                            MsgBox("Bus address can not be set, the device " & DATAstr & "  already uses the selected address")
                            Exit Sub
                        Else
                            .BUSaddress = XDMX
                            .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.BusAddress
                            DMXFACEconsole.CONNdata.BUSaddress = XDMX
                            DMXFACEconsole.COMM.SAVEconnection(DMXFACEconsole.CONNdata, DMXFACEconsole.DATAPATH & DMXFACEconsole.CONN_FILE_NAME)
                        End If
                    Else
                        ' Other protocols take the address without a conflict check and leave the
                        ' connection file unchanged.
                        .BUSaddress = XDMX
                        .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.BusAddress
                    End If
                End If
            End If

            ' Trimmed first and then cut to at most 32 characters; the main window's connection
            ' label is refreshed when the name changes.
            DATAstr = (Mid((txtSYSNAME.Text).Trim, 1, 32))
            If .DMXfaceName <> DATAstr Then .DMXfaceName = DATAstr : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.DMXfaceName : FrmDMXFACE.lbCONNECTION.Text = DMXFACEconsole.DMXface.GET_CONNECTIONasString
        End With

        ' When port 1 is absent, SHOWDATA leaves both combos empty. GetBAUDbytesfromTEXT then
        ' falls back to baud byte 4 and parity 0, and those are compared with SETUP here.
        Call GetBAUDbytesfromTEXT(newBAUDbyte, newPARITYbyte, cmbSP1baud, cmbSP1protokoll)
        If (DMXFACEconsole.DMXface.SETUP.SerialPort1_BAUD <> newBAUDbyte) Or (DMXFACEconsole.DMXface.SETUP.SerialPort1_PARITY <> newPARITYbyte) Then
            DMXFACEconsole.DMXface.SETUP.SerialPort1_PARITY = newPARITYbyte
            DMXFACEconsole.DMXface.SETUP.SerialPort1_BAUD = newBAUDbyte
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.SerialPort1
        End If

        Call ReadSERIALPORT2()
        Call ACTIVE_SEND_READ()

        ' The undo entry is added before SAVE_SETUP stores SETUP, and all editors are closed
        ' afterwards.
        Call UNDO_Add(ObjectNr.SETUP, "")
        Call DMXFACEconsole.DMXface.SAVE_SETUP(DMXFACEconsole.DMXface.SETUP, False)
        Call FrmDMXFACE.FORCE_CLOSE_EDITORS(FrmDMXFACE.CLOSEoption.CLOSE_ALL)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' OBJNR is not used. Each call restarts a 1-second single-shot timer, so several calls within
    ''' a second lead to only one SHOWDATA.
    ''' </summary>
    Sub Refresh_SETUP(ByVal OBJNR As UShort)
        TimerRefresh.Enabled = False '-RESET for new timer events
        TimerRefresh.Interval = 1000
        TimerRefresh.Enabled = True  '-start show bus activity
    End Sub

    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        ' SHOWDATA replaces whatever the user has typed but not yet confirmed. Disabling the timer
        ' afterwards makes it fire only once per Refresh_SETUP.
        Call SHOWDATA()
        TimerRefresh.Enabled = False
    End Sub

    Sub SHOW_SERIAL_PORT_1()
        Dim sBaud As Integer
        Dim sParity As Integer
        ' Without port 1 the combos are blanked and the group disabled, the same state SHOWDATA
        ' sets.
        If DMXFACEconsole.DMXface.RS232 Then
            sBaud = DMXFACEconsole.DMXface.SETUP.SerialPort1_BAUD
            sParity = DMXFACEconsole.DMXface.SETUP.SerialPort1_PARITY
            Call GetTEXTfromBAUDbytes(sBaud, sParity, cmbSP1baud, cmbSP1protokoll)
        Else
            cmbSP1baud.Text = ""
            cmbSP1protokoll.Text = ""
            grpSP1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The mode in SETUP decides which controls are enabled. RS232 uses baud and parity; the CAN,
    ''' KNX and both DALI modes use DMX start and window; MIDI and off use neither. The controls a
    ''' mode does not use are blanked.
    ''' </summary>
    Sub SHOW_SERIAL_PORT_2()
        With DMXFACEconsole.DMXface.SETUP
            Dim sBaud As Integer
            Dim sParity As Integer
            Select Case DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE
                Case MODE.RS232MODE
                    cmbSP2mode.Text = GetMODEtext(MODE.RS232MODE)
                    cmbSP2baud.Enabled = True
                    cmbSP2protokoll.Enabled = True
                    sBaud = .SerialPort2_BAUD
                    sParity = .SerialPort2_PARITY
                    Call GetTEXTfromBAUDbytes(sBaud, sParity, cmbSP2baud, cmbSP2protokoll)
                    txtSP2dmxSTART.Text = ""
                    txtSP2dmxSTART.Enabled = False
                    txtSP2dmxWINDOW.Text = ""
                    txtSP2dmxWINDOW.Enabled = False
                Case MODE.CANOPEN_SENDCHANNEL
                    cmbSP2mode.Text = GetMODEtext(MODE.CANOPEN_SENDCHANNEL)
                    cmbSP2baud.Text = "" : cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = "" : cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF) : txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK) : txtSP2dmxWINDOW.Enabled = True

                Case MODE.KNX_SENDCHANNEL
                    cmbSP2mode.Text = GetMODEtext(MODE.KNX_SENDCHANNEL)
                    cmbSP2baud.Text = "" : cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = "" : cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF) : txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK) : txtSP2dmxWINDOW.Enabled = True

                Case MODE.MIDI_MODE
                    cmbSP2mode.Text = GetMODEtext(MODE.MIDI_MODE)
                    cmbSP2baud.Text = "" : cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = "" : cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = "" : txtSP2dmxSTART.Enabled = False
                    txtSP2dmxWINDOW.Text = "" : txtSP2dmxWINDOW.Enabled = False

                Case MODE.DALI_SENDCHANNEL
                    cmbSP2mode.Text = GetMODEtext(MODE.DALI_SENDCHANNEL)
                    cmbSP2baud.Text = "" : cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = "" : cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF) : txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK) : txtSP2dmxWINDOW.Enabled = True
                Case MODE.DALI_SENDGROUP
                    cmbSP2mode.Text = GetMODEtext(MODE.DALI_SENDGROUP)
                    cmbSP2baud.Text = "" : cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = "" : cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF) : txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK) : txtSP2dmxWINDOW.Enabled = True
                ' Any mode value not listed is shown with the UNDEFINED text, which the mode table
                ' gives as "OFF".
                Case Else 'MODE.UNDEFINED=0
                    cmbSP2mode.Text = GetMODEtext(MODE.UNDEFINED)
                    cmbSP2baud.Text = "" : cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = "" : cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = "" : txtSP2dmxSTART.Enabled = False
                    txtSP2dmxWINDOW.Text = "" : txtSP2dmxWINDOW.Enabled = False
            End Select
        End With
    End Sub


    ''' <summary>
    ''' Linear search of the mode table filled by InitSERIALSETTINGS; returns an empty string when
    ''' the value is not in the table.
    ''' </summary>
    Private Function GetMODEtext(ByVal MODE As Integer) As String
        Dim N As Integer
        For N = 0 To MODEnr.Count - 1
            If MODE = MODEnr(N) Then
                GetMODEtext = MODEtxt(N)
                Exit Function
            End If
        Next
        GetMODEtext = ""
    End Function

    ''' <summary>
    ''' The mode is found by looking for keywords in the upper-cased combo text, so the order of the
    ''' tests matters. "DALI MODE (send channels to group)" contains both DALI and GROUP and gives
    ''' DALI_SENDGROUP; the address variant gives DALI_SENDCHANNEL. Text such as "OFF" matches no
    ''' keyword and gives UNDEFINED.
    ''' </summary>
    Sub ReadSERIALPORT2()        '-read serial port 2 setting by GUI controls to variables SerialPort2_MODE, SerialPort2_Baud, SerialPort2_PARITY
        With DMXFACEconsole.DMXface.SETUP
            Dim TEXT As String
            Dim B_mode As Integer
            Dim I_BAUD As Integer
            Dim I_PARITY As Integer
            Dim I_DMXstart As Integer
            Dim I_DMXwindow As Integer

            TEXT = cmbSP2mode.Text.ToUpper
            ' Everything starts at 0, so fields that the chosen mode does not use are stored as 0.
            B_mode = 0 : I_BAUD = 0 : I_PARITY = 0
            I_DMXstart = 0 : I_DMXwindow = 0
            If InStr(TEXT, "RS232", CompareMethod.Binary) Then
                B_mode = MODE.RS232MODE
            ElseIf InStr(TEXT, "CAN", CompareMethod.Binary) Then
                B_mode = MODE.CANOPEN_SENDCHANNEL
            ElseIf InStr(TEXT, "KNX", CompareMethod.Binary) Then
                B_mode = MODE.KNX_SENDCHANNEL
            ElseIf InStr(TEXT, "MIDI", CompareMethod.Binary) Then
                B_mode = MODE.MIDI_MODE
            ElseIf InStr(TEXT, "DALI", CompareMethod.Binary) Then
                B_mode = MODE.DALI_SENDCHANNEL
                If InStr(TEXT, "GROUP", CompareMethod.Binary) Then B_mode = MODE.DALI_SENDGROUP
            Else
                B_mode = MODE.UNDEFINED
            End If

            Select Case B_mode
                Case MODE.RS232MODE
                    Call GetBAUDbytesfromTEXT(I_BAUD, I_PARITY, cmbSP2baud, cmbSP2protokoll)
                Case MODE.CANOPEN_SENDCHANNEL, MODE.KNX_SENDCHANNEL, MODE.DALI_SENDCHANNEL, MODE.DALI_SENDGROUP
                    I_DMXstart = ToInteger(txtSP2dmxSTART.Text, 0, Integer.MaxValue, 0, True)
                    If I_DMXstart < 0 Then I_DMXstart = 0
                    I_DMXwindow = ToInteger(txtSP2dmxWINDOW.Text, 0, Integer.MaxValue, 0, True)
                    ' A window of 0 or less turns off the DMX range, so the start is cleared as
                    ' well.
                    If I_DMXwindow <= 0 Then I_DMXstart = 0 : I_DMXwindow = 0
                    Select Case B_mode
                        ' Window caps by mode: 32 channels for CAN, KNX and DALI channel mode, and
                        ' 16 for DALI group mode.
                        Case CByte(MODE.CANOPEN_SENDCHANNEL), CByte(MODE.KNX_SENDCHANNEL)
                            If I_DMXwindow > 32 Then I_DMXwindow = 32
                        Case CByte(MODE.DALI_SENDCHANNEL)
                            If I_DMXwindow > 32 Then I_DMXwindow = 32
                        Case CByte(MODE.DALI_SENDGROUP)
                            If I_DMXwindow > 16 Then I_DMXwindow = 16
                    End Select
                    ' The start is capped at DMX_LIMIT_TOTAL, and the window is trimmed so that
                    ' the last channel, start + window - 1, stays within that limit. For example,
                    ' with a limit of 512, a start of 500 and a window of 32 give a window of 13.
                    If I_DMXstart > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then I_DMXstart = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL
                    If I_DMXwindow > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - I_DMXstart + 1 Then I_DMXwindow = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - I_DMXstart + 1
                Case MODE.MIDI_MODE '-NO PARAMETER to read
            End Select

            ' Every changed port 2 field sets the same SerialPort2 flag.
            If B_mode <> .SerialPort2_MODE Then .SerialPort2_MODE = B_mode : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            If I_BAUD <> .SerialPort2_BAUD Then .SerialPort2_BAUD = I_BAUD : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            If I_PARITY <> .SerialPort2_PARITY Then .SerialPort2_PARITY = I_PARITY : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            If .SerialPort2_DMX_WINDOW <> I_DMXwindow Then .SerialPort2_DMX_WINDOW = I_DMXwindow : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            If .SerialPort2_DMXSTART <> I_DMXstart Then .SerialPort2_DMXSTART = I_DMXstart : .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
        End With
    End Sub

    ''' <summary>
    ''' Each baud or parity code equals its array index, from 0 (1200) to 7 (115200) and 0 to 2 for
    ''' parity. Port 1 and port 2 combos get the same lists.
    ''' </summary>
    Private Sub InitSERIALSETTINGS()
        Dim n As Integer

        '-SET BAUD  (1200 to 115200)
        ReDim RS232_BAUDbyte(7) : ReDim RS232_BAUDtext(7)
        RS232_BAUDtext(0) = "1200" : RS232_BAUDbyte(0) = 0
        RS232_BAUDtext(1) = "2400" : RS232_BAUDbyte(1) = 1
        RS232_BAUDtext(2) = "4800" : RS232_BAUDbyte(2) = 2
        RS232_BAUDtext(3) = "9600" : RS232_BAUDbyte(3) = 3
        RS232_BAUDtext(4) = "19200" : RS232_BAUDbyte(4) = 4
        RS232_BAUDtext(5) = "38400" : RS232_BAUDbyte(5) = 5
        RS232_BAUDtext(6) = "57600" : RS232_BAUDbyte(6) = 6
        RS232_BAUDtext(7) = "115200" : RS232_BAUDbyte(7) = 7
        cmbSP2baud.Items.Clear() : cmbSP1baud.Items.Clear()
        For n = 0 To RS232_BAUDbyte.Length - 1
            cmbSP2baud.Items.Add(RS232_BAUDtext(n).ToString)
            cmbSP1baud.Items.Add(RS232_BAUDtext(n).ToString)
        Next

        '-SET PARITY
        ReDim RS232_PARITYbyte(2) : ReDim RS232_PARITYtext(2)
        RS232_PARITYtext(0) = "No Parity, 8 Data, 1 Stop" : RS232_PARITYbyte(0) = 0
        RS232_PARITYtext(1) = "Even Parity, 8 Data, 1 Stop" : RS232_PARITYbyte(1) = 1
        RS232_PARITYtext(2) = "Odd Parity, 8 Data, 1 Stop" : RS232_PARITYbyte(2) = 2
        cmbSP2protokoll.Items.Clear() : cmbSP1protokoll.Items.Clear()
        For n = 0 To RS232_PARITYbyte.Length - 1
            cmbSP2protokoll.Items.Add(RS232_PARITYtext(n).ToString)
            cmbSP1protokoll.Items.Add(RS232_PARITYtext(n).ToString)
        Next

        ' The order of this table sets the order of the items in the port 2 mode combo.
        ReDim MODEnr(6) : ReDim MODEtxt(6)
        MODEnr(0) = MODE.UNDEFINED : MODEtxt(0) = "OFF"
        MODEnr(1) = MODE.RS232MODE : MODEtxt(1) = "RS232 MODE"
        MODEnr(2) = MODE.CANOPEN_SENDCHANNEL : MODEtxt(2) = "CAN OPEN Mode (with CAN Module)"
        MODEnr(3) = MODE.KNX_SENDCHANNEL : MODEtxt(3) = "KNX Mode (with KNX Module)"
        MODEnr(4) = MODE.MIDI_MODE : MODEtxt(4) = "MIDI MODE"
        MODEnr(5) = MODE.DALI_SENDCHANNEL : MODEtxt(5) = "DALI MODE (send channels to address)"
        MODEnr(6) = MODE.DALI_SENDGROUP : MODEtxt(6) = "DALI MODE (send channels to group)"
        cmbSP2mode.Items.Clear()
        For n = 0 To MODEnr.Count - 1
            cmbSP2mode.Items.Add(MODEtxt(n))
        Next

    End Sub

    ''' <summary>
    ''' The controls are passed as Object and reached late-bound through .Text. A baud or parity
    ''' code not in the tables shows placeholder text instead of a value.
    ''' </summary>
    Public Sub GetTEXTfromBAUDbytes(ByRef BAUDbyte As Integer, ByRef PARITYbyte As Integer, ByRef BAUDobject As Object, ByRef PARITYobject As Object)
        Dim N As Integer
        Dim found As Boolean = False
        N = 0
        For N = 0 To RS232_BAUDtext.Length - 1
            If BAUDbyte = RS232_BAUDbyte(N) Then
                found = True
                BAUDobject.Text = RS232_BAUDtext(N) & " BAUD"
                Exit For
            End If
        Next N
        If found = False Then
            BAUDobject.text = "Undefinded Value"
        End If
        found = False
        For N = 0 To RS232_PARITYtext.Length - 1
            If PARITYbyte = RS232_PARITYbyte(N) Then
                found = True
                PARITYobject.text = RS232_PARITYtext(N)
                Exit For
            End If
        Next N
        If found = False Then
            PARITYobject.text = "Undefinded Value"
        End If
    End Sub

    ''' <summary>
    ''' Baud text is matched as a substring, so "115200" and "115200 BAUD" both parse. Parity text
    ''' must equal an entry exactly. Baud falls back to byte 4 (19200) and parity to 0 when nothing
    ''' matches; for example, "n,8,1" from CmdCLEAR_Click gives parity 0.
    ''' </summary>
    Public Sub GetBAUDbytesfromTEXT(ByRef BAUDbyte As Integer, ByRef PARITYbyte As Integer, ByRef BAUDobject As Object, ByRef PARITYobject As Object)
        Dim N As Integer
        Dim DATAstr As String
        Dim found As Boolean = False

        DATAstr = BAUDobject.text.toupper
        ' The search runs from the highest rate down, because "115200" contains "1200". An upward
        ' search would turn "115200 BAUD" into byte 0.
        For N = RS232_BAUDtext.Length - 1 To 0 Step -1
            If InStr(DATAstr, RS232_BAUDtext(N), CompareMethod.Binary) Then
                found = True
                BAUDbyte = RS232_BAUDbyte(N)
                Exit For
            End If
        Next N
        If found = False Then BAUDbyte = 4 '-19200 BAUD

        DATAstr = PARITYobject.text
        found = False
        For N = 0 To RS232_PARITYtext.Length - 1
            If DATAstr = RS232_PARITYtext(N) Then
                found = True
                PARITYbyte = RS232_PARITYbyte(N)
                Exit For
            End If
        Next N
        If found = False Then PARITYbyte = 0 '- no parity

    End Sub

    ''' <summary>
    ''' ON gives 255, TRIGGER gives 254 and OFF gives 0. An outport number n from 1 to 8 gives the
    ''' single bit 2^(n-1), so 3 becomes 4 and 8 becomes 128. Anything else gives -1.
    ''' </summary>
    Function STRtoLED(ByVal INdata As String) As Integer
        Select Case Trim(UCase(INdata))
            Case "ON" : STRtoLED = 255
            Case "TRIGGER" : STRtoLED = 254
            Case "OFF" : STRtoLED = 0
            Case Else
                Select Case ToInteger(INdata, 0, Integer.MaxValue, 0, True)
                    Case 1 : STRtoLED = 1
                    Case 2 : STRtoLED = 2
                    Case 3 : STRtoLED = 4
                    Case 4 : STRtoLED = 8
                    Case 5 : STRtoLED = 16
                    Case 6 : STRtoLED = 32
                    Case 7 : STRtoLED = 64
                    Case 8 : STRtoLED = 128
                    Case Else : STRtoLED = -1 'ERROR
                End Select
        End Select
    End Function

    ''' <summary>
    ''' The reverse of STRtoLED: single-bit values are shown as "OUTPORT n". Any value not listed is
    ''' shown as "OFF", so saving it back stores 0.
    ''' </summary>
    Function LEDtoSTRING(ByVal INDATA As Integer) As String

        Select Case INDATA
            Case 0 : LEDtoSTRING = "OFF"
            Case 1 : LEDtoSTRING = "OUTPORT 1"
            Case 2 : LEDtoSTRING = "OUTPORT 2"
            Case 4 : LEDtoSTRING = "OUTPORT 3"
            Case 8 : LEDtoSTRING = "OUTPORT 4"
            Case 16 : LEDtoSTRING = "OUTPORT 5"
            Case 32 : LEDtoSTRING = "OUTPORT 6"
            Case 64 : LEDtoSTRING = "OUTPORT 7"
            Case 128 : LEDtoSTRING = "OUTPORT 8"
            Case CInt("&HFE") : LEDtoSTRING = "TRIGGER"
            Case 255 : LEDtoSTRING = "ON"
            ' -1 is shown as "ON" on non-XE models and as "Audio trigger" on XE and XEpro models.
            Case -1 : If (DMXFACEconsole.DMXface.DMXfaceModell <> DMXfaceTYPES.DMXfaceXE) And (DMXFACEconsole.DMXface.DMXfaceModell <> DMXfaceTYPES.DMXfaceXEpro) Then LEDtoSTRING = "ON" Else LEDtoSTRING = "Audio trigger"
            Case Else : LEDtoSTRING = "OFF"
        End Select

    End Function

    ''' <summary>
    ''' Fills every control from SETUP, then the ports and the active send group. For DALI and MIDI
    ''' devices it also overwrites SerialPort2_MODE in SETUP without setting a change flag. isLOAD
    ''' is set only at the end.
    ''' </summary>
    Sub SHOWDATA()
        With DMXFACEconsole.DMXface.SETUP
            txtSCENE.Text = OBJECTtoTEXT(.StartObject, False, "", False)          ' Obj-NR in readable Form 

            If DMXFACEconsole.DMXface.XRGB = False Then
                txtRGBCHANNEL.Text = "OFF"
                txtRGBfrequenz.Text = ""
                grpRGB.Enabled = False
            Else
                grpRGB.Enabled = True
                ' 65535 is the stored "off" value for the RGB start, the value CmdOK_Click writes
                ' for channel 0.
                If .RGBstartDMX = 65535 Then
                    txtRGBCHANNEL.Text = "OFF"
                    txtRGBfrequenz.Text = ""
                Else
                    txtRGBCHANNEL.Text = OBJECTtoTEXT(.RGBstartDMX, True, "", False)
                    txtRGBfrequenz.Text = RGBteiler_FREQU(.RGBclkDIVIDER)
                End If
            End If

            Dim N As Integer
            For N = 0 To 7
                If .OutportToDMX(N) = 0 Then
                    TXTREF_OUTPORT(N).Text = "OFF"
                Else
                    TXTREF_OUTPORT(N).Text = .OutportToDMX(N)
                End If
            Next

            ' Both 1 and 255 count as trigger on; any other value selects off.
            If .TriggerSetup = 255 Or .TriggerSetup = 1 Then
                rbTRIGTIMEon.Checked = True
            Else
                rbTRIGTIMEoff.Checked = True
            End If

            cmbLEDGREEN.Text = LEDtoSTRING(.LEDgreen)
            cmbLEDRED.Text = LEDtoSTRING(.LEDorange)

            ' -1 disables the blue LED combo and shows "ON", so CmdOK_Click leaves LEDblue
            ' unchanged.
            If .LEDblue = -1 Then cmbLEDBLUE.Enabled = False : cmbLEDBLUE.Text = "ON" Else cmbLEDBLUE.Enabled = True : cmbLEDBLUE.Text = LEDtoSTRING(.LEDblue)
            txtSYSNAME.Text = .DMXfaceName

            txtADRESS.Text = .BUSaddress.ToString
        End With

        If DMXFACEconsole.DMXface.RS232 Then
            Call SHOW_SERIAL_PORT_1()
        Else
            cmbSP1baud.Text = ""
            cmbSP1protokoll.Text = ""
            grpSP1.Enabled = False
        End If

        ' A DALI device keeps group mode if it is set and is otherwise forced to channel mode. The
        ' MIDI line runs after it, so MIDI wins when both are present.
        If DMXFACEconsole.DMXface.DALI Then If DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE <> MODE.DALI_SENDGROUP Then DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = MODE.DALI_SENDCHANNEL
        If DMXFACEconsole.DMXface.MIDI Then DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = MODE.MIDI_MODE
        Call SHOW_SERIAL_PORT_2()

        Call SHOW_ACTIVE_SEND()
        isLOAD = True
    End Sub

    ''' <summary>
    ''' Closes without saving, but any SerialPort2_MODE change made by SHOWDATA or by the mode combo
    ''' handler stays in SETUP.
    ''' </summary>
    Private Sub CmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Parses the box text as an integer and clamps it to 0 to DMX_LIMIT_SCENE.
    ''' </summary>
    Private Function GET_DMXvalue(ByVal BOX As Object) As Integer
        Dim OBJNR As Integer
        OBJNR = ToInteger(CStr(BOX.text), 0, Integer.MaxValue, 0, True)
        If OBJNR > DMXFACEconsole.DMXface.DMX_LIMIT_SCENE Then OBJNR = DMXFACEconsole.DMXface.DMX_LIMIT_SCENE
        If OBJNR < 0 Then OBJNR = 0
        GET_DMXvalue = OBJNR
    End Function

    ''' <summary>
    ''' Only resets the controls to default texts; nothing reaches SETUP until OK runs the normal
    ''' read-back.
    ''' </summary>
    Private Sub CmdCLEAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCLEAR.Click
        txtSCENE.Text = "ALL OFF"
        txtXDMX1.Text = "OFF"
        txtXDMX2.Text = "OFF"
        txtXDMX3.Text = "OFF"
        txtXDMX4.Text = "OFF"
        txtXDMX5.Text = "OFF"
        txtXDMX6.Text = "OFF"
        txtXDMX7.Text = "OFF"
        txtXDMX8.Text = "OFF"
        txtRGBCHANNEL.Text = "1"
        txtRGBfrequenz.Text = "200Hz"
        rbTRIGTIMEon.Checked = False
        rbTRIGTIMEoff.Checked = True
        cmbLEDGREEN.Text = "ON"
        cmbLEDRED.Text = "TRIGGER"
        If (DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXE) Or (DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXEpro) Then
            cmbLEDBLUE.Text = "Audio trigger"
        Else
            cmbLEDBLUE.Text = "ON"
        End If
        cmbSP1baud.Text = "19200 BAUD"
        cmbSP1protokoll.Text = "n,8,1"
        If DMXFACEconsole.DMXface.MIDI = 1 Then
            cmbSP2mode.Text = GetMODEtext(MODE.MIDI_MODE)
        ElseIf DMXFACEconsole.DMXface.DALI = 1 Then
            cmbSP2mode.Text = GetMODEtext(MODE.DALI_SENDCHANNEL)
        Else
            cmbSP2mode.Text = "OFF"
        End If
        cmbSP2baud.Text = ""
        cmbSP2protokoll.Text = ""
        txtSP2dmxSTART.Text = ""
        txtSP2dmxWINDOW.Text = ""
        chkACTIVE_DALI.Checked = False
        chkACTIVE_INPORT.Checked = False
        chkACTIVE_IR.Checked = False
        chkACTIVE_MIDI.Checked = False
        chkACTIVE_SZENE.Checked = False
        chkACTIVE_TRIGGER.Checked = False
        chkACTIVE_OUTPORT.Checked = False
        chkACTIVE_RS232.Checked = False
        txtACTIVE_HOSTADR.Text = ""
        cmbACTIVEsendMODE.Text = "OFF"
    End Sub

    ''' <summary>
    ''' The frequency is 200 / (divider + 1), rounded to three decimals. Divider 0 gives "200Hz", 1
    ''' gives "100Hz" and 65534 gives about "0.003Hz". When Version is above 5.02, 65535 is shown as
    ''' "SWITCH".
    ''' </summary>
    Private Function RGBteiler_FREQU(ByVal RGBdivider As Integer) As String
        If (DMXFACEconsole.DMXface.Version > 5.02F) And (RGBdivider = 65535) Then Return "SWITCH"
        Return Math.Round(CSng(200 / (RGBdivider + 1)), 3).ToString & "Hz"
    End Function

    ''' <summary>
    ''' The reverse of RGBteiler_FREQU. Empty text gives 0, and any "S" gives 65535 when Version is
    ''' at least 5.03. Frequencies above 200 give 0 and those below 0.003 give 65534; otherwise the
    ''' divider is 200 / f - 1, rounded when converted to Integer. For example, 50 gives 3, and 30
    ''' gives 5.67, stored as 6, which is then shown as 28.571Hz.
    ''' </summary>
    Private Function FREQU_RGBteiler(ByVal Indata As String) As Integer
        Dim FREQU As Single
        Indata = Indata.ToUpper.Trim

        If Indata = "" Then Return 0
        If (DMXFACEconsole.DMXface.Version >= 5.03F) AndAlso (InStr(Indata, "S") > 0) Then Return 65535

        FREQU = ToSingle(Indata, False)
        If FREQU > 200 Then Return 0
        If FREQU < 0.003 Then Return 65534
        Dim Z As Integer = ((200 / FREQU) - 1)
        If Z > 65534 Then Return 65534
        If Z < 0 Then Return 0
        Return Z

    End Function
    ''' <summary>
    ''' All active send controls are cleared first, so values from an earlier display never remain.
    ''' A negative ACTIVE_SEND_MODE disables the whole group and stops here.
    ''' </summary>
    Private Sub SHOW_ACTIVE_SEND()
        With DMXFACEconsole.DMXface.SETUP

            chkACTIVE_IR.Checked = False
            chkACTIVE_INPORT.Checked = False
            chkACTIVE_OUTPORT.Checked = False
            chkACTIVE_TRIGGER.Checked = False
            chkACTIVE_RS232.Checked = False
            chkACTIVE_MIDI.Checked = False
            chkACTIVE_DALI.Checked = False
            chkACTIVE_SZENE.Checked = False
            cmbACTIVEsendMODE.Text = ""
            txtACTIVE_HOSTADR.Text = ""
            If .ACTIVE_SEND_MODE < 0 Then grpACTIVESEND.Enabled = False : Exit Sub

            ' Mode combo items start with a two-digit number, which is compared with
            ' ACTIVE_SEND_MODE. "Invalid setting" stays visible if no item matches.
            cmbACTIVEsendMODE.Text = "Invalid setting"
            For N As Integer = 0 To cmbACTIVEsendMODE.Items.Count - 1
                If (Val(Mid(cmbACTIVEsendMODE.Items(N), 1, 2)) = .ACTIVE_SEND_MODE) Then cmbACTIVEsendMODE.Text = cmbACTIVEsendMODE.Items(N) : Exit For
            Next N

            If .ACTIVE_SEND_ADR = 0 Then txtACTIVE_HOSTADR.Text = "" Else txtACTIVE_HOSTADR.Text = .ACTIVE_SEND_ADR.ToString
            ' ACTIVE_SEND_ITEM is a bit mask: 1 IR, 2 inport, 4 outport, 8 trigger, 16 RS232, 32
            ' MIDI, 64 DALI, 128 scene. For example, 5 ticks IR and outport.
            If .ACTIVE_SEND_ITEM And 1 Then chkACTIVE_IR.Checked = True
            If .ACTIVE_SEND_ITEM And 2 Then chkACTIVE_INPORT.Checked = True
            If .ACTIVE_SEND_ITEM And 4 Then chkACTIVE_OUTPORT.Checked = True
            If .ACTIVE_SEND_ITEM And 8 Then chkACTIVE_TRIGGER.Checked = True
            If .ACTIVE_SEND_ITEM And 16 Then chkACTIVE_RS232.Checked = True
            If .ACTIVE_SEND_ITEM And 32 Then chkACTIVE_MIDI.Checked = True
            If .ACTIVE_SEND_ITEM And 64 Then chkACTIVE_DALI.Checked = True
            If .ACTIVE_SEND_ITEM And 128 Then chkACTIVE_SZENE.Checked = True

            ' The MIDI and DALI boxes are usable only while port 2 is in the matching mode;
            ' otherwise they are unticked and disabled.
            If DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = MODE.MIDI_MODE Then
                chkACTIVE_MIDI.Enabled = True
            Else
                chkACTIVE_MIDI.Checked = False
                chkACTIVE_MIDI.Enabled = False
            End If

            If DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = MODE.DALI_SENDCHANNEL Or DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = MODE.DALI_SENDGROUP Then
                chkACTIVE_DALI.Enabled = True
            Else
                chkACTIVE_DALI.Checked = False
                chkACTIVE_DALI.Enabled = False
            End If
            ' Boxes for inport, outport and RS232 are unticked and disabled when the device has
            ' none of that hardware.
            If DMXFACEconsole.DMXface.INPORT.Length = 0 Then
                chkACTIVE_INPORT.Checked = False
                chkACTIVE_INPORT.Enabled = False
            End If
            If DMXFACEconsole.DMXface.OUTPORT.Length = 0 Then
                chkACTIVE_OUTPORT.Checked = False
                chkACTIVE_OUTPORT.Enabled = False
            End If
            If DMXFACEconsole.DMXface.RS232 = 0 Then
                chkACTIVE_RS232.Checked = False
                chkACTIVE_RS232.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Skipped while the group is disabled, which keeps a negative mode as it is. The mode is taken
    ''' from the first two characters of the combo text and is kept only if some item starts with
    ''' the same number; otherwise it is 0.
    ''' </summary>
    Private Sub ACTIVE_SEND_READ()
        With DMXFACEconsole.DMXface.SETUP
            Dim SETvalue As Integer
            If grpACTIVESEND.Enabled = False Then Exit Sub
            SETvalue = ToInteger(Mid(cmbACTIVEsendMODE.Text, 1, 2), 0, Integer.MaxValue, 0, True)
            .ACTIVE_SEND_MODE = 0
            For N As Integer = 0 To cmbACTIVEsendMODE.Items.Count - 1
                If (Val(Mid(cmbACTIVEsendMODE.Items(N), 1, 2)) = SETvalue) Then
                    .ACTIVE_SEND_MODE = SETvalue : Exit For
                End If
            Next N
            SETvalue = 0
            If .ACTIVE_SEND_MODE > 0 Then
                SETvalue = ToInteger(txtACTIVE_HOSTADR.Text, 0, Integer.MaxValue, 0, True)
                ' With a mode set, the host address must lie between 225 and 254; any other entry
                ' becomes 225.
                If (SETvalue < 225) Or (SETvalue > 254) Then SETvalue = 225
            End If
            .ACTIVE_SEND_ADR = SETvalue

            SETvalue = 0
            ' Rebuilds the bit mask used by SHOW_ACTIVE_SEND, with the same bit for each checkbox.
            If .ACTIVE_SEND_MODE > 0 Then
                If chkACTIVE_IR.Checked Then SETvalue += 1
                If chkACTIVE_INPORT.Checked Then SETvalue += 2
                If chkACTIVE_OUTPORT.Checked Then SETvalue += 4
                If chkACTIVE_TRIGGER.Checked Then SETvalue += 8
                If chkACTIVE_RS232.Checked Then SETvalue += 16
                If chkACTIVE_MIDI.Checked Then SETvalue += 32
                If chkACTIVE_DALI.Checked Then SETvalue += 64
                If chkACTIVE_SZENE.Checked Then SETvalue += 128
            End If
            .ACTIVE_SEND_ITEM = SETvalue

            ' With no items selected, the address is cleared and modes below 16 are switched off,
            ' while modes of 16 and above are kept. The ActiveSend flag is set every time, even
            ' when nothing changed.
            If .ACTIVE_SEND_ITEM = 0 Then .ACTIVE_SEND_ADR = 0 : If .ACTIVE_SEND_MODE < 16 Then .ACTIVE_SEND_MODE = 0 '- switch off
            .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.ActiveSend
        End With
    End Sub
    ''' <summary>
    ''' After loading, choosing a port 2 mode writes the port 2 fields into SETUP at once, then
    ''' redraws port 2 and active send, so the checkboxes that depend on the mode follow it before
    ''' OK is clicked.
    ''' </summary>
    Private Sub CmbSP2mode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSP2mode.SelectedIndexChanged
        If isLOAD Then
            Call ReadSERIALPORT2()
            Call SHOW_SERIAL_PORT_2()
            Call SHOW_ACTIVE_SEND()
        End If
    End Sub

    Private Sub CmbSP1baud_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSP1baud.SelectedIndexChanged

    End Sub

    Private Sub TxtXDMX7_TextChanged(sender As Object, e As EventArgs) Handles txtXDMX7.TextChanged

    End Sub

    Private Sub GrpADRESS_Enter(sender As Object, e As EventArgs) Handles grpADRESS.Enter

    End Sub

End Class
