' Builds the console's runtime controls when the form loads and then runs all device traffic from
' the tmrABFRAGEN tick. Load starts communication and the scene chooser, then copies hidden
' template controls into arrays of faders, labels, scene buttons, port buttons, timer buttons and
' channel-group radio buttons. Shown scales the form and calls StartTIMER, so polling begins only
' after every control exists. Each tick first honours the break and stop requests in
' COMM_THREAD_CTRL and reports back through COMM_THREAD_STATUS. It then loads device properties
' once, sends queued commands or polls channel and status data, or reads DMX input in read mode.
Option Explicit On

Imports System.Threading

Partial Public Class FrmDMXFACE
    Inherits Form

#Region "FORM LOAD"
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The colour is reset to black on every load, so SetBACKcolor further down always starts
        ' from black, whatever was saved on exit.
        My.Application.SaveMySettingsOnExit = True
        My.Settings.Color_SETTING = Color.Black
        lstTIMERcalls.Items.Clear()
        Call INIT_COMMUNICATION()
        'Console starten
        ' Made on this (UI) thread: a form built on a worker thread shares Mono's drawing library
        ' unsafely with the UI thread and can corrupt its memory.
        Call LOAD_SZENENWAHL()
        mnuDMXinCAPTURE.Visible = True
        Me.Text = "DMXface Console V" & SINGLEtoSTRING(_REVISION.SWversion, 2) & "  Steuerungs PA und Lichttechnik"
        ' The label starts red and offline here, but OFFLINEonLABEL is not set. The tick only
        ' turns the label black once it has set that flag itself.
        lbCONNECTION.Text = OFFLINEstring
        lbCONNECTION.BackColor = Color.Red
        SetBACKcolor()
        'PROGRAM-Gruppe
        dFADER.Visible = False
        dCHBUTT.Visible = False
        dPNL.Visible = False
        gpPROGRAM.Text = "SCENE Control Area"
        Dim Z As Integer = 0
        DMXFACEconsole.DMXface.currentSCENE.Initialize(DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL, -1)
        '==============================================================
        'FADER + Label
        For Z = 0 To 15 'MAXfader
            pnlFADER(Z) = New Panel
            With pnlFADER(Z)
                .Parent = gpPROGRAM
                .Name = "pnlFADER" & Z.ToString
                .Size = dPNL.Size
                .BackColor = dPNL.BackColor
                .BackgroundImageLayout = dPNL.BackgroundImageLayout
                .Location = New Point(dPNL.Location.X + BUTTON_X_OFFSET * Z, dPNL.Location.Y)
                .Visible = True
                .TabStop = dPNL.TabStop
            End With
            '---------------------------------------------------------
            FADER(Z) = New SPaLFADER
            With FADER(Z)
                .Parent = pnlFADER(Z)
                .Parent.Controls.Add(FADER(Z))
                ' The control name holds only the index, so the shared handlers below serve all
                ' sixteen faders and must tell them apart by sender.
                .Name = Z.ToString
                .Text = ""
                .Size = dFADER.Size
                .Location = dFADER.Location
                .Visible = True
                .TabStop = dFADER.TabStop
                .BringToFront()
                AddHandler FADER(Z).ValueChanged, AddressOf DFADER_ValueChanged
                AddHandler .MouseHover, AddressOf DFADER_MouseHover
                AddHandler .Click, AddressOf DFADER_Click
            End With
            '================================
            lbVALUE(Z) = New Label
            With lbVALUE(Z)
                CopyLABEL(dVAL, lbVALUE(Z), pnlFADER(Z), Z.ToString, "0")
                AddHandler .Click, AddressOf DVAL_Click
            End With
            '================================
            lbCHANNEL(Z) = New Label
            With lbCHANNEL(Z)
                ' Labels read C1 to C16. The location is set again after CopyLABEL so the label
                ' keeps the template position inside its own panel.
                CopyLABEL(dCHANNEL, lbCHANNEL(Z), pnlFADER(Z), Z.ToString, "C" & (Z + 1).ToString)
                .Location = New Drawing.Point(dCHANNEL.Location)
                AddHandler .Click, AddressOf DCHANNEL_Click
            End With
            '================================
            lbCHANNEL2(Z) = New Label
            With lbCHANNEL2(Z)
                ' These two label rows sit directly on the form, not in a panel, so the horizontal
                ' offset per column is added explicitly.
                CopyLABEL(dCHANNEL2, lbCHANNEL2(Z), Me, Z.ToString, "C" & (Z + 1).ToString)
                .Location = New Drawing.Point(dCHANNEL2.Location.X + BUTTON_X_OFFSET * Z, dCHANNEL2.Location.Y)
            End With
            '=============================================
            lbOUT(Z) = New Label
            With lbOUT(Z)
                CopyLABEL(dlbOUT, lbOUT(Z), Me, Z.ToString, "000")
                .Location = New Drawing.Point(dlbOUT.Location.X + BUTTON_X_OFFSET * Z, dlbOUT.Location.Y)
            End With
        Next
        '==============================================================
        Dim BTNi As Integer
        Dim X As Integer, Y As Integer
        ' Scene buttons are laid out in rows of 18: X is the row and Y the column. For Z=40,
        ' Int(40/18)=2 and Y=40-36=4, so the button is in row 2, column 4.
        For Z = 0 To MAXbutton
            CHB(Z) = New SCENEbutton(Z)
            With CHB(Z)
                .Parent = pnlBUTTON
                .Parent.Controls.Add(CHB(Z))
                .Name = "CHB" + Z.ToString
                .Font = dCHBUTT.Font
                .TextAlign = dCHBUTT.TextAlign
                .ForeColor = Color.White
                .Text = (Z + 1).ToString
                .Size = dCHBUTT.Size
                .SetDefaultColor = BTNnormal
                X = Int(Z / 18)
                Y = Int(Z - X * 18)
                .Location = New Drawing.Point(dCHBUTT.Location.X + BUTTON_X_OFFSET * Y, dCHBUTT.Location.Y + BUTTON_Y_OFFSET * X)
                .Visible = True
                .BackColor = dCHBUTT.BackColor
                .Anchor = dCHBUTT.Anchor
                AddHandler .MOUSE, AddressOf DCHBUTT_MouseHover
                AddHandler .MouseUp, AddressOf DCHBUTT_MouseUp
                AddHandler .MouseDown, AddressOf DCHBUTT_MouseDown
            End With
        Next
        ' There are 24 input buttons in 3 rows of 8, spaced 25 px across and 20 px down. BTNi = Z
        ' + X*8, so X=2, Z=5 gives index 21 with caption 22.
        For X = 0 To 2
            For Z = 0 To 7
                BTNi = Z + X * 8
                cmdIN(BTNi) = New Button
                With cmdIN(BTNi)
                    CopyBUTTON(dcmdIN1, cmdIN(BTNi), Me, BTNi.ToString, (BTNi + 1).ToString)
                    .Location = New Point(dcmdIN1.Location.X + Z * 25, dcmdIN1.Location.Y + X * 20)
                    AddHandler .MouseHover, AddressOf CmdIN1_MouseHover
                    AddHandler .MouseDown, AddressOf CmdIN1_MouseDOWN
                    AddHandler .MouseUp, AddressOf CmdIN1_MouseUP
                End With
            Next
        Next
        dcmdIN1.Visible = False
        ' There are 16 output buttons in two rows of 8, the second row 25 px lower. For Z=10 the
        ' column is 10-8=2.
        For Z = 0 To 15
            cmdOUT(Z) = New Button
            With cmdOUT(Z)
                CopyBUTTON(dcmdOUT, cmdOUT(Z), Me, Z.ToString, (Z + 1).ToString)
                If Z < 8 Then
                    .Location = New Point(dcmdOUT.Location.X + Z * 25, dcmdOUT.Location.Y)
                Else
                    .Location = New Point(dcmdOUT.Location.X + (Z - 8) * 25, dcmdOUT.Location.Y + 25)
                End If
                AddHandler .MouseHover, AddressOf CmdOUT1_MouseHover
                AddHandler .Click, AddressOf CmdOutportAnzeigeClick
            End With
        Next
        dcmdOUT.Visible = False
        ' Scene-output buttons sit in one row inside gpPROGRAM, spaced by the template width plus
        ' 2 px.
        For Z = 0 To 15
            cmdSOUT(Z) = New Button
            With cmdSOUT(Z)
                CopyBUTTON(dcmdSOUT, cmdSOUT(Z), gpPROGRAM, Z.ToString, (Z + 1).ToString)
                .Location = New Drawing.Point(dcmdSOUT.Location.X + Z * (dcmdSOUT.Width + 2), dcmdSOUT.Location.Y)
                AddHandler .MouseHover, AddressOf CmdSOUT_MouseHover
                AddHandler .Click, AddressOf CmdSOUT_Click
            End With
        Next
        dcmdSOUT.Visible = False
        ' Eight timer buttons go on the form and eight more on pnlTIMER. Both sets share the same
        ' hover handler.
        For Z = 0 To 7
            cmdTMR(Z) = New Button
            With cmdTMR(Z)
                CopyBUTTON(dcmdTMR, cmdTMR(Z), Me, Z.ToString, (Z + 1).ToString)
                .Location = New Drawing.Point(dcmdTMR.Location.X + Z * 25, dcmdTMR.Location.Y)
                AddHandler .MouseHover, AddressOf dcmdTMR_MouseHover
                AddHandler .Click, AddressOf CmdTimerAnzeigeClick
            End With
        Next
        dcmdTMR.Visible = False
        '========================================================================================
        For Z = 0 To 7
            cmdTMRi(Z) = New Button
            With cmdTMRi(Z)
                CopyBUTTON(dcmdTMRi, cmdTMRi(Z), pnlTIMER, Z.ToString, (Z + 1).ToString)
                .Location = New Drawing.Point(dcmdTMRi.Location.X + Z * 25, dcmdTMRi.Location.Y)
                AddHandler .Click, AddressOf DcmdTMRi_Click
                AddHandler .MouseHover, AddressOf dcmdTMR_MouseHover
            End With
        Next
        dcmdTMRi.Visible = False
        ' There is one radio button per CG slot, each covering 16 channels: Z=2 reads "DMX33 -
        ' 48". They are stacked 19 px apart and all start hidden, and SHOWchannelGROUPS below
        ' decides which appear. Selection is handled through Click, even though the handler is
        ' named for CheckedChanged.
        For Z = 0 To CG.Count - 1
            CG(Z) = New RadioButton
            Me.gpCHANNELGROUP.Controls.Add(CG(Z))
            CG(Z).Parent = gpCHANNELGROUP
            With CG(Z)
                .Size = dCG.Size
                .Font = dCG.Font
                .BackColor = dCG.BackColor
                .ForeColor = dCG.ForeColor
                .Text = "DMX" & ((Z * 16) + 1).ToString & " - " & ((Z * 16) + 16).ToString
                .Anchor = dCG.Anchor
                'Anzeigen
                .Visible = False
                .Location = New Point(dCG.Location.X, Z * 19 + dCG.Location.Y)
                'Eigenschaften
                .Name = Z.ToString
                AddHandler .Click, AddressOf CG1_CheckedChanged
            End With
            '===========================================================================
        Next
        ' Group 0 is selected before the groups are shown, so a channel group is already selected
        ' when they appear.
        CG(0).Checked = True
        'Channel-Group anzeigen
        dCG.Visible = False
        Call SHOWchannelGROUPS()
        pnlBUTTON.CausesValidation = False
    End Sub
    Private Sub FrmDMXFACE_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' 1330 x 980 is the fixed design size handed to CheckDOWNSCALE for scaling the form.
        origSIZE.Width = 1330
        origSIZE.Height = 980
        Call CheckDOWNSCALE(Me, origSIZE)
        isSHOWN = True
        Call StartTIMER()
    End Sub
