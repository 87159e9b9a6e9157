''' <summary>J23's Show: frmDATAtranslationSHOW reads the listed channels through their table on the device stand-in.</summary>
Public Class TableShowTests
    <Fact>
    Public Sub J23_ShowListsTheTablesChannelsWithTheirConvertedText()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       main.mnuTABLES.PerformClick()
                       Dim f = Application.OpenForms.OfType(Of FrmDATAtranslation)().First()
                       ' Table 0 is selected before the name, the text mode and the first
                       ' value-to-text pair are filled in, so cmdSAVE stores them under that
                       ' table.
                       f.rbTABLE0.PerformClick()
                       f.txtNAME.Text = "Level"
                       f.rbTEXT.Checked = True
                       f.dtxtVALUE0.Text = "100" : f.dtxtOUT0.Text = "Half"
                       ' The channel is added as the text OBJECTtoTEXT builds for DMX output 4,
                       ' the same form the list shows.
                       f.lstCHANNELS.Items.Add(OBJECTtoTEXT(ObjectNr.DMXOUT + 4, False, "", False))
                       f.cmdSAVE.PerformClick()
                       ' Output 4 is set to 100 after saving, so Show reads 100 and the table
                       ' turns it into "Half".
                       dev.State.DmxOut(4) = 100
                       f.cmdSHOW.PerformClick()
                       Dim show = Application.OpenForms.OfType(Of frmDATAtranslationSHOW)().First()
                       ' Searching all children collects every TextBox named "0" wherever it is
                       ' nested.
                       Dim boxes = show.Controls.Find("0", True).OfType(Of TextBox)().ToList()
                       Assert.True(WaitFor(Function() boxes.Any(Function(b) b.Text = "Half") AndAlso boxes.Any(Function(b) b.Text = "100"), 5000),
                                   String.Join("|", boxes.Select(Function(b) b.Text)))
                       CloseMain(main)
                   End Sub)
    End Sub
End Class
