' Runs the scene button grid and the command buttons around it on the console form. A mouse-down
' on a scene button is routed by the current AKTION mode: it loads that scene to output, stores
' the current scene into it, or appends it to the link list. Ctrl-drag sets MoveObjectFromIDX on
' mouse-down, and mouse-up turns it into a move order. The handlers share form state (AKTION,
' TEXTmode, BLINDmode, LastSceneNrClicked and DMXFACEconsole.LINKSCENES), so the save and link
' buttons only arm a mode that the next scene click completes. Device work is wrapped in
' EndTIMER/StartTIMER pairs.
Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form







#Region "definition of system colors"


#End Region


  
#Region "Edit PROGRAM"

#End Region

    ''' <summary>
    ''' BTNNR is the zero-based button index; the device calls, the timeline entry and
    ''' LastSceneNrClicked use the one-based scene number BTNNR + 1.
    ''' </summary>
    Private Sub DCHBUTT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dCHBUTT.MouseDown
        Dim SHIFTkey As Boolean = False
        Dim ALTkey As Boolean = False
        Dim BTNNR As Integer

        If My.Computer.Keyboard.ShiftKeyDown = True Then
            SHIFTkey = True
        End If

        If My.Computer.Keyboard.AltKeyDown = True Then
            ALTkey = True
        End If

        ' Val reads the digits from the fourth character of the control name onward, so a name
        ' with a three-letter prefix followed by "12" gives index 12.
        BTNNR = Val(Mid(sender.name, 4))

        ' Ctrl takes precedence over every other mode: the click only records the source button
        ' for the move completed in MouseUp.
        If My.Computer.Keyboard.CtrlKeyDown = True Then
            ' start move the object
            MoveObjectFromIDX = BTNNR
            Me.Cursor = Cursors.NoMove2D
            Exit Sub
        Else
            MoveObjectFromIDX = -1 ' no object is selected
        End If

        BTNNR = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        ' Text mode is one-shot: this click only attaches text to the button, and the mode is then
        ' switched off.
        If TEXTmode = True Then
            INSERTtext(BTNNR + 0)
            TEXTmode = False
            Exit Sub
        End If

        'LINK MODE PART II
        If SHIFTkey = True Then
            ' Shift-click in load mode first runs the link handler, which switches AKTION to
            ' LINK_SCENE, so the Select below appends this same button as the first linked scene.
            If AKTION = AKTIONEN.LOAD_SCENE Then
                CmdSZlink_Click(sender, Nothing)
            End If
        ElseIf ALTkey = True Then
            ' Alt-click in load mode runs the save handler, which arms SAVE_SCENE unless
            ' CompileTimerSettings returns True, so the Select below stores the current scene
            ' straight into this button.
            If AKTION = AKTIONEN.LOAD_SCENE Then
                CmdSAVEchanges_Click(sender, Nothing)
            End If
        End If

        Select Case AKTION

            Case AKTIONEN.LOAD_SCENE
                ' When the timeline is open and accepts external calls, the click is also recorded
                ' there, e.g. button index 4 is added as "S5".
                If IsNothing(FrmTIMELINE) = False Then
                    If FrmTIMELINE.chkEXTERNALcalls.Checked = True Then
                        FrmTIMELINE.ADD_SZENEorPROGRAM("S" & (BTNNR + 1).ToString, False)
                    End If
                End If

                DMXFACEconsole.EndTIMER()

                'LOAD SCENE WITH ID BTNNR
                If BLINDmode = False Then
                    If ChkSupressFade.Checked = False Then
                        DMXFACEconsole.DMXface.CallSCENE(BTNNR + 1)
                    Else
                        DMXFACEconsole.DMXface.CallSceneWithSubmaster(BTNNR + 1, 255, 0)
                    End If
                End If

                'check for GOTOS
                GETcurrentPROGRAMData(BTNNR + 1, ADDszeneMODE)


                ' LastSceneNrClicked is one-based and 0 means none, so the previous highlight sits
                ' at index LastSceneNrClicked - 1; the bounds check skips numbers that no longer
                ' match a button.
                If LastSceneNrClicked > 0 And LastSceneNrClicked <= CHB.Count Then
                    CHB(LastSceneNrClicked - 1).SetFixColor = BTNnormal
                End If

                CHB(BTNNR).SetFixColor = BTNhigh

                DMXFACEconsole.StartTIMER()


                'Remove the focus from text box !!!!
                pnlBUTTON.Focus()

                'Update Fadevalues
                frmDMXpatch.SHOWFaders()

                ' Loading empties the link list so an earlier selection does not carry into the
                ' next link.
                ReDim DMXFACEconsole.LINKSCENES(-1)
            Case AKTIONEN.SAVE_SCENE

                DMXFACEconsole.EndTIMER()

                ' The undo entry is taken before the target scene is overwritten.
                UNDO_Add(0 + BTNNR, "") 'mark a undo search

                ' The target's own text is copied into the current scene first, so COPY_SCENE
                ' keeps the stored label instead of replacing it.
                DMXFACEconsole.DMXface.currentSCENE.TEXT = DMXFACEconsole.DMXface.SCENE(BTNNR).TEXT
                DMXFACEconsole.DMXface.COPY_SCENE(DMXFACEconsole.DMXface.currentSCENE, DMXFACEconsole.DMXface.SCENE(BTNNR))
                DMXFACEconsole.DMXface.SAVE_SCENE(BTNNR)
                LbVALUES_SHOW()

                'update Buttons
                SHOW_SceneButtons(BTNnormal)
                CHB(BTNNR).SetFixColor = BTNhigh
                ' Saving is one-shot; after one store the form returns to load mode.
                AKTION = AKTIONEN.LOAD_SCENE


                If DMXFACEconsole.DMXface.SCENE(BTNNR).TEXT = "" Then
                    INSERTtext(BTNNR + 0)
                End If

                DMXFACEconsole.StartTIMER()
                ReDim DMXFACEconsole.LINKSCENES(-1)

            Case AKTIONEN.LINK_SCENE

                CHB(BTNNR).SetLockedColor = BTNselect

                ' Grows the list by one slot and appends the one-based scene number; clicking the
                ' same button twice appends it twice.
                ReDim Preserve DMXFACEconsole.LINKSCENES(DMXFACEconsole.LINKSCENES.Count())
                DMXFACEconsole.LINKSCENES(DMXFACEconsole.LINKSCENES.Count - 1) = BTNNR + 1
        End Select

        gpPROGRAM.Text = "Selected SCENE: " & (BTNNR + 1).ToString

        LastSceneNrClicked = (BTNNR + 1)

    End Sub

    ''' <summary>
    ''' No Handles clause, so this runs only where it is wired up elsewhere; it shows the button's
    ''' description in the info box.
    ''' </summary>
    Private Sub DCHBUTT_MouseHover(ByVal sender As Object)
        Dim BTNNR As Integer = Val(Mid(sender.name, 4))

        txtINFO.Text = OBJECTtoTEXT(BTNNR + 0, False, "", False)

    End Sub

