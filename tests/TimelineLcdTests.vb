''' <summary>Timelines with the media player (J22), LCD pages (J24), and both in setup files, undo and move (J28-J32), offline.</summary>
Public Class TimelineLcdTests
    ''' <summary>
    ''' Calls an instance method by name through reflection, public or not, so a test can run
    ''' handlers and overrides the forms keep private; a name that matches nothing or several
    ''' overloads makes GetMethod return Nothing or throw.
    ''' </summary>
    Private Shared Function Priv(o As Object, name As String, ParamArray args As Object()) As Object
        Return o.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).Invoke(o, args)
    End Function

    <Fact>
    Public Sub J22_TimelineStartStopResetDrivesPlayerAndMedia()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuTIMELINE.PerformClick()
                 Dim f As FrmTIMELINE = Application.OpenForms.OfType(Of FrmTIMELINE)().First()
                 ' At least two entries must be loaded before index 1 can be selected.
                 Assert.True(WaitFor(Function() f.cmbLISTE.Items.Count > 1, 5000))
                 f.cmbLISTE.SelectedIndex = 1
                 ' Times are typed in seconds and stored in twentieths of a second, so 0.5 becomes
                 ' 10, as the next assertion checks.
                 f.DG.Rows(0).Cells(1).Value = "0.5"
                 f.DG.Rows(0).Cells(2).Value = DMXfaceLIB.OBJECTtoTEXT(3, False, "", False)
                 f.cmdSAVE.PerformClick()
                 Assert.Equal(10, CInt(dmx.TIMELINE(1).ENTRY(0).EVENT_TIME))
                 f.cmdOPENMEDIA.PerformClick()
                 Dim mp As FrmMEDIA_PLAYER = Application.OpenForms.OfType(Of FrmMEDIA_PLAYER)().First()
                 Priv(mp, "WinMedia_Enter", mp.WinMedia, EventArgs.Empty)   ' the user clicks into the player
                 Dim space As New KeyEventArgs(Keys.Space)
                 Priv(f, "OnKeyDown", space)   ' the space bar starts, and again stops, and is not typed into the grid
                 Assert.True(space.SuppressKeyPress)
                 Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, mp.WinMedia.playState)
                 Dim t = 0, l = 0, s = 0
                 ' t, l and s are filled by TIMELINE_GETTIME, and the lambda reads them again on
                 ' each check; t above 15 means more than 0.75 s has played, and the status read
                 ' while playing is expected to be 2 here.
                 Assert.True(WaitFor(Function() dmx.TIMELINE_GETTIME(t, l, s) = COMM_ERRORS.OK AndAlso t > 15, 5000), "time " & t)
                 Assert.Equal(2, s)
                 Assert.Equal(0, l)
                 Priv(f, "OnKeyDown", New KeyEventArgs(Keys.Space))
                 Assert.Equal(WMPLib.WMPPlayState.wmppsPaused, mp.WinMedia.playState)
                 ' Column 1 holds the time, so clicking row 0 there moves the device to 10 and the
                 ' player to 0.5 s.
                 Priv(f.DG, "OnCellClick", New DataGridViewCellEventArgs(1, 0))   ' a click on the time 0.5 moves there
                 dmx.TIMELINE_GETTIME(t, l, s)
                 Assert.Equal(10, t)
                 Assert.Equal(0.5, mp.WinMedia.Ctlcontrols.currentPosition)
                 ' 30 s times 20 gives 600, and the status stays 0 because playback was paused
                 ' before.
                 mp.PLAYER_CHANGE_POSITION(30)
                 dmx.TIMELINE_GETTIME(t, l, s)
                 Assert.Equal(0, s)
                 Assert.Equal(600, t)
                 ' Reset zeroes the device time and leaves the player stopped rather than paused.
                 f.cmdRESET.PerformClick()
                 dmx.TIMELINE_GETTIME(t, l, s)
                 Assert.Equal(0, t)
                 Assert.Equal(WMPLib.WMPPlayState.wmppsStopped, mp.WinMedia.playState)
                 CloseMain(main)
             End Sub)
    End Sub

    ''' <summary>Answers the program's next file dialog with path, as a user typing the name and pressing Open/Save
    ''' (Mono's file dialog is a managed form holding its name box and button in these fields).</summary>
    Private Shared Sub AnswerFileDialog(dlg As FileDialog, path As String)
        ' A form timer ticks on the UI thread, so it still runs while the dialog's modal loop
        ' blocks the menu click that opened it; it must be started before that click.
        Dim t As New Timer With {.Interval = 100}
        ' Reads a private FileDialog field by name from this dialog instance.
        Dim field = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg)
        AddHandler t.Tick, Sub()
                               Dim form As Form = field("form")
                               ' Ticks that come before the dialog's form exists or is shown do
                               ' nothing and wait for the next one.
                               If form Is Nothing OrElse Not form.Visible Then Exit Sub
                               ' Stopped before answering so the dialog is answered only once.
                               t.Stop()
                               CType(field("fileNameComboBox"), ComboBox).Text = path
                               CType(field("openSaveButton"), Button).PerformClick()
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub J24_LcdPageEditedAndSavedComesBackAfterReopening()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 main.mnuLCDpages.PerformClick()
                 Dim f As FrmDISPLAY = Application.OpenForms.OfType(Of FrmDISPLAY)().First()
                 ' Page 2, row 5 is edited so the check covers an entry that is neither the first
                 ' page nor the first row.
                 f.cmbPAGE.SelectedIndex = 2
                 Dim row = f.DG.Rows(5)
                 row.Cells(1).Value = "FADER"
                 row.Cells(2).Value = "Dimmer"
                 row.Cells(3).Value = DMXfaceLIB.OBJECTtoTEXT(ObjectNr.DMXOUT + 4, False, "", False)
                 row.Cells(5).Value = True
                 row.Cells(8).Value = "12"
                 row.Cells(14).Value = "200"
                 f.txtNAME.Text = "Stage"
                 ' Cells 1 to 15 are taken as strings before saving, so after reopening every
                 ' column, the object text included, is compared in the same form.
                 Dim before = Enumerable.Range(1, 15).Select(Function(c) CStr(row.Cells(c).Value)).ToArray()
                 f.cmdSAVE.PerformClick()
                 ' Closing and reopening makes the editor fill its grid again from the stored page
                 ' instead of keeping the typed values.
                 f.Close()
                 main.mnuLCDpages.PerformClick()
                 f = Application.OpenForms.OfType(Of FrmDISPLAY)().First()
                 f.cmbPAGE.SelectedIndex = 2
                 Assert.Equal("Stage", f.txtNAME.Text)
                 Assert.Equal(before, Enumerable.Range(1, 15).Select(Function(c) CStr(f.DG.Rows(5).Cells(c).Value)).ToArray())
                 ' Cell 14 is also checked on its own against the typed "200".
                 Assert.Equal("200", CStr(f.DG.Rows(5).Cells(14).Value))
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J28_J29_TimelineAndLcdPageComeBackFromASetupFile()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 ' Two entries are set directly: 40 is 2 s and 300 is 15 s in twentieths, each
                 ' with a call in a different column.
                 With dmx.TIMELINE(2)
                     .ENTRY(0).EVENT_TIME = 40 : .ENTRY(0).CALL_OBJECTS0 = ObjectNr.SCENE + 7
                     .ENTRY(1).EVENT_TIME = 300 : .ENTRY(1).CALL_OBJECTS1 = ObjectNr.PROGRAM + 1
                 End With
                 dmx.SAVE_TIMELINE_TEXT(2, "Show")
                 With dmx.LCD_DATA.LCDpage(3).OBJ(13)
                     .OBJECT_TYPE = LCD_OBJECTtypes.BIG_LABEL : .TEXT = "Hello" : .OBJ_SHOW = ObjectNr.SCENE + 2 : .COLOR_TXT = 7
                 End With
                 dmx.SAVE_LCDPAGE_TEXT(3, "Bar")
                 ' Both setup strings are taken before the file is written, so after loading they
                 ' show whether the slots came back unchanged.
                 Dim tl = dmx.CreateSetupStringFromTimeline(dmx.TIMELINE(2), True)
                 Dim lcd = dmx.CreateSetupStringFromLcdPage(dmx.LCD_DATA.LCDpage(3), True)
                 Dim file = IO.Path.Combine(DMXFACEconsole.DATAPATH, "setup.dmxface")
                 ' Armed before the menu click, because the click opens the save dialog modally.
                 AnswerFileDialog(main.SDLG, file)
                 main.MnuSaveSetupfrom555.PerformClick()
                 Assert.True(IO.File.Exists(file))

                 ' The slots are reinitialised so matching strings after loading can only come
                 ' from the file.
                 dmx.TIMELINE(2).Initialize(-1)
                 dmx.LCD_DATA.LCDpage(3).Intialize(-1)
                 AnswerFileDialog(main.ODLG, file)
                 main.mnuLoadSetup.PerformClick()
                 Assert.Equal(tl, dmx.CreateSetupStringFromTimeline(dmx.TIMELINE(2), True))
                 Assert.Equal(lcd, dmx.CreateSetupStringFromLcdPage(dmx.LCD_DATA.LCDpage(3), True))
                 Assert.Equal("Hello", dmx.LCD_DATA.LCDpage(3).OBJ(13).TEXT)
                 Assert.Equal(300, dmx.TIMELINE(2).ENTRY(1).EVENT_TIME)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J31_UndoRestoresATimelineAndAnLcdPageInTheirEditors()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuTIMELINE.PerformClick()
                 Dim tf As FrmTIMELINE = Application.OpenForms.OfType(Of FrmTIMELINE)().First()
                 Assert.True(WaitFor(Function() tf.cmbLISTE.Items.Count > 0, 5000))
                 ' The first save stores 1 s as 20; the second, with 7, stores 140, leaving an
                 ' earlier state for undo to return to.
                 tf.DG.Rows(0).Cells(1).Value = "1"
                 tf.DG.Rows(0).Cells(2).Value = DMXfaceLIB.OBJECTtoTEXT(2, False, "", False)
                 tf.cmdSAVE.PerformClick()
                 tf.DG.Rows(0).Cells(1).Value = "7"
                 tf.cmdSAVE.PerformClick()
                 main.mnuLCDpages.PerformClick()
                 Dim lf As FrmDISPLAY = Application.OpenForms.OfType(Of FrmDISPLAY)().First()
                 ' The LCD row is saved as "Before" and then as "After", in the same way.
                 lf.DG.Rows(0).Cells(1).Value = "BUTTON_STANDARD"
                 lf.DG.Rows(0).Cells(2).Value = "Before"
                 lf.cmdSAVE.PerformClick()
                 lf.DG.Rows(0).Cells(2).Value = "After"
                 lf.cmdSAVE.PerformClick()
                 Assert.Equal(140, dmx.TIMELINE(0).ENTRY(0).EVENT_TIME)

                 main.UndoToolStripMenuItem.PerformClick()
                 Dim u = main.FRM_UNDO
                 ' For each kind, the first undo entry whose upper-cased text contains the word is
                 ' selected and opened by double-click; FindIndex gives -1 when nothing matches,
                 ' which leaves no selection. The LCD entry is undone before the timeline entry.
                 For Each kind In {"LCD", "TIMELINE"}
                     u.LstUndo.SelectedIndex = u.LstUndo.Items.Cast(Of String)().ToList().FindIndex(Function(t) t.ToUpper.Contains(kind))
                     Priv(u, "LstUndo_DoubleClick", u.LstUndo, EventArgs.Empty)
                 Next
                 ' Undo brings back 20 (1 s), and the open editor shows it as four digits of
                 ' seconds with two decimals.
                 Assert.Equal(20, dmx.TIMELINE(0).ENTRY(0).EVENT_TIME)
                 Assert.Equal("0001.00", tf.DG.Rows(0).Cells(1).Value)
                 Assert.Equal("Before", dmx.LCD_DATA.LCDpage(0).OBJ(0).TEXT)
                 Assert.Equal("Before", lf.DG.Rows(0).Cells(2).Value)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub J32_MoveATimelineAndAnLcdPageRewritesReferences()
        WithDevice(Sub(dev)
                       Dim main = StartOnline(dev)
                       Dim dmx = DMXFACEconsole.DMXface
                       ' Timeline 1 and LCD page 1 get content and names, and the calls below
                       ' write them to the device, each expected to return OK.
                       dmx.TIMELINE(1).ENTRY(0).EVENT_TIME = 60 : dmx.TIMELINE(1).ENTRY(0).CALL_OBJECTS0 = ObjectNr.SCENE + 5
                       dmx.SAVE_TIMELINE_TEXT(1, "Intro")
                       dmx.LCD_DATA.LCDpage(1).OBJ(2).TEXT = "Go"
                       dmx.SAVE_LCDPAGE_TEXT(1, "Menu")
                       ' Page 0 object 0 points at LCD page 1, so the move must also rewrite this
                       ' reference to the new page.
                       dmx.LCD_DATA.LCDpage(0).OBJ(0).OBJ_CONTROL = ObjectNr.LCDPAGE + 1
                       For Each saved In {dmx.SAVE_TIMELINE(1), dmx.SAVE_LCDPAGE(1), dmx.SAVE_LCDPAGE(0)}
                           Assert.Equal(COMM_ERRORS.OK, saved)
                       Next
                       main.MnuObjectMove.PerformClick()
                       Dim f As FrmObjectMove = Application.OpenForms.OfType(Of FrmObjectMove)().First()
                       ' Each pair is a source and a target: timeline 1 to 3 and LCD page 1 to 4,
                       ' added to the grid in their text form.
                       For Each m In {({ObjectNr.TIMELINE + 1, ObjectNr.TIMELINE + 3}), ({ObjectNr.LCDPAGE + 1, ObjectNr.LCDPAGE + 4})}
                           f.DG.Rows.Add(DMXfaceLIB.OBJECTtoTEXT(m(0), False, "", False), DMXfaceLIB.OBJECTtoTEXT(m(1), False, "", False))
                       Next
                       f.CmdExecuteMove.PerformClick()
                       Assert.Equal(60, dmx.TIMELINE(3).ENTRY(0).EVENT_TIME)
                       Assert.Equal(ObjectNr.SCENE + 5, dmx.TIMELINE(3).ENTRY(0).CALL_OBJECTS0)
                       Assert.Equal("Intro", dmx.TIMELINE(3).Text)
                       ' On the device the name now sits under timeline 3, and timeline 1's text
                       ' starts with a zero byte.
                       Assert.StartsWith("Intro", Text.Encoding.ASCII.GetString(dev.State.GetText(ObjectNr.TIMELINE + 3)))
                       Assert.Equal(0, dev.State.GetText(ObjectNr.TIMELINE + 1)(0))
                       ' The source entry reads 65535 afterwards, the value an unused entry also
                       ' shows in the editor test.
                       Assert.Equal(65535, dmx.TIMELINE(1).ENTRY(0).EVENT_TIME)
                       Assert.Equal("Go", dmx.LCD_DATA.LCDpage(4).OBJ(2).TEXT)
                       Assert.Equal("Menu", dmx.LCD_DATA.LCDpage(4).TEXT)
                       Assert.Equal("", dmx.LCD_DATA.LCDpage(1).TEXT)
                       ' Both sides are converted to Integer so the comparison does not depend on
                       ' their declared types.
                       Assert.Equal(CInt(ObjectNr.LCDPAGE + 4), CInt(dmx.LCD_DATA.LCDpage(0).OBJ(0).OBJ_CONTROL))
                       CloseMain(main)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TimelineEditorSortsEntriesDropsRowsWithoutCallsAndShowsCallsAsTyped()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuTIMELINE.PerformClick()
                 Dim f As FrmTIMELINE = Application.OpenForms.OfType(Of FrmTIMELINE)().First()
                 Assert.True(WaitFor(Function() f.cmbLISTE.Items.Count > 0, 5000))
                 Dim p2 = DMXfaceLIB.OBJECTtoTEXT(ObjectNr.PROGRAM + 16, False, "", False)
                 ' Each pair is a time and a call. IndexOf puts "5" in row 0, "1.07" in row 1 and
                 ' the row without a call in row 2, so they are typed out of time order.
                 For Each r In {({"5", "S3"}), ({"1.07", p2}), ({"3", ""})}
                     Dim row = f.DG.Rows(Array.IndexOf(New String() {"5", "1.07", "3"}, r(0)))
                     row.Cells(1).Value = r(0) : row.Cells(2).Value = r(1)
                 Next
                 f.cmdSAVE.PerformClick()
                 With dmx.TIMELINE(0)
                     ' After saving, entries come out sorted by time: 1.07 s becomes 21, 5 s
                     ' becomes 100, and the row without a call is dropped, which leaves 65535 in
                     ' the third entry.
                     Assert.Equal({21, 100, 65535}, { .ENTRY(0).EVENT_TIME, .ENTRY(1).EVENT_TIME, .ENTRY(2).EVENT_TIME})
                     Assert.Equal(ObjectNr.PROGRAM + 16, .ENTRY(0).CALL_OBJECTS0)
                     ' The typed "S3" is stored as object number 2 and shown again below in the
                     ' OBJECTtoTEXT form.
                     Assert.Equal(CType(2, ObjectNr), .ENTRY(1).CALL_OBJECTS0)
                 End With
                 ' 21 is shown back as 0001.05 (21 / 20); the dropped row leaves the third time
                 ' cell empty.
                 Assert.Equal({"0001.05", p2, "0005.00", DMXfaceLIB.OBJECTtoTEXT(2, False, "", False), ""},
                              {f.DG.Rows(0).Cells(1).Value, f.DG.Rows(0).Cells(2).Value, f.DG.Rows(1).Cells(1).Value, f.DG.Rows(1).Cells(2).Value, f.DG.Rows(2).Cells(1).Value})

                 ' The longest time, 3276 s, is kept as the last used one and stays shown.
                 f.DG.Rows(2).Cells(1).Value = "3276" : f.DG.Rows(2).Cells(2).Value = "S1"
                 ' 3276 s times 20 would be 65520, but 65519 is stored and is shown as 3275.95
                 ' (65519 / 20).
                 f.cmdSAVE.PerformClick()
                 Assert.Equal(65519, dmx.TIMELINE(0).ENTRY(2).EVENT_TIME)
                 Assert.Equal("3275.95", f.DG.Rows(2).Cells(1).Value)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub MediaPlayerPlayPauseStopAndPositionDriveTheTimeline()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 main.mnuTIMELINE.PerformClick()
                 Dim f As FrmTIMELINE = Application.OpenForms.OfType(Of FrmTIMELINE)().First()
                 ' Index 2 needs at least three entries in the list.
                 Assert.True(WaitFor(Function() f.cmbLISTE.Items.Count > 2, 5000))
                 f.cmbLISTE.SelectedIndex = 2
                 f.cmdOPENMEDIA.PerformClick()
                 Dim mp As FrmMEDIA_PLAYER = Application.OpenForms.OfType(Of FrmMEDIA_PLAYER)().First()
                 Priv(mp, "WinMedia_Enter", mp.WinMedia, EventArgs.Empty)
                 Dim t = 0, l = 0, st = 0
                 mp.PLAYER_START()
                 ' Here playing is recognised by status 3 and more than 5 steps (0.25 s) on the
                 ' device clock.
                 Assert.True(WaitFor(Function() dmx.TIMELINE_GETTIME(t, l, st) = COMM_ERRORS.OK AndAlso st = 3 AndAlso t > 5, 5000), "status " & st)
                 Pump(300)   ' the timeline window sees it playing
                 mp.PLAYER_STOP()
                 dmx.TIMELINE_GETTIME(t, l, st)
                 Assert.Equal(0, st)
                 ' The position is not kept at 4000 s: the time stops at 65520, which is 3276 s
                 ' times 20.
                 mp.PLAYER_CHANGE_POSITION(4000)   ' beyond the timeline's 3276 s
                 dmx.TIMELINE_GETTIME(t, l, st)
                 Assert.Equal(65520, t)
                 ' Reset brings the device time back to 0 whatever the player position was.
                 mp.PLAYER_RESET()
                 dmx.TIMELINE_GETTIME(t, l, st)
                 Assert.Equal(0, t)
                 CloseMain(main)
             End Sub)
    End Sub

    <Fact>
    Public Sub CompatibleSetupFileKeepsPagesAndTimelinesAndRefusesSlotsTheModelLacks()
        OnUi(Sub()
                 Dim main = StartMain(NewDataPath())
                 GoOffline(main, DMXfaceTYPES.DMXfaceXH)
                 Dim dmx = DMXFACEconsole.DMXface
                 dmx.TIMELINE(1).ENTRY(0).EVENT_TIME = 40 : dmx.TIMELINE(1).ENTRY(0).CALL_OBJECTS0 = ObjectNr.SCENE + 7
                 With dmx.LCD_DATA.LCDpage(3).OBJ(1)
                     .OBJECT_TYPE = LCD_OBJECTtypes.BIG_LABEL : .TEXT = "Hello" : .OBJ_SHOW = ObjectNr.SCENE + 2
                 End With
                 dmx.SAVE_LCDPAGE_TEXT(3, "Bar")
                 ' The timeline string is taken with False and the page string with True, and the
                 ' same arguments are used again when comparing after loading.
                 Dim tl = dmx.CreateSetupStringFromTimeline(dmx.TIMELINE(1), False)
                 Dim lcd = dmx.CreateSetupStringFromLcdPage(dmx.LCD_DATA.LCDpage(3), True)
                 Dim file = IO.Path.Combine(DMXFACEconsole.DATAPATH, "old.dmxface")
                 AnswerFileDialog(main.SDLG, file)
                 ' Written through the other save menu, whose file must still load back into the
                 ' same slots.
                 main.MnuSaveSetupbefore555.PerformClick()
                 dmx.TIMELINE(1).Initialize(-1)
                 dmx.LCD_DATA.LCDpage(3).Intialize(-1)
                 AnswerFileDialog(main.ODLG, file)
                 main.mnuLoadSetup.PerformClick()
                 Assert.Equal(tl, dmx.CreateSetupStringFromTimeline(dmx.TIMELINE(1), False))
                 Assert.Equal(lcd, dmx.CreateSetupStringFromLcdPage(dmx.LCD_DATA.LCDpage(3), True))

                 Dim n = 0
                 ' Mid is 1-based, so the strings keep everything from their eighth character on.
                 ' Only the tag and the index in front are replaced, with an index equal to the
                 ' array length, one past the last slot. Both the page and the timeline are
                 ' refused with DMXFACE_PRO_REQUIRED.
                 Assert.Equal(COMM_ERRORS.DMXFACE_PRO_REQUIRED, dmx.CreateLcdPagefromSetupString("LCD" & DMXfaceLIB.INTtoHEX16(dmx.LCD_DATA.LCDpage.Length) & Mid(lcd, 8), n))
                 Assert.Equal(COMM_ERRORS.DMXFACE_PRO_REQUIRED, dmx.CreateTimelineFromSetupString("TML" & DMXfaceLIB.INTtoHEX16(dmx.TIMELINE.Length) & Mid(tl, 8), n))
                 ' The refused page string leaves page 3 as it was loaded.
                 Assert.Equal(lcd, dmx.CreateSetupStringFromLcdPage(dmx.LCD_DATA.LCDpage(3), True))
                 CloseMain(main)
             End Sub)
    End Sub
End Class