#End Region
    ''' <summary>
    ''' The colour setting is applied to the form, the button panel and the templates dPNL and dVAL.
    ''' COL_NIX receives the same colour, and the channel display is redrawn so its cells pick it
    ''' up.
    ''' </summary>
    Public Sub SetBACKcolor()
        Me.BackColor = My.Settings.Color_SETTING
        pnlBUTTON.BackColor = My.Settings.Color_SETTING
        dPNL.BackColor = My.Settings.Color_SETTING
        dVAL.BackColor = My.Settings.Color_SETTING
        COL_NIX = My.Settings.Color_SETTING
        SHOW_DMX_Channel_Data()
    End Sub

    Private Sub MnuCOM_Click(sender As Object, e As EventArgs) Handles mnuCOM.Click
        ' Before the connection chooser opens, any open password dialog is closed and DMX read
        ' mode and the timer block are switched off on the device.
        If Not IsNothing(PASSWORTEINGABE) Then
            PASSWORTEINGABE.Close()
            PASSWORTEINGABE.Dispose()
            PASSWORTEINGABE = Nothing
        End If
        If DMXFACEconsole.DMXface.STATUS.DMXreadMODE Then
            DMXFACEconsole.DMXface.SET_DMXreadmode_OFF()
        End If
        If DMXFACEconsole.DMXface.STATUS.TIMERblock Then
            DMXFACEconsole.DMXface.SET_TIMERblock_OFF()
        End If
        ' The chooser form is created once and reused. It is positioned after Show, 50 px offset
        ' from this form.
        If IsNothing(CONNECTIONselect) Then CONNECTIONselect = New FrmCONNECTION
        BLINDmode = False
        CONNECTIONselect.WindowState = FormWindowState.Normal
        CONNECTIONselect.SCAN_CONNECTIONS()
        CONNECTIONselect.Show()
        CONNECTIONselect.BringToFront()
        CONNECTIONselect.Location = New Point(Me.Location.X + 50, Me.Location.Y + 50)
    End Sub

    Private Sub NewCONNselected() Handles CONNECTIONselect.NEWconnectionSELECTED
        ' The model and offline flag are saved before INITIALIZE and written back afterwards when
        ' offline, so an offline session keeps its chosen model. setupLOADED is cleared and the
        ' undo history is emptied before the timer restarts.
        Dim MODei As DMXfaceTYPES = DMXFACEconsole.DMXface.DMXfaceModell
        Dim OFFLINEi As Boolean = DMXFACEconsole.DMXface.OfflineMode
        DMXFACEconsole.DMXface.INITIALIZE()
        DMXFACEconsole.DMXface.SETUP.setupLOADED = False
        DMXFACEconsole.DMXface.GetCHANNELSETandSTATUS_RESET()
        Call UNDO_CLEAR_ALL()
        If OFFLINEi Then
            DMXFACEconsole.DMXface.OfflineMode = True
            DMXFACEconsole.DMXface.DMXfaceModell = MODei
        End If
        Call StartTIMER()
    End Sub


    ''' <summary>
    ''' The sub-timers advance by 25 per tick, so their thresholds count in those units: 150 is six
    ''' ticks and 200 is eight.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles tmrABFRAGEN.Tick
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            ' On BREAK the tick is acknowledged and skipped while the timer keeps running. On
            ' STOP_EXIT the timer is disabled as well. Both are checked only when not in offline
            ' mode.
            If COMM_THREAD_CTRL = _COMM_THREAD_CONTROL.BREAK Then
                COMM_THREAD_STATUS = _COMM_THREAD_CONTROL.BREAK
                Exit Sub
            End If
            If COMM_THREAD_CTRL = _COMM_THREAD_CONTROL.STOP_EXIT Then
                COMM_THREAD_STATUS = _COMM_THREAD_CONTROL.STOP_EXIT
                tmrABFRAGEN.Enabled = False
                Exit Sub
            End If
            COMM_THREAD_STATUS = _COMM_THREAD_CONTROL.ONLINE
            If CONNdata.COMMchannel.CONN_STATUS = G_STATUS.CLOSED_ERR Or CONNdata.COMMchannel.CONN_STATUS = G_STATUS.CLOSED Then
                ' OFFLINEonLABEL makes the label update once per loss of connection instead of on
                ' every tick.
                If Not OFFLINEonLABEL Then
                    lbCONNECTION.Text = OFFLINEstring
                    lbCONNECTION.BackColor = Color.Red
                    OFFLINEonLABEL = True
                End If
            End If
            If CONNdata.COMMchannel.CONN_STATUS = G_STATUS.CLOSED_ERR Then
                ' While the status is CLOSED_ERR, the counter rises 25 per tick. After 81 ticks it
                ' is 2025, which exceeds 2000, so the next tick calls DevCLOSE and resets it.
                If SUBtimerRESTARTconn > 2000 Then
                    SUBtimerRESTARTconn = 0
                    CONNdata.COMMchannel.DevCLOSE()
                Else
                    SUBtimerRESTARTconn += 25
                End If
            End If
        End If

        ' While the connection is in error, everything below is skipped, including polling and
        ' status display.
        If CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.CLOSED_ERR Then
            If Not DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED Then
                Dim COMMers As COMM_ERRORS
                ' The timer is off during the blocking property request so no tick can re-enter.
                ' Offline mode uses the stored model; online mode passes DMXfaceXH.
                tmrABFRAGEN.Enabled = False
                If DMXFACEconsole.DMXface.OfflineMode Then
                    COMMers = DMXFACEconsole.DMXface.GETPROPERTIES(DMXFACEconsole.DMXface.DMXfaceModell)
                Else
                    COMMers = DMXFACEconsole.DMXface.GETPROPERTIES(DMXfaceTYPES.DMXfaceXH)
                End If
                If COMMers = COMM_ERRORS.PASSWORD_REQUIRED Then
                    ' The password dialog is opened only once. If the existing one is no longer
                    ' open, the reference is cleared so a later tick can create a new dialog.
                    If IsNothing(PASSWORTEINGABE) Then
                        PASSWORTEINGABE = New frmPASSWORD
                        PASSWORTEINGABE.frmMODE = frmPASSWORD.MODE.ENTER_PASSWORT
                        PASSWORTEINGABE.Location = New Point(Me.Location.X + 50, Me.Location.Y + 50)
                        PASSWORTEINGABE.Show()
                    ElseIf Not PASSWORTEINGABE.isOPEN Then
                        PASSWORTEINGABE = Nothing
                    End If
                End If
                If DMXFACEconsole.DMXface.Version > _REVISION.SWversion Then
                    MsgBox("The connected DMXface shows a higher version than the console software. It´s strictly recommended to use the current version!" & vbNewLine &
                           "Programming and data request with this version fails.")
                End If
                Call SHOW_DMXGROUP(0, False, False)
                If DMXFACEconsole.DMXface.LANintegrated Then
                    mnuNETWORKsetup.Visible = True
                Else
                    mnuNETWORKsetup.Visible = False
                End If
                ' A non-zero COMMers is an error. The timer is re-enabled and the rest of this
                ' tick is skipped.
                If COMMers Then
                    tmrABFRAGEN.Enabled = True
                    Exit Sub
                Else
                    ' On success, the program editor loads on a background thread while
                    ' GET_DMXFACE_DATA runs here. The same tick then continues into polling.
                    trd_PROG_EDITOR_LOAD = New Thread(AddressOf LOAD_PROGAMMEDITOR)
                    trd_PROG_EDITOR_LOAD.IsBackground = True
                    trd_PROG_EDITOR_LOAD.Start()
                    Call GET_DMXFACE_DATA()
                    tmrABFRAGEN.Enabled = True
                End If
            End If

            '============================================================================================================================================
            'alle x Sekunden einen TextstringBefehl vom Steuerpuffer empfangen
            Dim CYCLEFLAG As Boolean = False
            Dim DMXscene As String = ""
            ' In normal mode, queued send commands take priority over polling. SUBtimerA still
            ' rises while sending, so the first tick with an empty stack after reaching 150 polls
            ' at once.
            If Not DMXFACEconsole.DMXface.STATUS.DMXreadMODE Then
                SUBtimerA += 25
                'Daten empfangen
                Dim INSTR As String = ""
                If DMXFACEconsole.DMXface.SENDstack.GetDMXsendDATA(INSTR) Then
                    DMXFACEconsole.DMXface.SAY(INSTR, DMXscene, 100)
                Else
                    '=========================================================
                    'POLLER
                    If SUBtimerA >= 150 Then
                        SUBtimerA = 0
                        Dim CHSET(15) As Boolean
                        ' The first channel is CHgroup*16 + DMXgroup*224, so CHgroup 3 with
                        ' DMXgroup 1 starts at 272. A return of 0 means success, and only outputs
                        ' whose CHSET entry is set are redrawn.
                        If DMXFACEconsole.DMXface.GetCHANNELSETandSTATUS(CHgroup * 16 + DMXgroup * 224, CHSET) = 0 Then
                            CYCLEFLAG = True
                            'UPDATE OUTPUTS
                            For Z As Integer = 0 To 15
                                Try
                                    If CHSET(Z) Then
                                        VALUEandCOLOR(DMXFACEconsole.DMXface.DMX_Channels(GetChannelIndex(Z)).VALUE, lbOUT(Z).Text, lbOUT(Z).BackColor)
                                    End If
                                Catch ex As Exception
                                    ' An exception here leaves the whole tick, skipping the
                                    ' FAILcount reset and the status block below.
                                    Exit Sub
                                End Try
                            Next
                            FAILcount = 0
                        Else
                            FAILcount += 1
                            ' The equality test closes the device exactly once per run of
                            ' failures, at the 30th consecutive one. FAILcount keeps counting past
                            ' 30 until a successful poll resets it.
                            If FAILcount = 30 Then
                                CONNdata.COMMchannel.DevCLOSE()
                            End If
                        End If
                    End If
                End If
            Else
                'DMX READMODE
                SUBtimerA += 25
                ' In read mode, incoming DMX values that differ from currentSCENE are copied into
                ' it and flagged 1. The active groups are refreshed for each changed channel, and
                ' the displays are refreshed after the loop.
                If SUBtimerA >= 200 Then
                    SUBtimerA = 0
                    If DMXFACEconsole.DMXface.GET_DMXIN() = 0 Then
                        For Z As Integer = 0 To DMXFACEconsole.DMXface.DMX_Channels.Length - 1
                            If DMXFACEconsole.DMXface.DMX_Channels(Z).VALUE <> DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(Z) Then
                                DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(Z) = DMXFACEconsole.DMXface.DMX_Channels(Z).VALUE
                                DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(Z) = 1
                                Call SHOW_ACTIVEchannelGROUPS(False)
                            End If
                        Next
                        Call SHOW_DMX_Channel_Data()
                        Call LbVALUES_SHOW()
                    End If
                End If
            End If
            '=========================================================
            SUBtimerB += 25
            ' When the tick flagged the connection offline, the label now shows the connection
            ' text on black. GET_STATUS is skipped when this tick's channel poll succeeded.
            If SUBtimerB >= 150 Then
                SUBtimerB = 0
                If OFFLINEonLABEL Then
                    lbCONNECTION.Text = DMXFACEconsole.DMXface.GET_CONNECTIONasString
                    lbCONNECTION.BackColor = Color.Black
                    OFFLINEonLABEL = False
                End If
                'TEXTSTRING get HIGHLIGHT OUTPUTS STATUS
                If CYCLEFLAG = False Then DMXFACEconsole.DMXface.GET_STATUS()
                '=======================================================================================
                'highlight OUTPUT
                SHOW_INPORT_STATUS()
                SHOW_OUTPORT_STATUS()
                SHOW_TIMER_STATUS()
                ' Programmed, timer and trigger scenes each get their own highlight colour. If two
                ' share a number, the later call's colour stays.
                HIGHLIGHT_BUTTON(DMXFACEconsole.DMXface.STATUS.LAST_SCENE_PG, BTNhighP)
                HIGHLIGHT_BUTTON(DMXFACEconsole.DMXface.STATUS.LAST_SCENE_TMR, BTNhighC)
                HIGHLIGHT_BUTTON(DMXFACEconsole.DMXface.STATUS.LAST_SCENE_TRIG, BTNhigh)
            End If
        End If
    End Sub

    ''' <summary>
    ''' MARKED LAST CALLED SCENE
    ''' </summary>
    Private Sub HIGHLIGHT_BUTTON(ByVal NUMBER As Integer, ByVal HIGHCOLOR As Color)
        ' NUMBER is 1-based. Zero, negatives and values past the button count are ignored, and 1
        ' maps to CHB(0).
        If NUMBER < 1 Or NUMBER > CHB.Count Then Exit Sub
        NUMBER -= 1
        CHB(NUMBER).SetTempColor = HIGHCOLOR
    End Sub

End Class
