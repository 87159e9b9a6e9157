Imports System.IO

''' <summary>J1, J2: connecting to the controller (device stand-in) and keeping its status live.</summary>
Public Class ConnectionTests
    <Fact>
    Public Sub J1_ConnectionDialogFindsTheControllerAndLoadsIt()
        WithDevice(Sub(dev)
                       Dim data = NewDataPath()
                       Dim main = StartMain(data)
                       main.mnuCOM.PerformClick()
                       ' mnuCOM opens the connection dialog, but PerformClick does not return the
                       ' form, so it is taken from the open forms.
                       Dim dlg As FrmCONNECTION = Application.OpenForms.OfType(Of FrmCONNECTION)().First()
                       Dim node As TreeNode = Nothing
                       ' The dialog fills its tree while the test runs, so the entry is polled for
                       ' up to 5000 ms. The lambda assigns node, which lets the matching entry be
                       ' passed on below.
                       Assert.True(WaitFor(Function()
                                               node = dlg.tvCONNECTIONS.Nodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text.ToUpper().Contains("LAN:DMXFACE"))
                                               Return node IsNot Nothing
                                           End Function, 5000), "stand-in listed")
                       ' The private AfterSelect handler is invoked by reflection with a ByMouse
                       ' action, as if the user had clicked the entry.
                       dlg.GetType().GetMethod("TvCONNECTIONS_AfterSelect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                           Invoke(dlg, {dlg.tvCONNECTIONS, New TreeViewEventArgs(node, TreeViewAction.ByMouse)})
                       ' Loading counts as finished only when the properties flag is set and the
                       ' programs menu is enabled as well. Up to 20000 ms are allowed.
                       Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED AndAlso main.mnuEditProgramms.Enabled, 20000), "data loaded")
                       Assert.Contains("IP__ADR:127.0.0.1", File.ReadAllText(Path.Combine(data, "lastCONNECTION.txt")))
                       Assert.Equal(dev.State.Name, DMXFACEconsole.DMXface.SETUP.DMXfaceName.Trim())
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J2_ReconnectsAtStartAndKeepsStatusLive()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       ' Cancel at SAVE SCENE on a scene timer left without calls keeps the status poll going.
                       DMXFACEconsole.DMXface.currentSCENE.TIMERaction = 1
                       ' Assert.Single checks that exactly one message box appears. That box is
                       ' answered with Cancel.
                       Assert.Single(Answered(Sub() main.cmdSAVEchanges.PerformClick(), answers:={DialogResult.Cancel}))
                       ' Outports = 5 sets bits 0 and 2, so OUTPORT(0) and OUTPORT(2) must become
                       ' nonzero once the status poll reads them.
                       dev.State.Outports = 5
                       Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.OUTPORT(0).DIGITAL <> 0 AndAlso DMXFACEconsole.DMXface.OUTPORT(2).DIGITAL <> 0, 8000), "outports polled")
                       dev.State.DmxOut(0) = 77
                       Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMX_Channels(0).VALUE = 77, 8000), "DMX out polled")
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SettingsKeepTheirDefaultsOverASave()
        ' A new user (Mono keeps user.config under XDG_DATA_HOME): a first start that reads another setting, and its close.
        Dim home As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        ' Pointing XDG_DATA_HOME at a fresh data path starts the settings from an empty store. The
        ' Finally puts the old value back even when an assertion fails.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", NewDataPath())
        Try
            Dim firstStart As New Global.VelvaLin.My.MySettings
            Assert.NotEqual(Drawing.Color.Empty, firstStart.Color_SETTING)
            firstStart.Save()
            Dim nextStart As New Global.VelvaLin.My.MySettings
            ' A second instance reads what the first one saved, so these defaults must survive a
            ' Save made after only another setting was read.
            Assert.Equal("255.255.255.255", nextStart.UDP_BROADCAST_ADDRESS)
            Assert.True(nextStart.lastCHECKLOOP)
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", home)
        End Try
    End Sub
End Class
