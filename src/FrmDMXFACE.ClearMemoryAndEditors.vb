' Wipes the controller's stored objects and opens the editor and status windows from the main
' console form's menus. Each clear routine follows the same pattern: reset an in-memory entry,
' save it to the controller, show progress in txtINFO and pump messages, then stop at the first
' non-OK COMM_ERRORS result and return it. MnuClearEntireMemory_Click chains these routines in a
' fixed order and then optionally restores the base setup. Most menu handlers first require either
' offline mode or a loaded scene array with an open channel. The rest handle the scene timer-call
' list, DMX channel flag and value toggles, and input buttons.
Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

#Region "CLEAR_MEMORY"
    ''' <summary>
    ''' The result is returned through the function name, so the GoTo keeps the failing SAVE_SCENE
    ''' code as the result. With no scenes, only the texts are saved. Example: if scene 4 fails,
    ''' scenes 5 and later and the texts are not touched.
    ''' </summary>
    Public Function CLEAR_SCENES() As COMM_ERRORS

        ' clear all existing scenes
        ' Disable the watchdog TIMER while updating the existing scenes
        Dim i As Integer = 0
        EndTIMER()                          ' disable tiimer

        For i = 0 To DMXFACEconsole.DMXface.SCENE.Length - 1
            ' Each scene is rebuilt with one slot per DMX channel, so the scene size always
            ' matches DMX_Channels.
            DMXFACEconsole.DMXface.SCENE(i).Initialize(DMXFACEconsole.DMXface.DMX_Channels.Length, -1)
            ' The progress text is 1-based, so index 0 shows as "Delete scene: 1".
            Me.txtINFO.Text = "Delete scene: " & CStr(i + 1)
            Application.DoEvents()
            CLEAR_SCENES = DMXFACEconsole.DMXface.SAVE_SCENE(i)
            If CLEAR_SCENES <> COMM_ERRORS.OK Then
                StartTIMER()                                        ' start timer again
                GoTo endfunc
            End If
        Next i

        Me.txtINFO.Text = "Clear scene texts"
        Application.DoEvents()
        ' Scene texts are saved once, after every scene was written without error; their result
        ' becomes the function result.
        CLEAR_SCENES = DMXFACEconsole.DMXface.SAVE_SCENE_TEXTS
        StartTIMER()
        Me.txtINFO.Text = "All scenes cleared"
endfunc:
    End Function

    ''' <summary>
    ''' Same pattern as CLEAR_SCENES. Here the progress text is written only after a successful
    ''' save, so a failing trigger is never shown.
    ''' </summary>
    Private Function CLEAR_TRIGGERS() As COMM_ERRORS
        Dim i As Integer
        EndTIMER()                          ' disable tiimer

        For i = 0 To DMXFACEconsole.DMXface.TRIGGER.Length - 1
            DMXFACEconsole.DMXface.TRIGGER(i).Clear()
            DMXFACEconsole.DMXface.TRIGGER(i).TEXT = ""
            CLEAR_TRIGGERS = DMXFACEconsole.DMXface.SAVE_TRIGGER(i)
            If CLEAR_TRIGGERS <> COMM_ERRORS.OK Then
                StartTIMER()                                        ' start timer again
                GoTo endfunc
            End If
            Me.txtINFO.Text = "Delete trigger: " & CStr(i + 1)
            Application.DoEvents()
        Next i

        Me.txtINFO.Text = "Delete trigger texts"
        Application.DoEvents()
        CLEAR_TRIGGERS = DMXFACEconsole.DMXface.SAVE_TRIGGER_TEXTS
        StartTIMER()
        Me.txtINFO.Text = "All triggers cleared"
endfunc:
    End Function

    ''' <summary>
    ''' The result is that of SAVE_PROGRAM_TEXTS; the task clear and save that follow do not change
    ''' it.
    ''' </summary>
    Private Function CLEAR_PROGRAMS() As COMM_ERRORS

        EndTIMER()                          ' disable timer

        Dim i As Integer
        For i = 0 To DMXFACEconsole.DMXface.PROGRAM.Length - 1
            ' Each program is reinitialised with its own index.
            DMXFACEconsole.DMXface.PROGRAM(i).Initialize(i)
            DMXFACEconsole.DMXface.PROGRAM(i).TEXT = ""
            CLEAR_PROGRAMS = DMXFACEconsole.DMXface.SAVE_PROGRAM(i)
            If CLEAR_PROGRAMS <> COMM_ERRORS.OK Then
                StartTIMER()                                        ' start timer again
                GoTo endfunc
            End If
            Me.txtINFO.Text = "Delete program: " & CStr(i + 1)
            Application.DoEvents()
        Next i

        Me.txtINFO.Text = "Clear program texts"
        Application.DoEvents()
        CLEAR_PROGRAMS = DMXFACEconsole.DMXface.SAVE_PROGRAM_TEXTS
        Me.txtINFO.Text = "Clear tasks"
        Application.DoEvents()
        ' Tasks are cleared and saved only after every program and the program texts were saved,
        ' and both calls use the SETUP object.
        DMXFACEconsole.DMXface.CLEAR_TASKS(DMXFACEconsole.DMXface.SETUP)
        DMXFACEconsole.DMXface.SAVE_TASKS(DMXFACEconsole.DMXface.SETUP)
        StartTIMER()                                        ' start timer again
        Me.txtINFO.Text = "All programs cleared"
endfunc:
    End Function

    ''' <summary>
    ''' Only on success is SEQUENCEStoCOMBO called, after the timer has been restarted.
    ''' </summary>
    Private Function CLEAR_IR_SEQUENCES() As COMM_ERRORS
        EndTIMER()                          ' disable timer
        Dim i As Integer
        For i = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
            DMXFACEconsole.DMXface.SEQUENCE(i).Clear()
            DMXFACEconsole.DMXface.SEQUENCE(i).TEXT = ""
            Me.txtINFO.Text = "Delete sequence: " & CStr(i + 1)
            Application.DoEvents()
            CLEAR_IR_SEQUENCES = DMXFACEconsole.DMXface.SAVE_SEQUENCE(i)
            If CLEAR_IR_SEQUENCES <> COMM_ERRORS.OK Then
                StartTIMER()                                        ' start timer again
                GoTo endfunc
            End If
        Next i

        Me.txtINFO.Text = "Delete sequence texts"
        Application.DoEvents()
        CLEAR_IR_SEQUENCES = DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXTS
        StartTIMER()                                        ' start timer again
        Me.txtINFO.Text = "All sequences cleared"
        Call SEQUENCEStoCOMBO()
