' Handles the main console form's button, menu, mouse and keyboard events and sends each one on to
' the shared DMXFACEconsole.DMXface / DMXFACE objects, the connection data and the other forms.
' Most menu handlers open a child form only after the same gate: in online mode there must be at
' least one scene and an OPEN communication channel, while offline mode skips that check. Object
' numbers link the naming code. A click in TEXTmode goes to INSERTtext, which opens one
' frmTEXTinput, and its INPUT_DONE event returns to INPUTBOX_DONE to record undo and save the
' text. The scene's timer buttons are stored in currentSCENE as either a single index with an
' action or a pair of bit masks, depending on firmware version.
Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

#Region " Variables "
#End Region
#Region " Controls "
#End Region
#Region "controle incoming / outgoing DMX voltages"
    ''' <summary>
    ''' Acts only in offline mode: releasing the button sets the matching inport on the OFFLINE
    ''' object to False. Online, the release does nothing, and any conversion or call failure is
    ''' swallowed.
    ''' </summary>
    Private Sub CmdIN1_MouseUP(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmdIN1.MouseUp
        If DMXFACEconsole.DMXface.OfflineMode Then
            Try
                Dim number As Integer = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
                DMXFACEconsole.DMXface.OFFLINE.IO_INPORT_SET(number, False)
            Catch
            End Try
        End If
    End Sub
    Private Sub CmdOUT1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmdOUT.MouseHover
        Try
            Dim number As Integer = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
            ' Adding 28672 to the button index gives the object number that INSERTtext maps back
            ' to an outport by subtracting 28672. Its text description goes to the info box on
            ' hover.
            txtINFO.Text = DMXfaceLIB.OBJECTtoTEXT(number + 28672, False, "", False)
        Catch
        End Try
    End Sub
#End Region
#Region "window management"
    Private Sub FrmDMXFACE_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Minimized is skipped so that origSIZE never takes the tiny minimized size, which would
        ' distort the next scale ratio.
        Select Case Me.WindowState
            Case FormWindowState.Minimized
            Case Else
                If isSHOWN Then
                    ' The scale is relative to the last seen size, not the design size, and
                    ' origSIZE is updated afterwards so each resize scales by a step. Example: a
                    ' width going from 800 to 1000 gives scaleX = 1.25, and origSIZE.Width then
                    ' becomes 1000.
                    Dim scaleX As Double = Me.Width / origSIZE.Width
                    Dim scaleY As Double = Me.Height / origSIZE.Height
                    SCALE_FORM(Me, scaleX, scaleY, True)
                    origSIZE = Me.Size
                End If
        End Select
    End Sub
#End Region
#Region "Console panel and SceneButtons"
    Private Sub DcmdTMRi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmdTMRi.Click
        ' The control name is turned into a timer button index (0..7) by ToInteger. In TEXTmode
        ' the click renames timer nummer instead of changing its state.
        Dim nummer As Integer = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        If TEXTmode Then
            INSERTtext(nummer + 36864)
        Else
            Dim i As Integer
            ' Firmware up to 5.02 keeps one timer per scene: TIMERnumber is the index and
            ' TIMERaction is 1 = on, 2 = off, 0 = none. Each click cycles the button through panel
            ' colour, COL_ON, COL_OFF and back to panel colour, which clears the timer.
            If DMXFACEconsole.DMXface.Version <= 5.02F Then
                DMXFACEconsole.DMXface.currentSCENE.TIMERnumber = nummer
                If cmdTMRi(nummer).BackColor = pnlTIMER.BackColor Then
                    cmdTMRi(nummer).BackColor = COL_ON
                    DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 1 'on
                ElseIf cmdTMRi(nummer).BackColor = COL_ON Then
                    cmdTMRi(nummer).BackColor = COL_OFF
                    DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 2 'off
                Else
                    cmdTMRi(nummer).BackColor = pnlTIMER.BackColor
                    DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 0
                    DMXFACEconsole.DMXface.currentSCENE.TIMERnumber = 0
                End If
                ' Only one timer can be active in this mode, so every other button is reset to the
                ' neutral colour.
                For i = 0 To 7
                    If i <> nummer Then cmdTMRi(i).BackColor = pnlTIMER.BackColor
                Next i
            Else
                ' Newer firmware lets each of the 8 buttons be neutral, on or off. BF reads the
                ' clicked button's current state from its colour (0 neutral, 1 on, 2 off).
                Dim BF As Integer = 0
                If cmdTMRi(nummer).BackColor = COL_ON Then
                    BF = 1
                ElseIf cmdTMRi(nummer).BackColor = COL_OFF Then
                    BF = 2
                End If
                Select Case BF
                    Case 0
                        ' A neutral button starts as COL_OFF if any timer already has the on
                        ' action, otherwise as COL_ON. From on it goes to off, and from off back
                        ' to neutral.
                        If DMXFACEconsole.DMXface.currentSCENE.TIMERaction > 0 Then
                            cmdTMRi(nummer).BackColor = COL_OFF
                        Else
                            cmdTMRi(nummer).BackColor = COL_ON
                        End If
                    Case 1
                        cmdTMRi(nummer).BackColor = COL_OFF
                    Case 2
                        cmdTMRi(nummer).BackColor = pnlTIMER.BackColor
                End Select
                ' Both masks are rebuilt from all button colours. TIMERnumber bit i marks a used
                ' timer and TIMERaction bit i marks on. Example: button 0 on and button 2 off give
                ' TIMERnumber = 1 Or 4 = 5 and TIMERaction = 1.
                DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 0
                DMXFACEconsole.DMXface.currentSCENE.TIMERnumber = 0
                For i = 0 To 7
                    If cmdTMRi(i).BackColor = COL_ON Then
                        DMXFACEconsole.DMXface.currentSCENE.TIMERaction = DMXFACEconsole.DMXface.currentSCENE.TIMERaction Or 2 ^ i
                        DMXFACEconsole.DMXface.currentSCENE.TIMERnumber = DMXFACEconsole.DMXface.currentSCENE.TIMERnumber Or 2 ^ i
                    ElseIf cmdTMRi(i).BackColor = COL_OFF Then
                        DMXFACEconsole.DMXface.currentSCENE.TIMERnumber = DMXFACEconsole.DMXface.currentSCENE.TIMERnumber Or 2 ^ i
                    End If
                Next
                ' The buttons are then repainted from the masks, so the display always matches the
                ' stored values.
                For i = 0 To 7
                    If DMXFACEconsole.DMXface.currentSCENE.TIMERnumber And 2 ^ i Then
                        If DMXFACEconsole.DMXface.currentSCENE.TIMERaction And 2 ^ i Then
                            cmdTMRi(i).BackColor = COL_ON
                        Else
                            cmdTMRi(i).BackColor = COL_OFF
                        End If
                    Else
                        cmdTMRi(i).BackColor = pnlTIMER.BackColor
                    End If
                Next i
            End If
        End If
    End Sub
    ''' <summary>
    ''' Paints the 8 timer buttons from currentSCENE, using the same two encodings as
    ''' DcmdTMRi_Click, split by firmware version.
    ''' </summary>
    Private Sub ShowTIMERbuttons()
        Dim i As Integer
        If DMXFACEconsole.DMXface.Version < 5.03F Then
            For i = 0 To 7
                If i = DMXFACEconsole.DMXface.currentSCENE.TIMERnumber Then
                    If DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 1 Then        'on
                        cmdTMRi(i).BackColor = COL_ON
                    ElseIf DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 2 Then    'off
                        cmdTMRi(i).BackColor = COL_OFF
                    Else                                                'none
                        cmdTMRi(i).BackColor = pnlTIMER.BackColor
                    End If
                Else
                    cmdTMRi(i).BackColor = pnlTIMER.BackColor
                End If
            Next i
        Else
            ' BF walks the bits 1, 2, 4 … 128, one per button. Example: TIMERnumber = 5 and
            ' TIMERaction = 1 paint button 0 on, button 1 neutral and button 2 off.
            Dim BF As Integer = 1
            For i = 0 To 7
                If BF And DMXFACEconsole.DMXface.currentSCENE.TIMERnumber Then
                    If BF And DMXFACEconsole.DMXface.currentSCENE.TIMERaction Then
                        cmdTMRi(i).BackColor = COL_ON
                    Else
                        cmdTMRi(i).BackColor = COL_OFF
                    End If
                Else
                    cmdTMRi(i).BackColor = pnlTIMER.BackColor
                End If
                BF = BF << 1
            Next i
        End If
    End Sub
#End Region
#Region "STARTUP/SHUT DOWN"
    Private Sub BUSinportANZEIGE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBUSINPORTanzeige.Click
        My.Forms.frmINPORTanzeige.Show()
        SET_WINDOW_LOCATION(My.Forms.frmINPORTanzeige, My.Settings.frmLOCATION_BUS_INPORT)
    End Sub

    Private Sub FrmDMXFACE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The offline threads are stopped before the reference is dropped, so no worker keeps
        ' running after the form closes.
        If Not IsNothing(DMXFACE.OFFLINE) Then
            DMXFACE.OFFLINE.STOP_THREADS()
            DMXFACE.OFFLINE = Nothing
        End If
        My.Forms.frmDMXpatch.EXTERNAL_SAVE()
        EndTIMER()
        ' Read mode and the timer block are switched off only if STATUS reports them active.
        ' COMM.END_INTERFACE comes last, so these calls run while the interface is still up.
        If DMXFACE.STATUS.DMXreadMODE Then
            DMXFACE.SET_DMXreadmode_OFF()
        End If
        If DMXFACE.STATUS.TIMERblock Then
            DMXFACE.SET_TIMERblock_OFF()
        End If
        COMM.END_INTERFACE()
    End Sub
    Private Sub ResetWindowLocationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetWindowLocationsToolStripMenuItem.Click
        ' Moves the listed saved form positions back to the origin (0,0). The message then shows
        ' the primary screen's working-area size.
        With (My.Settings)
            .frmLOCATION_BUS_INPORT = New Drawing.Point(0, 0)
            .frmLOCATION_ANALOG_INPORT = New Drawing.Point(0, 0)
            .frmLOCATION_TIMERS = New Drawing.Point(0, 0)
            .frmLOCATION_SCENE_LINK = New Drawing.Point(0, 0)
            .frmLOCATION_BASIC_SETUP = New Drawing.Point(0, 0)
            .frmLOCATION_PROGRAMM_EDITOR = New Drawing.Point(0, 0)
            .frmLOCATION_TRIGGER = New Drawing.Point(0, 0)
        End With
        MsgBox("Screen:" & _
            Screen.PrimaryScreen.WorkingArea.Width & " x " & Screen.PrimaryScreen.WorkingArea.Height)
    End Sub

#End Region
#Region "set fadetime"
    Private Sub CmdF05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdF05.Click
        ' The preset buttons only fill the text box. The value reaches the scene when txtFADEtime
        ' loses focus and TxtFADEtime_Leave parses it.
        txtFADEtime.Text = "0,5 Sec."
    End Sub
    Private Sub CmdF10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdF10.Click
        txtFADEtime.Text = "1,0 Sec."
    End Sub
    Private Sub CmdF15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdF15.Click
        txtFADEtime.Text = "1,5 Sec."
    End Sub
    Private Sub CmdF20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdF20.Click
        txtFADEtime.Text = "2,0 Sec."
    End Sub
    Private Sub CmdF25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdF25.Click
        txtFADEtime.Text = "2,5 Sec."
    End Sub

    Private Sub ChkSupressFade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSupressFade.CheckedChanged
        ' Red marks fade suppression as active and silver as inactive. Only the colour changes
        ' here.
        If ChkSupressFade.Checked Then
            ChkSupressFade.ForeColor = Color.Red
        Else
            ChkSupressFade.ForeColor = Color.Silver
        End If
    End Sub
    ''' <summary>
    ''' The text is parsed into currentSCENE.FADEtime, and the box is then rewritten from that
    ''' stored value, so what is shown is always the parsed result rather than the raw input.
    ''' </summary>
    Private Sub TxtFADEtime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFADEtime.Leave
        DMXFACEconsole.DMXface.GetFade10telByString(txtFADEtime.Text, DMXFACEconsole.DMXface.currentSCENE.FADEtime)
        txtFADEtime.Text = DMXFACEconsole.DMXface.GetFadeStringFrom10tel(DMXFACEconsole.DMXface.currentSCENE.FADEtime)
    End Sub
#End Region
#Region "BLINDmode"
    Private Sub CmdBLINDMODE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBLINDMODE.Click
        ' Flips the shared BLINDmode flag. Whatever reads BLINDmode decides what the mode does.
        If BLINDmode Then
            BLINDmode = False
        Else
            BLINDmode = True
        End If
    End Sub
#End Region
#Region "MENU"
#Region "sceneCONSOLE view / TEXT"
    Private Sub MENÜ_OVERVIEW_AND_TEXT(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPortnamesAndText.Click
        ' Online, the window opens only with at least one scene and an OPEN channel. Offline, this
        ' check is skipped.
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        ' The accepted-item state is reset before the scene items are listed and the form shown.
        ' Any exception here is swallowed.
        Try
            SCENEsetup.ACCEPT_ITEMS_RESET()
            SCENEsetup.SHOWitems(ObjectNr.SCENE)
            SCENEsetup.Show()
            SET_WINDOW_LOCATION(SCENEsetup, My.Settings.frmLOCATION_OVERVIEW_TEXT)
        Catch
        End Try

    End Sub
#End Region
#End Region
#Region "TESTING TOOLS"
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Only a Ctrl-click without Shift does anything: it opens a raw byte sender. The last
        ' input is kept in INPUTdataBUFFER as the next default.
        If My.Computer.Keyboard.ShiftKeyDown = True And My.Computer.Keyboard.CtrlKeyDown = True Then
        ElseIf My.Computer.Keyboard.ShiftKeyDown = True Then
        ElseIf My.Computer.Keyboard.CtrlKeyDown = True Then
            Dim s0a As String = InputBox("Bytes to send: Byte1 Decimal ,Byte2 0xHEX, Byte 3 'A',Byte 4 'B',...", "Send data", INPUTdataBUFFER)
            ' The input is upper-cased, so text in quotes is sent in capitals, and semicolons are
            ' accepted as separators. Cancel or empty input returns "" and exits.
            s0a = s0a.Trim.ToUpper
            s0a = Replace(s0a, ";", ",")
            If s0a = "" Then Exit Sub
            INPUTdataBUFFER = s0a
            Dim s As String = ""
            Dim s_in As String = ""
            Dim i As Integer
            Try
                Dim items() As String = Split(s0a, ",")
                For i = 0 To items.Length - 1
                    ' Each item is one of four forms: "0x" hex (rewritten to &H so Val reads it),
                    ' text in ' or " quotes sent character by character, or a decimal byte value.
                    ' Example: 65,0x42,'cd' builds "ABCD".
                    If InStr(items(i), "0X") Then
                        items(i) = Replace(items(i), "0X", "&H")
                        s &= Chr(Val(items(i)))
                    ElseIf InStr(items(i), "'") Then
                        items(i) = Replace(items(i), "'", "")
                        For n As Integer = 0 To items(i).Length - 1
                            s &= items(i).Chars(n)
                        Next
                    ElseIf InStr(items(i), Chr(34)) Then    'chr(34) = "
                        items(i) = Replace(items(i), Chr(34), "")
                        For n As Integer = 0 To items(i).Length - 1
                            s &= items(i).Chars(n)
                        Next
                    Else
                        ' A decimal item that Chr rejects is skipped, and the remaining items are
                        ' still sent.
                        Try
                            s &= Chr(Val(items(i)))
                        Catch ex As Exception
                        End Try
                    End If
                Next i
            Catch
                MsgBox("Invalid input data")
                Exit Sub
            End Try
            ' Sends the bytes and waits up to 300 for the reply in s_in. s is then reused to hold
            ' the reply formatted as hex.
            Dim status As COMM_ERRORS = DMXFACE.SAY(s, s_in, 300)
            s = ""
            If status = COMM_ERRORS.OK Then

                ' Formats the reply as "0x41, 0x42", putting a separator before every byte except
                ' the first. An empty reply shows no message.
                For i = 0 To s_in.Length - 1
                    If s.Length Then s &= ", "
                    s &= "0x" & Hex(Asc(s_in.Chars(i)))
                Next
                If Not s = "" Then
                    MsgBox("DMXface returns " & s_in.Length & " Bytes" & vbNewLine & s)
                End If
            Else
                MsgBox("DMXface communication status:" & status.ToString)
            End If
        End If
    End Sub
    Private Sub MyCONTROLConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyCONTROLConfigurationToolStripMenuItem.Click
        ' Uses the same online gate as the other menu windows, then restores and raises the form
        ' in case it was minimized or hidden.
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        FrmDATAdisplay.Show()
        FrmDATAdisplay.WindowState = FormWindowState.Normal
        FrmDATAdisplay.BringToFront()
    End Sub
    Private Sub MnuTIMELINE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTIMELINE.Click
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        FrmTIMELINE.Show()
        SET_WINDOW_LOCATION(FrmTIMELINE, My.Settings.frmLOCATION_TIMELINE)
    End Sub

    Private Sub MnuDMXinCAPTURE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDMXinCAPTURE.Click
        ' Unlike the other tools, this one refuses offline mode too and tells the user, because it
        ' needs a live DMXface connection.
        If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Or _
            DMXFACEconsole.DMXface.OfflineMode = True Then
            MsgBox("DMXin capture tool is only available with DMXface connected", MsgBoxStyle.Information)
            Exit Sub
        End If
        FrmDMXINtoSCENE.Show()
        FrmDMXINtoSCENE.WindowState = FormWindowState.Normal
        FrmDMXINtoSCENE.BringToFront()
    End Sub

    Private Sub MnuDATAconversionTABLES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        FrmDATAtranslation.Show()
        SET_WINDOW_LOCATION(FrmDATAtranslation, My.Settings.frmLOCATION_DATA_CONVERSION)
    End Sub
    Private Sub TablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTABLES.Click
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        FrmDATAtranslation.Show()
        SET_WINDOW_LOCATION(FrmDATAtranslation, My.Settings.frmLOCATION_DATA_CONVERSION)
    End Sub
    Private Sub MnuDMXpatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDMXpatch.Click
        frmDMXpatch.Show()
        SET_WINDOW_LOCATION(frmDMXpatch, My.Settings.frmLOCATION_DMXPATCH)
    End Sub
    Private Sub MnuNETWORKsetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNETWORKsetup.Click
        ' Besides the connection gate, the window opens only after the DMXface properties have
        ' loaded. Otherwise the click does nothing.
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        If DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED Then
            FrmNETWORKsetup.Show()
            FrmNETWORKsetup.WindowState = FormWindowState.Normal
            FrmNETWORKsetup.BringToFront()
        End If
    End Sub
#End Region
#Region "PASSWORT"
    ''' <summary>
    ''' Opens one naming dialog for the object number. TYPEofOBJECT picks the kind, and subtracting
    ''' that kind's base gives the zero-based index, shown to the user as index + 1. TEXTmode is
    ''' cleared, so the next click acts normally.
    ''' </summary>
    Public Sub INSERTtext(ByVal OBJNR As UShort)
        TEXTmode = False
        ' A previous dialog is disposed before a new one is created, so only one is open at a
        ' time. Its INPUT_DONE event is handled by INPUTBOX_DONE.
        If Not IsNothing(NAMEinputBOX) Then NAMEinputBOX.Dispose()
        Select Case TYPEofOBJECT(OBJNR, 0)
            Case ObjectNr.DMXOUT
                Dim DMX As UShort = OBJNR - 8192
                NAMEinputBOX = New frmTEXTinput("Change DMX channel name", "DMX " & (DMX + 1).ToString, OBJNR, DMXFACEconsole.DMXface.DMX_Channels(DMX).TEXT)
                NAMEinputBOX.Show()
            Case ObjectNr.SCENE
                ' Scene numbers start at zero, so OBJNR itself is the scene index.
                Dim B As UShort = OBJNR
                NAMEinputBOX = New frmTEXTinput("Change scene name", "Scene " & (B + 1).ToString, OBJNR, DMXFACEconsole.DMXface.SCENE(B).TEXT)
                NAMEinputBOX.Show()
            Case ObjectNr.OUTPORT
                Dim B As UShort = OBJNR - 28672
                NAMEinputBOX = New frmTEXTinput("Change outport name", "Outport " & (B + 1).ToString, OBJNR, DMXFACEconsole.DMXface.OUTPORT(B).TEXT)
                NAMEinputBOX.Show()
            Case ObjectNr.PORTS
                Dim B As UShort = OBJNR - 32768
                NAMEinputBOX = New frmTEXTinput("Change inport name", "Inport " & (B + 1).ToString, OBJNR, DMXFACEconsole.DMXface.INPORT(B).TEXT)
                NAMEinputBOX.Show()
            Case ObjectNr.TIMER
                ' Timer names are editable only when the firmware version is above 5.5. Otherwise
                ' no dialog opens.
                If DMXFACEconsole.DMXface.Version <= 5.5 Then Exit Sub
                Dim B As UShort = OBJNR - 36864
                NAMEinputBOX = New frmTEXTinput("Change timer name", "Timer " & (B + 1).ToString, OBJNR, DMXFACEconsole.DMXface.TIMER(B).TEXT)
                NAMEinputBOX.Show()
        End Select

    End Sub
    ''' <summary>
    ''' Finishes a rename. In each case UNDO_Add is called with the object number before the new
    ''' text is saved, then the affected view is redrawn (only DMX channels and scene buttons redraw
    ''' here). The dialog is always disposed at the end.
    ''' </summary>
    Private Sub INPUTBOX_DONE(ByVal newTEXT As String, ByVal OBJNR As UShort, ByVal Cancelled As Boolean) Handles NAMEinputBOX.INPUT_DONE
        Select Case TYPEofOBJECT(OBJNR, 0)
            Case ObjectNr.DMXOUT
                UNDO_Add(OBJNR, "Change DMX channel name")
                Dim DMX As Integer = OBJNR - 8192
                DMXFACE.SAVE_DMXOUT_TEXT(DMX, newTEXT)
                SHOW_DMX_Channel_Data()
            Case ObjectNr.SCENE
                UNDO_Add(OBJNR, "Change scene / name")
                Dim B As Integer = OBJNR
                DMXFACE.SAVE_SCENE_TEXT(B, newTEXT)
                SHOW_SceneButtons(BTNnormal)
            Case ObjectNr.TRIGGER
                UNDO_Add(OBJNR, "Change trigger / name")
                ' Each base subtracted here matches the one INSERTtext uses for the same kind.
                ' Triggers use 24576.
                Dim B As Integer = OBJNR - 24576
                DMXFACE.SAVE_TRIGGER_TEXT(B, newTEXT)
            Case ObjectNr.OUTPORT
                UNDO_Add(OBJNR, "Change outport / name")
                Dim B As Integer = OBJNR - 28672
                DMXFACE.SAVE_OUTPORT_TEXT(B, newTEXT)
            Case ObjectNr.PORTS
                UNDO_Add(OBJNR, "Change inport / name")
                Dim B As Integer = OBJNR - 32768
                DMXFACE.SAVE_INPORT_TEXT(B, newTEXT)
            Case ObjectNr.TIMER
                UNDO_Add(OBJNR, "Change timer / name")
                Dim B As Integer = OBJNR - 36864
                DMXFACE.SAVE_TIMER_TEXT(B, newTEXT)
        End Select
        NAMEinputBOX.Dispose()
    End Sub


    Private Sub MnuPASSWORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPASSWORT.Click
        ' Unlike the other menus, this requires a live connection even in offline mode, and loaded
        ' properties, before the new-password form opens.
        If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then Exit Sub
        If DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED Then
            Dim NEW_PW As New frmPASSWORD
            NEW_PW.frmMODE = frmPASSWORD.MODE.NEW_PASSWORD
            NEW_PW.Show()
        End If
    End Sub
#End Region
#Region "TIMER edit lstbox"
    Private Sub LstTIMERcalls_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstTIMERcalls.KeyDown
        ' 46 is the Delete key code. Any other key is ignored.
        If Not e.KeyCode = 46 Then Exit Sub
        ' Walks from the end, so removing an item does not shift the indexes of items not yet
        ' checked.
        For I As Integer = lstTIMERcalls.Items.Count - 1 To 0 Step -1
            If lstTIMERcalls.GetSelected(I) = True Then
                lstTIMERcalls.Items.RemoveAt(I)
            End If
        Next
    End Sub
#End Region
#Region "TOUCHpanel"
    Private Sub MnuTOUCHDISPLAY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLCDpages.Click
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            If DMXFACEconsole.DMXface.SCENE.Count = 0 Or Not CONNdata.COMMchannel.CONN_STATUS = G_STATUS.OPEN Then
                Exit Sub
            End If
        End If
        FrmDISPLAY.Show()
        FrmDISPLAY.WindowState = FormWindowState.Normal
        FrmDISPLAY.BringToFront()
    End Sub
#End Region
#Region "UNDO Form"
    Public Sub UNDO_FORM_SHOW(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        ' A stored form that can no longer be shown (for example, one already disposed) throws.
        ' The catch then clears the reference and jumps to NEUAUFBAU to build a new form.
        If Not IsNothing(FRM_UNDO) Then
            Try
                FRM_UNDO.Show()
                FRM_UNDO.WindowState = FormWindowState.Normal
            Catch
                FRM_UNDO = Nothing
                GoTo NEUAUFBAU
            End Try
        Else
NEUAUFBAU:
            FRM_UNDO = New FrmUNDO
            FRM_UNDO.Show()
        End If
    End Sub
#End Region
#Region "KEYBOARD SCENE EDIT"
    ''' <summary>
    ''' Only scene, sequence and DMX-out changes schedule a redraw. Starting a short timer instead
    ''' of redrawing at once lets several close calls lead to a single refresh.
    ''' </summary>
    Public Sub REFRESH_OBJECTS(ByVal OBJNR As UShort)
        Select Case TYPEofOBJECT(OBJNR, 0)
            Case ObjectNr.SCENE, ObjectNr.SEQUENCE, ObjectNr.DMXOUT
                TimerRefresh.Interval = 200
                TimerRefresh.Enabled = True
        End Select
    End Sub

    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        ' The timer is disabled first, so each scheduled refresh runs once. The tick then redraws
        ' scene buttons, sequence and DMX channel data together.
        TimerRefresh.Enabled = False
        SHOW_SceneButtons(BTNnormal)
        SHOW_SEQUENCE()
        SHOW_DMX_Channel_Data()
    End Sub

    Private Sub MnuObjectMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuObjectMove.Click
        MoveObjects_SHOW()
    End Sub

    Private Sub FrmDMXFACE_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Any key release puts the cursor back to the default arrow.
        Cursor = Cursors.Default
    End Sub
#End Region


End Class
