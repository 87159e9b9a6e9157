''' <summary>The editors opened from the start form's menus (J18, J21, J23, J25), offline.</summary>
Public Class EditorsTests
    Private Shared Sub Shot(f As Form, name As String)
        f.BringToFront() : Pump(300)
        Diagnostics.Process.Start("import", "-window root /tmp/shots/" & name & ".png").WaitForExit()
    End Sub

    ''' <summary>Answers the next modal windows the program opens (MsgBox, file dialog), one action each, in turn.</summary>
    Private Shared Sub OnModal(ParamArray acts As Action(Of Form)())
        Dim seen = Application.OpenForms.Cast(Of Form)().ToList()
        Dim n As Integer = 0
        Dim t As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim m = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not seen.Contains(x))
                               If m Is Nothing Then Return
                               seen.Add(m)
                               acts(n)(m)
                               n += 1
                               If n = acts.Length Then t.Stop()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Types a file name into a file dialog and presses its Save / Open button.</summary>
    Private Shared Function FileName(path As String) As Action(Of Form)
        Return Sub(m)
                   m.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   m.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    Private Shared ReadOnly Ok As Action(Of Form) = Sub(m)
                                                        Console.WriteLine("msg: " & String.Join(",", m.Controls.Cast(Of Control).Select(Function(c) c.GetType().Name & ":" & c.Text)))
                                                        Dim b = m.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text = "OK")
                                                        If b Is Nothing Then m.Close() Else b.PerformClick()
                                                    End Sub

    ''' <summary>Raises a control's protected event method (OnClick, OnLeave, ...) as the user's action does.</summary>
    Private Shared Sub Raise(ctl As Control, name As String)
        ctl.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(ctl, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub J18_TriggerCreatedSavedReloadedCopiedAndFired()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuINPORTTrigger.PerformClick()
                 Dim f = main.TRIGGEReditor
                 Pump(200)
                 f.lstTRIGGER.SelectedIndex = 1 : Raise(f.lstTRIGGER, "OnClick")
                 f.txtTRGname.Text = "Door" : Raise(f.txtTRGname, "OnLeave")
                 f.txtCALL1.Text = "S3" : Raise(f.txtCALL1, "OnLeave")
                 f.cmbINPORTS.Text = "IN.DIG2" : Raise(f.cmbINPORTS, "OnLeave")
                 Console.WriteLine("cmb " & f.cmbINPORTS.Text & " txtcall " & f.txtCALL1.Text)
                 f.cmdSAVE.PerformClick()
                 Dim t = dmx.TRIGGER(1)
                 Console.WriteLine(t.TEXT & " " & t.CALL_OBJECTS(0) & " " & t.INPORTnumber & " " & t.INPORTvalue & " " & t.INPORTtime)
                 Shot(f, "trigger")
                 f.cmdRELOAD.PerformClick()
                 Console.WriteLine(f.txtTRGname.Text & " " & f.txtCALL1.Text & " " & f.cmbINPORTS.Text)
                 f.cmdCOPY.PerformClick()
                 f.lstTRIGGER.SelectedIndex = 4 : Raise(f.lstTRIGGER, "OnClick")
                 f.cmdPASTE.PerformClick()
                 f.cmdSAVEall.PerformClick()
                 Dim t4 = dmx.TRIGGER(4)
                 Console.WriteLine(t4.TEXT & " " & t4.CALL_OBJECTS(0) & " " & t4.INPORTnumber & " " & t4.INPORTvalue & " " & t4.INPORTtime)
                 Dim in2 = main.Controls.OfType(Of Button)().First(Function(b) b.Name = "1" AndAlso b.Top = main.dcmdIN1.Top)
                 Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
                 in2.GetType().GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(in2, {e})
                 Pump(300)
                 in2.GetType().GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(in2, {e})
                 Console.WriteLine(WaitFor(Function() dmx.STATUS.LAST_SCENE_TRIG = 2, 3000) & " " & dmx.STATUS.LAST_SCENE_TRIG)
                 main.TRIGGEReditor = Nothing
                 CloseMain(main)
             End Sub)
    End Sub

    ''' <summary>A control of a sequence row: the rows' copies are named by their index.</summary>
    Private Shared Function SeqRow(Of T As Control)(f As FrmSEQUENZ, row As Integer, Optional text As String = Nothing) As T
        Return f.Controls.Find(row.ToString, True).OfType(Of T)().First(Function(c) text Is Nothing OrElse c.Text = text)
    End Function

    ''' <summary>Names a freshly saved sequence in the name box the sequence editor opens.</summary>
    Private Shared Sub NameIt(name As String)
        Dim box = Application.OpenForms.OfType(Of frmTEXTinput)().Last()
        box.txtINPUT.Text = name
        box.cmdOK.PerformClick()
    End Sub

    <Fact>
    Public Sub J21_Explore()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuIRSequence.PerformClick()
                 Dim f = Application.OpenForms.OfType(Of FrmSEQUENZ)().First()
                 Pump(300)
                 SeqRow(Of ComboBox)(f, 0).Text = "SERIALPORT 1"
                 SeqRow(Of Button)(f, 0, "Edit").PerformClick()
                 Dim ser = Application.OpenForms.OfType(Of FrmEDITserial)().First()
                 Dim line0 = ser.pnl.Controls.Find("0", False).OfType(Of TextBox)().Where(Function(t) Not t.ReadOnly).ToList()
                 Console.WriteLine("serial line boxes " & line0.Count)
                 line0(0).Text = "A"
                 ser.GetType().GetMethod("COMPILE_LINE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ser, {0})
                 Console.WriteLine("line0: " & String.Join("|", line0.Select(Function(t) t.Text)))
                 Shot(ser, "seqserial")
                 ser.cmdOK.PerformClick()
                 NameIt("Hello")
                 Console.WriteLine("seq0 " & dmx.SEQUENCE(0).SequenceType.ToString & " " & String.Join(",", dmx.SEQUENCE(0).Data) & " " & dmx.SEQUENCE(0).TEXT & " txt=" & SeqRow(Of TextBox)(f, 0).Text)
                 SeqRow(Of ComboBox)(f, 1).Text = "BUS COMMAND"
                 SeqRow(Of Button)(f, 1, "Edit").PerformClick()
                 Dim bus = Application.OpenForms.OfType(Of frmEDITbusCMD)().First()
                 bus.cmbADR.Text = "Bus Adr: 3" : bus.cmbPAR1.Text = "S5"
                 bus.cmdOK.PerformClick()
                 NameIt("Bus")
                 Console.WriteLine("seq1 " & dmx.SEQUENCE(1).SequenceType.ToString & " " & String.Join(",", dmx.SEQUENCE(1).Data) & " txt=" & SeqRow(Of TextBox)(f, 1).Text)
                 SeqRow(Of ComboBox)(f, 2).Text = "MIDI SEND"
                 SeqRow(Of Button)(f, 2, "Edit").PerformClick()
                 Dim midi = Application.OpenForms.OfType(Of FrmMIDIOUT)().First()
                 Dim mrow = midi.Controls.Find("0", False).OfType(Of ComboBox)().ToList()
                 Console.WriteLine("midi row boxes " & mrow.Count)
                 mrow(0).SelectedIndex = 1
                 Console.WriteLine("midi row: " & String.Join("|", mrow.Select(Function(t) t.Text)))
                 mrow(1).Text = "Channel 2" : mrow(2).Text = "C4" : mrow(3).Text = "100"
                 Shot(midi, "seqmidi")
                 midi.cmdOK.PerformClick()
                 NameIt("Midi")
                 Console.WriteLine("seq2 " & dmx.SEQUENCE(2).SequenceType.ToString & " " & String.Join(",", dmx.SEQUENCE(2).Data) & " txt=" & SeqRow(Of TextBox)(f, 2).Text)
                 SeqRow(Of ComboBox)(f, 3).Text = "KNX COMMAND"
                 SeqRow(Of Button)(f, 3, "Edit").PerformClick()
                 Dim knx = Application.OpenForms.OfType(Of frmSEQ_KNXeditor)().First()
                 knx.lstCOMMAND.SelectedIndex = 1 : knx.txtDATAbyte.Text = "6"
                 Shot(knx, "seqknx")
                 Try
                     knx.cmdOK.PerformClick()
                 Catch ex As Exception
                     Console.WriteLine("KNX OK failed " & ex.ToString())
                 End Try
                 Application.OpenForms.OfType(Of frmTEXTinput)().ToList().ForEach(Sub(x) NameIt("Knx"))
                 Console.WriteLine("seq3 " & dmx.SEQUENCE(3).SequenceType.ToString & " " & String.Join(",", dmx.SEQUENCE(3).Data) & " txt=" & SeqRow(Of TextBox)(f, 3).Text)
                 f.Close() : Pump(200)
                 main.mnuIRSequence.PerformClick()
                 f = Application.OpenForms.OfType(Of FrmSEQUENZ)().First()
                 Pump(200)
                 For i = 0 To 3
                     Console.WriteLine("reload " & i & " " & SeqRow(Of Label)(f, i).Text & " | " & SeqRow(Of ComboBox)(f, i).Text & " | " & SeqRow(Of TextBox)(f, i).Text)
                 Next
                 Shot(f, "seq")
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J23_TableEditedSavedToFileAndLoaded()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 main.mnuTABLES.PerformClick()
                 Dim f = Application.OpenForms.OfType(Of FrmDATAtranslation)().First()
                 Pump(200)
                 f.rbTABLE1.PerformClick()
                 f.txtNAME.Text = "Temp"
                 f.dtxtVALUE0.Text = "200" : f.dtxtOUT0.Text = "40"
                 f.dtxtVALUE1.Text = "10" : f.dtxtOUT1.Text = "-5"
                 f.cmdSAVE.PerformClick()
                 Dim t = DMXFACEconsole.DMXface.DATA_TABLE(1)
                 Console.WriteLine(t.TEXT & " " & t.FUNKTION & " " & t.TABELLE(0).WERT & " " & t.TABELLE(4).WERT & " " & f.rbTABLE1.Text)
                 Shot(f, "tables")
                 Dim file = IO.Path.Combine(DMXFACEconsole.DATAPATH, "t.txt")
                 OnModal(FileName(file), Ok)
                 f.cmdSAVEtable.PerformClick()
                 Console.WriteLine(IO.File.ReadAllText(file))
                 f.cmdCLEARsettings.PerformClick()
                 OnModal(FileName(file))
                 f.cmdLOADtable.PerformClick()
                 Console.WriteLine(f.txtNAME.Text & " " & f.dtxtVALUE4.Text & " " & f.dtxtOUT3.Text)
                 f.cmdCOPY.PerformClick()
                 Console.WriteLine("clip " & Clipboard.GetText())
                 OnModal(Ok)
                 f.rbTABLE2.PerformClick()
                 f.cmdPASTE.PerformClick()
                 f.cmdSAVE.PerformClick()
                 Dim t2 = DMXFACEconsole.DMXface.DATA_TABLE(2)
                 Console.WriteLine(t2.TEXT & " " & t2.FUNKTION & " " & t2.TABELLE(3).WERT & " " & t2.TABELLE(4).WERT & " " & TEXTofDATA(t2.TABELLE(3).TEXT) & " " & f.rbTABLE2.Text)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J25_MyControlElementsAddedMovedSavedAndReloaded()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 DMXFACEconsole.DMXface.SCENE(2).TEXT = "Red"
                 DMXFACEconsole.DMXface.PROGRAM(0).TEXT = "Run"
                 main.MyCONTROLConfigurationToolStripMenuItem.PerformClick()
                 Dim f = Application.OpenForms.OfType(Of FrmDATAdisplay)().First()
                 Pump(200)
                 f.rbSCENES.Checked = True
                 Console.WriteLine("channels " & f.lstCHANNELS.Items.Count & " actions " & f.lstACTION.Items.Count)
                 f.lstCHANNELS.SelectedIndex = 0
                 f.lstACTION.SelectedIndex = 0
                 f.cmdADD.PerformClick()
                 f.rbPROGRAMS.Checked = True
                 f.lstCHANNELS.SelectedIndex = 0
                 f.lstACTION.SelectedIndex = 0
                 f.cmdADD.PerformClick()
                 For r = 0 To 2
                     Console.WriteLine(r & ": " & String.Join("|", f.DG.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
                 Next
                 f.DG.CurrentCell = f.DG.Item(1, 1)
                 f.cmdMOVEUP.PerformClick()
                 f.cmdSAVE.PerformClick()
                 f.cmdRELOAD.PerformClick()
                 For r = 0 To 2
                     Console.WriteLine(r & ": " & String.Join("|", f.DG.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
                 Next
                 Shot(f, "datadisplay")
                 CloseMain(main)
             End Sub)
    End Sub
End Class
