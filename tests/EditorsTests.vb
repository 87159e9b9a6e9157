''' <summary>The editors opened from the start form's menus (J18, J21, J23, J25), offline and against the device stand-in.</summary>
Public Class EditorsTests
    ''' <summary>
    ''' Binding flags for the non-public instance members of forms and controls reached by
    ''' reflection below.
    ''' </summary>
    Private Const Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>Raises a control's protected event method (OnClick, OnLeave, ...) as the user's action does.</summary>
    Private Shared Sub Raise(ctl As Control, name As String, Optional e As EventArgs = Nothing)
        ' The method is looked up by its exact parameter type, e's runtime type or EventArgs, so
        ' overloads such as OnMouseDown(MouseEventArgs) resolve; a missing e is passed as
        ' EventArgs.Empty.
        ctl.GetType().GetMethod(name, Flags, Nothing, {If(e Is Nothing, GetType(EventArgs), e.GetType())}, Nothing).Invoke(ctl, {If(e, EventArgs.Empty)})
        ' Lets messages queued by the handler run before the test reads the form.
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next modal windows the program opens (MsgBox, file dialog), one action each, in turn.</summary>
    Private Shared Sub OnModal(ParamArray acts As Action(Of Form)())
        ' Snapshot of the forms already open, so none of them is mistaken for a new modal.
        Dim seen = Application.OpenForms.Cast(Of Form)().ToList()
        Dim n As Integer = 0
        ' A Windows Forms timer ticks on the UI thread and keeps ticking inside a modal dialog's
        ' message loop; that is why OnModal must be called before the click that opens the dialog,
        ' since that click does not return until the dialog closes.
        Dim t As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Each tick takes the first visible modal form not yet seen; if
                               ' none is open yet, the tick does nothing and the next one tries
                               ' again 50 ms later.
                               Dim m = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not seen.Contains(x))
                               If m Is Nothing Then Return
                               seen.Add(m)
                               ' Actions run in the order given: the first new modal gets acts(0),
                               ' the next acts(1), and the timer stops after the last.
                               acts(n)(m)
                               n += 1
                               If n = acts.Length Then t.Stop()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Types a file name into a file dialog and presses its Save / Open button.</summary>
    Private Shared Function FileName(path As String) As Action(Of Form)
        Return Sub(m)
                   ' The file name box is the ComboBox with DropDown style, the editable one; the
                   ' first Save or Open button then confirms it.
                   m.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   m.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Presses a modal's OK button, such as the prompt after saving or copying a table.
    ''' </summary>
    Private Shared ReadOnly Ok As Action(Of Form) = Sub(m) m.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()

    ''' <summary>A control of a sequence row: the rows' copies are named by their index.</summary>
    Private Shared Function SeqRow(Of T As Control)(f As Form, row As Integer, Optional text As String = Nothing) As T
        ' Controls.Find searches all children for the name equal to the row index; the type filter
        ' and optional text tell apart controls sharing that name, such as a row's Edit and Test
        ' buttons. First throws if nothing matches, failing the test.
        Return f.Controls.Find(row.ToString, True).OfType(Of T)().First(Function(c) text Is Nothing OrElse c.Text = text)
    End Function

    ''' <summary>Opens the step editor of a sequence row for the given type, as picking the type and pressing Edit does.</summary>
    Private Shared Function EditStep(Of T As Form)(f As FrmSEQUENZ, row As Integer, type As String) As T
        ' The step type is chosen by setting the row's combo text before Edit is pressed.
        SeqRow(Of ComboBox)(f, row).Text = type
        SeqRow(Of Button)(f, row, "Edit").PerformClick()
        ' Returns the first open form of type T, the editor that Edit just opened.
        Return Application.OpenForms.OfType(Of T)().First()
    End Function

    ''' <summary>Names a freshly saved sequence in the name box the sequence editor opens.</summary>
    Private Shared Sub NameIt(name As String)
        ' Last() takes the most recently opened name box.
        Dim box = Application.OpenForms.OfType(Of frmTEXTinput)().Last()
        box.txtINPUT.Text = name
        box.cmdOK.PerformClick()
    End Sub

    Private Shared Function OpenSequences(main As FrmDMXFACE) As FrmSEQUENZ
        main.mnuIRSequence.PerformClick()
        ' Lets the sequence form finish showing before it is looked up.
        Pump(100)
        Return Application.OpenForms.OfType(Of FrmSEQUENZ)().First()
    End Function

    <Fact>
    Public Sub J18_TriggerCreatedSavedReloadedCopiedAndFiredByItsInport()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 ' The editors here work offline against DMXFACEconsole.DMXface as a DMXfaceXH
                 ' controller, without a device.
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' The second serial port is set to DALI_SENDCHANNEL before the trigger editor
                 ' opens.
                 dmx.SETUP.SerialPort2_MODE = MODE.DALI_SENDCHANNEL
                 main.mnuINPORTTrigger.PerformClick()
                 Dim f = main.TRIGGEReditor
                 ' Setting SelectedIndex does not raise Click, so OnClick is raised to load
                 ' trigger 1 into the fields, as a user's click does.
                 f.lstTRIGGER.SelectedIndex = 1 : Raise(f.lstTRIGGER, "OnClick")
                 ' Each field edit is followed by OnLeave, as tabbing away would be; the editor is
                 ' driven this way throughout.
                 f.txtTRGname.Text = "Door" : Raise(f.txtTRGname, "OnLeave")
                 f.txtCALL1.Text = "S3" : Raise(f.txtCALL1, "OnLeave")
                 f.cmbINPORTS.Text = "IN.DIG2" : Raise(f.cmbINPORTS, "OnLeave")
                 f.cmdSAVE.PerformClick()
                 Assert.Equal("Door", dmx.TRIGGER(1).TEXT)
                 ' "IN.DIG2" is stored as inport number 2.
                 Assert.Equal(2, dmx.TRIGGER(1).INPORTnumber)
                 ' A DALI condition typed, saved, then cleared and saved is gone.
                 f.txtDALIadr.Text = "5" : f.txtDALIbyte.Text = "200" : Raise(f.txtDALIbyte, "OnLeave")
                 f.cmdSAVE.PerformClick()
                 ' The stored DALI condition is three characters: Chr(1), then the typed address 5
                 ' and byte 200.
                 Assert.Equal(Chr(1) & Chr(5) & Chr(200), dmx.TRIGGER(1).DALI)
                 f.cmdDALIclear.PerformClick()
                 f.cmdSAVE.PerformClick()
                 ' After clearing and saving, all three characters are Chr(0).
                 Assert.Equal(New String(Chr(0), 3), dmx.TRIGGER(1).DALI)
                 ' Reload refills the fields from the stored trigger, so S3 shows the call
                 ' survived the DALI edits.
                 f.cmdRELOAD.PerformClick()
                 Assert.Equal("S3", f.txtCALL1.Text)
                 ' Trigger 1 is copied, trigger 4 selected and the copy pasted; Save all stores
                 ' it, so trigger 4 ends with trigger 1's first call and inport 2.
                 f.cmdCOPY.PerformClick()
                 f.lstTRIGGER.SelectedIndex = 4 : Raise(f.lstTRIGGER, "OnClick")
                 f.cmdPASTE.PerformClick()
                 f.cmdSAVEall.PerformClick()
                 Assert.Equal(dmx.TRIGGER(1).CALL_OBJECTS(0), dmx.TRIGGER(4).CALL_OBJECTS(0))
                 Assert.Equal(2, dmx.TRIGGER(4).INPORTnumber)

                 ' Holding the inport 2 button calls the trigger's scene 3 in the offline controller.
                 Dim in2 = main.Controls.OfType(Of Button)().First(Function(b) b.Name = "1" AndAlso b.Top = main.dcmdIN1.Top)
                 Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
                 ' A left-button press at (5, 5) is held while waiting, and released only after
                 ' the trigger has fired.
                 Raise(in2, "OnMouseDown", e)
                 ' The trigger calls S3, so the offline controller's last triggered scene must
                 ' become 3 within 3000 ms.
                 Assert.True(WaitFor(Function() dmx.STATUS.LAST_SCENE_TRIG = 3, 3000))
                 Raise(in2, "OnMouseUp", e)
                 main.TRIGGEReditor = Nothing
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J18_InportChangedBeforeACallFieldIsLeft_NameChangedWithData_PortRemoved_AllReadBackAfterReconnecting()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       main.mnuINPORTTrigger.PerformClick()
                       Dim f = main.TRIGGEReditor
                       f.lstTRIGGER.SelectedIndex = 1 : Raise(f.lstTRIGGER, "OnClick")
                       ' The inport is set first and the call field left afterwards without
                       ' changes; the saved trigger must keep the inport, which the readback
                       ' checks as "IN.Dig:2".
                       f.cmbINPORTS.Text = "IN.DIG2" : Raise(f.cmbINPORTS, "OnLeave")
                       Raise(f.txtCALL1, "OnLeave")
                       f.cmdSAVE.PerformClick()
                       f.lstTRIGGER.SelectedIndex = 2 : Raise(f.lstTRIGGER, "OnClick")
                       f.cmbINPORTS.Text = "IN.DIG3" : Raise(f.cmbINPORTS, "OnLeave")
                       ' Trigger 2 gets both a new port and a new name in one save.
                       f.txtTRGname.Text = "Door" : Raise(f.txtTRGname, "OnLeave")
                       f.cmdSAVE.PerformClick()
                       ' a trigger whose port is removed is saved with no port and keeps its call
                       f.lstTRIGGER.SelectedIndex = 3 : Raise(f.lstTRIGGER, "OnClick")
                       f.txtCALL1.Text = "S5" : Raise(f.txtCALL1, "OnLeave")
                       f.cmbINPORTS.Text = "IN.DIG4" : Raise(f.cmbINPORTS, "OnLeave")
                       f.cmdSAVE.PerformClick()
                       ' Clearing the inport after a save and saving again must store no port
                       ' while leaving S5 in place.
                       f.cmdCLEARinport.PerformClick()
                       f.cmdSAVE.PerformClick()
                       ' Trigger 3's first stored byte on the device is 0 once the port is
                       ' removed.
                       Assert.Equal(0, dev.State.Triggers(3)(0))
                       main.TRIGGEReditor = Nothing
                       CloseMain(main)

                       ' A fresh start reads every trigger back from the device.
                       main = StartOnline(dev)
                       main.mnuINPORTTrigger.PerformClick()
                       f = main.TRIGGEReditor
                       ' List items are zero-based, so item 2 is trigger T3, shown with its name.
                       Assert.Equal("T3 (Door)", f.lstTRIGGER.Items(2))
                       f.lstTRIGGER.SelectedIndex = 1 : Raise(f.lstTRIGGER, "OnClick")
                       ' The port reads back as "IN.Dig:2", not in the form "IN.DIG2" it was typed
                       ' in.
                       Assert.Equal("IN.Dig:2", f.cmbINPORTS.Text)
                       f.lstTRIGGER.SelectedIndex = 3 : Raise(f.lstTRIGGER, "OnClick")
                       ' Trigger 3 reads back with an empty port and its call S5.
                       Assert.Equal({"", "S5"}, {f.cmbINPORTS.Text, f.txtCALL1.Text})
                       main.TRIGGEReditor = Nothing
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J21_SerialAndBusStepsEditedSavedAndReloaded()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 Dim f = OpenSequences(main)
                 ' Row 0 gets a SERIALPORT 1 step.
                 Dim ser = EditStep(Of FrmEDITserial)(f, 0, "SERIALPORT 1")
                 ser.pnl.Controls.Find("2", False).OfType(Of TextBox)().First(Function(t) Not t.ReadOnly AndAlso t.Text = "").Text = "A"
                 ser.GetType().GetMethod("COMPILE_LINE", Flags).Invoke(ser, {2})
                 ' Redrawn (HEX and back), the step stays on its line, where an edit replaces it.
                 ser.cmdHEXmode.PerformClick() : ser.cmdHEXmode.PerformClick()
                 Dim a = ser.pnl.Controls.OfType(Of TextBox)().First(Function(t) t.Text.EndsWith(">  A"))
                 a.Text = "B"
                 ' The box's name is its line number, so the edit is compiled on the line where
                 ' the A step was redrawn.
                 ser.GetType().GetMethod("COMPILE_LINE", Flags).Invoke(ser, {CInt(a.Name)})
                 ser.cmdOK.PerformClick()
                 NameIt("Hello")
                 ' "B" is ASCII 66; the data holds a single ADD_ASCII pair, so the B replaced the
                 ' A (65) instead of being added after it.
                 Assert.Equal({SEQcommands.ADD_ASCII, 66US}, dmx.SEQUENCE(0).Data)
                 Dim bus = EditStep(Of frmEDITbusCMD)(f, 1, "BUS COMMAND")
                 bus.cmbADR.Text = "Bus Adr: 3" : bus.cmbPAR1.Text = "S5"
                 bus.cmdOK.PerformClick()
                 NameIt("Bus")

                 ' Closing and reopening the sequence form makes the rows below come from stored
                 ' data.
                 f.Close() : Pump(100)
                 f = OpenSequences(main)
                 ' Row 0 is labelled SEQ:1, numbering sequences from 1, with the name given on
                 ' saving.
                 Assert.Equal("SEQ:1 (Hello)", SeqRow(Of Label)(f, 0).Text)
                 Assert.Equal("SERIALPORT 1", SeqRow(Of ComboBox)(f, 0).Text)
                 Assert.Equal("Send call S5 to Busadr: 3", SeqRow(Of TextBox)(f, 1).Text)
                 ' Offline, Test plays nothing (the form's title says so); it must not fail.
                 SeqRow(Of Button)(f, 0, "Test").PerformClick()
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J21_BusStepCallReadsBackFromTheDeviceAsEntered()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       Dim bus = EditStep(Of frmEDITbusCMD)(OpenSequences(main), 1, "BUS COMMAND")
                       bus.cmbADR.Text = "Bus Adr: 3" : bus.cmbPAR1.Text = "S25"
                       bus.cmdOK.PerformClick()
                       NameIt("Bus")
                       CloseMain(main)

                       ' After the restart the bus step's text is built from what the device
                       ' returned, so S25 and address 3 must come back as entered.
                       main = StartOnline(dev)
                       Assert.Equal("Send call S25 to Busadr: 3", SeqRow(Of TextBox)(OpenSequences(main), 1).Text)
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J21_MidiStepKeepsChannelAndVelocity_KnxStepOnANewRowIsStoredAndShown()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 Dim f = OpenSequences(main)
                 Dim midi = EditStep(Of FrmMIDIOUT)(f, 2, "MIDI SEND")
                 ' The first row's controls are named "0"; the test takes them in order, with the
                 ' channel in the second combo, the note in the third and the velocity in the
                 ' fourth.
                 Dim row = midi.Controls.Find("0", False).OfType(Of ComboBox)().ToList()
                 row(0).SelectedIndex = 1
                 row(1).Text = "Channel 2" : row(2).Text = "C4" : row(3).Text = "100"
                 midi.cmdOK.PerformClick()
                 NameIt("Midi")
                 ' 0x91 is a MIDI note-on status byte for channel 2: 0x90 plus the channel minus
                 ' one; Data(2) keeps the velocity 100.
                 Assert.Equal(&H91US, dmx.SEQUENCE(2).Data(0))
                 Assert.Equal(100US, dmx.SEQUENCE(2).Data(2))

                 Dim knx = EditStep(Of frmSEQ_KNXeditor)(f, 3, "KNX COMMAND")
                 ' Command index 1 with data byte 6, which the row text below shows as "call
                 ' scene:6".
                 knx.lstCOMMAND.SelectedIndex = 1 : knx.txtDATAbyte.Text = "6"
                 knx.cmdOK.PerformClick()
                 NameIt("Knx")
                 ' The KNX step added on row 3 gives sequence 3 the KNX_COMMAND type.
                 Assert.Equal(SEQtype.KNX_COMMAND, dmx.SEQUENCE(3).SequenceType)
                 Assert.Equal("Datapoint:91,call scene:6", SeqRow(Of TextBox)(f, 3).Text)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J21_IrStepCapturedFromTheDeviceCutSavedAndReadBack()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       Dim dmx = DMXFACEconsole.DMXface
                       Dim ir = EditStep(Of FrmIRcapture)(OpenSequences(main), 0, "INFRARED CAPTURE")
                       ' While waiting, the capture button reads "Waiting for IR data"; it returns
                       ' to "Start capture" once the data has arrived.
                       ir.cmdCAPTURE1.PerformClick()
                       Assert.Equal("Waiting for IR data", ir.cmdCAPTURE1.Text)
                       Assert.True(dev.State.Input("ir d3 69 0d 0d 0d 28 0d 0d"))   ' an IR signal, as typed at the stand-in's console
                       Assert.True(WaitFor(Function() ir.cmdCAPTURE1.Text = "Start capture", 3000))
                       ' 50 us a pixel from x 50: edges at 387 (falling) and 398 (rising); a click between marks
                       ' both, and Cut right ends the code after the rising one.
                       Raise(ir.picCAPTURE1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 392, 60, 0))
                       ' (392 − 50) × 50 µs = 17100 µs, so the label starts "Timepoint:17.".
                       Assert.StartsWith("Timepoint:17.", ir.lbTIME1.Text)
                       ir.cmdCUT1.PerformClick()
                       ir.cmdSAVE.PerformClick()
                       NameIt("Tv")
                       ' Reloaded from the device so the check sees what was stored, not the
                       ' editor's copy.
                       Assert.Equal(COMM_ERRORS.OK, dmx.LOAD_SEQUENCE(0))
                       ' 211, 105, 13, 13, 13, 40, 13 are the first seven typed bytes d3 69 0d 0d
                       ' 0d 28 0d in decimal; the last typed 0d was cut off, and 7 matches the
                       ' number of bytes that follow.
                       Assert.Equal({CUShort(SEQtype.IR_CODE), 7US, 211US, 105US, 13US, 13US, 13US, 40US, 13US}, dmx.SEQUENCE(0).Data)
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J23_TableSavedToDeviceToFileLoadedAndCopiedToAnother()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuTABLES.PerformClick()
                 Dim f = Application.OpenForms.OfType(Of FrmDATAtranslation)().First()
                 ' Radio button TABLE1 edits DATA_TABLE(1), captioned Table2 after the save, so
                 ' captions count from 1.
                 f.rbTABLE1.PerformClick()
                 f.txtNAME.Text = "Temp"
                 f.dtxtVALUE0.Text = "200" : f.dtxtOUT0.Text = "40"
                 f.dtxtVALUE1.Text = "10" : f.dtxtOUT1.Text = "-5"
                 f.cmdSAVE.PerformClick()
                 Assert.Equal("Temp", dmx.DATA_TABLE(1).TEXT)
                 ' Rows are not kept where they were typed: value 200 from row 0 is stored in
                 ' entry 4, and value 10 from row 1 shows up in entry 3 of the copied table.
                 Assert.Equal(200, dmx.DATA_TABLE(1).TABELLE(4).WERT)
                 Assert.Equal("Table2 (Temp)", f.rbTABLE1.Text)

                 Dim file = IO.Path.Combine(DMXFACEconsole.DATAPATH, "table.txt")
                 ' Answers the file dialog with the path, then the OK prompt that follows the
                 ' save.
                 OnModal(FileName(file), Ok)
                 f.cmdSAVEtable.PerformClick()
                 ' Clearing before loading makes the fields checked below come from the file
                 ' alone.
                 f.cmdCLEARsettings.PerformClick()
                 OnModal(FileName(file))
                 f.cmdLOADtable.PerformClick()
                 Assert.Equal("Temp", f.txtNAME.Text)
                 ' -5, typed into row 1, loads into row 3, the same reordering as in the stored
                 ' entries.
                 Assert.Equal("-5", f.dtxtOUT3.Text)

                 f.cmdCOPY.PerformClick()
                 ' Copying opens one prompt, answered with OK.
                 OnModal(Ok)
                 f.rbTABLE2.PerformClick()
                 ' Pasted into table 2, which DATA_TABLE(2) reflects after the save.
                 f.cmdPASTE.PerformClick()
                 f.cmdSAVE.PerformClick()
                 Assert.Equal("Temp", dmx.DATA_TABLE(2).TEXT)
                 Assert.Equal(10, dmx.DATA_TABLE(2).TABELLE(3).WERT)

                 ' A value above 255 is kept as 255, not wrapped to 44.
                 f.rbTABLE0.PerformClick()
                 f.txtNAME.Text = "Big"
                 f.dtxtVALUE0.Text = "300" : f.dtxtOUT0.Text = "1"
                 f.cmdSAVE.PerformClick()
                 ' 300, typed in row 0 like 200 earlier, lands in entry 4, stored as 255.
                 Assert.Equal(255, dmx.DATA_TABLE(0).TABELLE(4).WERT)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J25_MyControlElementsAddedMovedRemovedSavedAndReloaded()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 ' SCENE(2) and PROGRAM(0) are named so the grid rows read "S3|Red" and "P1|Run",
                 ' with numbers counted from 1.
                 DMXFACEconsole.DMXface.SCENE(2).TEXT = "Red"
                 DMXFACEconsole.DMXface.PROGRAM(0).TEXT = "Run"
                 main.MyCONTROLConfigurationToolStripMenuItem.PerformClick()
                 Dim f = Application.OpenForms.OfType(Of FrmDATAdisplay)().First()
                 ' Joins a row's cell values from column 1 on with "|", skipping column 0; an
                 ' empty row gives "||".
                 Dim cells = Function(r As Integer) String.Join("|", f.DG.Rows(r).Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(c) CStr(c.Value)))
                 f.rbSCENES.Checked = True
                 ' The first entries of the channel and action lists are added, giving the S3 row,
                 ' then the same for programs gives the P1 row.
                 f.lstCHANNELS.SelectedIndex = 0 : f.lstACTION.SelectedIndex = 0
                 f.cmdADD.PerformClick()
                 f.rbPROGRAMS.Checked = True
                 f.lstCHANNELS.SelectedIndex = 0 : f.lstACTION.SelectedIndex = 0
                 f.cmdADD.PerformClick()
                 ' Rows are S3 then P1; inserting at row 0 pushes S3 to row 1, which the check
                 ' below confirms.
                 f.DG.CurrentCell = f.DG.Item(1, 0)
                 f.cmdINSERT.PerformClick()
                 Assert.Equal("S3|Red|1", cells(1))
                 ' Remove takes out the inserted blank row, leaving S3 and P1; P1 is then selected
                 ' and moved up, giving P1, S3 as saved.
                 f.cmdREMOVE.PerformClick()
                 f.DG.CurrentCell = f.DG.Item(1, 1)
                 f.cmdMOVEUP.PerformClick()
                 f.cmdSAVE.PerformClick()
                 ' This edit made after saving is discarded by Reload, which brings back
                 ' "P1|Run|1".
                 f.DG.Rows(0).Cells(1).Value = ""
                 f.cmdRELOAD.PerformClick()
                 Assert.Equal("P1|Run|1", cells(0))
                 Assert.Equal("S3|Red|1", cells(1))
                 ' The third row is empty.
                 Assert.Equal("||", cells(2))
                 CloseMain(main)
             End Sub)
    End Sub
End Class
