''' <summary>The program editor (J19) and its task editor (J20), offline and against the device stand-in.</summary>
Public Class ProgramEditorTests
    ''' <summary>
    ''' These flags reach private instance members, through which the tests read the editor's
    ''' control arrays and a message form's text.
    ''' </summary>
    Private Const Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>
    ''' Looks up a field by name with reflection and casts its value. For a name that does not exist
    ''' GetField returns Nothing, and the call then throws.
    ''' </summary>
    Private Shared Function Field(Of T)(o As Object, name As String) As T
        Return CType(o.GetType().GetField(name, Flags).GetValue(o), T)
    End Function

    ''' <summary>Opens the editor from the start form's menu (a worker thread made it when the data was loaded).</summary>
    Private Shared Function OpenEditor(main As FrmDMXFACE) As FrmPROGRAMMEDITOR
        ' The editor is created on a worker thread after the data loads, so the test waits for it
        ' rather than assuming it is there.
        Assert.True(WaitFor(Function() main.PROGRAMMEDITOR IsNot Nothing, 10000))
        main.mnuEditProgramms.PerformClick()
        ' Pump lets the editor show and fill its fields before the test reads them.
        Pump(100)
        Return main.PROGRAMMEDITOR
    End Function

    ''' <summary>A field of the programs on screen: shown program, line, column.</summary>
    Private Shared Function Box(ed As FrmPROGRAMMEDITOR, p As Integer, l As Integer, c As Integer) As TextBox
        ' txtCMD is indexed by shown program, line and column. For example, Box(ed, 3, 0, 2) is
        ' the third column of the first line of the fourth shown program.
        Return Field(Of TextBox(,,))(ed, "txtCMD")(p, l, c)
    End Function

    Private Shared Sub Focus(ed As FrmPROGRAMMEDITOR, p As Integer, l As Integer)
        ' Each copy and paste call below first runs Focus, which chooses the line it works on.
        Box(ed, p, l, 0).Focus() : Application.DoEvents()
    End Sub

    ''' <summary>Types into a field and leaves it for another one, as the user does.</summary>
    Private Shared Sub Type(ed As FrmPROGRAMMEDITOR, p As Integer, l As Integer, c As Integer, text As String)
        ' Focusing the field before setting its text, then moving focus away, makes the field
        ' entered and left as with real typing. The editor's reading of the value depends on that
        ' leave.
        Box(ed, p, l, c).Focus() : Application.DoEvents()
        Box(ed, p, l, c).Text = text
        Focus(ed, 3, 5)
    End Sub

    Private Shared Sub TypeStep(ed As FrmPROGRAMMEDITOR, ParamArray cols As String())
        For c = 0 To cols.Length - 1 : Type(ed, 0, 0, c, cols(c)) : Next
    End Sub

    ''' <summary>Names the program in the name box that Save opens.</summary>
    Private Shared Sub NameIt(name As String)
        ' Last takes the most recently opened input box, the one Save has just opened.
        Dim box = Application.OpenForms.OfType(Of frmTEXTinput)().Last()
        box.txtINPUT.Text = name
        box.cmdOK.PerformClick()
    End Sub

    Private Shared Function Bytes(l As ClsPROGRAM.ClsPGline) As Integer()
        ' Puts a line's opcode, two options and AndExit into one array, so a whole line compares
        ' in one Assert.Equal.
        Return {CInt(l.OPcode), CInt(l.OPoption(0)), CInt(l.OPoption(1)), CInt(l.AndExit)}
    End Function

    ''' <summary>J19 as the user works: type a step, save and name it, reload, test it, copy a line and a program.</summary>
    Private Shared Sub EditSaveReloadTestCopy(main As FrmDMXFACE, dev As DeviceStandIn.DeviceServer)
        Dim dmx = DMXFACEconsole.DMXface
        Dim ed = OpenEditor(main)
        TypeStep(ed, "SET DMXout", "DMX.Out:5", "100", "and EXIT")
        ' cmdSAVE holds one button per shown program, and index 0 saves the first.
        Field(Of Button())(ed, "cmdSAVE")(0).PerformClick()
        NameIt("Dimmer")
        ' "DMX.Out:5" is stored as option 4 (one-based channel 5), "100" as 100, and "and EXIT" as
        ' AndExit 128.
        Assert.Equal({2, 4, 100, 128}, Bytes(dmx.PROGRAM(0).LINE(0)))
        Assert.Equal("Dimmer", dmx.PROGRAM(0).TEXT)
        If dev IsNot Nothing Then
            Assert.Equal({&H82, 4, 100}, dev.State.Programs(0).Take(3).Select(Function(b) CInt(b)))
            dev.State.Programs(0)(2) = 50          ' Reload must show what the device holds
        End If
        ' The typed 7 is never saved, so Reload must drop it. Offline the field returns to 100,
        ' and online to the 50 written into the device's bytes.
        Type(ed, 0, 0, 2, "7")
        ed.mnuRELOAD.PerformClick()
        Assert.Equal("SET DMXout", Box(ed, 0, 0, 0).Text)
        ' ToLower makes the comparison ignore the case the editor uses.
        Assert.Equal(If(dev Is Nothing, "to value 100", "to value 50"), Box(ed, 0, 0, 2).Text.ToLower())
        ' The label shows the program number counted from one, followed by its saved name.
        Assert.Equal("P1 (Dimmer)", Field(Of Label())(ed, "lbPROG")(0).Text)

        ' Test first saves an edited program (without asking for its name) and then runs it.
        Type(ed, 0, 0, 2, "60")
        ' Counting the input boxes before Test lets the assert after it prove that Test opened no
        ' name box.
        Dim boxes = Application.OpenForms.OfType(Of frmTEXTinput)().Count()
        Field(Of Button())(ed, "cmdTEST")(0).PerformClick()
        ' The 60 reaches program memory through Test alone, with no Save pressed.
        Assert.Equal({2, 4, 60, 128}, Bytes(dmx.PROGRAM(0).LINE(0)))
        Assert.Equal(boxes, Application.OpenForms.OfType(Of frmTEXTinput)().Count())
        If dev IsNot Nothing Then
            Assert.Equal(60, CInt(dev.State.Programs(0)(2)))
            ' Only the device server records which program was called, so the offline run checks
            ' nothing here.
            Assert.True(WaitFor(Function() dev.State.LastScenePg = 224, 3000), "program 1 called")
        End If

        Focus(ed, 0, 0) : ed.COPY_A_LINE()
        Focus(ed, 1, 2) : ed.PASTE_A_LINE()
        Focus(ed, 0, 0) : ed.CopyProgramToolStripMenuItem.PerformClick()
        Focus(ed, 2, 0) : ed.mnuPASTE_PROGRAM.PerformClick()
        ed.mnuSAVEALL.PerformClick()
        Assert.Equal({2, 4, 60, 128}, Bytes(dmx.PROGRAM(1).LINE(2)))
        Assert.Equal({2, 4, 60, 128}, Bytes(dmx.PROGRAM(2).LINE(0)))
        If dev IsNot Nothing Then
            ' On the device the pasted line is expected at byte 16 of program 1's bytes, and the
            ' pasted program at byte 0 of program 2.
            Assert.Equal(&H82, CInt(dev.State.Programs(1)(16)))
            Assert.Equal(&H82, CInt(dev.State.Programs(2)(0)))
        End If
    End Sub

    <Fact>
    Public Sub J19_StepTypedSavedReloadedTestedAndCopied_Offline()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 ' Nothing is passed as the device, so the online-only checks are skipped.
                 EditSaveReloadTestCopy(main, Nothing)
                 CloseMain(main)

                 ' A window size above 255 (a Pro model has 544 channels) is shown again as typed.
                 main = StartMain(NewDataPath())
                 ' A second start with a fresh data folder and the Pro model lets a channel count
                 ' above 255 be used.
                 GoOffline(main, DMXfaceTYPES.DMXfaceXHpro)
                 Dim ed = OpenEditor(main)
                 ' 300 cannot fit in one byte, yet after the reload below the step must still read
                 ' "Window size:300".
                 TypeStep(ed, "SET DMXout changeflags", "DMX.Out:1", "300")
                 Field(Of Button())(ed, "cmdSAVE")(0).PerformClick()
                 NameIt("Window")
                 ed.mnuRELOAD.PerformClick()
                 Assert.Equal("Window size:300", Box(ed, 0, 0, 2).Text)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J19_ProgramsLoadedFromTheDevice_StepSavedReloadedTestedAndCopied()
        WithDevice(Sub(dev)
                       ' Program 3 is put on the device before the program starts, so the editor
                       ' must show it as loaded from the device. Its bytes start 2, 9, 33.
                       dev.State.Programs(3) = New Byte(47) {}
                       dev.State.Programs(3)(0) = 2 : dev.State.Programs(3)(1) = 9 : dev.State.Programs(3)(2) = 33
                       Dim main = StartOnline(dev)
                       Dim ed = OpenEditor(main)
                       ' Program index 3 shows in the fourth set of boxes. Its opcode 2 is shown
                       ' as the same "SET DMXout" that the typed step uses.
                       Assert.Equal("SET DMXout", Box(ed, 3, 0, 0).Text)
                       Assert.Equal("to value 33", Box(ed, 3, 0, 2).Text.ToLower())
                       EditSaveReloadTestCopy(main, dev)
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J19_StepThatDoesNotCompileIsReportedAndNotSaved()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       Dim ed = OpenEditor(main)
                       ' Each case pairs the columns to type with the start of the expected
                       ' message: first a channel number out of range, then an unknown command.
                       For Each bad In {({"SET DMXout", "DMX.Out:9999"}, "Illegal DMX.Out channel number"), ({"NO SUCH STEP"}, "Command not found")}
                           TypeStep(ed, bad.Item1)
                           Dim said As String = Nothing
                           ' Save opens a modal message box, which blocks PerformClick. The timer
                           ' ticks inside that modal loop, reads the box's text and closes it, so
                           ' the click can return.
                           Dim t As New Windows.Forms.Timer With {.Interval = 50}
                           AddHandler t.Tick, Sub()
                                                  Dim m = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                                  If m Is Nothing Then Return
                                                  t.Stop()
                                                  said = Field(Of String)(m, "msgbox_text")
                                                  m.Close()
                                              End Sub
                           t.Start()
                           Field(Of Button())(ed, "cmdSAVE")(0).PerformClick()
                           Assert.StartsWith(bad.Item2 & " Program:1 Line:1", said)
                           ' No entry for program 0 on the device shows that the failed step was
                           ' not sent.
                           Assert.False(dev.State.Programs.ContainsKey(0))
                           ' No name box is open, so a failed compile stops before the program is
                           ' named.
                           Assert.Empty(Application.OpenForms.OfType(Of frmTEXTinput)())
                       Next
                       CloseMain(main)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Reads progTime as program/time pairs. With four strings, i runs from 0 to 1: task 0 gets
    ''' items 0 and 1, and task 1 gets items 2 and 3. With none, the form is only opened, which is
    ''' how saved values are read back.
    ''' </summary>
    Private Shared Function EditTasks(ed As FrmPROGRAMMEDITOR, ParamArray progTime As String()) As FrmTASKproEDIT
        ed.mnuEDITtasks.PerformClick()
        ' Pump lets the task form open before its fields are used.
        Pump(100)
        Dim tk = ed.FormTASKproSETUP
        For i = 0 To progTime.Length \ 2 - 1
            Field(Of TextBox())(tk, "txtPROG")(i).Text = progTime(2 * i)
            Field(Of TextBox())(tk, "txtTIME")(i).Text = progTime(2 * i + 1)
        Next
        Return tk
    End Function

    <Fact>
    Public Sub J20_TaskSavedToTheDeviceShownAndReadBack()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       Dim ed = OpenEditor(main)
                       EditTasks(ed, "P2", "1.5 Sec.").cmdSAVE.PerformClick()
                       Assert.Equal(&H1010, CInt(DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(0)))
                       ' "1.5 Sec." is stored as 1500, that is, in milliseconds.
                       Assert.Equal(1500, DMXFACEconsole.DMXface.SETUP.TASK_TIME(0))
                       Assert.Equal("TASK1: 1.5 Sec. - P2", Field(Of Label())(ed, "lbTASKpro")(0).Text)
                       Assert.Equal({0, 60, 225}, dev.State.Settings("3").Take(3).Select(Function(b) CInt(b)))
                       ' Reopening without pairs leaves the fields as the form fills them, so the
                       ' asserts see what was stored.
                       Dim tk = EditTasks(ed)
                       Assert.Equal("P2", Field(Of TextBox())(tk, "txtPROG")(0).Text)
                       Assert.Equal("1.5 Sec.", Field(Of TextBox())(tk, "txtTIME")(0).Text)
                       ' saved again unchanged, what the form shows stays the same time
                       tk.cmdSAVE.PerformClick()
                       ' Saving an unchanged time must give the same text back, with no drift from
                       ' converting between the shown text and the stored number.
                       Assert.Equal("1.5 Sec.", Field(Of TextBox())(EditTasks(ed), "txtTIME")(0).Text)
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J20_TaskOfAnythingButAProgramIsSwitchedOff_TooShortTimeRaised_Offline()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim ed = OpenEditor(main)
                 Dim setup = DMXFACEconsole.DMXface.SETUP
                 ' "S3" names something other than a program, so task 1 is switched off. "P5" with
                 ' "10" is too short and gets raised.
                 EditTasks(ed, "S3", "500 msec.", "P5", "10").cmdSAVE.PerformClick()
                 Assert.Equal(&HFFFF, CInt(setup.TASK_OBJECT(0)))
                 Assert.Equal("TASK1: not active", Field(Of Label())(ed, "lbTASKpro")(0).Text)
                 Assert.Equal(&H1040, CInt(setup.TASK_OBJECT(1)))
                 ' The raised minimum depends on the controller's Version: 25 from 5.14 on,
                 ' otherwise 50.
                 Assert.Equal(If(DMXFACEconsole.DMXface.Version >= 5.14F, 25, 50), setup.TASK_TIME(1))
                 CloseMain(main)
             End Sub)
    End Sub
End Class