#Region "Move scene buttons"
    ''' <summary>
    ''' The mouse-up position is relative to the source button, so adding that button's Location
    ''' gives container coordinates for hit-testing every button. Points exactly on an edge miss
    ''' because of the strict comparisons, and a release over no button cancels the move.
    ''' </summary>
    Private Sub DCHBUTT_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dCHBUTT.MouseUp

        'set normal cursor
        Me.Cursor = Cursors.Default

        If MoveObjectFromIDX >= 0 Then
            Dim I As Integer
            Dim ENDX As Integer = -1
            Dim ABSX As Integer = e.X + CHB(MoveObjectFromIDX).Location.X
            Dim ABSY As Integer = e.Y + CHB(MoveObjectFromIDX).Location.Y

            For I = 0 To CHB.Count - 1
                If ABSX > CHB(I).Location.X And ABSX < CHB(I).Location.X + CHB(I).Width Then
                    If ABSY > CHB(I).Location.Y And ABSY < CHB(I).Location.Y + CHB(I).Height Then
                        ENDX = I
                        Exit For
                    End If
                End If
            Next
            If ENDX = -1 Then
                MoveObjectFromIDX = -1
                Exit Sub
            End If
            MoveObjects_Add(0 + MoveObjectFromIDX, 0 + ENDX, "") ' set move order

        End If


    End Sub
#End Region


#Region "Color Show"
    ''' <summary>
    ''' Only channels flagged in the current scene are zeroed, and they are sent as 0 unless blind
    ''' mode is on; unflagged channels keep their values.
    ''' </summary>
    Private Sub CmdtoZERO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdtoZERO.Click
        Dim CHANNEL As Integer
        For CHANNEL = 0 To DMXFACEconsole.DMXface.currentSCENE.CHANNELflag.Count - 1
            If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(CHANNEL) > 0 Then
                DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(CHANNEL) = 0
                If BLINDmode = False Then
                    DMXFACEconsole.DMXface.SENDstack.AddDMXOUTchannel(CHANNEL + 1, 0)
                End If
            End If
        Next CHANNEL
        SHOW_DMX_Channel_Data()

        'change bar
        txtFADEtime.Text = DMXFACEconsole.DMXface.GetFadeStringFrom10tel(DMXFACEconsole.DMXface.currentSCENE.FADEtime)

    End Sub

    Private Sub CmdADDszeneMODE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdADDszeneMODE.Click
        ADDszeneMODE = Not ADDszeneMODE
    End Sub

    ''' <summary>
    ''' The blackout depends on the two checkboxes: both call CALL_OLD(0); DMX alone sends 0 only to
    ''' channels whose value is above 0; port alone clears every bit selected by mask 65535, the low
    ''' 16 bits.
    ''' </summary>
    Private Sub CmdALLOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdALLOFF.Click
        Dim I As Integer 'BUTTONNR
        DMXFACEconsole.DMXface.currentSCENE.Clear()

        For I = 0 To CHB.Count - 1
            CHB(I).SetFixColor = BTNnormal
        Next I

        'BLACKOUT : force all dimmer to zero
        'Clear all data
        If BLINDmode = False Then
            If chkALLOFFdmx.Checked = True And chkALLOFFport.Checked = True Then
                DMXFACEconsole.DMXface.CALL_OLD(0)
            ElseIf chkALLOFFdmx.Checked = True Then
                For I = 0 To DMXFACEconsole.DMXface.DMX_Channels.Count - 1
                    If DMXFACEconsole.DMXface.DMX_Channels(I).VALUE > 0 Then
                        DMXFACEconsole.DMXface.SENDstack.AddDMXOUTchannel(I + 1, 0)
                    End If
                Next
            ElseIf chkALLOFFport.Checked = True Then
                DMXFACEconsole.DMXface.SET_OUTPORTbyBITMASK(0, 65535UI)
            End If
        End If

        'reset media player
        If IsNothing(RefToMEDIA_PLAYER) = False Then
            RefToMEDIA_PLAYER.PLAYER_RESET()
        End If


        ' Any pending save, link or text mode is dropped, so the next scene click loads normally.
        AKTION = AKTIONEN.LOAD_SCENE


        TEXTmode = False

        'update Text
        SHOW_SEQUENCE()

        'Timer reset
        ShowTimerSettings()

        'Update Port values  - set to zero - discover controlling program
        SHOW_DMX_Channel_Data()
        'change bar
        txtFADEtime.Text = DMXFACEconsole.DMXface.GetFadeStringFrom10tel(DMXFACEconsole.DMXface.currentSCENE.FADEtime)

        'show PUSH buttons
        SHOWport()

        'scene buttons off
        SHOW_SceneButtons(BTNnormal)
        SHOW_ACTIVEchannelGROUPS(True)

        'Update Fadevalues
        'Update Fadevalues
        frmDMXpatch.SHOWFaders()

    End Sub

    ''' <summary>
    ''' Toggles between load and link mode. Ending link mode with at least one scene selected opens
    ''' the link dialog, positions it, then calls INITLIST to fill it from LINKSCENES.
    ''' </summary>
    Private Sub CmdSZlink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSZlink.Click

        Select Case AKTION
            Case AKTIONEN.LOAD_SCENE
                'start LINK Example - set focus to source
                AKTION = AKTIONEN.LINK_SCENE
                ReDim DMXFACEconsole.LINKSCENES(-1)

            Case AKTIONEN.LINK_SCENE
                'end link example - set focus to dest
                AKTION = AKTIONEN.LOAD_SCENE
                If DMXFACEconsole.LINKSCENES.Count() < 1 Then

                    SHOW_SceneButtons(BTNnormal)

                Else
                    FrmSCENElink.Show()
                    SET_WINDOW_LOCATION(FrmSCENElink, My.Settings.frmLOCATION_SCENE_LINK)

                    FrmSCENElink.INITLIST()

                    SHOW_SceneButtons(BTNnormal)
                End If
                'link scene - plug destination
        End Select
    End Sub


    ''' <summary>
    ''' Pressing again while save is armed cancels it. Otherwise the buttons are armed for saving,
    ''' and the fade time typed in the text box is parsed into the current scene.
    ''' </summary>
    Private Sub CmdSAVEchanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSAVEchanges.Click

        DMXFACEconsole.EndTIMER()
        Select Case AKTION
            Case AKTIONEN.SAVE_SCENE
                SHOW_SceneButtons(BTNnormal)
                AKTION = AKTIONEN.LOAD_SCENE
            Case Else
                'a) save hot programmed scenes
                If CompileTimerSettings() = True Then
                    ' When CompileTimerSettings returns True, arming is skipped, but the jump
                    ' still reaches StartTIMER, so the timer is restarted on every path.
                    GoTo DROPOUT
                End If

                Dim SZ As Integer
                For SZ = 0 To DMXFACEconsole.DMXface.SCENE.Length - 1
                    ' Loops over the scene array but indexes CHB, so it expects one button for
                    ' each scene; the highlighted button keeps its color.
                    If CHB(SZ).BackColor <> BTNhigh Then CHB(SZ).SetLockedColor = BTNsaveSZ
                Next

                AKTION = AKTIONEN.SAVE_SCENE
                'change bar
                DMXFACEconsole.DMXface.GetFade10telByString(txtFADEtime.Text, DMXFACEconsole.DMXface.currentSCENE.FADEtime)

        End Select
