Imports System.Drawing
Imports System.IO
Imports System.Reflection

''' <summary>The start form's other console jobs (J7's typed value, J8-J12, J14, J17, J34), offline.</summary>
Public Class ConsoleJobsTests
    ''' <summary>
    ''' Field walks up from the runtime type until some class declares the named field, because
    ''' GetField with these flags does not return private fields declared in base classes. A name
    ''' that no class in the chain declares ends in an exception rather than a default value.
    ''' </summary>
    Private Shared Function Field(Of T)(owner As Object, name As String) As T
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim ty As Type = owner.GetType()
        While ty.GetField(name, flags) Is Nothing
            ty = ty.BaseType
        End While
        ' The value is converted with CType, so T must match the field's declared type. For
        ' example, the scene port buttons are read as Button().
        Return CType(ty.GetField(name, flags).GetValue(owner), T)
    End Function

    ''' <summary>
    ''' The lookup starts at the runtime type. Protected members inherited from Control, such as
    ''' OnClick, are found this way, but private methods of base classes are not.
    ''' </summary>
    Private Shared Sub Invoke(owner As Object, name As String, ParamArray args As Object())
        owner.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(owner, args)
    End Sub

    ''' <summary>Runs body while a timer answers the modal dialog it opens (under Mono MsgBox and InputBox are
    ''' forms): answer gets that form (default: OK). Returns the text the dialog showed.</summary>
    Private Shared Function Modal(body As Action, Optional answer As Action(Of Form) = Nothing) As String
        ' Forms that are already open are recorded first, so that only a modal form opened by body
        ' is answered.
        Dim before = Application.OpenForms.Cast(Of Form)().ToList()
        Dim text As String = Nothing
        ' A Windows Forms timer ticks through the UI thread's message loop. It can therefore fire
        ' while body is blocked inside the dialog's own ShowDialog loop.
        Dim t As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' answered on every tick until it closes: ShowDialog clears an answer given before its loop runs
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not before.Contains(x))
                               If f Is Nothing Then Return
                               ' msgbox_text exists only on message box forms. For other forms,
                               ' such as an input box, the texts of their top-level controls are
                               ' joined with "|".
                               Dim msg = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                               ' The text is captured on the first tick that finds the dialog and
                               ' is not overwritten on later ticks. When no new modal form ever
                               ' appears, Nothing is returned.
                               If text Is Nothing Then text = If(msg IsNot Nothing, CStr(msg.GetValue(f)), String.Join("|", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                               Try
                                   If answer IsNot Nothing Then answer(f) Else f.DialogResult = DialogResult.OK
                               Catch ' not built yet: next tick
                               End Try
                           End Sub
        ' The timer starts before body runs, because body does not return until the dialog has
        ' been answered and closed.
        t.Start()
        body()
        t.Stop()
        Return text
    End Function

    ''' <summary>Holds the Ctrl key down as Mono's X11 keyboard state reports it.</summary>
    Private Shared Sub HoldCtrl(down As Boolean)
        ' Mono's internal X11 keyboard object is reached by reflection, so this helper works only
        ' when that backend is loaded.
        Dim kb = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Index 17 is the value of Keys.ControlKey. &H80 sets the high bit that the key-state
        ' table reads as pressed, and 0 releases it. The table is static, so it stays shared with
        ' later tests until it is cleared.
        Field(Of Byte())(kb, "key_state_table")(17) = If(down, CByte(&H80), CByte(0))
    End Sub

    <Fact>
    Public Sub J7_CtrlClickOnAFaderSetsTheTypedValueOnItsChannel()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 ' The assertion at the end expects channel index 3 to change, so the fader at
                 ' index 3 is the one clicked.
                 Dim fdr = Fader(main, 3)
                 Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
                 ' Ctrl must already be down when the click arrives. The Finally releases it even
                 ' when the dialog or an assertion fails, so later tests do not see Ctrl held.
                 HoldCtrl(True)
                 Try
                     Invoke(fdr, "OnMouseDown", e)   ' a click: down (the knob jumps there), Click, up
                     ' The Ctrl-click opens an input box. The answer types 123 into its only
                     ' TextBox and confirms with OK.
                     Modal(Sub() Invoke(fdr, "OnClick", e),
                           Sub(f)
                               f.Controls.OfType(Of TextBox)().Single().Text = "123"
                               f.DialogResult = DialogResult.OK
                           End Sub)
                     Invoke(fdr, "OnMouseUp", e)
                 Finally
                     HoldCtrl(False)
                 End Try
                 ' The typed value reaches the channel asynchronously, so the test waits for it
                 ' instead of asserting at once.
                 Assert.True(WaitFor(Function() DMXFACEconsole.DMXface.DMX_Channels(3).VALUE = 123, 5000))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J8_AllOffWithOnlyPortsClearsOutportsAndKeepsDmx()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' Channel 0 at 100 and scene port 3 switched on give one DMX value and one
                 ' outport, so the two can be told apart after All Off.
                 Fader(main, 0).Value = 100
                 Field(Of Button())(main, "cmdSOUT")(3).PerformClick()
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 100 AndAlso dmx.OUTPORT(3).DIGITAL = 1, 5000))
                 ' With chkALLOFFdmx cleared, All Off must touch only the ports: port 3 goes back
                 ' to 0 while channel 0 keeps 100.
                 main.chkALLOFFdmx.Checked = False
                 main.cmdALLOFF.PerformClick()
                 Assert.True(WaitFor(Function() dmx.OUTPORT(3).DIGITAL = 0, 5000))
                 Assert.Equal(100, dmx.DMX_Channels(0).VALUE)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J9_OutportEditorSetsTheScenesPortsAndSwitchesThem()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' LbOUTPORT_Click is private, so it is invoked by reflection with the label as
                 ' the sender.
                 GetType(FrmDMXFACE).GetMethod("LbOUTPORT_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {main.lbOUTPORT, EventArgs.Empty})
                 Dim ed = Application.OpenForms.OfType(Of frmOUTPORT)().Single()
                 ' rbON(1) switches port 1 on and rbOFF(9) sets port 9 to off.
                 Field(Of RadioButton())(ed, "rbON")(1).PerformClick()
                 Field(Of RadioButton())(ed, "rbOFF")(9).PerformClick()
                 ed.cmdOK.PerformClick()
                 With dmx.currentSCENE
                     ' The string lists the value and then the mask of each port word. Port 1 on
                     ' gives 2 in both the value and the mask of the first word. Port 9 off gives
                     ' mask 2 with value 0 in the second word.
                     Assert.Equal("2 2 0 2", .OUTPORT1_value & " " & .OUTPORT1_mask & " " & .OUTPORT2_value & " " & .OUTPORT2_mask)
                 End With
                 Assert.True(WaitFor(Function() dmx.OUTPORT(1).DIGITAL = 1, 5000))
                 ' a scene port button cycles on, off, not set
                 Dim sout = Field(Of Button())(main, "cmdSOUT")
                 ' From on, the first click switches port 1 off. The second click leaves it not
                 ' set, which clears its bit and brings the scene mask to 0.
                 sout(1).PerformClick()
                 Assert.True(WaitFor(Function() dmx.OUTPORT(1).DIGITAL = 0, 5000))
                 sout(1).PerformClick()
                 Assert.Equal(0UI, dmx.currentSCENE.OUTPORT1_mask)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J10_MasterFaderTimerBlockBlindModeAndErrorReset()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuDMXmaster.PerformClick()
                 Dim m = Application.OpenForms.OfType(Of frmDMXmaster)().Single()
                 ' Moving the master fader must be mirrored into STATUS.DMX_MASTER. The second
                 ' argument of the next assertion shows the button's text in a failure message.
                 m.fdrDMXmaster.Value = 128
                 Assert.True(WaitFor(Function() dmx.STATUS.DMX_MASTER = 128, 3000))
                 Assert.True(WaitFor(Function() main.cmdLOOPerror.Visible AndAlso main.cmdLOOPerror.Text.Contains("50.2"), 3000), main.cmdLOOPerror.Text)
                 m.cmdHIDE.PerformClick()
                 ' Hiding the master window puts the master back to full at 255. This is checked
                 ' at once, without waiting.
                 Assert.Equal(255, dmx.STATUS.DMX_MASTER)

                 ' Each click on cmdBLOCKNEXT flips TIMERblock: the first click sets it and the
                 ' second clears it.
                 main.cmdBLOCKNEXT.PerformClick()
                 Assert.True(dmx.STATUS.TIMERblock)
                 main.cmdBLOCKNEXT.PerformClick()
                 Assert.False(dmx.STATUS.TIMERblock)

                 main.cmdBLINDMODE.PerformClick()
                 Fader(main, 0).Value = 90
                 ' In blind mode fader moves must not reach the channel. Pump waits a fixed 500 ms
                 ' because the test checks that nothing changes, which WaitFor cannot do.
                 Pump(500)
                 Assert.Equal(0, dmx.DMX_Channels(0).VALUE)
                 main.cmdBLINDMODE.PerformClick()
                 ' 91 differs from the value set in blind mode, so a change is visible once blind
                 ' mode is off.
                 Fader(main, 0).Value = 91
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 91, 5000))

                 ' Setting the error flag directly must bring up the endless-loop text. Clicking
                 ' the button must then clear the flag and hide the button.
                 dmx.STATUS.ERRinnerLOOP = True
                 Assert.True(WaitFor(Function() main.cmdLOOPerror.Visible AndAlso main.cmdLOOPerror.Text = "Endless loop error", 3000))
                 main.cmdLOOPerror.PerformClick()
                 Assert.False(dmx.STATUS.ERRinnerLOOP)
                 Assert.True(WaitFor(Function() Not main.cmdLOOPerror.Visible, 3000))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J11_MonitorsShowInportsTimersAndCharBuffers()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.cmdBUSINPORTanzeige.PerformClick()
                 Dim logic = Application.OpenForms.OfType(Of frmINPORTanzeige)().Single()
                 Pump(400)
                 Dim inp = Field(Of Button())(main, "cmdIN")(2)
                 Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                 ' OnMouseDown and OnMouseUp are called on input button 2 without a real mouse.
                 ' The inport monitor must log ON and then OFF for that input.
                 GetType(Control).GetMethod("OnMouseDown", flags).Invoke(inp, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                 Assert.True(WaitFor(Function() logic.TextBox1.Text.Contains(" is ON"), 5000))
                 GetType(Control).GetMethod("OnMouseUp", flags).Invoke(inp, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                 Assert.True(WaitFor(Function() logic.TextBox1.Text.Contains(" is OFF"), 5000), logic.TextBox1.Text)

                 main.cmdSHOWANALOG.PerformClick()
                 Dim an = Application.OpenForms.OfType(Of FrmANALOGinport)().Single()
                 ' The analog monitor shows one state box for each INPORT entry.
                 Assert.Equal(dmx.INPORT.Length, Field(Of TextBox())(an, "txtSTATE").Length)

                 main.cmdSHOWcharbuffers.PerformClick()
                 Dim cb = Application.OpenForms.OfType(Of FrmCHARbuffer)().Single()
                 Pump(300)
                 Field(Of TextBox())(cb, "txtBUFFER")(1).Text = "HELLO"
                 Field(Of Button())(cb, "cmdSET")(1).PerformClick()
                 ' Only the start of DATA is compared with the typed text.
                 Assert.StartsWith("HELLO", dmx.CHARbuffer(1).DATA)

                 main.cmdSHOWtimers.PerformClick()
                 Dim tm = Application.OpenForms.OfType(Of FrmTIMERSETTING)().Single()
                 Assert.True(WaitFor(Function() Field(Of Label())(tm, "lbTIME")(0).Text = "--", 3000))

                 ' Modal returns the text the dialog showed, so each menu is checked by what its
                 ' dialog displays.
                 Assert.Contains("Offline mode", Modal(Sub() main.mnuShowPropertys.PerformClick()))
                 Assert.Contains("Hardware Status", Modal(Sub() main.mnuReadStatusRegister.PerformClick()))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J12_RawSendToolTakesBytesAndOffersThemAgain()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 ' Clicking Label1 with Ctrl held opens the raw send prompt.
                 HoldCtrl(True)
                 Try
                     Dim prompt = Modal(Sub() Invoke(main, "Label1_Click", main.Label1, EventArgs.Empty),
                                        Sub(f)
                                            ' The input mixes a decimal number, a hex number and a
                                            ' quoted character.
                                            f.Controls.OfType(Of TextBox)().Single().Text = "65,0x42,'c'"
                                            f.DialogResult = DialogResult.OK
                                        End Sub)
                     Assert.Contains("Bytes to send", prompt)
                     ' A second click opens the prompt again and is answered with Cancel. Its text
                     ' must offer the earlier input back in upper case.
                     Dim again = Modal(Sub() Invoke(main, "Label1_Click", main.Label1, EventArgs.Empty),
                                       Sub(f) f.DialogResult = DialogResult.Cancel)
                     Assert.Contains("65,0X42,'C'", again)
                 Finally
                     HoldCtrl(False)
                 End Try
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J14_SceneTimerCallsTheListedSceneAndLinksASequence()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' A fade time of 0 makes recalled values appear without a fade.
                 main.txtFADEtime.Text = "0"
                 Fader(main, 0).Value = 77
                 main.cmdSAVEchanges.PerformClick()
                 Press(Find(Of SCENEbutton)(main, "CHB0"))
                 main.cmdALLOFF.PerformClick()

                 ' cmdTMRi(0) selects the timer that is later stored as TIMERnumber 1.
                 Field(Of Button())(main, "cmdTMRi")(0).PerformClick()
                 Invoke(main, "LstTIMERcalls_Click", main.lstTIMERcalls, EventArgs.Empty)
                 ' A click and then a double-click on the call list open the scene list. Typing S1
                 ' in its first row adds one call.
                 Invoke(main, "LstTIMERcalls_DoubleClick", main.lstTIMERcalls, EventArgs.Empty)
                 Dim list = Application.OpenForms.OfType(Of FrmSCENElist)().Single()
                 list.DG.Rows(0).Cells(1).Value = "S1"
                 list.cmdOK.PerformClick()
                 Assert.Equal(1, main.lstTIMERcalls.Items.Count)
                 main.txtTIMERtime.Text = "1"
                 main.cmbSEQUENCE.SelectedIndex = 1
                 main.cmdSAVEchanges.PerformClick()
                 Press(Find(Of SCENEbutton)(main, "CHB5"))
                 Assert.Equal(1, CInt(dmx.SCENE(5).TIMERnumber))
                 Assert.Equal(&H5001, CInt(dmx.SCENE(5).SEQUENCE_OBJECT))
                 ' S1 is stored as object 0 because scene numbers start at 1 and indices start at
                 ' 0. In the same way, CHB5 is scene index 5.
                 Assert.Equal(0, CInt(dmx.SCENE(5).TIMER_CALL_OBJECTS(0)))

                 main.cmdALLOFF.PerformClick()
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 0, 5000))
                 ' After All Off, recalling scene index 5 must call scene index 0 through its
                 ' timer after 1 s. Channel 0 therefore returns to 77, and 8000 ms leaves room for
                 ' that.
                 Press(Find(Of SCENEbutton)(main, "CHB5"))
                 Assert.True(WaitFor(Function() dmx.DMX_Channels(0).VALUE = 77, 8000))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J17_SetTextThenClickRenamesAScene()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 ' cmdTEXT makes the next scene button press open a text input for that scene
                 ' instead of recalling it.
                 main.cmdTEXT.PerformClick()
                 Press(Find(Of SCENEbutton)(main, "CHB2"))
                 Dim box = Application.OpenForms.OfType(Of frmTEXTinput)().Single()
                 box.txtINPUT.Text = "Stage wash"
                 box.cmdOK.PerformClick()
                 Assert.Equal("Stage wash", DMXFACEconsole.DMXface.SCENE(2).TEXT)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J17_OverviewRenamesPastesNumberedNamesAndExportsCsv()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXHpro)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuPortnamesAndText.PerformClick()
                 Dim ov = Application.OpenForms.OfType(Of FrmOverviewAndText)().Single()
                 ov.DG.Rows(0).Cells(1).Value = "Spot 1"
                 ov.DG.ClearSelection()
                 ' The KeyEventArgs carry Control, and the X11 key table reports Ctrl as well. The
                 ' copied cell is Spot 1, and pasting it onto two selected rows numbers the names
                 ' on, giving Spot 2 and Spot 3.
                 ov.DG.Rows(0).Cells(1).Selected = True
                 HoldCtrl(True)
                 Try
                     Invoke(ov, "DG_KeyDown", ov.DG, New KeyEventArgs(Keys.C Or Keys.Control))
                     ov.DG.ClearSelection()
                     ov.DG.Rows(1).Cells(1).Selected = True
                     ov.DG.Rows(2).Cells(1).Selected = True
                     Invoke(ov, "DG_KeyDown", ov.DG, New KeyEventArgs(Keys.V Or Keys.Control))
                 Finally
                     HoldCtrl(False)
                 End Try
                 ' The names in the table reach the scenes only when cmdSAVE is pressed.
                 ov.cmdSAVE.PerformClick()
                 Assert.Equal("Spot 1|Spot 2|Spot 3", dmx.SCENE(0).TEXT & "|" & dmx.SCENE(1).TEXT & "|" & dmx.SCENE(2).TEXT)

                 ' The path has no extension. The export adds .csv, as the check on csv & ".csv"
                 ' expects.
                 Dim csv = Path.Combine(Path.GetTempPath(), "velvalin-" & Guid.NewGuid().ToString("N"))
                 Dim shown = Modal(Sub() ov.cmdEXPORT.PerformClick(),
                                   Sub(f)
                                       ' The save dialog's private name box and button are reached
                                       ' through ov.saveDLG. The shown text serves as the failure
                                       ' message.
                                       Field(Of ComboBox)(ov.saveDLG, "fileNameComboBox").Text = csv
                                       Field(Of Button)(ov.saveDLG, "openSaveButton").PerformClick()
                                   End Sub)
                 Assert.True(File.Exists(csv & ".csv"), shown)
                 Dim lines = File.ReadAllLines(csv & ".csv")
                 ' The file has one more line than there are scenes.
                 Assert.Equal(dmx.SCENE.Length + 1, lines.Length)
                 ' lines(2) holds scene index 1, listed as number 2 with semicolon separators.
                 Assert.StartsWith("2;Spot 2;", lines(2))

                 ' A name typed for a channel past the scene channels is offered for saving when the table is left.
                 ov.cmdDMXchannels.PerformClick()
                 ov.DG.Rows(300).Cells(1).Value = "Fog"
                 ' Leaving the table through Timelines must raise exactly one box, which is
                 ' answered with the default. The name typed on row 300 is then stored on DMX
                 ' channel 300.
                 Assert.Single(Answered(Sub() ov.CmdTimelines.PerformClick()))
                 Assert.Equal("Fog", dmx.DMX_Channels(300).TEXT)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J34_ResetWindowLocationsPutsWindowsBackAtTheCorner()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 ' A nonzero location is set first so that the reset can be seen.
                 Global.VelvaLin.My.Settings.frmLOCATION_TIMERS = New Point(300, 200)
                 Assert.Contains("Screen:", Modal(Sub() main.ResetWindowLocationsToolStripMenuItem.PerformClick()))
                 Assert.Equal(New Point(0, 0), Global.VelvaLin.My.Settings.frmLOCATION_TIMERS)
                 CloseMain(main)
             End Sub)
    End Sub
End Class
