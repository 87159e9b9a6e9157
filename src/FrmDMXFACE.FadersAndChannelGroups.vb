' Loads the connected interface's configuration into the main window and keeps the faders,
' channel-group buttons and DMX page buttons in step with currentSCENE. Fader moves and SetFADERS
' write CHANNELvalue and CHANNELflag of currentSCENE and, unless BLINDmode is set, queue the value
' on SENDstack. The display routines then read those arrays back. Channels are held 0-based in the
' scene arrays and 1-based when sent or shown. Each channel group covers 16 channels, and DMXgroup
' selects a page offset of 224 channels. The key handler deletes, copies, pastes and undoes scenes
' through the same scene store.
Imports SPaL_FADERcontrol.SPaLFADER


Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

    '*****************************************************************************
    ''*Refresh MAIN SCREEN with new config
    '*****************************************************************************

    Private Sub GET_DMXFACE_DATA()
        ' Editor windows are closed and menus disabled for the whole reload, so nothing can edit
        ' scene or text data while it is being replaced; the menus are enabled again only after
        ' the final display refresh at the end.
        FORCE_CLOSE_EDITORS(CLOSEoption.CLOSE_ALL)
        mnuEditProgramms.Enabled = False
        mnuINPORTTrigger.Enabled = False
        mnuPortnamesAndText.Enabled = False
        mnuDMXfaceSETTINGS.Enabled = False
        mnuIRSequence.Enabled = False
        mnuINPORTTrigger.Enabled = False
        mnuTIMELINE.Enabled = False
        mnuDMXtools.Enabled = False
        mnuLCDpages.Enabled = False
        mnuTABLES.Enabled = False

        gpPROGRAM.Text = "Scene Control Area"
        SHOW_SceneButtons(BTNnormal)
        lbCONNECTION.Text = DMXFACEconsole.DMXface.GET_CONNECTIONasString()
        lbCONNECTION.BackColor = Color.Black

        DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(20)
        DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(20)



        chkTIMERaudio.Visible = True

        ' A zero-length SEQUENCE array hides every sequence control.
        If DMXFACEconsole.DMXface.SEQUENCE.Length Then
            cmbSEQUENCE.Visible = True
            lbSEQ.Visible = True
            mnuIRSequence.Visible = True
        Else
            cmbSEQUENCE.Visible = False
            lbSEQ.Visible = False
            mnuIRSequence.Visible = False
        End If
        If DMXFACEconsole.DMXface.REALTIME > 0 Then
            mnuDATE_TIME.Visible = True
        Else
            mnuDATE_TIME.Visible = False
            
        End If

        SHOW_ACTIVE_PORTS()

        ' The threshold compared here is 4.5; only a Version below it shows the message, and
        ' loading carries on afterwards.
        If DMXFACEconsole.DMXface.Version < 4.5 Then
            MsgBox("This software version does not support DMXface firmware < 5.05'" & vbCrLf & _
                   " You will have troubles if you try to operate an interface with an older revision", MsgBoxStyle.Information)
        End If


        If DMXFACEconsole.DMXface.DMX_PRO_EDITION = False Then
            cmdDMXgroup1.Visible = False
            cmdDMXgroup2.Visible = False
            cmdDMXgroup3.Visible = False
        Else
            cmdDMXgroup1.Visible = True
            cmdDMXgroup2.Visible = True
            cmdDMXgroup3.Visible = True
        End If

        SHOWchannelGROUPS()

        ' One retry budget of three failures is shared by all seven text loads below, not three
        ' per load. Example: if DMX texts fail twice, cnt is 1, so scene texts get one try. If
        ' that fails too, cnt is 0, every later While is skipped, and the message at the end
        ' reports the bad connection.
        Dim cnt As Integer = 3
        txtINFO.Text = "Loading DMX texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_DMX_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While

        txtINFO.Text = "Loading SCENE texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_SCENE_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While

        txtINFO.Text = "Loading TRIGGER texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_TRIGGER_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While

        txtINFO.Text = "Loading INPORT texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_PORT_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While

        txtINFO.Text = "Loading OUTPORT texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_OUTPORT_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While

        txtINFO.Text = "Loading PROGRAM texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_PROGRAM_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While

        txtINFO.Text = "Loading SEQUENCE texts "
        Application.DoEvents()
        While cnt
            If DMXFACEconsole.DMXface.LOAD_SEQUENCE_TEXTS = COMM_ERRORS.OK Then Exit While
            cnt -= 1
        End While



        ' These version-gated loads run once each and do not touch cnt, so their failures never
        ' raise the bad connection message.
        If DMXFACEconsole.DMXface.Version >= 5.14F Then
            DMXFACEconsole.DMXface.LOAD_LCDPAGE_TEXTS()
        End If

        If DMXFACEconsole.DMXface.Version >= 5.5 Then
            DMXFACEconsole.DMXface.LOAD_TIMER_TEXTS()
            DMXFACEconsole.DMXface.LOAD_CHARBUFFER_TEXTS()
            DMXFACEconsole.DMXface.LOAD_TIMELINE_TEXTS()
        End If

        'PASSWORD is working from V 5.16
        If DMXFACEconsole.DMXface.Version < 5.16F Then
            mnuPASSWORT.Visible = False
        Else
            mnuPASSWORT.Visible = True
        End If

        If cnt = 0 Then MsgBox("Bad connection! Not all data could be read from the interface!", MsgBoxStyle.Critical)

        txtINFO.Text = "Loading SCENE Control Data"
        Application.DoEvents()
        ' Scene control data loads after the texts and before the combo and scene buttons are
        ' redrawn, which read the loaded data.
        DMXFACEconsole.DMXface.LOAD_SCENE_CONTROLDATA()

        txtINFO.Text = ""

        SEQUENCEStoCOMBO()

        CHBshow()

        SHOW_SceneButtons(BTNnormal)

        SHOW_DMX_Channel_Data()

        If DMXFACEconsole.DMXface.SerienNummer_programmed Then
            txtINFO.Text = "Serial Number programmed from USB to FLASH!"
        End If

        mnuEditProgramms.Enabled = True
        mnuINPORTTrigger.Enabled = True
        mnuPortnamesAndText.Enabled = True
        mnuDMXfaceSETTINGS.Enabled = True
        mnuIRSequence.Enabled = True
        mnuINPORTTrigger.Enabled = True
        mnuTIMELINE.Enabled = True
        mnuDMXtools.Enabled = True
        mnuLCDpages.Enabled = True
        mnuTABLES.Enabled = True

    End Sub


   
    ''' <summary>
    ''' CHANNELarray holds 1-based DMX channel numbers; entries that are zero, negative or above
    ''' DMX_Channels.Count are skipped silently. Example with 512 channels: {1, 600} stores newVALUE
    ''' at index 0 and ignores 600.
    ''' </summary>
    Public Sub SetFADERS(ByRef CHANNELarray() As Integer, ByRef newVALUE As Integer)
        For i As Integer = 0 To CHANNELarray.Count - 1
            Dim CHANNELnr As Integer = CHANNELarray(i)
            If DMXFACEconsole.DMXface.DMX_Channels.Count >= CHANNELnr AndAlso CHANNELnr > 0 Then
                '*****    DMX CHANNEL ****************
                If BLINDmode = False Then DMXFACEconsole.DMXface.SENDstack.AddDMXOUTchannel(CHANNELnr, newVALUE)
                ' The send stack takes the 1-based number, while the scene arrays are indexed
                ' 0-based, so the decrement must come after the send.
                CHANNELnr -= 1
                DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(CHANNELnr) = newVALUE
                DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(CHANNELnr) = 1
            End If
        Next
        ' The faders are not redrawn here; the one-shot tick 400 ms later copies the scene arrays
        ' onto all faders in one pass.
        tmrSHOWfaders.Interval = 400
        tmrSHOWfaders.Enabled = True

    End Sub


 
    Private Sub TmrSHOWfaders_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSHOWfaders.Tick
        ' The timer disables itself, so each SetFADERS call gives one refresh.
        tmrSHOWfaders.Enabled = False
        Dim CHindex As Integer
        For k As Integer = 0 To FADER.Count - 1
            CHindex = GetChannelIndex(k)
            If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(CHindex) Then
                pnlFADER(k).BackgroundImage = My.Resources.FADER_ON7
            Else
                pnlFADER(k).BackgroundImage = Nothing
            End If
            ' Only faders whose shown value differs are rewritten, through SET_VALUE_NOEVENT
            ' rather than the Value property.
            If DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(CHindex) <> FADER(k).Value Then
                FADER(k).SET_VALUE_NOEVENT(DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(CHindex))
                lbVALUE(k).Text = FADER(k).Value.ToString
            End If
        Next

        SHOW_ACTIVEchannelGROUPS()

    End Sub

    Private Sub FrmDMXFACE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim tmp As String
        Select Case e.KeyCode
            Case Keys.Delete
                Try
                    ' LINKSCENES holds 1-based scene numbers, so the object number for
                    ' OBJECTtoTEXT and UNDO_Add is number - 1 + ObjectNr.SCENE.
                    If DMXFACEconsole.LINKSCENES.Count > 0 Then

                        tmp = "Confirm to delete scenes:" & vbCrLf

                        For ct As Integer = 0 To DMXFACEconsole.LINKSCENES.Count - 1
                            tmp = tmp & OBJECTtoTEXT(DMXFACEconsole.LINKSCENES(ct) - 1 + ObjectNr.SCENE, False, "", False) & vbCrLf
                        Next

                        If MsgBox(tmp, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub


                        ' Each scene is recorded for undo before it is cleared, then the empty
                        ' scene and an empty text are saved to the interface. Any exception in
                        ' this branch is swallowed by the empty Catch below.
                        For ct As Integer = 0 To DMXFACEconsole.LINKSCENES.Count - 1
                            UNDO_Add(DMXFACEconsole.LINKSCENES(ct) - 1 + ObjectNr.SCENE, "Scene deleted")
                            DMXFACEconsole.DMXface.SCENE(DMXFACEconsole.LINKSCENES(ct) - 1).Clear()
                            DMXFACEconsole.DMXface.SAVE_SCENE(DMXFACEconsole.LINKSCENES(ct) - 1)
                            DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(DMXFACEconsole.LINKSCENES(ct) - 1, "")
                        Next

                        SHOW_SceneButtons(BTNnormal)
                        ' The multi-scene selection is emptied and the action reset to LOAD_SCENE,
                        ' so the next scene click loads rather than links.
                        DMXFACEconsole.LINKSCENES = New Integer() {}
                        AKTION = FrmDMXFACE.AKTIONEN.LOAD_SCENE

                    ElseIf LastSceneNrClicked > 0 Then

                        If MsgBox("Delete Scene " & LastSceneNrClicked.ToString & "?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub

                        UNDO_Add(LastSceneNrClicked - 1 + ObjectNr.SCENE, "Scene deleted")
                        DMXFACEconsole.DMXface.SCENE(LastSceneNrClicked - 1).Clear()
                        DMXFACEconsole.DMXface.SAVE_SCENE(LastSceneNrClicked - 1)
                        DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(LastSceneNrClicked - 1, "")

                        SHOW_SceneButtons(BTNnormal)

                    End If


                Catch
                End Try
                '*****************************************************************************
                Return
            Case Keys.Escape
                ' Escape does nothing when the form is already in LOAD_SCENE; otherwise it drops
                ' the link selection as Delete does.
                If AKTION = FrmDMXFACE.AKTIONEN.LOAD_SCENE Then Exit Sub
                AKTION = FrmDMXFACE.AKTIONEN.LOAD_SCENE
                SHOW_SceneButtons(BTNnormal)
                DMXFACEconsole.LINKSCENES = New Integer() {}

                Return

            Case Keys.C
                If e.Control = True Then
                    Clipboard.Clear()
                    ' The timer settings and the fade time text are written into currentSCENE
                    ' first, so the copied setup string reflects what the editor shows.
                    CompileTimerSettings()
                    DMXFACEconsole.DMXface.GetFade10telByString(txtFADEtime.Text, DMXFACEconsole.DMXface.currentSCENE.FADEtime)
                    Clipboard.SetText(DMXFACEconsole.DMXface.CreateSetupStringFromScene(DMXFACEconsole.DMXface.currentSCENE, True))


                End If
            Case Keys.V
                If e.Control = True Then
                    Dim dmxSTR As String = Clipboard.GetText
                    ' Clipboard text that does not begin with "SZD" is ignored, so unrelated text
                    ' never reaches CreateSceneFromSetupString.
                    If Mid(dmxSTR, 1, 3) <> "SZD" Then Exit Sub

                    ' Paste needs a clicked scene even when the target is the editor. The dialog
                    ' offers Yes, No and Cancel, and Cancel pastes nothing.
                    If LastSceneNrClicked > 0 Then
                        Dim res As MsgBoxResult = MsgBox("Paste scene from clipboard to scene " & LastSceneNrClicked & ", press OK" _
                            & vbCrLf & "Paste scene from clipboard to editor, press NO", MsgBoxStyle.YesNoCancel)
                        ' No loads the setup string into currentSCENE only; nothing is saved, and
                        ' the display is refreshed from the new values.
                        If res = MsgBoxResult.No Then
                            Dim VERSION As Integer
                            DMXFACEconsole.DMXface.CreateSceneFromSetupString(dmxSTR, VERSION, DMXFACEconsole.DMXface.currentSCENE, Nothing)

                            SUB_SHOW_CURRENT_SCENE()

                        ElseIf res = MsgBoxResult.Yes Then
                            ' "-" acts as a marker: the scene text is saved only when
                            ' CreateSceneFromSetupString replaced it.
                            Dim SCENEtext As String = "-"
                            Dim VERSION As Integer
                            DMXFACEconsole.DMXface.CreateSceneFromSetupString(dmxSTR, VERSION, DMXFACEconsole.DMXface.SCENE(LastSceneNrClicked - 1), SCENEtext)


                            ' The undo entry is added after the stored scene has already been
                            ' overwritten by the paste, then the scene is saved.
                            UNDO_Add(LastSceneNrClicked - 1 + ObjectNr.SCENE, " Paste scene ")
                            DMXFACEconsole.DMXface.SAVE_SCENE(LastSceneNrClicked - 1)
                            If SCENEtext <> "-" Then DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(LastSceneNrClicked - 1, SCENEtext)
                            SHOW_SceneButtons(BTNnormal)

                        End If
                    End If

                End If
            Case Keys.Z
                If e.Control = True Then
                    UNDO_FORM_SHOW(Nothing, Nothing)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' SZENENnummer is 1-based. Without AddMode the editor scene is cleared and replaced by the
    ''' stored scene. With AddMode it is kept, LOAD_SCENE gets False, and AddToCURRENTsceneOBJECT
    ''' merges the stored scene into it.
    ''' </summary>
    Private Sub GETcurrentPROGRAMData(ByVal SZENENnummer As Integer, Optional ByVal AddMode As Boolean = False)

        If AddMode = False Then DMXFACEconsole.DMXface.currentSCENE.Clear()

        DMXFACEconsole.DMXface.LOAD_SCENE(DMXFACEconsole.DMXface.SCENE(SZENENnummer - 1), Not AddMode)

        If AddMode Then DMXFACEconsole.DMXface.AddToCURRENTsceneOBJECT(DMXFACEconsole.DMXface.SCENE(SZENENnummer - 1))

        SUB_SHOW_CURRENT_SCENE()
    End Sub

    ''' <summary>
    ''' Redraws every editor part from currentSCENE; it is called after any change that replaces the
    ''' scene as a whole.
    ''' </summary>
    Private Sub SUB_SHOW_CURRENT_SCENE()

        SHOW_DMX_Channel_Data()

        ' FADEtime is kept in the unit GetFadeStringFrom10tel converts from, and the Ctrl+C path
        ' converts the text back with GetFade10telByString.
        txtFADEtime.Text = DMXFACEconsole.DMXface.GetFadeStringFrom10tel(DMXFACEconsole.DMXface.currentSCENE.FADEtime)

        SHOWport()
        ShowTimerSettings()
        SHOW_SEQUENCE()
        SHOW_ACTIVEchannelGROUPS()


    End Sub
 
    '////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub DFADER_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The fader number comes from the digits in the sender's Name, so fader controls must be
        ' named with their index.
        Dim ptr As String = sender.name
        Dim FADERnr As Integer = ToInteger(ptr, 0, Integer.MaxValue, 0, True)

        ' In text mode a click inserts a reference to the fader's DMX output object instead of
        ' changing its value.
        If TEXTmode Then
            Dim CHindex As Integer = GetChannelIndex(FADERnr)
            INSERTtext(CHindex + ObjectNr.DMXOUT)
        Else 'normal mode
            ' A plain click does nothing; Ctrl must be held to type a value.
            If My.Computer.Keyboard.CtrlKeyDown = False Then Exit Sub
            Dim ret As String = InputBox("Enter DMX value", "Set DMX value")
            If ret.Trim <> "" Then
                ' Val reads the leading number and the result is clamped to 0..255. Examples:
                ' "300" gives 255, "-5" gives 0, and "abc" gives 0.
                Dim retVal As Integer = CInt(Math.Max(0, Math.Min(255, Val(ret))))
                FADER(FADERnr).VALUE_FORCED = retVal
            End If

        End If

    End Sub
   
    Private Sub DFADER_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ptr As String = sender.name
        Dim FADERnr As Integer = ToInteger(ptr, 0, Integer.MaxValue, 0, True)
        ' DMX_LAST_CLICKED is the 0-based channel index under this fader, and the lines below use
        ' it for both the scene arrays and the send (with +1).
        DMX_LAST_CLICKED = GetChannelIndex(FADERnr)

        Dim Value As Integer = FADER(FADERnr).Value
        ' Values are stored, flagged and sent only when they differ from the scene, so rewriting
        ' the same value neither marks the channel nor queues a send.
        If Value <> DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(DMX_LAST_CLICKED) Then
            DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(DMX_LAST_CLICKED) = Value
            DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(DMX_LAST_CLICKED) = 1
            If BLINDmode = False Then DMXFACEconsole.DMXface.SENDstack.AddDMXOUTchannel(DMX_LAST_CLICKED + 1, Value)
            CG(CHgroup).BackColor = COL_ON
            ' DMXgroup is the 0-based page, and the buttons are numbered from 1: page 1 lights
            ' cmdDMXgroup2, page 2 lights cmdDMXgroup3, and any other value lights cmdDMXgroup1.
            If DMXgroup = 1 Then
                cmdDMXgroup2.BackColor = COL_ON
            ElseIf DMXgroup = 2 Then
                cmdDMXgroup3.BackColor = COL_ON
            Else
                cmdDMXgroup1.BackColor = COL_ON
            End If
            pnlFADER(FADERnr).BackgroundImage = My.Resources.FADER_ON7
        End If
        ' The label is updated even when the value is unchanged.
        lbVALUE(FADERnr).Text = DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(DMX_LAST_CLICKED).ToString

    End Sub

   
    '////////////////////////////////////////////////////////////////////////////////////////////////////

    Private Sub DFADER_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ptr As String = sender.name
        Dim FADERnr As Integer = ToInteger(ptr, 0, Integer.MaxValue, 0, True)
        Try
            Dim CHindex As Integer = GetChannelIndex(FADERnr)
            ' Errors from the channel lookup or text lookup are swallowed, leaving txtINFO
            ' unchanged.
            txtINFO.Text = OBJECTtoTEXT(CHindex + ObjectNr.DMXOUT, False, "", False)

        Catch

        End Try

    End Sub

 
    Private Sub CmbSEQUENCE_MOUSEWHEEL(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbSEQUENCE.MouseWheel
        ' Marking the wheel event handled keeps the wheel from changing the selected sequence
        ' while the pointer is over the combo.
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    ''' <summary>
    ''' Buttons beyond the interface's port count are hidden; the rest are coloured by whether the
    ''' port exists on hardware.
    ''' </summary>
    Private Sub SHOW_ACTIVE_PORTS()

        '*********************************************************************
        'SHOW ACTIVE INPORTS
        '*********************************************************************
        For i As Integer = 0 To cmdIN.Count - 1
            If i < DMXFACEconsole.DMXface.INPORT.Length Then


                cmdIN(i).Visible = True


                If DMXFACEconsole.DMXface.INPORT(i).ON_HARDWARE Then
                    cmdIN(i).BackColor = COL_BLUE
                Else
                    cmdIN(i).BackColor = COL_NO_HARDWARE
                End If


            Else
                cmdIN(i).Visible = False
            End If

        Next
        '*********************************************************************
        'SHOW ACTIVE OUTPORT and FADER PORT
        '*********************************************************************
        For i As Integer = 0 To cmdSOUT.Count - 1
            If i < DMXFACEconsole.DMXface.OUTPORT.Length Then

                cmdOUT(i).Visible = True
                cmdSOUT(i).Visible = True


                If DMXFACEconsole.DMXface.OUTPORT(i).ON_HARDWARE Then
                    cmdOUT(i).BackColor = COL_BLUE
                    cmdSOUT(i).BackColor = COL_BLUE
                Else
                    cmdOUT(i).BackColor = COL_NO_HARDWARE
                    cmdSOUT(i).BackColor = COL_NO_HARDWARE
                End If

            Else
                cmdOUT(i).Visible = False
                cmdSOUT(i).Visible = False
            End If

        Next
    End Sub


    Private Sub SHOWchannelGROUPS()
        Dim tmp As Integer
        'DMXgroup is zero or 1 or 2
        For i As Integer = 0 To CG.Count - 1

            ' The start channel is 1-based: 16 per group plus 224 per page. Example: DMXgroup 1
            ' and i 2 give 32 + 1 + 224 = 257, labelled "DMX257-272".
            tmp = (i * 16) + 1 + (DMXgroup * 224)
            If tmp <= DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then
                CG(i).Visible = True
                CG(i).Text = "DMX" & tmp.ToString & "-" & (tmp + 15).ToString
                ' Groups starting above channel 512 get yellow text to set them apart from the
                ' first 512.
                If tmp <= 512 Then
                    CG(i).ForeColor = Color.White
                Else
                    CG(i).ForeColor = Color.Yellow
                End If
            Else
                CG(i).Visible = False
            End If


        Next

    End Sub

    ''' <summary>
    ''' With RESET every group and page button only gets its neutral colour back. Otherwise a button
    ''' is lit when any channel in its range is flagged. Any exception ends the update silently.
    ''' </summary>
    Private Sub SHOW_ACTIVEchannelGROUPS(Optional ByVal RESET As Boolean = False)

        Try
            cmdDMXgroup1.BackColor = COL_NIX
            cmdDMXgroup2.BackColor = COL_NIX
            cmdDMXgroup3.BackColor = COL_NIX

            For i As Integer = 0 To CG.Count - 1
                CG(i).BackColor = dCG.BackColor

                If RESET = False Then
                    For cht As Integer = 0 To 15
                        ' The index here is 0-based, which is why it is compared with <
                        ' DMX_LIMIT_TOTAL, while SHOWchannelGROUPS uses <= on 1-based numbers.
                        Dim chnr As Integer = (i * 16) + (DMXgroup * 224) + cht
                        If chnr < DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then

                            If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(chnr) = 1 Then
                                CG(i).BackColor = COL_ON
                                Exit For
                            End If
                        Else
                            Exit For
                        End If

                    Next cht
                End If
            Next
            If RESET Then Exit Sub
            ' The three page ranges 0-223, 224-447 and 448-671 match the 224-channel page offset,
            ' and each scan stops at the first flagged channel or at DMX_LIMIT_TOTAL.
            For ct As Integer = 0 To 223
                If ct < DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then
                    If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(ct) = 1 Then
                        cmdDMXgroup1.BackColor = COL_ON
                        Exit For
                    End If
                Else
                    Exit For
                End If
            Next ct

            For ct As Integer = 224 To 447
                If ct < DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then
                    If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(ct) = 1 Then
                        cmdDMXgroup2.BackColor = COL_ON
                        Exit For
                    End If
                Else
                    Exit For
                End If
            Next ct

            For ct As Integer = 448 To 671
                If ct < DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL Then
                    If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(ct) = 1 Then
                        cmdDMXgroup3.BackColor = COL_ON
                        Exit For
                    End If
                Else
                    Exit For
                End If
            Next ct

        Catch

        End Try
    End Sub

    'Change freq CHANNEL GROUPS
    Private Sub CG1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clearing DMX_LAST_CLICKED marks that no fader is selected after the group changes, and
        ' CHgroup is parsed from the sender's Name as for the faders.
        DMX_LAST_CLICKED = -1
        CHgroup = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)

        ' Shift flags the 16 channels of the newly selected group; unflagged ones first take their
        ' current value from DMX_Channels. Example: base index 16 reports "Channels 17 to 32
        ' activated".
        If My.Computer.Keyboard.ShiftKeyDown Then
            Dim CHbase As Integer = GetChannelIndex(0)
            For i As Integer = CHbase To CHbase + 15
                If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(i) = 0 Then
                    DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(i) = DMXFACEconsole.DMXface.DMX_Channels(i).VALUE
                    DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(i) = 1
                End If
            Next
            txtINFO.Text = "Channels " & CStr(CHbase + 1) & " to " & CStr(CHbase + 16) & " activated"
            SHOW_ACTIVEchannelGROUPS()

        End If

        ' Ctrl only clears the flags and keeps the stored values. When Shift and Ctrl are both
        ' held, this runs after the Shift block, so the channels end up released.
        If My.Computer.Keyboard.CtrlKeyDown Then
            Dim CHbase As Integer = GetChannelIndex(0)
            For i As Integer = CHbase To CHbase + 15
                DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(i) = 0
            Next
            txtINFO.Text = "Channels " & CStr(CHbase + 1) & " to " & CStr(CHbase + 16) & " released"
            SHOW_ACTIVEchannelGROUPS()

        End If

        SHOW_DMX_Channel_Data()
    End Sub

    'Return channelIndex in Group(0-15) or -1 if failed
    Private Function IsCHANNELinGROUP(ByVal reqDMXchannel As Integer) As Integer
        ' Both the base and reqDMXchannel are 0-based channel indices. Example: CHgroup 2 and
        ' DMXgroup 1 give base 256, so 260 returns 4, while 255 and 272 return -1.
        Dim groupCHANNELbase As Integer = (CHgroup * 16) + (DMXgroup * 224)

        If groupCHANNELbase > reqDMXchannel Then
            Return -1
        ElseIf groupCHANNELbase + 15 < reqDMXchannel Then
            Return -1
        Else
            Return reqDMXchannel - groupCHANNELbase
        End If
    End Function

 
    Private Sub SHOW_DMX_Channel_Data()

        ' Before the form is shown, or while fewer than 16 channels exist, the faders are left as
        ' they are.
        If isSHOWN = False OrElse DMXFACEconsole.DMXface.DMX_Channels.Count < 16 Then Exit Sub

        '*************************************
        'SET CURRENT VALUES TO SCENE-DATA
        '*************************************
        Dim tmp As Integer
        For i As Integer = 0 To FADER.Count - 1
            tmp = GetChannelIndex(i)
            FADER(i).Text = DMXFACEconsole.DMXface.DMX_Channels(tmp).TEXT
            Try
                ' An error while setting a fader's value is ignored, and the other faders are
                ' still filled.
                FADER(i).Value = DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(tmp)
            Catch
            End Try
            ' Labels show the 1-based channel number, and their text colour is chosen to contrast
            ' with the Color_SETTING background.
            lbCHANNEL(i).Text = "C" & (tmp + 1).ToString
            If My.Settings.Color_SETTING = Color.Black Then
                lbCHANNEL(i).ForeColor = Color.White
            Else
                lbCHANNEL(i).ForeColor = Color.Black
            End If
            lbCHANNEL2(i).Text = lbCHANNEL(i).Text
        Next

        LbVALUES_SHOW()

    End Sub

    Private Sub CmdDMXgroup1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDMXgroup1.Click
        ' Each button passes its 0-based page and the current Shift and Ctrl states to
        ' SHOW_DMXGROUP.
        SHOW_DMXGROUP(0, My.Computer.Keyboard.ShiftKeyDown, My.Computer.Keyboard.CtrlKeyDown)

    End Sub
    Private Sub CmdDMXgroup2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDMXgroup2.Click
        SHOW_DMXGROUP(1, My.Computer.Keyboard.ShiftKeyDown, My.Computer.Keyboard.CtrlKeyDown)

    End Sub
    Private Sub CmdDMXgroup3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDMXgroup3.Click
        SHOW_DMXGROUP(2, My.Computer.Keyboard.ShiftKeyDown, My.Computer.Keyboard.CtrlKeyDown)

    End Sub

End Class
