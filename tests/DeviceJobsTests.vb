Imports System.IO

''' <summary>J4, J27, J30's timelines, J1's bus scan and J13's scene round trip, against the device stand-in.</summary>
Public Class DeviceJobsTests
    ''' <summary>
    ''' Invokes the dialog's private TvCONNECTIONS_AfterSelect handler by reflection with a ByMouse
    ''' action, so a test can select a tree node and get the same handling as a user's click.
    ''' </summary>
    Private Shared Sub AfterSelect(dlg As FrmCONNECTION, node As TreeNode)
        dlg.GetType().GetMethod("TvCONNECTIONS_AfterSelect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(dlg, {dlg.tvCONNECTIONS, New TreeViewEventArgs(node, TreeViewAction.ByMouse)})
    End Sub

    ''' <summary>
    ''' Returns the root node of tvCONNECTIONS whose upper-cased text contains "LAN:DMXFACE", so the
    ''' match ignores case; fails the test if no such node appears within 5000 ms.
    ''' </summary>
    Private Shared Function LanNode(dlg As FrmCONNECTION) As TreeNode
        Dim node As TreeNode = Nothing
        Assert.True(WaitFor(Function()
                                ' The lambda assigns the captured node as a side effect on each
                                ' poll, so once WaitFor sees True the last value assigned is the
                                ' node returned below.
                                node = dlg.tvCONNECTIONS.Nodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text.ToUpper().Contains("LAN:DMXFACE"))
                                Return node IsNot Nothing
                            End Function, 5000), "stand-in listed")
        Return node
    End Function

    <Fact>
    Public Sub J4_SendConfigChangesTheControllersNetworkSettings()
        WithDevice(Sub(dev)
                       Dim main = StartMain(NewDataPath())
                       main.mnuCOM.PerformClick()
                       Dim dlg As FrmCONNECTION = Application.OpenForms.OfType(Of FrmCONNECTION)().First()
                       Dim node = LanNode(dlg)
                       ' Send config is pressed before the LAN node is selected; the next
                       ' assertion needs cmdSEND_DATA visible after that selection and prints
                       ' lbDevInfo's text if it is not.
                       dlg.cmdSENDCONFIG.PerformClick()
                       AfterSelect(dlg, node)
                       Assert.True(dlg.cmdSEND_DATA.Visible, dlg.lbDevInfo.Text)
                       ' Before any change the dialog shows the address the test reached the
                       ' device on, 127.0.0.1.
                       Assert.Equal("127.0.0.1", dlg.txtIP_ADDRESS.Text)
                       dlg.txtIP_ADDRESS.Text = "192.0.2.10"
                       dlg.txtGATEWAY.Text = "192.0.2.1"
                       dlg.txtSUBNET.Text = "255.255.255.0"
                       dlg.cmdSEND_DATA.PerformClick()
                       ' NetIP(0) starts at 127, so its first byte turning to 192 marks the new
                       ' settings arriving; it is polled for up to 3000 ms rather than checked
                       ' once.
                       Assert.True(WaitFor(Function() dev.State.NetIP(0) = 192, 3000), "configuration reached the stand-in")
                       ' Each byte array is projected to Integer so it compares element by element
                       ' with the Integer literal arrays.
                       Assert.Equal({192, 0, 2, 10}, dev.State.NetIP.Select(Function(x) CInt(x)))
                       Assert.Equal({192, 0, 2, 1}, dev.State.NetGateway.Select(Function(x) CInt(x)))
                       Assert.Equal({255, 255, 255, 0}, dev.State.NetSubnet.Select(Function(x) CInt(x)))
                       ' The TCP port is not among the edited fields and must stay at the port the
                       ' device listens on.
                       Assert.Equal(dev.Port, dev.State.TcpPort)
                       ' the rescan after the send lists the controller at its new address
                       Assert.True(WaitFor(Function() dlg.tvCONNECTIONS.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text.Contains("192.0.2.10")), 6000), "listed with the new IP")
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J1_J13_BusScanFindsTheControllerAndASceneRoundTripsByteForByte()
        WithDevice(Sub(dev)
                       ' Set before the program starts so the bus scan below finds the device at
                       ' address 7.
                       dev.State.BusAddress = 7
                       Dim data = NewDataPath()
                       Dim main = StartMain(data)
                       main.mnuCOM.PerformClick()
                       Dim dlg As FrmCONNECTION = Application.OpenForms.OfType(Of FrmCONNECTION)().First()
                       ' Called here to wait up to 5000 ms until the LAN entry is listed before
                       ' the IP channel is added.
                       LanNode(dlg)
                       ' "Add IP" without its input box: the dialog adds the channel and scans its bus
                       dlg.GetType().GetMethod("AddIPtoNodeList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                           Invoke(dlg, {"127.0.0.1", dev.Port.ToString})
                       Dim ipNode = dlg.tvCONNECTIONS.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text.StartsWith("IP Adress: 127.0.0.1"))
                       ' The bus scan must have produced exactly one child, named ADR7 after
                       ' BusAddress 7, and its text carries the device's name.
                       Assert.Equal({"ADR7"}, ipNode.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name))
                       Assert.Contains(dev.State.Name, ipNode.Nodes(0).Text)
                       AfterSelect(dlg, ipNode.Nodes(0))
                       ' Selecting the ADR7 child connects through the bus address; the connection
                       ' counts as done only once properties are loaded and the program editor
                       ' menu is enabled, polled for up to 20 s.
                       Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMXface_PROPERTYS_LOADED AndAlso main.mnuEditProgramms.Enabled, 20000), "connected by bus address")
                       Assert.Contains("BUS_ADR:7", File.ReadAllText(Path.Combine(data, "lastCONNECTION.txt")))

                       ' a scene with values of 0x80 and above goes to the stand-in and reads back unchanged
                       Dim fx = DMXFACEconsole.DMXface
                       Dim sc = fx.SCENE(3)
                       ' Values sit on both sides of the 0x7F/0x80 boundary and at 0xFE/0xFF, so
                       ' bytes with the top bit set are checked next to those without.
                       Dim values = {0, 1, &H7F, &H80, &H81, &H9F, &HA0, &HC4, &HFE, &HFF}
                       For i = 0 To values.Length - 1
                           ' Only every third channel (0, 3, ..., 27) is flagged and set; the
                           ' channels between stay unflagged, which the load check below relies
                           ' on.
                           sc.CHANNELflag(i * 3) = 1 : sc.CHANNELvalue(i * 3) = values(i)
                       Next
                       ' Each of these fields also holds bytes of 0x80 or above: 0x1A4 gives 0xA4,
                       ' 0x8899 gives 0x88 and 0x99.
                       sc.FADEtime = &H1A4 : sc.TIMERholdtime = &H8899 : sc.OUTPORT1_mask = &HF0 : sc.OUTPORT1_value = &H90
                       Assert.Equal(COMM_ERRORS.OK, fx.SAVE_SCENE(3))
                       ' GetObject(3) returns the raw bytes the device stored for scene 3; channel
                       ' c's value sits at byte 238 + c, so channel 27 (i = 9) is at 265.
                       Dim stored = dev.State.GetObject(3)
                       For i = 0 To values.Length - 1
                           Assert.Equal(values(i), CInt(stored(238 + i * 3)))
                       Next
                       ' 0x88 equals the high byte of the hold time 0x8899.
                       Assert.Equal(&H88, CInt(stored(28)))
                       ' Cleared first so the values checked below can only have come from
                       ' LOAD_SCENE.
                       sc.Clear()
                       Assert.Equal(COMM_ERRORS.OK, fx.LOAD_SCENE(sc))
                       For i = 0 To values.Length - 1
                           Assert.Equal(1, CInt(sc.CHANNELflag(i * 3)))
                           Assert.Equal(values(i), CInt(sc.CHANNELvalue(i * 3)))
                           ' The unflagged channel after each set one must load with flag 0, so
                           ' the load flags no more channels than were saved.
                           Assert.Equal(0, CInt(sc.CHANNELflag(i * 3 + 1)))
                       Next
                       Assert.Equal(&H1A4, CInt(sc.FADEtime))
                       Assert.Equal(&H8899, CInt(sc.TIMERholdtime))
                       Assert.Equal(&HF0, CInt(sc.OUTPORT1_mask))
                       Assert.Equal(&H90, CInt(sc.OUTPORT1_value))
                       Assert.True(dev.Log.Any(Function(l) l.Contains("[bus 7] RX 29 A0 00 03")), "read over bus-address framing")
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J27_DmxInCaptureMakesScenesAndATimelineOnTheController()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       main.mnuDMXinCAPTURE.PerformClick()
                       Dim frm As FrmDMXINtoSCENE = Application.OpenForms.OfType(Of FrmDMXINtoSCENE)().First()
                       ' 16 channels are captured per look.
                       frm.txtDMXchannels.Text = "16"
                       frm.cmdSTART.PerformClick()
                       ' Gives the started capture time to run before the first input arrives.
                       Pump(300)
                       ' DMX IN as typed at the stand-in's console: the looks A, B, A, B
                       For Each look In {"200", "0", "200", "0"}
                           ' And, unlike AndAlso, evaluates both Input calls, so channel 2 is
                           ' always typed; it gets 144 (0x90) with look "200" and 0 with look "0",
                           ' and both inputs must be accepted.
                           Assert.True(dev.State.Input("dmx 1 " & look) And dev.State.Input("dmx 2 " & If(look = "0", "0", "144")))
                           ' Looks are held 1100 ms apart, which sets the spacing of the timeline
                           ' entries checked below.
                           Pump(1100)
                       Next
                       frm.cmdSTOP.PerformClick()
                       Assert.Equal(8, frm.DG.Rows.Count)
                       ' Generated scenes are numbered from 20 and the timeline goes to slot 2;
                       ' cmdSZENES builds them and cmdWRITE sends them to the device.
                       frm.txtFIRSTscene.Text = "20"
                       frm.txtTIMELINE.Text = "2"
                       frm.cmdSZENES.PerformClick()
                       frm.cmdWRITE.PerformClick()
                       Assert.Equal("Data written", frm.lbSTATUS.Text)
                       ' scene 20: channels 1 and 2 up, scene 21: both down, on the controller
                       Dim s20 = dev.State.GetObject(19), s21 = dev.State.GetObject(20)
                       ' Channels 1 and 2 are bytes 238 and 239, so scene 20 holds 200 and 0x90
                       ' (144) from the first look.
                       Assert.Equal({200, &H90}, {CInt(s20(238)), CInt(s20(239))})
                       Assert.Equal(3, s20(110) And &H1F)
                       Assert.Equal(3, s21(110) And &H1F)
                       Assert.Equal({0, 0}, {CInt(s21(238)), CInt(s21(239))})
                       ' timeline 2 calls scene 20, then scene 21 about a second later; the looks that come back reuse them
                       Dim tl = dev.State.GetObject(&H4001)
                       ' Timeline entries are four bytes apart, bytes 0–1 of each holding the time
                       ' and byte 2 the scene, so entries 0 to 3 call 20, 21, 20, 21.
                       Assert.Equal({20, 21, 20, 21}, {CInt(tl(2)), CInt(tl(6)), CInt(tl(10)), CInt(tl(14))})
                       Assert.Equal({0, 0}, {CInt(tl(3)), CInt(tl(7))})
                       ' Times are read high byte first; bytes 0x00 0x05 and 0x00 0x1B would give
                       ' 5 and 27, a difference of 22. The range 17–27 leaves room for jitter
                       ' around the 1100 ms hold.
                       Dim t0 = tl(0) * 256 + tl(1), t1 = tl(4) * 256 + tl(5)
                       Assert.InRange(t1 - t0, 17, 27)

                       ' "cut" in a time cell drops that row and the rows below; the one scene left is written from scene 1.
                       frm.DG.Rows(2).Cells(0).Value = "cut"
                       frm.txtFIRSTscene.Text = "1"
                       frm.cmdSZENES.PerformClick()
                       ' Only the two rows above the cut remain.
                       Assert.Equal(2, frm.DG.Rows.Count)
                       ' Answered's result must be empty while this shorter set is written.
                       Assert.Empty(Answered(Sub() frm.cmdWRITE.PerformClick()))
                       ' Scene 1, object 0, now holds the first look: 200 and 0x90.
                       Assert.Equal({200, &H90}, {CInt(dev.State.GetObject(0)(238)), CInt(dev.State.GetObject(0)(239))})
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J30_ClearEntireMemoryClearsAllEightTimelinesOfAProController()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       Dim dmx = DMXFACEconsole.DMXface
                       ' Timeline index 7 is the eighth, the last of eight; its first entry gets
                       ' time 40 and a call to SCENE + 2 so a cleared entry is distinguishable.
                       dmx.TIMELINE(7).ENTRY(0).EVENT_TIME = 40 : dmx.TIMELINE(7).ENTRY(0).CALL_OBJECTS0 = ObjectNr.SCENE + 2
                       Assert.Equal(COMM_ERRORS.OK, dmx.SAVE_TIMELINE(7))
                       ' The two prompts the clear opens are given OK and then Cancel.
                       Answered(Sub() main.mnuClearEntireMemory.PerformClick(), answers:={DialogResult.OK, DialogResult.Cancel})
                       CloseMain(main)
                       ' The program is restarted and reconnected before reading back, so the
                       ' check starts from a fresh connection.
                       main = StartOnline(dev)
                       Assert.Equal(COMM_ERRORS.OK, DMXFACEconsole.DMXface.LOAD_TIMELINE(7))
                       ' After the clear, the entry's time reads 65535 instead of the saved 40.
                       Assert.Equal(65535, DMXFACEconsole.DMXface.TIMELINE(7).ENTRY(0).EVENT_TIME)
                       CloseMain(main)
                   End Sub)
    End Sub
End Class
