''' <summary>J26: the DMX patch (frmDMXpatch, FrmDMXPATCH_ADDDEV, ClsDMXlibrary), offline.</summary>
Public Class PatchTests
    <Fact>
    Public Sub J26_PatchedFixturesShowSceneValuesAndSurviveARestart()
        ' Both UI runs share one data folder, so the second start reads whatever the first one
        ' saved.
        Dim data As String = NewDataPath()
        OnUi(Sub()
                 Dim main = StartMain(data)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 main.mnuDMXpatch.PerformClick()
                 Dim f = Global.VelvaLin.My.MyProject.Forms.frmDMXpatch
                 f.txtDEVICEname.Text = "PAR"
                 ' Two function lines make each fixture of this device two channels wide, and its
                 ' channels are listed in the text checked below.
                 f.txtFUNCTIONS.Text = "Dimmer" & vbCrLf & "Red"
                 f.cmdADDdevice.PerformClick()
                 f.lstDEVICES.SelectedIndex = 0
                 f.cmdPATCH.PerformClick()
                 Dim d = Application.OpenForms.OfType(Of FrmDMXPATCH_ADDDEV)().First()
                 d.txtDMX.Text = "5"
                 ' DMX 5 with count 2 makes two fixtures on channels 5–6 and 7–8. In the
                 ' zero-based channel arrays these are indices 4–5 and 6–7.
                 d.txtCOUNT.Text = "2"
                 d.cmdADDtoPATCH.PerformClick()
                 d.cmdCANCEL.PerformClick()
                 Assert.Equal(2, f.lvPATCH.Items.Count)

                 Dim dmx = DMXFACEconsole.DMXface
                 dmx.currentSCENE.Clear()
                 dmx.currentSCENE.CHANNELvalue(4) = 200 : dmx.currentSCENE.CHANNELflag(4) = 1
                 ' Index 7 is the second channel of the second fixture, so 33 shows as its Red
                 ' value. The 200 at index 4 is the first fixture's Dimmer.
                 dmx.currentSCENE.CHANNELvalue(7) = 33 : dmx.currentSCENE.CHANNELflag(7) = 1
                 dmx.COPY_SCENE(dmx.currentSCENE, dmx.SCENE(0))
                 ' All off first brings every value to zero, so the list reads zeros until scene 0
                 ' is called.
                 main.cmdALLOFF.PerformClick()
                 Assert.Equal("Dimmer:0 Red:0", f.lvPATCH.Items(0).SubItems(3).Text)
                 Press(Find(Of SCENEbutton)(main, "CHB0"))
                 Assert.Equal("Dimmer:200 Red:0", f.lvPATCH.Items(0).SubItems(3).Text)
                 Assert.Equal("Dimmer:0 Red:33", f.lvPATCH.Items(1).SubItems(3).Text)
                 main.Close()
                 CloseMain(main)
             End Sub)
        OnUi(Sub()
                 Dim main = StartMain(data)
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 main.mnuDMXpatch.PerformClick()
                 ' The two patched fixtures are expected back after a fresh start on the same data
                 ' folder.
                 Assert.Equal(2, Global.VelvaLin.My.MyProject.Forms.frmDMXpatch.lvPATCH.Items.Count)
                 CloseMain(main)
             End Sub)
    End Sub
End Class
