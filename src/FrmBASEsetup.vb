''' <summary>
''' Lets the user edit the device's base setup held in DMXFACEconsole.DMXface.SETUP and save it. On
''' load the form builds lookup tables for baud rate, parity and serial port 2 mode, loads the setup
''' from the device when online, and fills every control through SHOWDATA and its SHOW_ helpers.
''' User edits only turn the OK button yellow once isSHOWN is set, but combo changes also re-read
''' serial port 2 straight into SETUP. On OK each field is converted back to the device encoding and
''' written to SETUP only where it differs, with its SetupBits flag ORed into ChangeBits. SAVE_SETUP
''' then stores the result and the form is redrawn with a green button.
''' </summary>
Public Class FrmBASEsetup

    ''' <summary>
    ''' Bus address from before the OK click, kept so the new address is only checked and stored
    ''' when it differs.
    ''' </summary>
    Dim oldADR As Integer = -1
    Dim newADR As Integer = -1

    ''' <summary>
    ''' Parallel lookup arrays: the text at index n belongs to the code at the same n.
    ''' InitSERIALSETTINGS fills them, and they are Nothing until then, so it must run before any
    ''' show or read routine.
    ''' </summary>
    Dim RS232_BAUDbyte() As Integer
    Dim RS232_BAUDtext() As String
    Dim RS232_PARITYbyte() As Byte
    Dim RS232_PARITYtext() As String
    Dim MODEnr() As Integer
    Dim MODEtxt() As String

    ''' <summary>
    ''' Set only in the Shown handler, so the control changes made while Load fills the form neither
    ''' turn the OK button yellow nor save the window position.
    ''' </summary>
    Dim isSHOWN As Boolean = False
    ''' <summary>
    ''' Mirrors the OK button colour: True shows yellow (unsaved edits) and False shows green.
    ''' </summary>
    Dim HaslokalChanges As Boolean = False
    Dim SETUPhasCHANGES As Boolean = False
    ''' <summary>
    ''' Eight entries, 0 to 7, one per outport text box; index n matches SETUP.OutportToDMX(n) in
    ''' SHOWDATA and CmdOK.
    ''' </summary>
    Dim TXTREF_OUTPORT(7) As TextBox

    Private Sub FrmSTARTACTION_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Must be filled before SHOWDATA, which writes the outport texts through this array.
        TXTREF_OUTPORT(0) = txtXDMX1
        TXTREF_OUTPORT(1) = txtXDMX2
        TXTREF_OUTPORT(2) = txtXDMX3
        TXTREF_OUTPORT(3) = txtXDMX4
        TXTREF_OUTPORT(4) = txtXDMX5
        TXTREF_OUTPORT(5) = txtXDMX6
        TXTREF_OUTPORT(6) = txtXDMX7
        TXTREF_OUTPORT(7) = txtXDMX8
        ' Builds the lookup tables and combo lists that SHOWDATA, GetMODEtext and the baud/parity
        ' conversions need, so it has to come first.
        InitSERIALSETTINGS()

        If DMXFACEconsole.DMXface.OfflineMode = False Then
            DMXFACEconsole.DMXface.SETUP.SET_DEFAULT(Nothing)                 ' um Datenistos sicher auszugeben (wird offline nicht geladen)
            DMXFACEconsole.DMXface.lOAD_SETUP(DMXFACEconsole.DMXface.SETUP)
        End If
        ' Model and firmware overrides below run after SHOWDATA on purpose, so they replace the
        ' values it just displayed.
        SHOWDATA()

        ' On XE models the blue LED combo is fixed to a label and disabled; CmdOK parses that
        ' combo only while it is enabled, so the label text never reaches STRtoLED. On other
        ' models the first two outport boxes are locked as relay outputs.
        If DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXE Or DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXEpro Then
            cmbLEDBLUE.Enabled = False
            cmbLEDBLUE.Text = "Audio trigger"
        Else
            txtXDMX1.Text = "Relay output"
            txtXDMX1.Enabled = False
            txtXDMX2.Text = "Relay output"
            txtXDMX2.Enabled = False
        End If

        ' With MIDI hardware, serial port 2 is shown in MIDI mode and its group is locked.
        If DMXFACEconsole.DMXface.MIDI = 1 Then
            cmbSP2mode.Text = GetMODEtext(30)
            grpSP2.Enabled = False
        End If
        ' Without integrated LAN the LAN6/LAN7 boxes are unchecked as well as hidden, so
        ' ACTIVE_SEND_READ adds none of the LAN bits 16 to 128 on OK.
        If DMXFACEconsole.DMXface.LANintegrated = False Then
            chkLAN6_ACTS.Checked = False
            chkLAN6_ACTS.Visible = False
            chkLAN7_ACTS.Checked = False
            chkLAN7_ACTS.Visible = False

            chkLAN6_DMX.Checked = False
            chkLAN6_DMX.Visible = False
            chkLAN7_DMX.Checked = False
            chkLAN7_DMX.Visible = False
        End If
        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_BASIC_SETUP)

        If DMXFACEconsole.DMXface.DMX_PRO_EDITION = True Then
            grpXPWM.Text = "Control outport by DMX channel"
        Else
            grpXPWM.Text = "Control outport by DMX channel  1-127"
        End If

        ' Firmware below 5.5 does not show the fading and call options; SHOWDATA clears these
        ' boxes and CmdOK reads them only from 5.5 on.
        If DMXFACEconsole.DMXface.Version < 5.5 Then
            GrpFading.Visible = False
            ChkDMXfaceHighResolution.Visible = False
            ChkCallsAll.Visible = False
            ChkDMXfaceLOWResolution.Visible = False
            ChkCallsSingle.Visible = False
        End If

    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim intVALUE As Integer
        Dim intVALUE2 As Integer
        Dim stringVALUE As String
        Dim inVALUE5 As Integer

        Dim startSCENEnr As Integer


        ' Records the current setup for undo before anything in SETUP is overwritten.
        UNDO_Add(ObjectNr.SETUP, "")

        ' Cleared first so that afterwards ChangeBits holds only the sections whose values differ
        ' on this click.
        DMXFACEconsole.DMXface.SETUP.ChangeBits = ClsSETUP.SetupBits.NoChange

        ' The text is turned into an object number; an "ALL OFF" result of &HFFFF is replaced by
        ' 4094 before it is compared with the stored start object.
        startSCENEnr = TEXTtoOBJECT(txtSCENE.Text, txtSCENE.Text, "", DMXfaceLib.ALLOW_SCENE_PROG, "ALL OFF", False)
        If startSCENEnr = &HFFFF Then
            startSCENEnr = &HFFE%               ' Kalt-Lichtszene = 4094
        End If
        If DMXFACEconsole.DMXface.SETUP.StartObject <> startSCENEnr Then
            DMXFACEconsole.DMXface.SETUP.StartObject = CType(startSCENEnr, UInt16)
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits + ClsSETUP.SetupBits.StartObject
        End If

        ' Each outport box goes through GET_DMXvalue, and only boxes whose encoded value differs
        ' from the stored one are written.
        For n = 0 To 7                  ' Ausgang auf DMX umschalten
            intVALUE = GET_DMXvalue(TXTREF_OUTPORT(n))
            If intVALUE <> DMXFACEconsole.DMXface.SETUP.OutportToDMX(n) Then
                DMXFACEconsole.DMXface.SETUP.OutportToDMX(n) = CType(intVALUE, UInt16)
                DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.OutportToDMX
            End If
        Next

        ' TriggerSetup is rebuilt from the check boxes. Below firmware 5.5 only the TIMECOUNT bit
        ' can be set, so the AllCalls and LOWresolution bits are always cleared when saving there.
        intVALUE = 0
        If ChkInportHoldtimeStart.Checked Then intVALUE = intVALUE + ClsSETUP.TriggerSetupBit_TIMECOUNT
        If DMXFACEconsole.DMXface.Version >= 5.5 Then
            If ChkCallsAll.Checked Then intVALUE = intVALUE + ClsSETUP.TriggerSetupBit_AllCalls
            If ChkDMXfaceLOWResolution.Checked Then intVALUE = intVALUE + ClsSETUP.FadeSetupBit_LOWresolution
        End If
        If intVALUE <> DMXFACEconsole.DMXface.SETUP.TriggerSetup Then
            DMXFACEconsole.DMXface.SETUP.TriggerSetup = intVALUE
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.TriggerSetup
        End If


        If DMXFACEconsole.DMXface.XRGB = True Then           ' RGB PWM und DMX setup
            ' The RGB start channel is limited so that the start channel plus the next 11 fit the
            ' DMX range; with DMX_LIMIT_TOTAL 512, an input of 600 becomes 501.
            inVALUE5 = ToInteger(txtRGBCHANNEL.Text, 0, Integer.MaxValue, 0, True)
            If inVALUE5 > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 11 Then inVALUE5 = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 11    ' limite
            If inVALUE5 < 0 Then inVALUE5 = 0
            intVALUE = FREQU_RGBteiler(txtRGBfrequenz.Text)
            ' Stored encoding: 0 means off and becomes &HFFFF; any other channel gets 8191 added,
            ' so channel 1 is stored as 8192. SHOWDATA displays &HFFFF as "OFF".
            If inVALUE5 > 0 Then inVALUE5 = inVALUE5 + 8191 Else inVALUE5 = &HFFFF
            ' A change in either start channel or divider rewrites both fields.
            If inVALUE5 <> DMXFACEconsole.DMXface.SETUP.RGBstartDMX Or intVALUE <> DMXFACEconsole.DMXface.SETUP.RGBclkDIVIDER Then
                DMXFACEconsole.DMXface.SETUP.RGBstartDMX = CType(inVALUE5, UInt16)
                DMXFACEconsole.DMXface.SETUP.RGBclkDIVIDER = intVALUE
                DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits + ClsSETUP.SetupBits.RGBsetup
            End If
        End If

        ' STRtoLED returns -1 for text it does not know, and that -1 is stored like any other
        ' value.
        intVALUE = STRtoLED(cmbLEDGREEN.Text)       ' LED Einstellungen erstellen
        If intVALUE <> DMXFACEconsole.DMXface.SETUP.LEDgreen Then
            DMXFACEconsole.DMXface.SETUP.LEDgreen = intVALUE
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.LEDsetup
        End If
        intVALUE = STRtoLED(cmbLEDRED.Text)
        If intVALUE <> DMXFACEconsole.DMXface.SETUP.LEDorange Then
            DMXFACEconsole.DMXface.SETUP.LEDorange = intVALUE
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.LEDsetup
        End If
        ' A disabled blue combo is skipped, so an LEDblue of -1, which SHOWDATA shows disabled,
        ' stays -1.
        If cmbLEDBLUE.Enabled = True Then
            intVALUE = STRtoLED(cmbLEDBLUE.Text)
            If intVALUE <> DMXFACEconsole.DMXface.SETUP.LEDblue Then
                DMXFACEconsole.DMXface.SETUP.LEDblue = intVALUE
                DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.LEDsetup
            End If
        End If

        oldADR = DMXFACEconsole.DMXface.SETUP.BUSaddress ' Ermittle Geräteadresse
        ' The address is clamped to 0..LASTBUSaddress, and the user is told when the upper limit
        ' was applied.
        inVALUE5 = ToInteger(txtADRESS.Text, 0, Integer.MaxValue, 0, True)
        If inVALUE5 < 0 Then inVALUE5 = 0
        If inVALUE5 > LASTBUSaddress Then      ' darf nur bis Limit gehen
            inVALUE5 = LASTBUSaddress
            MsgBox("The system address was set to the limit " & LASTBUSaddress.ToString, MsgBoxStyle.Information)
        End If

        If inVALUE5 <> oldADR Then
            ' With bus addressing, the new address must not already belong to another device on
            ' the channel. On a conflict the whole OK aborts before SAVE_SETUP; fields already
            ' copied into SETUP above stay in memory, and the button keeps its colour.
            If DMXFACEconsole.DMXface.MyCOMM.PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_BUSADDRESS Then
                stringVALUE = CONNdata.COMMchannel.CheckBUSadress(inVALUE5)   ' teste ob adresse schon vergeben
                If stringVALUE <> "" Then
                    MsgBox("Bus address can not be set, the device " & stringVALUE & "  already uses the " +
                           "selected address"
                           )
                    Exit Sub
                Else        ' Adresse ernsthaft ändern, auch am DMXface Gerät wenn verlöangt!
                    DMXFACEconsole.DMXface.SETUP.BUSaddress = inVALUE5
                    DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.BusAddress
                    ' The stored connection data gets the new address too, so the next connection
                    ' uses it.
                    CONNdata.BUSaddress = inVALUE5
                    COMM.SAVEconnection(CONNdata, DATAPATH & CONN_FILE_NAME)    ' speichern der bus adresse (gleiches TTY port, gleiche geschwindigkeit)
                End If
            Else        ' anderes Protokoll
                DMXFACEconsole.DMXface.SETUP.BUSaddress = inVALUE5
                DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.BusAddress
            End If
        End If

        ' The name is trimmed and cut to at most 32 characters before it is compared.
        stringVALUE = Mid(txtSYSNAME.Text.Trim, 1, 32)     ' Gerätename in DMXface setzen
        If DMXFACEconsole.DMXface.SETUP.DMXfaceName <> stringVALUE Then
            DMXFACEconsole.DMXface.SETUP.DMXfaceName = stringVALUE
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.DMXfaceName
            ' The main window's connection label is rebuilt after a rename.
            FrmDMXFACE.lbCONNECTION.Text = DMXFACEconsole.DMXface.GET_CONNECTIONasString
        End If

        intVALUE = 0                    ' Serial PORT 1 BAUD Setup
        intVALUE2 = 0
        ' Arguments are passed ByRef in baud, parity order, so intVALUE2 receives the baud code
        ' and intVALUE the parity code; unmatched text falls back to 19200 and no parity.
        GetBAUDbytesfromTEXT(intVALUE2, intVALUE, cmbSP1baud, cmbSP1protokoll)
        If DMXFACEconsole.DMXface.SETUP.SerialPort1_BAUD <> intVALUE2 Or DMXFACEconsole.DMXface.SETUP.SerialPort1_PARITY <> intVALUE Then
            DMXFACEconsole.DMXface.SETUP.SerialPort1_PARITY = intVALUE
            DMXFACEconsole.DMXface.SETUP.SerialPort1_BAUD = intVALUE2
            DMXFACEconsole.DMXface.SETUP.ChangeBits = DMXFACEconsole.DMXface.SETUP.ChangeBits Or ClsSETUP.SetupBits.SerialPort1
        End If

        ' Both routines compare and write straight into SETUP and set their own ChangeBits flags,
        ' so they must run before SAVE_SETUP.
        ReadSERIALPORT2()
        ACTIVE_SEND_READ()

        DMXFACEconsole.DMXface.SAVE_SETUP(DMXFACEconsole.DMXface.SETUP, False)             ' nach auswertung so speichern

        ' Redrawing from SETUP shows the clamped and normalised values, and the button turns green
        ' again.
        SHOWDATA()
        SETUP_CHANGES(False)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Restarts a one-second timer, so a burst of calls leads to one redraw, one second after the
    ''' last call.
    ''' </summary>
    Public Sub Refresh_SETUP(OBJNR As UInt16)
        ' Disabling and re-enabling restarts the countdown from the full interval.
        TimerRefresh.Enabled = False
        TimerRefresh.Interval = 1000
        TimerRefresh.Enabled = True
    End Sub
    ''' <summary>
    ''' Redraws everything from SETUP with a green button, then stops the timer so it fires only
    ''' once.
    ''' </summary>
    Private Sub TimerRefresh_Tick(sender As Object, e As EventArgs) Handles TimerRefresh.Tick
        SHOWDATA(True)
        TimerRefresh.Enabled = False
    End Sub

    ''' <summary>
    ''' Without RS232 hardware the port 1 fields are blanked and their group is disabled.
    ''' </summary>
    Public Sub SHOW_SERIAL_PORT_1()
        If DMXFACEconsole.DMXface.RS232 Then
            GetTEXTfromBAUDbytes(DMXFACEconsole.DMXface.SETUP.SerialPort1_BAUD, DMXFACEconsole.DMXface.SETUP.SerialPort1_PARITY, cmbSP1baud, cmbSP1protokoll)
        Else
            cmbSP1baud.Text = ""
            cmbSP1protokoll.Text = ""
            grpSP1.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Shows serial port 2 by its stored mode code. Code 1 enables baud and parity. Codes 20, 21,
    ''' 40 and 41 enable the DMX start and window fields instead. Code 30 and every unknown code
    ''' disable both; an unknown code such as 5 displays as "OFF".
    ''' </summary>
    Public Sub SHOW_SERIAL_PORT_2()
        With DMXFACEconsole.DMXface.SETUP
            Select Case DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE
                Case 1                                          ' serieller mode
                    cmbSP2mode.Text = GetMODEtext(1)
                    cmbSP2baud.Enabled = True
                    cmbSP2protokoll.Enabled = True
                    GetTEXTfromBAUDbytes(.SerialPort2_BAUD, .SerialPort2_PARITY, cmbSP2baud, cmbSP2protokoll)
                    txtSP2dmxSTART.Text = ""
                    txtSP2dmxSTART.Enabled = False
                    txtSP2dmxWINDOW.Text = ""
                    txtSP2dmxWINDOW.Enabled = False


                Case 20                                         ' CAN Mode
                    cmbSP2mode.Text = GetMODEtext(20)
                    cmbSP2baud.Text = ""
                    cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = ""
                    cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF)
                    txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK)
                    txtSP2dmxWINDOW.Enabled = True

                Case 21                                         ' KNX Mode
                    cmbSP2mode.Text = GetMODEtext(21)
                    cmbSP2baud.Text = ""
                    cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = ""
                    cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF)
                    txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK)
                    txtSP2dmxWINDOW.Enabled = True

                Case 30
                    cmbSP2mode.Text = GetMODEtext(30)
                    cmbSP2baud.Text = ""
                    cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = ""
                    cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ""
                    txtSP2dmxSTART.Enabled = False
                    txtSP2dmxWINDOW.Text = ""
                    txtSP2dmxWINDOW.Enabled = False

                Case 40                                         ' DALI Betriebsart adress senden
                    cmbSP2mode.Text = GetMODEtext(40)
                    cmbSP2baud.Text = ""
                    cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = ""
                    cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF)
                    txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK)
                    txtSP2dmxWINDOW.Enabled = True

                Case 41                                         ' DALI Betriebsart Gruppe senden
                    cmbSP2mode.Text = GetMODEtext(41)
                    cmbSP2baud.Text = ""
                    cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = ""
                    cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ReturnOFForVALUE(.SerialPort2_DMXSTART, OFFreturnVALUE.return_OFF)
                    txtSP2dmxSTART.Enabled = True
                    txtSP2dmxWINDOW.Text = ReturnOFForVALUE(.SerialPort2_DMX_WINDOW, OFFreturnVALUE.return_BLANK)
                    txtSP2dmxWINDOW.Enabled = True

                Case Else
                    cmbSP2mode.Text = GetMODEtext(0)
                    cmbSP2baud.Text = ""
                    cmbSP2baud.Enabled = False
                    cmbSP2protokoll.Text = ""
                    cmbSP2protokoll.Enabled = False
                    txtSP2dmxSTART.Text = ""
                    txtSP2dmxSTART.Enabled = False
                    txtSP2dmxWINDOW.Text = ""
                    txtSP2dmxWINDOW.Enabled = False
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Linear search in the mode table; an unknown code returns "", which leaves the mode combo
    ''' blank.
    ''' </summary>
    Private Function GetMODEtext(MODE As Integer) As String
        For n = 0 To MODEnr.Count - 1
            If MODE = MODEnr(n) Then
                Return MODEtxt(n)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Turns the serial port 2 controls back into mode, baud, parity, DMX start and window codes
    ''' and writes every differing value into SETUP under the SerialPort2 flag. Values a mode does
    ''' not use stay 0, so leaving RS232 mode resets the stored baud and parity to 0.
    ''' </summary>
    Public Sub ReadSERIALPORT2()
        Dim PARITY As Integer
        Dim BAUD As Integer
        Dim inVALUE2 As Integer
        Dim inDMXwindow As Integer
        Dim NewMODE As Integer

        With DMXFACEconsole.DMXface.SETUP
            NewMODE = 0                                       ' sendet DMX aus

            ' Modes are found by keyword in the upper-cased combo text, checked in this order.
            ' "DALI MODE (send channels to group)" contains both DALI and GROUP and gives 41; the
            ' address variant gives 40; text with no keyword gives 0.
            Dim ModeUPPER As String = cmbSP2mode.Text.ToUpper
            If InStr(ModeUPPER, "RS232") <> 0 Then
                NewMODE = 1                                  ' serieller mode
            ElseIf InStr(ModeUPPER, "CAN") <> 0 Then
                NewMODE = 20                                 ' CAN Mode
            ElseIf InStr(ModeUPPER, "KNX") <> 0 Then
                NewMODE = 21
            ElseIf InStr(ModeUPPER, "MIDI") <> 0 Then
                NewMODE = 30
            ElseIf InStr(ModeUPPER, "DALI") <> 0 Then
                NewMODE = 40
                If InStr(ModeUPPER, "GROUP") <> 0 Then NewMODE = 41
            Else
                NewMODE = 0
            End If

            Select Case NewMODE
                Case 1                         ' serieller mode
                    GetBAUDbytesfromTEXT(BAUD, PARITY, cmbSP2baud, cmbSP2protokoll)

                Case 20, 21, 40, 41 ' CAN, KNN
                    inVALUE2 = ToInteger(txtSP2dmxSTART.Text, 0, Integer.MaxValue, 0, True)
                    If inVALUE2 < 0 Then inVALUE2 = 0
                    inDMXwindow = ToInteger(txtSP2dmxWINDOW.Text, 0, Integer.MaxValue, 0, True)
                    ' A window of 0 or less switches the DMX mapping off, which also forces the
                    ' start to 0.
                    If inDMXwindow <= 0 Then
                        inVALUE2 = 0
                        inDMXwindow = 0
                    Else
                        ' The window is capped at 32 channels for CAN, KNX and DALI address mode,
                        ' and at 16 for DALI group mode.
                        Select Case NewMODE
                            Case 20, 21                                     ' CAN, KNX
                                If inDMXwindow > 32 Then inDMXwindow = 32
                            Case 40                                         ' DALI
                                If inDMXwindow > 32 Then inDMXwindow = 32
                            Case 41
                                If inDMXwindow > 16 Then inDMXwindow = 16

                        End Select
                        If inVALUE2 > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then inVALUE2 = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL   ' range is 1 - 512
                        ' The window is shortened so the range does not pass the DMX limit; with a
                        ' limit of 512, start 500 and window 32, the window becomes 512 - 500 + 1
                        ' = 13.
                        If inDMXwindow > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - inVALUE2 + 1 Then inDMXwindow = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - inVALUE2 + 1
                    End If
                Case 30                                         ' MIDI
                    'WIRD in SHOW angezeigt
            End Select

            ' All five fields share one SerialPort2 flag, so any single difference marks the whole
            ' port for saving.
            If NewMODE <> .SerialPort2_MODE Then
                .SerialPort2_MODE = NewMODE
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            End If
            If BAUD <> .SerialPort2_BAUD Then
                .SerialPort2_BAUD = BAUD
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            End If
            If PARITY <> .SerialPort2_PARITY Then
                .SerialPort2_PARITY = PARITY
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            End If
            If .SerialPort2_DMX_WINDOW <> inDMXwindow Then
                .SerialPort2_DMX_WINDOW = inDMXwindow
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            End If
            If .SerialPort2_DMXSTART <> inVALUE2 Then
                .SerialPort2_DMXSTART = inVALUE2
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.SerialPort2
            End If
        End With

    End Sub

    Private Sub InitSERIALSETTINGS()
        ' The baud code equals the table index, 0 for 1200 up to 7 for 115200.
        ReDim RS232_BAUDbyte(7)
        ReDim RS232_BAUDtext(7)
        RS232_BAUDtext(0) = "1200" : RS232_BAUDbyte(0) = 0
        RS232_BAUDtext(1) = "2400" : RS232_BAUDbyte(1) = 1
        RS232_BAUDtext(2) = "4800" : RS232_BAUDbyte(2) = 2
        RS232_BAUDtext(3) = "9600" : RS232_BAUDbyte(3) = 3
        RS232_BAUDtext(4) = "19200" : RS232_BAUDbyte(4) = 4
        RS232_BAUDtext(5) = "38400" : RS232_BAUDbyte(5) = 5
        RS232_BAUDtext(6) = "57600" : RS232_BAUDbyte(6) = 6
        RS232_BAUDtext(7) = "115200" : RS232_BAUDbyte(7) = 7

        cmbSP2baud.Items.Clear()        ' clear all items
        cmbSP1baud.Items.Clear()
        ' The combos list bare numbers, while GetTEXTfromBAUDbytes shows them with " BAUD" added;
        ' both forms parse back because GetBAUDbytesfromTEXT matches by substring.
        For n = 0 To RS232_BAUDbyte.Length - 1
            cmbSP2baud.Items.Add(RS232_BAUDtext(n).ToString)            ' add items
            cmbSP1baud.Items.Add(RS232_BAUDtext(n).ToString)
        Next

        ReDim RS232_PARITYbyte(2)
        ReDim RS232_PARITYtext(2)
        RS232_PARITYtext(0) = "No Parity, 8 Data, 1 Stop" : RS232_PARITYbyte(0) = 0
        RS232_PARITYtext(1) = "Even Parity, 8 Data, 1 Stop" : RS232_PARITYbyte(1) = 1
        RS232_PARITYtext(2) = "Odd Parity, 8 Data, 1 Stop" : RS232_PARITYbyte(2) = 2

        cmbSP2protokoll.Items.Clear()        ' clear all items
        cmbSP1protokoll.Items.Clear()
        For n = 0 To RS232_PARITYbyte.Length - 1
            cmbSP2protokoll.Items.Add(RS232_PARITYtext(n).ToString)            ' add items
            cmbSP1protokoll.Items.Add(RS232_PARITYtext(n).ToString)
        Next

        ' Seven port 2 modes; the keywords ReadSERIALPORT2 looks for are taken from these texts,
        ' so renaming an entry here changes how it is parsed.
        ReDim MODEnr(6)
        ReDim MODEtxt(6)
        MODEnr(0) = 0 : MODEtxt(0) = "OFF"
        MODEnr(1) = 1 : MODEtxt(1) = "RS232 MODE"
        MODEnr(2) = 20 : MODEtxt(2) = "CAN OPEN Mode (with CAN Module)"
        MODEnr(3) = 21 : MODEtxt(3) = "KNX Mode (with KNX Module)"
        MODEnr(4) = 30 : MODEtxt(4) = "MIDI MODE"
        MODEnr(5) = 40 : MODEtxt(5) = "DALI MODE (send channels to address)"
        MODEnr(6) = 41 : MODEtxt(6) = "DALI MODE (send channels to group)"
        cmbSP2mode.Items.Clear()
        For n = 0 To MODEnr.Count - 1
            cmbSP2mode.Items.Add(MODEtxt(n))
        Next


    End Sub

    ''' <summary>
    ''' Writes the display texts for a baud and parity code pair into the two late-bound controls;
    ''' code 3 with parity 1, for example, shows "9600 BAUD" and "Even Parity, 8 Data, 1 Stop". A
    ''' code not in the tables shows "Undefinded Value".
    ''' </summary>
    Public Sub GetTEXTfromBAUDbytes(ByRef BAUDbyte As Integer, ByRef PARITYbyte As Integer, ByRef BAUDobject As Object, ByRef PARITYobject As Object)
        Dim found As Boolean = False
        Dim n As Integer

        For n = 0 To RS232_BAUDtext.Length - 1
            If BAUDbyte = RS232_BAUDbyte(n) Then
                found = True
                BAUDobject.Text = RS232_BAUDtext(n) & " BAUD"
                Exit For
            End If
        Next
        If found = False Then BAUDobject.text = "Undefinded Value"

        found = False
        For n = 0 To RS232_PARITYtext.Length - 1
            If PARITYbyte = RS232_PARITYbyte(n) Then
                found = True
                PARITYobject.text = RS232_PARITYtext(n)
                Exit For
            End If
        Next
        If found = False Then PARITYobject.text = "Undefinded Value"
    End Sub

    ''' <summary>
    ''' Reverse of GetTEXTfromBAUDbytes. The baud entries are tried from the last index down and the
    ''' first one contained in the text wins, so "9600 BAUD" gives code 3.
    ''' </summary>
    Public Sub GetBAUDbytesfromTEXT(ByRef BAUDbyte As Integer, ByRef PARITYbyte As Integer, ByRef BAUDobject As Object, ByRef PARITYobject As Object)
        Dim assigntext As String
        Dim found As Boolean = False
        Dim n As Integer

        assigntext = BAUDobject.text.toupper         ' Baud rate
        For n = RS232_BAUDtext.Length - 1 To 0 Step -1
            If InStr(assigntext, RS232_BAUDtext(n)) Then
                found = True
                BAUDbyte = RS232_BAUDbyte(n)
                Exit For
            End If
        Next
        ' No match falls back to code 4, the table index of 19200.
        If found = False Then BAUDbyte = 4  ' hier bedeutet 19200 Baud / was ganz gut paßt

        ' Parity needs the exact table text; "n,8,1", which CmdCLEAR sets, matches nothing and so
        ' falls back to code 0.
        assigntext = PARITYobject.text
        found = False
        For n = 0 To RS232_PARITYtext.Length - 1
            If assigntext = RS232_PARITYtext(n) Then
                found = True
                PARITYbyte = RS232_PARITYbyte(n)
                Exit For
            End If
        Next
        If found = False Then PARITYbyte = 0  ' hier bedeutet no parity, 8 data, 1 stop Bit

    End Sub


    ''' <summary>
    ''' Turns an LED combo text into its byte: ON gives &amp;HFF, TRIGGER gives &amp;HFE and OFF
    ''' gives 0. A number n from 1 to 8 gives the single bit 2^(n-1), so "3" gives &amp;H4. Anything
    ''' else gives -1.
    ''' </summary>
    Public Function STRtoLED(INdata As String) As Integer       ' string auf byte wandeln
        Select Case Trim(UCase(INdata))
            Case Is = "ON"
                Return &HFF%
            Case Is = "TRIGGER"
                Return &HFE%
            Case Is = "OFF"
                Return &H0%
            Case Else
                Select Case ToInteger(INdata, 0, Integer.MaxValue, 0, True)
                    Case 1
                        Return &H1%
                    Case 2
                        Return &H2%
                    Case 3
                        Return &H4%
                    Case 4
                        Return &H8%
                    Case 5
                        Return &H10%
                    Case 6
                        Return &H20%
                    Case 7
                        Return &H40%
                    Case 8
                        Return &H80%
                    Case Else
                        Return -1
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Maps an LED byte back to text: each single bit becomes OUTPORT 1 to 8, and &amp;HFF becomes
    ''' ON. -1 gives a model-dependent label, and any value not listed shows "OFF".
    ''' </summary>
    Public Function LEDtoSTRING(INDATA As Integer) As String
        Select Case INDATA
            Case &H0
                Return "OFF"
            Case &H1
                Return "OUTPORT 1"
            Case &H2
                Return "OUTPORT 2"
            Case &H4
                Return "OUTPORT 3"
            Case &H8
                Return "OUTPORT 4"
            Case &H10
                Return "OUTPORT 5"
            Case &H20
                Return "OUTPORT 6"
            Case &H40
                Return "OUTPORT 7"
            Case &H80
                Return "OUTPORT 8"
            Case "&HFE"
                Return "TRIGGER"
            Case &HFF%
                Return "ON"
            Case -1                    ' option frei lassen
                If DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXE Or DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXEpro Then
                    Return "Audio trigger"
                Else
                    Return "ON"
                End If
            Case Else
                Return "OFF"
        End Select
    End Function

    ''' <summary>
    ''' Copies SETUP into every control. It runs on load, after OK and from the refresh timer, and
    ''' only the timer passes True to turn the button green.
    ''' </summary>
    Public Sub SHOWDATA(Optional SetSavebuttonGreen As Boolean = False)
        txtSCENE.Text = OBJECTtoTEXT(DMXFACEconsole.DMXface.SETUP.StartObject, False, "", False)
        If DMXFACEconsole.DMXface.XRGB = False Then
            txtRGBCHANNEL.Text = "OFF"
            txtRGBfrequenz.Text = ""
            grpRGB.Enabled = False
        Else
            grpRGB.Enabled = True
            ' &HFFFF is the "off" encoding that CmdOK writes when the channel is 0.
            If DMXFACEconsole.DMXface.SETUP.RGBstartDMX = &HFFFF Then
                txtRGBCHANNEL.Text = "OFF"
                txtRGBfrequenz.Text = ""
            Else
                txtRGBCHANNEL.Text = OBJECTtoTEXT(DMXFACEconsole.DMXface.SETUP.RGBstartDMX, True, "", False)
                txtRGBfrequenz.Text = RGBteiler_FREQU(DMXFACEconsole.DMXface.SETUP.RGBclkDIVIDER)
            End If
        End If

        For n = 0 To 7
            Dim ausgabetext = ""
            ' Stored outport value: the low 10 bits hold the channel and bit 15 is the invert
            ' flag. A stored 5 is passed to OBJECTtoTEXT as 5 - 1 + 8192 = 8196, and 0 leaves the
            ' box empty.
            If DMXFACEconsole.DMXface.SETUP.OutportToDMX(n) > 0 Then
                ausgabetext = OBJECTtoTEXT((DMXFACEconsole.DMXface.SETUP.OutportToDMX(n) And 1023) - 1 + 8192, True, "", False)
                ' The appended word contains "I", which GET_DMXvalue reads as the invert flag, so
                ' the flag survives the next save.
                If (DMXFACEconsole.DMXface.SETUP.OutportToDMX(n) And &H8000) <> 0 Then ausgabetext = ausgabetext & " INVERT"
            End If
            TXTREF_OUTPORT(n).Text = ausgabetext
        Next

        ChkInportHoldtimeStart.Checked = Not ChkInportHoldtimeChange.Checked


        cmbLEDGREEN.Text = LEDtoSTRING(DMXFACEconsole.DMXface.SETUP.LEDgreen)
        cmbLEDRED.Text = LEDtoSTRING(DMXFACEconsole.DMXface.SETUP.LEDorange)
        ' An LEDblue of -1 keeps the blue combo disabled and shown as "ON"; because CmdOK skips
        ' disabled combos, the value stays -1.
        If DMXFACEconsole.DMXface.SETUP.LEDblue = -1 Then
            cmbLEDBLUE.Enabled = False
            cmbLEDBLUE.Text = "ON"
        Else
            cmbLEDBLUE.Enabled = True
            cmbLEDBLUE.Text = LEDtoSTRING(DMXFACEconsole.DMXface.SETUP.LEDblue)
        End If
        txtSYSNAME.Text = DMXFACEconsole.DMXface.SETUP.DMXfaceName
        txtADRESS.Text = DMXFACEconsole.DMXface.SETUP.BUSaddress.ToString

        If DMXFACEconsole.DMXface.RS232 Then
            SHOW_SERIAL_PORT_1()
        Else
            cmbSP1baud.Text = ""
            cmbSP1protokoll.Text = ""
            grpSP1.Enabled = False
        End If


        ' This writes the mode into SETUP itself, not just the display; if both flags are set,
        ' MIDI wins because it is assigned last.
        If DMXFACEconsole.DMXface.DALI Then DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = 40

        If DMXFACEconsole.DMXface.MIDI Then DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = 30
        SHOW_SERIAL_PORT_2()

        ' Must follow the port 2 display, since it enables the MIDI and DALI options from
        ' SerialPort2_MODE.
        SHOW_ACTIVE_SEND()      ' Zeige Aktiv Senden in Oberfläche

        ' Each pair of boxes is set as opposites from one TriggerSetup bit.
        ChkInportHoldtimeStart.Checked = (DMXFACEconsole.DMXface.SETUP.TriggerSetup And ClsSETUP.TriggerSetupBit_TIMECOUNT) <> 0        ' zeigt ob die inporthohltezeiten die nach intervall starten
        ChkInportHoldtimeChange.Checked = Not ChkInportHoldtimeStart.Checked

        If DMXFACEconsole.DMXface.Version < 5.5 Then
            ChkDMXfaceLOWResolution.Checked = False
            ChkCallsAll.Checked = False
            ChkDMXfaceHighResolution.Checked = False
            ChkCallsSingle.Checked = False
        Else
            ChkCallsAll.Checked = (DMXFACEconsole.DMXface.SETUP.TriggerSetup And ClsSETUP.TriggerSetupBit_AllCalls) <> 0        ' zeigt ob die ANFRAGEN alle oder nur eine pro Inport intervall kommen
            ChkCallsSingle.Checked = Not ChkCallsAll.Checked
            ChkDMXfaceLOWResolution.Checked = (DMXFACEconsole.DMXface.SETUP.TriggerSetup And ClsSETUP.FadeSetupBit_LOWresolution) <> 0
            ChkDMXfaceHighResolution.Checked = Not ChkDMXfaceLOWResolution.Checked
        End If


        If SetSavebuttonGreen = True Then SETUP_CHANGES(False)
    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
        ' Closes without SAVE_SETUP. Serial port 2 values that the combo handlers already wrote
        ' into SETUP are not rolled back.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Encodes an outport box as a channel number, adding &amp;H8000 when the text contains an "I".
    ''' Firmware below 5.14 keeps only 7 bits, so 200 becomes 200 And 127 = 72; newer firmware
    ''' clamps to DMX_LIMIT_TOTAL. The flag is added only to a channel above 0, so a 0 result stays
    ''' 0.
    ''' </summary>
    Private Function GET_DMXvalue(BOX As Object) As Integer
        Dim FADE As Integer
        Dim voltVALUE As Integer

        FADE = 0
        voltVALUE = ToInteger(BOX.text, 0, Integer.MaxValue, 0, True)
        If voltVALUE < 0 Then voltVALUE = 0
        If InStr(BOX.text.toupper, "I") Then FADE = &H8000
        If DMXFACEconsole.DMXface.Version < 5.14F Then
            voltVALUE = voltVALUE And 127
        Else
            If voltVALUE > DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then voltVALUE = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL
        End If
        If voltVALUE > 0 Then voltVALUE = voltVALUE + FADE
        GET_DMXvalue = voltVALUE

    End Function

    ''' <summary>
    ''' Loads default texts into the controls only; nothing reaches SETUP until OK is pressed, and
    ''' the button turns yellow first.
    ''' </summary>
    Private Sub CmdCLEAR_Click(sender As Object, e As EventArgs) Handles cmdCLEAR.Click

        SETUP_CHANGES(True)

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

        ChkInportHoldtimeStart.Checked = True
        ChkInportHoldtimeChange.Checked = False
        ChkCallsSingle.Checked = True                            ' immer im einzel modus
        ChkCallsAll.Checked = False
        ChkDMXfaceLOWResolution.Checked = False                            ' immer im hochauflösungsmodus
        ChkDMXfaceHighResolution.Checked = True


        cmbLEDGREEN.Text = "ON"
        cmbLEDRED.Text = "TRIGGER"
        If DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXE Or DMXFACEconsole.DMXface.DMXfaceModell = DMXfaceTYPES.DMXfaceXEpro Then
            cmbLEDBLUE.Text = "Audio trigger"
        Else
            cmbLEDBLUE.Text = "ON"
        End If

        ' "19200 BAUD" matches the 19200 entry; "n,8,1" is not in the parity table and is read as
        ' code 0.
        cmbSP1baud.Text = "19200 BAUD"
        cmbSP1protokoll.Text = "n,8,1"

        If DMXFACEconsole.DMXface.MIDI = 1 Then
            cmbSP2mode.Text = GetMODEtext(30)
        ElseIf DMXFACEconsole.DMXface.DALI = 1 Then
            cmbSP2mode.Text = GetMODEtext(40)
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

        chkENABLE_SP1_RX_PROTOKOLL.Checked = False
        chkSP1_ACTS.Checked = False
        chkSP1_DMX.Checked = False
        chkLAN6_ACTS.Checked = False
        chkLAN6_DMX.Checked = False
        chkLAN7_DMX.Checked = False
        chkLAN7_ACTS.Checked = False
        ' Picks the first channel range and the last repeat entry.
        cmbACTIVEsendDMXchannels.Text = cmbACTIVEsendDMXchannels.Items(0)
        cmbACTIVEsendDMXrepeat.Text = cmbACTIVEsendDMXrepeat.Items(cmbACTIVEsendDMXrepeat.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' Frequency is 200 / (divider + 1), rounded to 3 decimals: divider 0 gives "200Hz" and divider
    ''' 3 gives "50Hz". Above firmware 5.02 the value UInt16.MaxValue shows as "SWITCH".
    ''' </summary>
    Private Function RGBteiler_FREQU(RGBdivider As Integer) As String
        If DMXFACEconsole.DMXface.Version > 5.02F AndAlso RGBdivider = UInt16.MaxValue Then Return "SWITCH"

        Return Math.Round(CType(200 / (RGBdivider + 1), Single), 3).ToString & "Hz"
    End Function

    ''' <summary>
    ''' Reverse of RGBteiler_FREQU: divider = 200 / f - 1, rounded to an integer, so 50 gives 3 and
    ''' 0.01 gives 19999. Empty text gives 0, and any "S" gives UInt16.MaxValue from firmware 5.03
    ''' on.
    ''' </summary>
    Private Function FREQU_RGBteiler(Indata As String) As Integer
        Dim Frequenz As Single
        Dim Teiler As Integer

        Indata = Indata.ToUpper.Trim
        If Indata = "" Then Return 0
        If DMXFACEconsole.DMXface.Version >= 5.03F Then
            If InStr(Indata, "S") Then Return UInt16.MaxValue
        End If
        Frequenz = ToSingle(Indata, False)
        ' Above 200 the divider is 0. Below 0.003, including 0, it is 65534, which also prevents a
        ' division by zero.
        If Frequenz > 200 Then Return 0 ' unzulässige Frequenz
        If Frequenz < 0.003 Then Return UInt16.MaxValue - 1   ' pro Bit ist mindestens eine Sekunde nötig

        Teiler = CType((200 / Frequenz) - 1, Integer)
        ' The divider is kept within 0..65534, leaving 65535 for the SWITCH case.
        If Teiler > UInt16.MaxValue - 1 Then Return UInt16.MaxValue - 1
        If Teiler < 0 Then Return 0
        Return Teiler

    End Function

    ''' <summary>
    ''' Rebuilds the active-send channel list (six entries, the last one depending on firmware
    ''' 5.18), clears every box, then sets them from the bits of ACTIVE_SEND_ITEM and
    ''' ACTIVE_SEND_MODE.
    ''' </summary>
    Private Sub SHOW_ACTIVE_SEND()
        With DMXFACEconsole.DMXface.SETUP
            cmbACTIVEsendDMXchannels.Items.Clear()
            cmbACTIVEsendDMXchannels.Items.Add("DMX channel 1 to 8")
            cmbACTIVEsendDMXchannels.Items.Add("DMX channel 1 to 16")
            cmbACTIVEsendDMXchannels.Items.Add("DMX channel 1 to 32")
            cmbACTIVEsendDMXchannels.Items.Add("DMX channel 1 to 64")
            cmbACTIVEsendDMXchannels.Items.Add("DMX channel 1 to 128")
            If DMXFACEconsole.DMXface.Version >= 5.18F Then
                cmbACTIVEsendDMXchannels.Items.Add("All DMX Channels")          ' wie Aufnahme Kanalwahl
            Else
                cmbACTIVEsendDMXchannels.Items.Add("DMX channel 1 to 224")
            End If
            chkACTIVE_IR.Checked = False
            chkACTIVE_INPORT.Checked = False
            chkACTIVE_OUTPORT.Checked = False
            chkACTIVE_TRIGGER.Checked = False
            chkACTIVE_RS232.Checked = False
            chkACTIVE_MIDI.Checked = False
            chkACTIVE_DALI.Checked = False
            chkACTIVE_SZENE.Checked = False

            chkENABLE_SP1_RX_PROTOKOLL.Checked = False
            chkSP1_ACTS.Checked = False
            chkSP1_DMX.Checked = False
            chkLAN6_ACTS.Checked = False
            chkLAN6_DMX.Checked = False
            chkLAN7_ACTS.Checked = False
            chkLAN7_DMX.Checked = False
            cmbACTIVEsendDMXchannels.Text = ""
            cmbACTIVEsendDMXrepeat.Text = ""
            ' A negative mode disables the whole block, and the routine stops there.
            If .ACTIVE_SEND_MODE < 0 Then       ' deaktive vorhanden dann Baustein aus
                grpACTIVESEND.Enabled = False
                chkENABLE_SP1_RX_PROTOKOLL.Enabled = False
                Exit Sub
            End If
            If .ACTIVE_SEND_ITEM And 1 Then chkACTIVE_IR.Checked = True
            If .ACTIVE_SEND_ITEM And 2 Then chkACTIVE_INPORT.Checked = True
            If .ACTIVE_SEND_ITEM And 4 Then chkACTIVE_OUTPORT.Checked = True
            If .ACTIVE_SEND_ITEM And 8 Then chkACTIVE_TRIGGER.Checked = True
            If .ACTIVE_SEND_ITEM And 16 Then chkACTIVE_RS232.Checked = True ' empfang vom RS232 und anderen akzeptierten Daten
            If .ACTIVE_SEND_ITEM And 32 Then chkACTIVE_MIDI.Checked = True
            If .ACTIVE_SEND_ITEM And 64 Then chkACTIVE_DALI.Checked = True
            If .ACTIVE_SEND_ITEM And 128 Then chkACTIVE_SZENE.Checked = True

            If .ACTIVE_SEND_MODE And 1 Then chkENABLE_SP1_RX_PROTOKOLL.Checked = True
            If .ACTIVE_SEND_MODE And 2 Then chkSP1_ACTS.Checked = True
            If .ACTIVE_SEND_MODE And 4 Then chkSP1_DMX.Checked = True
            If .ACTIVE_SEND_MODE And 16 Then chkLAN6_ACTS.Checked = True
            If .ACTIVE_SEND_MODE And 32 Then chkLAN6_DMX.Checked = True
            If .ACTIVE_SEND_MODE And 64 Then chkLAN7_ACTS.Checked = True
            If .ACTIVE_SEND_MODE And 128 Then chkLAN7_DMX.Checked = True
            ' ACTIVE_SEND_ADR packs the channel list index above bit 4 and the repeat index in the
            ' low nibble; &H32 gives channel index 3 ("1 to 64") and repeat index 2.
            Dim channelNR As Integer = .ACTIVE_SEND_ADR >> 4
            Dim repeatNR As Integer = .ACTIVE_SEND_ADR And &HF%
            ' An out-of-range index falls back to the first channel entry or the last repeat
            ' entry, so Items() is never indexed past its end.
            If channelNR >= cmbACTIVEsendDMXchannels.Items.Count Then channelNR = 0
            If repeatNR >= cmbACTIVEsendDMXrepeat.Items.Count Then repeatNR = cmbACTIVEsendDMXrepeat.Items.Count - 1
            cmbACTIVEsendDMXchannels.Text = cmbACTIVEsendDMXchannels.Items(channelNR)
            cmbACTIVEsendDMXrepeat.Text = cmbACTIVEsendDMXrepeat.Items(repeatNR)
            ' MIDI sending is only allowed in port 2 mode 30, DALI sending only in modes 40 and
            ' 41; otherwise the box is also unchecked, so ACTIVE_SEND_READ cannot set that bit.
            If DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = 30 Then     ' Nur bei richtiger Einstellung erlauben
                chkACTIVE_MIDI.Enabled = True
            Else
                chkACTIVE_MIDI.Checked = False
                chkACTIVE_MIDI.Enabled = False
            End If
            If DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = 40 Or DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = 41 Then     ' Nur bei richtiger Einstellung erlauben
                chkACTIVE_DALI.Enabled = True
            Else
                chkACTIVE_DALI.Checked = False
                chkACTIVE_DALI.Enabled = False
            End If
            ' verbote
            If DMXFACEconsole.DMXface.INPORT.Length = 0 Then             ' no inport setting no import send option
                chkACTIVE_INPORT.Checked = False
                chkACTIVE_INPORT.Enabled = False
            End If
            If DMXFACEconsole.DMXface.OUTPORT.Length = 0 Then            ' no outport setting no outport send option
                chkACTIVE_OUTPORT.Checked = False
                chkACTIVE_OUTPORT.Enabled = False
            End If
            If DMXFACEconsole.DMXface.RS232 = 0 Then            ' no RS232 exists no receive send option
                chkACTIVE_RS232.Checked = False
                chkACTIVE_RS232.Enabled = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' Reverse of SHOW_ACTIVE_SEND. It is skipped entirely while the block is disabled, so SETUP
    ''' keeps its existing active-send values, including a negative mode.
    ''' </summary>
    Private Sub ACTIVE_SEND_READ()
        Dim outVALUE As Integer
        Dim outVALUE2, channelNR, REPEATnr As Integer

        With DMXFACEconsole.DMXface.SETUP
            If grpACTIVESEND.Enabled = False Then Exit Sub

            outVALUE = 0
            If chkENABLE_SP1_RX_PROTOKOLL.Checked Then outVALUE = outVALUE + 1
            If chkSP1_ACTS.Checked Then outVALUE = outVALUE + 2
            If chkSP1_DMX.Checked Then outVALUE = outVALUE + 4
            If chkLAN6_ACTS.Checked Then outVALUE = outVALUE + 16
            If chkLAN6_DMX.Checked Then outVALUE = outVALUE + 32
            If chkLAN7_ACTS.Checked Then outVALUE = outVALUE + 64
            If chkLAN7_DMX.Checked Then outVALUE = outVALUE + 128

            If .ACTIVE_SEND_MODE <> outVALUE Then
                .ACTIVE_SEND_MODE = outVALUE
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.ActiveSend
            End If

            outVALUE = 0    ' auf null gesetzt, nach testen in Kraft
            ' &H52 is the mode bits 2, 16 and 64 (SP1_ACTS, LAN6_ACTS, LAN7_ACTS). Without one of
            ' them the item bits are stored as 0, so with only SP1_DMX checked the items become 0.
            If .ACTIVE_SEND_MODE And &H52 Then                          ' nur wenn irgend ein Wert gesetzt ist
                If chkACTIVE_IR.Checked Then outVALUE = outVALUE + 1
                If chkACTIVE_INPORT.Checked Then outVALUE = outVALUE + 2
                If chkACTIVE_OUTPORT.Checked Then outVALUE = outVALUE + 4
                If chkACTIVE_TRIGGER.Checked Then outVALUE = outVALUE + 8
                If chkACTIVE_RS232.Checked Then outVALUE = outVALUE + 16
                If chkACTIVE_MIDI.Checked Then outVALUE = outVALUE + 32
                If chkACTIVE_DALI.Checked Then outVALUE = outVALUE + 64
                If chkACTIVE_SZENE.Checked Then outVALUE = outVALUE + 128
            End If
            If .ACTIVE_SEND_ITEM <> outVALUE Then
                .ACTIVE_SEND_ITEM = outVALUE
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.ActiveSend
            End If
            ' outVALUE hält den neuen wert
            channelNR = GetINDEXfromCOMBO(cmbACTIVEsendDMXchannels)     ' ermittelt index
            If channelNR < 0 Then channelNR = 0
            cmbACTIVEsendDMXchannels.Text = cmbACTIVEsendDMXchannels.Items(channelNR)

            REPEATnr = GetINDEXfromCOMBO(cmbACTIVEsendDMXrepeat)     ' ermittelt index
            If REPEATnr < 0 Then REPEATnr = 0
            cmbACTIVEsendDMXrepeat.Text = cmbACTIVEsendDMXrepeat.Items(REPEATnr)

            ' Uses the same packing SHOW_ACTIVE_SEND decodes: channel index 5 and repeat index 3
            ' give (5 << 4) + 3 = 83, or &H53.
            outVALUE2 = (channelNR << 4) + REPEATnr
            If .ACTIVE_SEND_ADR <> outVALUE2 Then
                .ACTIVE_SEND_ADR = outVALUE2
                .ChangeBits = .ChangeBits Or ClsSETUP.SetupBits.ActiveSend
            End If
        End With


    End Sub

    ''' <summary>
    ''' Re-reads port 2 into SETUP, redraws it, and rebuilds the active-send block, whose MIDI and
    ''' DALI boxes depend on the new mode.
    ''' </summary>
    Private Sub CmbSP2mode_SelectedIndexChanged(sender As Object, e As EventArgs)
        If isSHOWN = True Then
            SETUP_CHANGES(True)
            ReadSERIALPORT2()
            SHOW_SERIAL_PORT_2()
            SHOW_ACTIVE_SEND()
        End If
    End Sub


    ''' <summary>
    ''' The position is saved only after the form is shown, so the placement done in Load is not
    ''' written back.
    ''' </summary>
    Private Sub FrmBASEsetup_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If isSHOWN = True Then
            My.Settings.frmLOCATION_BASIC_SETUP = Me.Location()
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Updates the flag and sets the OK button to yellow (unsaved) or green (saved).
    ''' </summary>
    Private Sub SETUP_CHANGES(TRUE_WENN_GEÄNDERT As Boolean)      ' Kalib
        HaslokalChanges = TRUE_WENN_GEÄNDERT                                ' Setup hat Änderungen
        If HaslokalChanges = True Then
            cmdOK.BackgroundImage = My.Resources.Button_Gelb
        Else
            cmdOK.BackgroundImage = My.Resources.Button_Grün
        End If
    End Sub

    Private Sub TxtSCENE_TextChanged(sender As Object, e As EventArgs) Handles txtSCENE.TextChanged, txtXDMX1.TextChanged, txtXDMX2.TextChanged,
               txtXDMX3.TextChanged, txtXDMX4.TextChanged, txtXDMX5.TextChanged, txtXDMX6.TextChanged, txtXDMX7.TextChanged, txtXDMX8.TextChanged,
               txtSP2dmxSTART.TextChanged, txtSP2dmxWINDOW.TextChanged, txtSYSNAME.TextChanged, txtADRESS.TextChanged, txtRGBCHANNEL.TextChanged,
               txtRGBfrequenz.TextChanged
        ' Any text edit after the form is shown marks the setup as unsaved.
        If isSHOWN = True Then SETUP_CHANGES(True)
    End Sub

    Private Sub CmbSP2protokoll_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSP2protokoll.SelectedIndexChanged, cmbSP2baud.SelectedIndexChanged,
               cmbSP2mode.SelectedIndexChanged, cmbSP1baud.SelectedIndexChanged, cmbSP1protokoll.SelectedIndexChanged,
               cmbLEDBLUE.SelectedIndexChanged, cmbLEDGREEN.SelectedIndexChanged, cmbLEDRED.SelectedIndexChanged
        ' Port 2 is written into SETUP at once and redrawn, so the combos show the normalised
        ' texts, such as baud values with " BAUD".
        If isSHOWN = True Then
            SETUP_CHANGES(True)
            ReadSERIALPORT2()
            SHOW_SERIAL_PORT_2()
        End If
    End Sub

    Private Sub RbTRIGTIMEoff_CheckedChanged(sender As Object, e As EventArgs)
        If isSHOWN = True Then SETUP_CHANGES(True)
    End Sub


    Private Sub ChkENABLE_SP1_RX_PROTOKOLL_CheckedChanged(sender As Object, e As EventArgs) Handles chkENABLE_SP1_RX_PROTOKOLL.CheckedChanged,
        chkSP1_DMX.CheckedChanged, chkLAN6_ACTS.CheckedChanged, chkLAN6_DMX.CheckedChanged,
        chkLAN7_ACTS.CheckedChanged, chkLAN7_DMX.CheckedChanged, chkACTIVE_SZENE.CheckedChanged,
        chkACTIVE_TRIGGER.CheckedChanged, chkACTIVE_DALI.CheckedChanged, chkACTIVE_MIDI.CheckedChanged,
        chkACTIVE_INPORT.CheckedChanged, chkACTIVE_OUTPORT.CheckedChanged, chkACTIVE_IR.CheckedChanged, chkACTIVE_RS232.CheckedChanged
        ' Changes to the active-send boxes only mark the setup as unsaved; ACTIVE_SEND_READ reads
        ' them on OK.
        If isSHOWN = True Then SETUP_CHANGES(True)
    End Sub

    ''' <summary>
    ''' These pairs are kept as opposites on Click, which only user clicks raise; the Checked
    ''' assignments in SHOWDATA and CmdCLEAR therefore do not set off each other.
    ''' </summary>
    Private Sub ChkInportHoldtimeStart_Click(sender As Object, e As EventArgs) Handles ChkInportHoldtimeStart.Click
        ChkInportHoldtimeChange.Checked = Not ChkInportHoldtimeStart.Checked
    End Sub

    Private Sub ChkInportHoldtimeChange_Click(sender As Object, e As EventArgs) Handles ChkInportHoldtimeChange.Click
        ChkInportHoldtimeStart.Checked = Not ChkInportHoldtimeChange.Checked
    End Sub

    Private Sub ChkCallsSingle_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCallsSingle.Click
        ChkCallsAll.Checked = Not ChkCallsSingle.Checked
    End Sub
    Private Sub ChkCallsAll_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCallsAll.Click
        ChkCallsSingle.Checked = Not ChkCallsAll.Checked
    End Sub

    Private Sub ChkDMXfaceHighResolution_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDMXfaceHighResolution.Click
        ChkDMXfaceLOWResolution.Checked = Not ChkDMXfaceHighResolution.Checked
    End Sub
    Private Sub ChkDMXfaceLOWResolution_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDMXfaceLOWResolution.Click
        ChkDMXfaceHighResolution.Checked = Not ChkDMXfaceLOWResolution.Checked
    End Sub

    ''' <summary>
    ''' From here on, edits mark changes and window moves are saved.
    ''' </summary>
    Private Sub FrmBASEsetup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        isSHOWN = True
    End Sub
End Class
