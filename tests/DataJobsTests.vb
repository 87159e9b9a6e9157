Imports System.IO

''' <summary>Device and data jobs (J15, J16, J28-J33), offline.</summary>
Public Class DataJobsTests

    ''' <summary>Objects of each kind the setup file holds, set apart from their defaults.</summary>
    Private Shared Sub FillSetup(dmx As ClsDMXface)
        ' 77, 20 and Warm are the values that later tests look for after a load, paste, move or
        ' undo.
        With dmx.SCENE(3)
            .CHANNELflag(0) = 1 : .CHANNELvalue(0) = 77 : .FADEtime = 20 : .TEXT = "Warm"
        End With
        ' SAVE_SCENE(3) commits the edits made through the With block.
        dmx.SAVE_SCENE(3)
        ' One object of each kind, each with its own text, lets J30 check that every kind is
        ' cleared.
        dmx.PROGRAM(1).LINE(0).OPcode = OPCODES.CALL_o0 : dmx.PROGRAM(1).LINE(0).OPoption(0) = 4 : dmx.PROGRAM(1).TEXT = "Prog"
        dmx.TRIGGER(2).INPORTnumber = 3 : dmx.TRIGGER(2).CALL_OBJECTS(0) = 4 : dmx.TRIGGER(2).TEXT = "Trig"
        dmx.SEQUENCE(0).SequenceType = SEQtype.SERIAL_PORT1 : dmx.SEQUENCE(0).AddCommand(SEQcommands.ADD_ASCII, 65) : dmx.SEQUENCE(0).TEXT = "Seq"
        dmx.DATA_TABLE(0).FUNKTION = 1 : dmx.DATA_TABLE(0).TEXT = "Tab" : dmx.DATA_TABLE(0).UNIT = "V"
        dmx.DMX_Channels(5).TEXT = "Dimmer"
        dmx.SETUP.DMXfaceName = "Stage" : dmx.SETUP.HasChanged = True
    End Sub

    ''' <summary>
    ''' Body drops the Created: lines, so that files written at different times can compare equal.
    ''' </summary>
    Private Shared Function Body(file As String) As String()
        Return IO.File.ReadAllLines(file).Where(Function(l) Not l.StartsWith("Created:")).ToArray()
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J28_J29_SetupSavedComesBackEqualInAnEmptyController(compatible As Boolean)
        ' Both starts share dir, so the second start finds the file that the first one saved.
        Dim dir = NewDataPath()
        OnUi(Sub()
                 Dim main = StartMain(dir)
                 ' compatible selects the older save format. Both formats must round-trip.
                 Dim save = If(compatible, main.MnuSaveSetupbefore555, main.MnuSaveSetupfrom555)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 FillSetup(DMXFACEconsole.DMXface)
                 DMXFACEconsole.DMXface.SETUP.BUSaddress = 10
                 ' Answered types dir/a into the save dialog, and the saved file gets the .dmxface
                 ' extension used below.
                 Answered(Sub() save.PerformClick(), Path.Combine(dir, "a"))
                 CloseMain(main)

                 main = StartMain(dir)
                 save = If(compatible, main.MnuSaveSetupbefore555, main.MnuSaveSetupfrom555)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' The fresh start must show an empty scene, so every value seen after loading
                 ' comes from the file.
                 Assert.Equal("", dmx.SCENE(3).TEXT)
                 Answered(Sub() main.mnuLoadSetup.PerformClick(), Path.Combine(dir, "a.dmxface"))
                 Assert.Equal("Upload completed", main.txtINFO.Text)
                 Assert.Equal(77, dmx.SCENE(3).CHANNELvalue(0))
                 Assert.Equal("Dimmer", dmx.DMX_Channels(5).TEXT)
                 Answered(Sub() save.PerformClick(), Path.Combine(dir, "b"))
                 ' Saving the loaded setup again must give the same lines apart from Created:. The
                 ' bus address also comes back as 10.
                 Assert.Equal(Body(Path.Combine(dir, "a.dmxface")), Body(Path.Combine(dir, "b.dmxface")))
                 Assert.Equal(10, dmx.SETUP.BUSaddress)

                 ' A file that also holds a DALI line marks serial port 2 and active send for the upload, each once.
                 File.AppendAllText(Path.Combine(dir, "a.dmxface"), "DAL:0085" & vbCrLf)
                 Answered(Sub() main.mnuLoadSetup.PerformClick(), Path.Combine(dir, "a.dmxface"))
                 Dim sent = ClsSETUP.SetupBits.SerialPort2 Or ClsSETUP.SetupBits.ActiveSend
                 ' The change bits are masked with sent, so other set bits do not affect the
                 ' comparison.
                 Assert.Equal(sent, dmx.SETUP.ChangeBits And sent)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J29_ObjectsTheControllerCannotHoldAreReportedOnce()
        Dim dir = NewDataPath()
        OnUi(Sub()
                 Dim main = StartMain(dir)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXHpro)
                 ' A default setup saved on the larger XHpro type is loaded into the smaller XH.
                 Answered(Sub() main.MnuSaveSetupfrom555.PerformClick(), Path.Combine(dir, "pro"))
                 CloseMain(main)

                 main = StartMain(dir)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim boxes = Answered(Sub() main.mnuLoadSetup.PerformClick(), Path.Combine(dir, "pro.dmxface"))
                 ' Single fails unless exactly one box holds the report.
                 Dim report = boxes.Single(Function(b) b.Contains("needs more features"))
                 For Each part In {"more than 64 triggers", "more than 28 programs", "more than 32 sequences"}
                     ' Splitting on a phrase gives one more part than the phrase occurs, so 2
                     ' parts mean the limit is listed exactly once.
                     Assert.Equal(1, report.Split({part}, StringSplitOptions.None).Length - 1)
                 Next
                 ' The load still completes after the report.
                 Assert.Equal("Upload completed", main.txtINFO.Text)
                 CloseMain(main)
             End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub J30_ClearEntireMemory(restoreDefaults As Boolean)
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 FillSetup(dmx)
                 ' The first OK confirms the clearing. The second answer decides whether defaults
                 ' are restored: OK resets the name to DMXfaceXH, while Cancel keeps Stage.
                 Answered(Sub() main.mnuClearEntireMemory.PerformClick(), answers:={DialogResult.OK, If(restoreDefaults, DialogResult.OK, DialogResult.Cancel)})
                 Assert.Equal(0, dmx.SCENE(3).CHANNELvalue(0))
                 Assert.Equal("", dmx.SCENE(3).TEXT & dmx.PROGRAM(1).TEXT & dmx.TRIGGER(2).TEXT & dmx.SEQUENCE(0).TEXT & dmx.DATA_TABLE(0).TEXT & dmx.DMX_Channels(5).TEXT)
                 ' A cleared program line becomes EXIT_PROGRAM.
                 Assert.Equal(OPCODES.EXIT_PROGRAM, dmx.PROGRAM(1).LINE(0).OPcode)
                 Assert.Equal(0, dmx.TRIGGER(2).INPORTnumber)
                 Assert.Empty(dmx.SEQUENCE(0).Data)
                 Assert.Equal(0, CInt(dmx.DATA_TABLE(0).FUNKTION))
                 Assert.Equal(If(restoreDefaults, "DMXfaceXH", "Stage"), dmx.SETUP.DMXfaceName)
                 CloseMain(main)
             End Sub)
    End Sub

    Private Shared Sub Key(f As Form, k As Keys)
        ' Key calls the form's OnKeyDown directly, as if the key had been pressed while the form
        ' had focus.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(k)})
    End Sub

    <Fact>
    Public Sub J16_CopyPasteAndDeleteAScene()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 FillSetup(dmx)
                 Press(Find(Of SCENEbutton)(main, "CHB3"))
                 ' Ctrl+C copies the selected scene 3. After scene 5 is selected, Ctrl+V raises
                 ' one confirmation, which is answered Yes.
                 Key(main, Keys.Control Or Keys.C)
                 Press(Find(Of SCENEbutton)(main, "CHB5"))
                 Dim boxes = Answered(Sub() Key(main, Keys.Control Or Keys.V), answers:={DialogResult.Yes})
                 Assert.Single(boxes)
                 Assert.Equal(77, dmx.SCENE(5).CHANNELvalue(0))
                 Assert.Equal(20, dmx.SCENE(5).FADEtime)
                 Assert.Equal("Warm", dmx.SCENE(5).TEXT)
                 ' Delete clears scene 5, while the source scene 3 keeps its value.
                 Answered(Sub() Key(main, Keys.Delete))
                 Assert.Equal(0, dmx.SCENE(5).CHANNELvalue(0))
                 Assert.Equal("", dmx.SCENE(5).TEXT)
                 Assert.Equal(77, dmx.SCENE(3).CHANNELvalue(0))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J31_UndoListSavedLoadedAndRestored()
        Dim dir = NewDataPath()
        OnUi(Sub()
                 Dim main = StartMain(dir)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 FillSetup(dmx)
                 Press(Find(Of SCENEbutton)(main, "CHB3"))
                 ' Deleting the scene records one undo step.
                 Answered(Sub() Key(main, Keys.Delete))
                 Assert.Equal(0, dmx.SCENE(3).CHANNELvalue(0))
                 main.UndoToolStripMenuItem.PerformClick()
                 Dim undo = main.FRM_UNDO
                 Assert.Equal(1, undo.LstUndo.Items.Count)
                 Answered(Sub() undo.CmdCreateSetup.PerformClick(), Path.Combine(dir, "s"))
                 ' Creating a setup from the undo list writes a file that must contain that scene
                 ' key.
                 Assert.Contains("SZD0004:", File.ReadAllText(Path.Combine(dir, "s.dmxface")))
                 Answered(Sub() undo.CmndSaveUndo.PerformClick(), Path.Combine(dir, "u"))
                 ' Clearing the list leaves only the placeholder line.
                 Answered(Sub() undo.CmdUndoClear.PerformClick())
                 Assert.Equal("No undo steps available", undo.LstUndo.Items(0))
                 Answered(Sub() undo.CmdLoadUndo.PerformClick(), Path.Combine(dir, "u.dmxface"))
                 Assert.Equal(1, undo.LstUndo.Items.Count)
                 undo.LstUndo.SelectedIndex = 0
                 ' Double-clicking the step restores the deleted scene and uses the step up, so
                 ' the placeholder line returns.
                 GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(undo.LstUndo, {EventArgs.Empty})
                 Assert.Equal(77, dmx.SCENE(3).CHANNELvalue(0))
                 Assert.Equal("Warm", dmx.SCENE(3).TEXT)
                 Assert.Equal("No undo steps available", undo.LstUndo.Items(0))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J15_LinkScenesIntoALoopAndCopyTheChain()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.cmdSZlink.PerformClick()
                 ' In link mode, pressing CHB2 a second time does not add it again, so 3 scenes
                 ' are listed.
                 For Each b In {"CHB1", "CHB2", "CHB3", "CHB2"}
                     Press(Find(Of SCENEbutton)(main, b))
                 Next
                 main.cmdSZlink.PerformClick()
                 Dim link = Application.OpenForms.OfType(Of FrmSCENElink)().Single()
                 Assert.Equal(3, link.lstSCENES.Items.Count)
                 link.cmbACTION.Text = "Timer 2" : link.cmbPROGTIME.Text = "1.5" : link.chkLOOP.Checked = True
                 link.cmdAPPLY.PerformClick()
                 Assert.Equal(2, dmx.SCENE(1).TIMERnumber)
                 ' 1.5 s is stored as 30, which means the hold time is scaled by 20.
                 Assert.Equal(30, dmx.SCENE(1).TIMERholdtime)
                 ' The loop chains scene 1 to 2, scene 2 to 3, and scene 3 back to 1.
                 Assert.Equal({2US, 3US, 1US}, {1, 2, 3}.Select(Function(i) dmx.SCENE(i).TIMER_CALL_OBJECTS(0)).ToArray())

                 link.txtNEWPOS.Text = "10" : link.chkKEEPDATA.Checked = False
                 link.cmdCOPY.PerformClick()
                 ' Position 10 is index 9, so the chain lands on indices 9, 10 and 11 and is
                 ' rewired among the copies.
                 Assert.Equal({10US, 11US, 9US}, {9, 10, 11}.Select(Function(i) dmx.SCENE(i).TIMER_CALL_OBJECTS(0)).ToArray())
                 Assert.Equal("Linked to Scene 3", dmx.SCENE(9).TEXT)

                 ' The list takes more than 31 scenes, and all of them are copied.
                 link.Close()
                 main.cmdSZlink.PerformClick()
                 ' Scenes 41 to 73 are 33 scenes.
                 For b = 41 To 73 : Press(Find(Of SCENEbutton)(main, "CHB" & b)) : Next
                 main.cmdSZlink.PerformClick()
                 link = Application.OpenForms.OfType(Of FrmSCENElink)().Single()
                 Assert.Equal(33, link.lstSCENES.Items.Count)
                 link.txtNEWPOS.Text = "100"
                 link.cmdCOPY.PerformClick()
                 ' Copying to position 100 fills indices 99 to 131. The last copy's text numbers
                 ' it as index plus 1.
                 Assert.Equal("Copy of Scene 132", dmx.SCENE(131).TEXT)

                 ' A copy onto its own sources takes each source as it was before the copy.
                 link.Close()
                 For i = 1 To 3 : dmx.SCENE(i).CHANNELflag(0) = 1 : dmx.SCENE(i).CHANNELvalue(0) = i : Next
                 main.cmdSZlink.PerformClick()
                 For Each b In {"CHB1", "CHB2", "CHB3"} : Press(Find(Of SCENEbutton)(main, b)) : Next
                 main.cmdSZlink.PerformClick()
                 link = Application.OpenForms.OfType(Of FrmSCENElink)().Single()
                 link.txtNEWPOS.Text = "3"
                 link.cmdCOPY.PerformClick()
                 ' The copy lands on indices 2 to 4 and overlaps the sources at 2 and 3. Scene 1
                 ' keeps 1, and scenes 2, 3 and 4 get the old values 1, 2 and 3.
                 Assert.Equal({1, 1, 2, 3}, {1, 2, 3, 4}.Select(Function(i) CInt(dmx.SCENE(i).CHANNELvalue(0))).ToArray())
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J32_CtrlDragMovesASceneAndRewritesItsCallers()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 FillSetup(dmx)
                 ' Trigger 2 now calls scene 3, so the move must rewrite that call to 7.
                 dmx.TRIGGER(2).CALL_OBJECTS(0) = 3
                 Dim src = Find(Of SCENEbutton)(main, "CHB3"), dst = Find(Of SCENEbutton)(main, "CHB7")
                 ' Ctrl held on MouseDown marks the button the drag starts from.
                 GetType(FrmDMXFACE).GetField("MoveObjectFromIDX", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(main, 3)
                 ' The mouse-up point is given relative to src. The offset to dst plus 5 pixels
                 ' lands inside dst.
                 GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(src,
                     {New MouseEventArgs(MouseButtons.Left, 1, dst.Left - src.Left + 5, dst.Top - src.Top + 5, 0)})
                 Dim move = Application.OpenForms.OfType(Of FrmObjectMove)().Single()
                 move.CmdExecuteMove.PerformClick()
                 ' Row 0 of the move table must report OK.
                 Assert.Contains("OK", CStr(move.DG.Rows(0).Cells(2).Value))
                 Assert.Equal(77, dmx.SCENE(7).CHANNELvalue(0))
                 Assert.Equal("Warm", dmx.SCENE(7).TEXT)
                 Assert.Equal(0, dmx.SCENE(3).CHANNELvalue(0))
                 Assert.Equal(7US, dmx.TRIGGER(2).CALL_OBJECTS(0))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J33_BasicSetupAndNetworkSetupAreKept()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXP)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuBASICsetup.PerformClick()
                 Dim basic = Application.OpenForms.OfType(Of FrmBASEsetup)().Single()
                 basic.txtSYSNAME.Text = "Hall"
                 basic.txtSCENE.Text = "S5"
                 basic.txtXDMX3.Text = "DMX12"
                 basic.cmdOK.PerformClick()
                 Assert.Equal("Hall", dmx.SETUP.DMXfaceName)
                 ' S5 is stored as StartObject 4, one less than the number typed.
                 Assert.Equal(4US, dmx.SETUP.StartObject)
                 ' The third box, XDMX3, maps to index 2, and DMX12 is stored as 12.
                 Assert.Equal(12US, dmx.SETUP.OutportToDMX(2))
                 Assert.Equal("Hall", basic.txtSYSNAME.Text)

                 main.mnuNETWORKsetup.PerformClick()
                 Dim net = Application.OpenForms.OfType(Of FrmNETWORKsetup)().Single()
                 net.txtIPADDRESS.Text = "10.0.0.7" : net.txtGATEWAY.Text = "10.0.0.1" : net.txtSUBNET.Text = "255.255.255.0"
                 ' Applying must raise no message box.
                 Assert.Empty(Answered(Sub() net.cmdAPPLYnetwork.PerformClick()))
                 Assert.Equal("10.0.0.7", dmx.NETWORK_SETUP.NW_IPADRESS)
                 ' row takes element 1 of each control array field, which is the row of socket
                 ' index 1 checked below.
                 Dim row = Function(n As String) CType(GetType(FrmNETWORKsetup).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(net), Control())(1)
                 ' Protocol index 3 is stored as socket mode 3.
                 CType(row("cmbPROTOKOLL"), ComboBox).SelectedIndex = 3
                 CType(row("cmbUSAGE"), ComboBox).SelectedIndex = 1
                 row("txtPORT").Text = "5000"
                 Assert.Empty(Answered(Sub() CType(row("cmdAPPLY"), Button).PerformClick()))
                 Assert.Equal(3, CInt(dmx.NETWORK_SETUP.NW_SOCKET_MODE(1)))
                 Assert.Equal(5000, CInt(dmx.NETWORK_SETUP.NW_SOCKET_PORT(1)))
                 CloseMain(main)
             End Sub)
    End Sub
End Class

''' <summary>Answers the modal boxes the program opens while a step runs, as the user would.</summary>
Public Module Boxes
    ''' <summary>
    ''' Runs act; a file dialog it opens gets fileName typed in and confirmed, each message box is answered
    ''' with the next of answers (OK or Yes once they run out). Returns the texts of the message boxes.
    ''' </summary>
    Public Function Answered(act As Action, Optional fileName As String = Nothing, Optional answers As DialogResult() = Nothing) As List(Of String)
        ' texts collects one entry per message box, and its count also selects the next answer.
        Dim texts As New List(Of String)
        Dim fl = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim t As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                ' The open forms are copied with ToList, because answering a form changes the
                ' collection while it is being walked.
                For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
                    Select Case f.GetType().Name
                        ' Mono's file dialog form keeps its FileDialog in the owner field. The
                        ' name box and the Open or Save button are private fields of FileDialog.
                        Case "DialogForm"
                            Dim dlg = f.GetType().GetField("owner", fl).GetValue(f)
                            CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dlg), ComboBox).Text = fileName
                            CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dlg), Button).PerformClick()
                        Case "MessageBoxForm"
                            texts.Add(CStr(f.GetType().GetField("msgbox_text", fl).GetValue(f)))
                            ' Button sets from YesNoCancel upward in the enum default to Yes; the
                            ' others default to OK.
                            Dim yesNo = CType(f.GetType().GetField("msgbox_buttons", fl).GetValue(f), MessageBoxButtons) >= MessageBoxButtons.YesNoCancel
                            ' answers is indexed by the box count. In J30, answers {OK, Cancel}
                            ' give the first box OK and the second Cancel, and any third box gets
                            ' the default.
                            f.DialogResult = If(answers IsNot Nothing AndAlso answers.Length >= texts.Count, answers(texts.Count - 1),
                                                If(yesNo, DialogResult.Yes, DialogResult.OK))
                    End Select
                Next
            End Sub
        t.Start()
        Try
            act()
        Finally
            ' The timer is disposed in Finally, so it cannot outlive a failed step and answer
            ' boxes that belong to later steps.
            t.Dispose()
        End Try
        Return texts
    End Function
End Module
