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