endfunc:
    End Function

    Private Function Clear_TIMELINES() As COMM_ERRORS

        ' Firmware below 5.02 returns OK, so the full-memory clear goes on to the next step.
        If DMXFACEconsole.DMXface.Version < 5.02F Then Return COMM_ERRORS.OK
        Dim i As Integer = 0
        Do
            ' Missing entries are created before use. The loop runs over the controller's
            ' TIMELINE_MAX timelines. Unlike the other clear routines, this one does not stop or
            ' restart the timer.
            If IsNothing(DMXFACEconsole.DMXface.TIMELINE(i)) Then DMXFACEconsole.DMXface.TIMELINE(i) = New ClsTIMELINE
            DMXFACEconsole.DMXface.TIMELINE(i).Initialize(-1)
            Me.txtINFO.Text = "Delete timeline " & CStr(i + 1)
            Application.DoEvents()
            Clear_TIMELINES = DMXFACEconsole.DMXface.SAVE_TIMELINE(i)
            If Clear_TIMELINES <> COMM_ERRORS.OK Then Exit Function
            i += 1
        Loop Until i >= DMXFACEconsole.DMXface.TIMELINE_MAX
        Clear_TIMELINES = COMM_ERRORS.OK
    End Function

    Private Function Clear_LCD_DATA() As COMM_ERRORS

        ' LCD pages exist only from firmware 5.04. Older versions report OK so the caller
        ' continues.
        If DMXFACEconsole.DMXface.Version < 5.04F Then Return COMM_ERRORS.OK
        Dim i As Integer = 0

        For i = 0 To DMXFACEconsole.DMXface.LCD_MAX_PAGES - 1
            DMXFACEconsole.DMXface.LCD_DATA.LCDpage(i).Intialize(-1)
            DMXFACEconsole.DMXface.LCD_DATA.LCDpage(i).TEXT = ""
            ' Unlike the other routines, this progress text is 0-based: page 0 shows as "Delete
            ' LCD data 0".
            Me.txtINFO.Text = "Delete LCD data " & i
            Application.DoEvents()
            Clear_LCD_DATA = DMXFACEconsole.DMXface.SAVE_LCDPAGE(i)
            If Clear_LCD_DATA <> COMM_ERRORS.OK Then Exit Function
        Next i
        Clear_LCD_DATA = COMM_ERRORS.OK
    End Function
    Private Sub MnuClearEntireMemory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearEntireMemory.Click

        ' Runs only in offline mode, or when scenes are loaded and the channel is open. Otherwise
        ' the click does nothing.
        If Not DMXFACEconsole.DMXface.OfflineMode AndAlso (DMXFACEconsole.DMXface.SCENE.Count = 0 Or CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN) Then Exit Sub

        If MsgBox("Clear entire DMXface memory", MsgBoxStyle.OkCancel, "Are you shure") = MsgBoxResult.Cancel Then Exit Sub
        EndTIMER()                          ' disable timer
        ' The same LCD_SEND_SHUTUP(120) call is sent twice, with the timer already stopped.
        DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(120)
        DMXFACEconsole.DMXface.LCD_SEND_SHUTUP(120)

        'CLEAR ALL TEXTS
        Me.txtINFO.Text = "Clearing all texts and tables"
        Application.DoEvents()
        ' Steps run in order: texts, triggers, scenes, programs, sequences, timelines, LCD pages,
        ' then data tables. The first failing step shows its message and skips everything after
        ' it.
        DMXFACEconsole.DMXface.CLEAR_ALL_TEXTS()
        If CLEAR_TRIGGERS() <> COMM_ERRORS.OK Then
            MsgBox("Delete triggers - Communication problem", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        If CLEAR_SCENES() <> COMM_ERRORS.OK Then
            MsgBox("Delete scenes - Communication problem", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        If CLEAR_PROGRAMS() <> COMM_ERRORS.OK Then
            MsgBox("Delete programs - Communication problem", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        If CLEAR_IR_SEQUENCES() <> COMM_ERRORS.OK Then
            MsgBox("Delete sequences - Communication problem", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        If Clear_TIMELINES() <> COMM_ERRORS.OK Then
            MsgBox("Delete timeline - Communication problem", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        If Clear_LCD_DATA() <> COMM_ERRORS.OK Then
            MsgBox("Delete LCD data- Communication problem", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If

        Dim I As Integer
        ' Each data table is reset with its own index before SAVE_TABLE is called with 1.
        For I = 0 To DMXFACEconsole.DMXface.DATA_TABLE.Count - 1
            Me.txtINFO.Text = "Delete datatable " & CStr(I)
            Application.DoEvents()
            DMXFACEconsole.DMXface.DATA_TABLE(I).INITIALIZE(I)
            DMXFACEconsole.DMXface.SAVE_TABLE(I, 1)
        Next I

        ' The scene buttons and channel display are refreshed from the cleared memory before the
        ' timer starts again.
        SHOW_SceneButtons(BTNnormal)                  ' SHOW SCENE BUTTONS
        SHOW_DMX_Channel_Data()
        Application.DoEvents()
        StartTIMER()                                                  ' start timer again


        If MsgBox("Do you want to restore the base settings?", MsgBoxStyle.OkCancel, "Setup restore") <> MsgBoxResult.Cancel Then
            ' SET_DEFAULT takes the model name as text. When MIDI is nonzero it sets the second
            ' port mode; DALI is checked only when MIDI is 0.
            DMXFACEconsole.DMXface.SETUP.SET_DEFAULT(DMXFACEconsole.DMXface.DMXfaceModell.ToString())
            If DMXFACEconsole.DMXface.MIDI <> 0 Then
                DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = &H1E
            ElseIf DMXFACEconsole.DMXface.DALI <> 0 Then
                DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE = &H28
            End If
            ' The setup is saved only if the user confirmed the restore. The connection label and
            ' editor closing below run in both cases.
            DMXFACEconsole.DMXface.SAVE_SETUP(DMXFACEconsole.DMXface.SETUP, False)
            Me.txtINFO.Text = "Setup restored"
        End If
        Me.lbCONNECTION.Text = DMXFACEconsole.DMXface.GET_CONNECTIONasString()
        Me.lbCONNECTION.BackColor = Color.Black
        FORCE_CLOSE_EDITORS(CLOSEoption.CLOSE_ALL)
    End Sub

#End Region

#Region "SHOW_BASIC_SETTINGS"
    Private Sub MnuShowPropertys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowPropertys.Click

        Dim text As String = ""                                             ' box with propertys
        If DMXFACEconsole.DMXface.OfflineMode Then
            text = "Offline mode, using a " & DMXFACEconsole.DMXface.DMXfaceModell.ToString()
        ElseIf DMXFACEconsole.DMXface.SCENE.Count = 0 Or CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN Then
            text = "Controller is not connected, you need a DMXface online to use the program"
        ElseIf DMXFACEconsole.DMXface.GET_SERIALNUMBER() = COMM_ERRORS.OK Then   ' GET SERIAL NUMBER
            ' On success the text shows Kennung, then the serial number. If the read fails, the
            ' message box stays empty.
            text = DMXFACEconsole.DMXface.Kennung & vbNewLine & "Serial Number:" & DMXFACEconsole.DMXface.SerienNummer & text
        End If
        MsgBox(text)
    End Sub


    Private Sub MnuReadStatusRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReadStatusRegister.Click

        Dim text As String = "Controller is not connected, you need a DMXface online to use the program"

        If DMXFACEconsole.DMXface.GET_HARDWARESTATUS() = COMM_ERRORS.OK Then
            ' HARDWARE_STATUS is a hex string, turned into a number by Val with an "&H" prefix.
            Dim STATUS As Integer = CInt(Val("&H" & DMXFACEconsole.DMXface.HARDWARE_STATUS))
            text = "Hardware Status: " & DMXFACEconsole.DMXface.HARDWARE_STATUS & vbNewLine

            ' The masks are bits 16, 19, 20 and 21, the low byte of the third byte. Example:
            ' status "110000" gives &H110000, which sets &H10000 and &H100000, so the PLL and RTC
            ' lines are listed.
            If (STATUS And 65536) <> 0 Then text &= "0x01: PLL STARTUP TIMEOUT" & vbNewLine
            If (STATUS And 524288) <> 0 Then text &= "0x08: WIZNET SPI STUCK" & vbNewLine
            If (STATUS And 1048576) <> 0 Then text &= "0x10: I2C RTC CHIP TIMEOUT" & vbNewLine
            If (STATUS And 2097152) <> 0 Then text &= "0x20: was set to default setup" & vbNewLine
            ' The flash write count is shown whenever the status read succeeds, even when no flag
            ' bit is set.
            text &= "Program Flash Writes:" & DMXFACEconsole.DMXface.FLASH_WRITES.ToString() & vbNewLine
        End If
        MsgBox(text, MsgBoxStyle.Information, Nothing)
    End Sub

#End Region

#Region "SHOW IR SEQUENCES"
    Private Sub MnuIRSequence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIRSequence.Click
        ' Same guard as the other editors: offline mode, or loaded scenes with an open channel.
        If Not DMXFACEconsole.DMXface.OfflineMode AndAlso (DMXFACEconsole.DMXface.SCENE.Count = 0 Or CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN) Then Exit Sub

        txtINFO.Text = "Loading sequences"
        Application.DoEvents()
        FrmSEQUENZ.Show()
        FrmSEQUENZ.WindowState = FormWindowState.Normal
        FrmSEQUENZ.BringToFront()
    End Sub
#End Region

#Region "EDIT TRIGGER"
    Private Sub MnuINPORTTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuINPORTTrigger.Click

        If Not DMXFACEconsole.DMXface.OfflineMode AndAlso (DMXFACEconsole.DMXface.SCENE.Count = 0 Or CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN) Then Exit Sub

        txtINFO.Text = "Loading Triggers"
        Application.DoEvents()
        ' The trigger editor is created once and reused on later clicks; only its window is
        ' restored, shown and placed.
        If IsNothing(TRIGGEReditor) = True Then TRIGGEReditor = New FrmTRIGGERnew
        TRIGGEReditor.WindowState = FormWindowState.Normal
        TRIGGEReditor.Show()
        TRIGGEReditor.BringToFront()
        SET_WINDOW_LOCATION(TRIGGEReditor, My.Settings.frmLOCATION_TRIGGER)
    End Sub
#End Region

#Region "SHOW_DATE_TIME"
    Private Sub MnuDATE_TIME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDATE_TIME.Click

        ' Only the connection state is checked, so in offline mode without an open channel this
        ' shows "No communication".
        If CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN Then
            MsgBox("No communication", MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        frmDATE_TIME.WindowState = FormWindowState.Normal
        frmDATE_TIME.Show()
        frmDATE_TIME.BringToFront()
    End Sub

#End Region

#Region "EDIT SYSTEM CALLS"

#Region "BASE SETTINGS"
    Private Sub MnuBASICsetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBASICsetup.Click

        If Not DMXFACEconsole.DMXface.OfflineMode AndAlso (DMXFACEconsole.DMXface.SCENE.Count = 0 Or CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN) Then Exit Sub

        ' Comparing a Single with Nothing tests for 0, so an unread version opens no window.
        If DMXFACEconsole.DMXface.Version = Nothing Then Exit Sub

        ' Firmware below 5.12 opens FrmBASEsettings, newer firmware opens FrmBASEsetup. Only the
        ' latter gets a stored window location.
        If DMXFACEconsole.DMXface.Version < 5.12F Then
            FrmBASEsettings.WindowState = FormWindowState.Normal
            FrmBASEsettings.Show()
            FrmBASEsettings.BringToFront()
        Else
            FrmBASEsetup.WindowState = FormWindowState.Normal
            FrmBASEsetup.Show()
            FrmBASEsetup.BringToFront()
            SET_WINDOW_LOCATION(FrmBASEsetup, My.Settings.frmLOCATION_BASIC_SETUP)
        End If

    End Sub

#End Region

#Region "TOOLSTRIP DROPDOWN"
    ''' <summary>
    ''' One handler serves four menus. The late-bound sender turns its text black while the dropdown
    ''' is open, and the next handler turns it back to white.
    ''' </summary>
    Private Sub mnuSaveSetup_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveSetup.DropDownOpened, mnuDMXfaceSETTINGS.DropDownOpened, mnuMEMORY.DropDownOpened, mnuDMXtools.DropDownOpened
        sender.forecolor = Color.Black
    End Sub

    Private Sub mnuSaveSetup_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveSetup.DropDownClosed, mnuDMXfaceSETTINGS.DropDownClosed, mnuMEMORY.DropDownClosed, mnuDMXtools.DropDownClosed
        sender.forecolor = Color.White
    End Sub
#End Region

#Region "SHOW ANALOG INPORT"
    Private Sub CmdSHOWANALOG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSHOWANALOG.Click
        FrmANALOGinport.Show()
        SET_WINDOW_LOCATION(FrmANALOGinport, My.Settings.frmLOCATION_ANALOG_INPORT)
    End Sub
#End Region

#Region "EDIT PROGRAMS"

    Private Sub MnuEditProgramms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditProgramms.Click

        If Not DMXFACEconsole.DMXface.OfflineMode AndAlso (DMXFACEconsole.DMXface.SCENE.Count = 0 Or CONNdata.COMMchannel.CONN_STATUS <> G_STATUS.OPEN) Then Exit Sub

        txtINFO.Text = "Opening program editor"
        Application.DoEvents()
        ' The program editor is built only when none exists, then reused. Errors while showing or
        ' placing it are swallowed.
        If IsNothing(PROGRAMMEDITOR) = True Then
            LOAD_PROGAMMEDITOR()
        End If

        Try
            PROGRAMMEDITOR.WindowState = FormWindowState.Normal
            PROGRAMMEDITOR.Show()
            PROGRAMMEDITOR.BringToFront()
            txtINFO.Text = ""
            SET_WINDOW_LOCATION(PROGRAMMEDITOR, My.Settings.frmLOCATION_PROGRAMM_EDITOR)
        Catch
        End Try
    End Sub

    Private Sub LOAD_PROGAMMEDITOR()                                    ' LOAD PROGRAM EDITOR
        Dim ex As Exception
        Try
            ' The old instance is only dropped, not disposed, before a new editor is created.
            PROGRAMMEDITOR = Nothing
        Catch ex
        End Try
        PROGRAMMEDITOR = New FrmPROGRAMMEDITOR
    End Sub
#End Region

#End Region

#Region "SCENEN"
    Private Sub LOAD_SZENENWAHL()                                           ' LOAD SCENE WINDOW
        Dim e As Exception
        Try
            ' Any previous scene window is disposed before a new one replaces it. Errors from
            ' disposing are swallowed.
            If IsNothing(SCENEsetup) = False Then
                SCENEsetup.Dispose()
            End If
        Catch e
        End Try
        SCENEsetup = New FrmOverviewAndText
    End Sub

    Private Sub SCENENwahl(ByVal Selection As String, ByVal ROW As Integer, ByVal COL As Integer) Handles SCENEsetup.SCENENwahl
        ' EVENT FROM SCENE DIALOG
        lstTIMERcalls.Items.Add(Selection)                                                 ' ADD SELECTED TO LIST
        ' The dialog is hidden, not closed, after each pick, so the same instance can be shown
        ' again.
        SCENEsetup.Hide()                                   ' HIDE WINDOW
    End Sub

#End Region

#Region "SCENEcHANGER"

    ''' <summary>
    ''' Click runs before DoubleClick in a double click, so SZENEtoEDIT must be copied here.
    ''' DoubleClick reads only SZENEtoEDIT, because LastSceneNrClicked is reset to 0 right below.
    ''' </summary>
    Private Sub LstTIMERcalls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTIMERcalls.Click
        ' CLICK IS RIGHT AFTER THE DOUBLE CLICK REACTION
        ' set new scene to LOAD is just clicked
        ' in case its not a single select of multiple select
        SZENEtoEDIT = LastSceneNrClicked                      ' save scene button number, you need to do this here!!!
        LastSceneNrClicked = 0                                  ' set scene index back, system may run empty

        ' single clicks loads new scene
        ' DOUBLE CLICKS opens the scenecahnger
        If AKTION = AKTIONEN.LINK_SCENE Then                                        ' ONLY TRUE IF INPORTS ARE BEING DEFINED OR LINKED SCENES ARE PICKED
            ' LINK_SCENE mode lasts for one click. It falls back to LOAD_SCENE, appends the linked
            ' scenes and then empties LINKSCENES.
            AKTION = AKTIONEN.LOAD_SCENE
            If DMXFACEconsole.LINKSCENES.Count > 0 Then
                Dim I As Integer
                For I = 0 To DMXFACEconsole.LINKSCENES.Count - 1
                    ' Example: with TIMER_CALLS_LEN 8, 7 items already listed and LINKSCENES {3,
                    ' 7}, only scene 3 is added. LINKSCENES holds 1-based numbers, hence the "-
                    ' 1".
                    If lstTIMERcalls.Items.Count >= DMXFACEconsole.DMXface.currentSCENE.TIMER_CALLS_LEN Then Exit For  ' ONLY TIMER_CALLS_LEN ITEMS ALLOWED IN LIST
                    lstTIMERcalls.Items.Add(OBJECTtoTEXT(DMXFACEconsole.LINKSCENES(I) - 1, False, "", False))
                Next I
            End If
            DMXFACEconsole.LINKSCENES = New Int32() {}
            SHOW_SceneButtons(BTNnormal)
        End If

    End Sub

    Private Sub LstTIMERcalls_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTIMERcalls.DoubleClick
        ' GO TO CHANGER, double click in list opens editor if list is not empty
        Try
            ' Disposing is wrapped in Try because no earlier editor may exist or it may already be
            ' disposed.
            SCENE_LIST_EDITOR.Dispose()
        Catch ex As Exception
        End Try

        SCENE_LIST_EDITOR = New FrmSCENElist
        SCENE_LIST_EDITOR.Show()
        ' RETURN_IDX records which scene this edit belongs to. SCENE_LIST_EDITOR_DONE compares it
        ' with SZENEtoEDIT.
        SCENE_LIST_EDITOR.RETURN_IDX = SZENEtoEDIT                                ' SCENE NUMBER
        SCENE_LIST_EDITOR.Transfer_ITEMS_LIST(Me.lstTIMERcalls)                      ' LIST
        ' SZENEtoEDIT is a 1-based scene number, so "- 1" gives the index that OBJECTtoTEXT
        ' expects.
        SCENE_LIST_EDITOR.Text = "Edit timer scene list of " & OBJECTtoTEXT(SZENEtoEDIT - 1, False, "", False)

    End Sub

    Private Sub SCENE_LIST_EDITOR_DONE(ByVal INDEX As Integer) Handles SCENE_LIST_EDITOR.EDITsceneLISTdone
        ' SCENE LIST EDITOR HAS BEEN FINNISHED (donE BUTTON CLICKED)
        ' so check the return index, in case its this index, the list is copied
        If INDEX <> SZENEtoEDIT Then
            SCENE_LIST_EDITOR.Dispose()
            Exit Sub
        End If
        SCENE_LIST_EDITOR.Get_ITEMS_LIST(Me.lstTIMERcalls)
        SCENE_LIST_EDITOR.Dispose()
    End Sub

#End Region

#Region "CHANNELname"
    Private Sub CmdCHASEclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCHASEclear.Click
        ' Clears the timer of the scene being edited, then redraws the timer controls from that
        ' scene.
        DMXFACEconsole.DMXface.currentSCENE.CLEAR_TIMER()
        ShowTimerSettings()
    End Sub

    Private Sub TxtPROGtime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTIMERtime.Leave
        ' The typed time is read only when the box loses focus, not on every keystroke.
        ReadTIMERtime(txtTIMERtime.Text, 0)
    End Sub

#End Region

#Region "DMX_CHANNEL"

#Region "SELECT"
    Private Sub DCHANNEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '
        ' DMX CHANNEL CLICKED, Flag this channel
        '
        Dim INDEX As Integer = ToInteger(CStr(sender.name), 0, Integer.MaxValue, 0, True)
        DMX_LAST_CLICKED = GetChannelIndex(INDEX)
        ' Clicking toggles the flag. Setting it also copies the channel's live value into the
        ' scene, and only then is the channel display redrawn.
        If DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(DMX_LAST_CLICKED) = 1 Then
            DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(DMX_LAST_CLICKED) = 0
        Else
            DMXFACEconsole.DMXface.currentSCENE.CHANNELflag(DMX_LAST_CLICKED) = 1
            DMXFACEconsole.DMXface.currentSCENE.CHANNELvalue(DMX_LAST_CLICKED) = DMXFACEconsole.DMXface.DMX_Channels(DMX_LAST_CLICKED).VALUE
            SHOW_DMX_Channel_Data()
        End If
        LbVALUES_SHOW()
        SHOW_ACTIVEchannelGROUPS(False)                           ' UPDATE GREY CHANNELS
    End Sub

    Private Sub DVAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' VALUE BOX WAS CLICKED, set or reset value
        Dim INDEX As Integer = ToInteger(CStr(sender.name), 0, Integer.MaxValue, 0, True)
        ' Any value above 0 drops to 0, and 0 jumps to 255. Example: 128 becomes 0, and the next
        ' click gives 255.
        If FADER(INDEX).Value > 0 Then
            FADER(INDEX).Value = 0
        Else
            FADER(INDEX).Value = 255
        End If
    End Sub

    Private Sub CmdSHOWtimers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSHOWtimers.Click
        FrmTIMERSETTING.Show()                                              ' start dialog
        SET_WINDOW_LOCATION(FrmTIMERSETTING, My.Settings.frmLOCATION_TIMERS)
    End Sub

    Private Sub CmdSHOWcharbuffers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSHOWcharbuffers.Click
        FrmCHARbuffer.Show()
        FrmCHARbuffer.WindowState = FormWindowState.Normal
        FrmCHARbuffer.BringToFront()
    End Sub

#End Region

#Region "DMX MASTER"
    Private Sub CmdLOOPerror_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLOOPerror.Click

        ' The master window opens only when DMX_MASTER is below 255. The error reset runs either
        ' way.
        If DMXFACEconsole.DMXface.STATUS.DMX_MASTER < &HFF Then SHOW_DMX_MASTER()
        DMXFACEconsole.DMXface.RESET_ERRORS()
    End Sub

    Private Sub DMXMasterFaderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDMXmaster.Click
        SHOW_DMX_MASTER()
    End Sub

    Private Sub SHOW_DMX_MASTER()
        frmDMXmaster.Show()
        frmDMXmaster.BringToFront()
        ' A stored location is restored first, then the current location is saved. On first use
        ' the window's own position becomes the stored one.
        If IsNothing(DMX_MASTER_LOCATION) = False Then frmDMXmaster.Location = DMX_MASTER_LOCATION
        DMX_MASTER_LOCATION = frmDMXmaster.Location
    End Sub
#End Region

#End Region

#Region "InportBUTTONS"

    Private Sub CmdIN1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmdIN1.MouseHover
        Try
            Dim INDEX As Integer = ToInteger(CStr(sender.name), 0, Integer.MaxValue, 0, True)
            ' Input buttons use object numbers offset by 32768. Example: index 2 is shown as the
            ' text for object 32770.
            txtINFO.Text = OBJECTtoTEXT(INDEX + 32768, False, "", False)
        Catch
        End Try
    End Sub

    Private Sub CmdIN1_MouseDOWN(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcmdIN1.MouseDown
        Dim INDEX As Integer = ToInteger(CStr(sender.name), 0, Integer.MaxValue, 0, True)
        ' In text mode the click inserts the input's object number and does not press the input.
        If TEXTmode Then
            Call INSERTtext(CUShort(INDEX + 32768))
            Exit Sub
        End If
        ' set INPORT_F(INDEX ) AS BEING PRESSED
        If DMXFACEconsole.DMXface.OfflineMode Then                                 ' OFFLINE MODE includes sending the imputs to the OFFLINE inports
            Try
                DMXFACEconsole.DMXface.OFFLINE.IO_INPORT_SET(INDEX, True)
            Catch
            End Try
        End If
    End Sub

#End Region

End Class