DROPOUT:
        DMXFACEconsole.StartTIMER()
    End Sub

    ''' <summary>
    ''' A plain click releases every channel from the current scene. Shift-click flags every channel
    ''' and captures its current live value, so the current scene takes over the present output.
    ''' </summary>
    Private Sub CmdRELEASE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRELEASE.Click
        Dim CASE_ As Integer = 0

        If My.Computer.Keyboard.ShiftKeyDown = True Then
            CASE_ = 3
        End If

        Select Case CASE_
            Case 0
                'release all
                Dim CH As Integer
                For CH = 0 To DMXFACEconsole.DMXface.DMX_Channels.Length - 1
                    DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(CH) = 0
                Next
                frmDMXpatch.SHOWFaders()
                txtINFO.Text = "All channels released"
            Case 3
                'activate all
                Dim CH As Integer
                For CH = 0 To DMXFACEconsole.DMXface.DMX_Channels.Length - 1
                    DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(CH) = 1
                    DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(CH) = DMXFACEconsole.DMXface.DMX_Channels(CH).VALUE
                Next
                txtINFO.Text = "All channels activated"
        End Select


        ' Group display is refreshed with True after a release and False after an activate.
        If CASE_ = 0 Then
            SHOW_ACTIVEchannelGROUPS(True)
        Else
            SHOW_ACTIVEchannelGROUPS(False)
        End If
        SHOW_DMX_Channel_Data()

    End Sub

    ''' <summary>
    ''' Toggles the block state by reading the device's STATUS flag rather than a local copy.
    ''' </summary>
    Private Sub CmdBLOCKNEXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBLOCKNEXT.Click
        If DMXFACEconsole.DMXface.STATUS.TIMERblock = False Then
            DMXFACEconsole.DMXface.SET_TIMERblock_ON()
        Else
            DMXFACEconsole.DMXface.SET_TIMERblock_OFF()
        End If
    End Sub
#End Region

    Private Sub CmdTEXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTEXT.Click
        If TEXTmode = False Then
            TEXTmode = True
        Else
            TEXTmode = False
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern as the block button, driven by STATUS.DMXreadMODE.
    ''' </summary>
    Private Sub CmdDMXreadMODE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDMXreadMODE.Click
        If DMXFACEconsole.DMXface.STATUS.DMXreadMODE = False Then
            DMXFACEconsole.DMXface.SET_DMXreadmode_ON()
        Else
            DMXFACEconsole.DMXface.SET_DMXreadmode_OFF()
        End If

    End Sub

    ''' <summary>
    ''' Like TxtNEXTCALL_Leave, this has no Handles clause; both recompile the timer settings when
    ''' focus leaves the field, and ignore the result.
    ''' </summary>
    Private Sub CmbPROGTIME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        CompileTimerSettings()
    End Sub

    Private Sub TxtNEXTCALL_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        CompileTimerSettings()
    End Sub

    ''' <summary>
    ''' The program and trigger editors are disposed and set to Nothing according to CLOSEsingle.
    ''' The data translation, network and timeline forms are closed on every call, and errors from
    ''' closing forms that are not loaded are swallowed.
    ''' </summary>
    Sub FORCE_CLOSE_EDITORS(Optional ByVal CLOSEsingle As CLOSEoption = CLOSEoption.CLOSE_ALL)

        'close dialogs
        If CLOSEsingle = CLOSEoption.CLOSE_ALL Or CLOSEsingle = CLOSEoption.CLOSE_PROGRAMonly Then
            If IsNothing(PROGRAMMEDITOR) = False Then
                PROGRAMMEDITOR.Dispose()
                PROGRAMMEDITOR = Nothing
            End If
        End If

        'close triggers
        If CLOSEsingle = CLOSEoption.CLOSE_ALL Or CLOSEsingle = CLOSEoption.CLOSE_TRIGGERonly Then
            If IsNothing(TRIGGEReditor) = False Then
                TRIGGEReditor.Dispose()
                TRIGGEReditor = Nothing
            End If
        End If
        'close file converter
        If IsNothing(FrmDATAtranslation) = False Then
            FrmDATAtranslation.Close()
        End If
        'close network setup
        Try
            FrmNETWORKsetup.Close()
        Catch
        End Try

        Try

            'timeline needs to be cleared
            FrmTIMELINE.Close()
        Catch ex As Exception
            'not loaded
        End Try

    End Sub



    ''' <summary>
    ''' DoEvents repaints the info box during long work, but it also lets other queued handlers run
    ''' before this returns.
    ''' </summary>
    Sub SHOW_PROGRESS(ByVal TEXT As String)
        'set new info
        txtINFO.Text = TEXT

        ' UPDATE FORM
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Both setup menu entries call Save_Setup; only the Boolean differs, False here and True for
    ''' MnuSaveSetupbefore555.
    ''' </summary>
    Private Sub MnuSaveSetupfrom555_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSaveSetupfrom555.Click
        Save_Setup(False)
    End Sub

    Private Sub MnuSaveSetupbefore555_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSaveSetupbefore555.Click
        Save_Setup(True)
    End Sub
End Class
