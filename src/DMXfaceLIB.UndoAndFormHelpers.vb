Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.VisualBasic
Imports System.Threading
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Math
Imports System.Runtime.InteropServices
Imports Microsoft.Win32



Partial Module DMXfaceLIB

    ''' <summary>
    ''' The code restores objects from an undo list, exports that list to a setup file, records
    ''' object moves, refreshes open editor forms after an object changes, fits forms to the screen,
    ''' and converts timer settings between text and coded integers. UNDO_Restore finds an undo
    ''' entry by its text, rebuilds the object from the stored setup string through
    ''' DMXFACEconsole.DMXface, saves it and then drops the entry with UNDO_Remove. CheckDOWNSCALE
    ''' computes one factor and hands it to SCALE_FORM, which recurses into GroupBox and Panel
    ''' children. ReadTIMERtime and ShowTIMERtime share one encoding: seconds in 1/20 steps up to
    ''' &amp;HFAFF, and &amp;HFB00, &amp;HFC00 and &amp;HFD00 bands holding a 1 to 255 index in the
    ''' low byte.
    ''' </summary>
    Function UNDO_Restore(ByVal Undo_Text As String) As ObjectNr
        Dim UNDO_IDX = -1
        ' Searching from the end means the most recently added entry with this text wins; entries
        ' whose OBJNR is NOTHNG are skipped.
        For x = UNDO.Length - 1 To 0 Step -1
            If UNDO(x).OBJNR <> ObjectNr.NOTHNG Then
                If UNDO(x).TEXT = Undo_Text Then
                    UNDO_IDX = x
                    Exit For
                End If
            End If
        Next
        ' With no match nothing is parsed or saved, and the caller gets NOTHNG.
        If UNDO_IDX = -1 Then Return ObjectNr.NOTHNG
        ' The object number is read before UNDO_Remove changes the array, so the restored object
        ' can still be returned.
        Dim lastOBJNR As ObjectNr = UNDO(UNDO_IDX).OBJNR
        ' Each case subtracts its type base from OBJNR to get the index within that type, e.g. an
        ' OBJNR of ObjectNr.SCENE + 5 gives SceneNr 5.
        Dim ObjType As ObjectNr = TYPEofOBJECT(UNDO(UNDO_IDX).OBJNR, 0)
        Select Case ObjType
            ' Most cases keep the same order: parse the stored DATA, save the object, save its
            ' name text, then remove the undo entry.
            Case ObjectNr.SCENE
                Dim SceneNr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.SCENE
                Dim Name$ = "" : Dim n_Scene As Integer = 0
                DMXFACEconsole.DMXface.CreateSceneFromSetupString(UNDO(UNDO_IDX).DATA, n_Scene, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_SCENE(SceneNr)
                DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(SceneNr, Name)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.PROGRAM
                Dim ProgramNr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.PROGRAM
                Dim Name$ = ""
                DMXFACEconsole.DMXface.CreateProgramfromSetupString(UNDO(UNDO_IDX).DATA, ProgramNr, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_PROGRAM(ProgramNr)
                DMXFACEconsole.DMXface.SAVE_PROGRAM_TEXT(ProgramNr, Name)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.SEQUENCE
                Dim SequenceNr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.SEQUENCE
                Dim Name$ = ""
                DMXFACEconsole.DMXface.CreateSequenceFromSetupString(UNDO(UNDO_IDX).DATA, SequenceNr, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_SEQUENCE(SequenceNr)
                DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXT(SequenceNr, Name)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.TRIGGER
                Dim TriggerNr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.TRIGGER
                Dim Name$ = ""
                DMXFACEconsole.DMXface.CreateTriggerfromSetupString(UNDO(UNDO_IDX).DATA, TriggerNr, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_TRIGGER(TriggerNr)
                DMXFACEconsole.DMXface.SAVE_TRIGGER_TEXT(TriggerNr, Name)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.DATATABLE
                Dim TableNr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.DATATABLE
                Dim Name$ = ""
                ' Tables are parsed into the existing DATA_TABLE entry and saved with one call;
                ' there is no separate name save.
                DMXFACEconsole.DMXface.CreateTableFromSetupString(UNDO(UNDO_IDX).DATA, TableNr, DMXFACEconsole.DMXface.DATA_TABLE(TableNr), Name)
                DMXFACEconsole.DMXface.SAVE_TABLE(TableNr, 1)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.LCDPAGE
                Dim LCDnr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.LCDPAGE
                Dim Name$ = ""
                DMXFACEconsole.DMXface.CreateLcdPagefromSetupString(UNDO(UNDO_IDX).DATA, LCDnr, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_LCDPAGE(LCDnr)
                DMXFACEconsole.DMXface.SAVE_LCDPAGE_TEXT(LCDnr, Name)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.TIMELINE
                Dim TimelineNr As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.TIMELINE
                Dim Name$ = ""
                DMXFACEconsole.DMXface.CreateTimelineFromSetupString(UNDO(UNDO_IDX).DATA, TimelineNr, Nothing, Name)
                ' Timelines are saved without a name text.
                DMXFACEconsole.DMXface.SAVE_TIMELINE(TimelineNr)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.SETUP
                ' SETUP and TASKS both reset ChangeBits to NoChange and parse into the same shared
                ' SETUP object; they differ only in which save routine follows.
                DMXFACEconsole.DMXface.SETUP.ChangeBits = ClsSETUP.SetupBits.NoChange
                DMXFACEconsole.DMXface.CreateSetupFromSetupString(UNDO(UNDO_IDX).DATA, DMXFACEconsole.DMXface.SETUP)
                DMXFACEconsole.DMXface.SAVE_SETUP(DMXFACEconsole.DMXface.SETUP, True)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.TASKS
                DMXFACEconsole.DMXface.SETUP.ChangeBits = ClsSETUP.SetupBits.NoChange
                DMXFACEconsole.DMXface.CreateSetupFromSetupString(UNDO(UNDO_IDX).DATA, DMXFACEconsole.DMXface.SETUP)
                DMXFACEconsole.DMXface.SAVE_TASKS(DMXFACEconsole.DMXface.SETUP)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.DMXOUT
                Dim DMXoutX As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.DMXOUT
                Dim Text$ = ""
                DMXFACEconsole.DMXface.CreateDMXOUTfromSetupString(UNDO(UNDO_IDX).DATA, DMXoutX, Nothing, Text)
                ' For DMXOUT only the text is saved, not the object itself.
                DMXFACEconsole.DMXface.SAVE_DMXOUT_TEXT(DMXoutX, Text)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.OUTPORT
                Dim Port As Integer = UNDO(UNDO_IDX).OBJNR - ObjectNr.OUTPORT
                Dim Name$ = ""
                DMXFACEconsole.DMXface.CreateOUTPORTfromSetupString(UNDO(UNDO_IDX).DATA, Port, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_OUTPORT_TEXT(Port, Name)
                UNDO_Remove(Undo_Text)
            ' Two object ranges share one restore routine; the port index comes from whichever
            ' base matches ObjType.
            Case ObjectNr.PORTS, ObjectNr.INPORT_AD
                Dim Port As Integer
                Dim Name$ = ""
                If ObjType = ObjectNr.PORTS Then
                    Port = UNDO(UNDO_IDX).OBJNR - ObjectNr.PORTS
                Else
                    Port = UNDO(UNDO_IDX).OBJNR - ObjectNr.INPORT_AD
                End If
                DMXFACEconsole.DMXface.CreateINPORTfromSetupString(UNDO(UNDO_IDX).DATA, Port, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_INPORT_TEXT(Port, Name)
                UNDO_Remove(Undo_Text)
            Case ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD
                Dim Port As Integer
                Dim Name$ = ""
                If ObjType = ObjectNr.BUSPORT Then
                    Port = UNDO(UNDO_IDX).OBJNR - ObjectNr.BUSPORT
                Else
                    Port = UNDO(UNDO_IDX).OBJNR - ObjectNr.BUSPORT_AD
                End If
                DMXFACEconsole.DMXface.CreateBUSPORTfromSetupString(UNDO(UNDO_IDX).DATA, Port, Nothing, Name)
                DMXFACEconsole.DMXface.SAVE_BUSPORT_TEXT(Port, Name)
                UNDO_Remove(Undo_Text)
        End Select
        ' A type not listed above leaves its entry in the list, but its object number is still
        ' returned.
        Return lastOBJNR
    End Function
    Sub UNDO_CLEAR_ALL()
        ' ReDim to -1 leaves an empty array of Length 0, which UNDO_ToSetupFile treats as nothing
        ' to write.
        ReDim UNDO(-1)
        UNDO_ID = 0
    End Sub

    Function UNDO_ToSetupFile(ByVal filename As String, Optional ByVal TextComment As String = "") As String
        ' An empty list creates no file and returns the same empty string that means success.
        If UNDO.Length = 0 Then Return ""
        Try
            Dim SETUPfile = New System.IO.StreamWriter(filename, False)
            SETUPfile.WriteLine("Created:" & Now.ToString)
            SETUPfile.WriteLine("DMXface:" & DMXFACEconsole.DMXface.DMXfaceModell.ToString)
            ' Any comma in the version text becomes a dot.
            SETUPfile.WriteLine("VER:" & Replace(DMXFACEconsole.DMXface.Version.ToString, ",", "."))
            If TextComment <> "" Then
                ' CR, LF and CRLF all become " - ", so the message stays on one MSG line.
                SETUPfile.WriteLine("MSG:" & Replace(Replace(Replace(TextComment, vbCrLf, " - "), vbCr, " - "), vbLf, " - "))
            End If
            Dim x As Integer = 0
            ' Entry 0 is always written; all later marks are cleared before the duplicate scan.
            UNDO(0).Marker = True
            For x = 1 To UNDO.Length - 1
                UNDO(x).Marker = False
            Next
            ' An entry is marked only if no earlier entry has the same OBJNR, e.g. OBJNRs A, B, A
            ' give marks True, True, False, so each object is written once.
            For x = 1 To UNDO.Length - 1 ' Merken doppelte löschen!
                UNDO(x).Marker = True
                For y = 0 To x - 1
                    If UNDO(x).OBJNR = UNDO(y).OBJNR Then
                        UNDO(x).Marker = False
                        Exit For
                    End If
                Next
            Next
            For x = 0 To UNDO.Length - 1
                If UNDO(x).Marker = True Then
                    ' The line written is the object's current setup string from
                    ' GetSetupStringByObjectNr, not the DATA stored in the undo entry.
                    SETUPfile.WriteLine(GetSetupStringByObjectNr(UNDO(x).OBJNR))
                End If
            Next
            SETUPfile.Close()
        Catch ex As Exception
            ' Any exception returns the error description; an empty return means the file was
            ' written.
            Return [Err].Description
        End Try
        Return ""
    End Function


    Sub MoveObjects_Add(ByVal FromOBJNR As ObjectNr, ByVal ToOBJNR As ObjectNr, ByVal TextState As String)
        ' A move onto the same object records nothing and leaves the display untouched.
        If FromOBJNR <> ToOBJNR Then
            ' ReDim Preserve to the old Count adds exactly one element, so Count - 1 is afterwards
            ' the new slot.
            ReDim Preserve MoveObjects(MoveObjects.Count)
            MoveObjects(MoveObjects.Count - 1).FromObject = OBJECTtoTEXT(FromOBJNR, False, "", False)
            MoveObjects(MoveObjects.Count - 1).ToObject = OBJECTtoTEXT(ToOBJNR, False, "", False)
            MoveObjects(MoveObjects.Count - 1).TEXT = TextState
            ' The list display is refreshed after each added move.
            FrmDMXFACE.MoveObjects_SHOW()
        End If
    End Sub

    ''' <summary>
    ''' Form names are compared in upper case, and each open form with a known name gets the refresh
    ''' call for its editor kind.
    ''' </summary>
    Sub REFRESH_FORM_BY_OBJECT(ByVal OBJNR As ObjectNr)
        Dim t1 As Form
        For Each t1 In Application.OpenForms
            Try
                Select Case t1.Name.ToUpper
                    Case "FRMDMXFACE"
                        Call FrmDMXFACE.REFRESH_OBJECTS(OBJNR)
                    Case "FRMPROGRAMMEDITOR"
                        Call FrmDMXFACE.PROGRAMMEDITOR.REFRESH_PROGRAM(OBJNR)
                        ' For TASKS the program editor also shows its task program again.
                        If OBJNR = ObjectNr.TASKS Then
                            FrmDMXFACE.PROGRAMMEDITOR.SHOWTASKpro()
                        End If
                    Case "FRMDATATRANSLATION"
                        Call FrmDATAtranslation.REFRESH_TABLE(OBJNR)
                    Case "FRMDISPLAY"
                        Call FrmDISPLAY.REFRESH_LCDPAGE(OBJNR)
                    Case "FRMSEQUENZ"
                        Call FrmSEQUENZ.REFRESH_SEQUENCE(OBJNR)
                    Case "FRMTASKPROEDIT"
                        If OBJNR = ObjectNr.TASKS Then
                            FrmDMXFACE.PROGRAMMEDITOR.FormTASKproSETUP.SHOW_TASKS()
                        End If
                    Case "FRMTRIGGERNEW"
                        Call FrmDMXFACE.TRIGGEReditor.REFRESH_TRIGGER(OBJNR)
                    Case "FRMTIMELINE"
                        Call FrmTIMELINE.REFRESH_TIMELINE(OBJNR)
                    Case "FRMBASESETUP"
                        Call FrmBASEsetup.Refresh_SETUP(OBJNR)
                    Case "FRMBASESETTINGS"
                        Call FrmBASEsettings.Refresh_SETUP(OBJNR)
                End Select
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' ORIGINALSIZE is ByRef and afterwards holds the new base size for later scaling.
    ''' </summary>
    Sub CheckDOWNSCALE(ByRef theFORM As Object, ByRef ORIGINALSIZE As Size)
        Dim SIZEscreen As New Size
        Dim SIZEform As Size = theFORM.size
        If SIZEform.Width < ORIGINALSIZE.Width Then SIZEform.Width = ORIGINALSIZE.Width
        If SIZEform.Height < ORIGINALSIZE.Height Then SIZEform.Height = ORIGINALSIZE.Height
        SIZEscreen.Width = Screen.PrimaryScreen.WorkingArea.Width
        SIZEscreen.Height = Screen.PrimaryScreen.WorkingArea.Height
        ' Example: an original size of 1600x900 on a 1280x1024 working area gives fak_displayX
        ' 0.8, so both factors become 0.8; X is tested first, so it wins even when Y is smaller.
        Dim fak_displayX As Double = SIZEscreen.Width / ORIGINALSIZE.Width
        Dim fak_displayY As Double = SIZEscreen.Height / ORIGINALSIZE.Height
        Dim RESCALE As Boolean = False
        If fak_displayX < 1 Then
            fak_displayY = fak_displayX
            RESCALE = True
        ElseIf fak_displayY < 1 Then
            fak_displayX = fak_displayY
            RESCALE = True
        Else
            RESCALE = False
        End If
        ' After scaling, the form fills the working area and that size becomes the new base;
        ' without scaling the base becomes the form's current size.
        If RESCALE Then
            SCALE_FORM(theFORM, fak_displayX, fak_displayY, True)
            theFORM.Width = SIZEscreen.Width
            theFORM.Height = SIZEscreen.Height
            ORIGINALSIZE.Width = SIZEscreen.Width
            ORIGINALSIZE.Height = SIZEscreen.Height
        Else
            ORIGINALSIZE = theFORM.size
        End If
    End Sub

    Sub SCALE_FORM(ByVal SCALEOBJECT As Object, ByVal FAKTOR_X As Double, ByVal FAKTOR_Y As Double, Optional ByVal SCALE_FONT As Boolean = False)
        ' A factor of 1 on both axes returns early and changes no control.
        If FAKTOR_X = 1 And FAKTOR_Y = 1 Then Exit Sub
        For Each CTRL As Control In SCALEOBJECT.Controls
            ' Sizes and positions are multiplied as Double and converted back to integers, e.g. a
            ' width of 75 at 0.8 becomes 60.
            CTRL.Size = New Size(CTRL.Size.Width * FAKTOR_X, CTRL.Size.Height * FAKTOR_Y)
            CTRL.Location = New System.Drawing.Point(CTRL.Location.X * FAKTOR_X, CTRL.Location.Y * FAKTOR_Y)
            If SCALE_FONT Then
                ' Panel and GroupBox fonts are not scaled themselves, but their children are,
                ' because the recursion below always passes True for fonts whatever the caller
                ' asked.
                If Not TypeOf (CTRL) Is Panel And Not TypeOf (CTRL) Is GroupBox Then
                    Dim FONTSIZE As Single = CTRL.Font.Size * FAKTOR_Y
                    CTRL.Font = New System.Drawing.Font(CTRL.Font.Name, FONTSIZE, CTRL.Font.Style)
                End If
            End If
            If TypeOf (CTRL) Is GroupBox Then Call SCALE_FORM(CTRL, FAKTOR_X, FAKTOR_Y, True) : Continue For
            If TypeOf (CTRL) Is Panel Then Call SCALE_FORM(CTRL, FAKTOR_X, FAKTOR_Y, True) : Continue For
        Next
    End Sub

    Sub SET_WINDOW_LOCATION(ByVal frmNAME As Object, ByVal LOCATION_POINT As Object)
        ' WIDTHmax and HEIGTmax end up as the largest right and bottom edges over all screens,
        ' starting from the primary working area size.
        Dim WIDTHmax As Integer = Screen.PrimaryScreen.WorkingArea.Width
        Dim HEIGTmax As Integer = Screen.PrimaryScreen.WorkingArea.Height
        Dim SCREEN1 As Screen
        For Each SCREEN1 In Screen.AllScreens
            If SCREEN1.WorkingArea.X + SCREEN1.WorkingArea.Width > WIDTHmax Then
                WIDTHmax = SCREEN1.WorkingArea.X + SCREEN1.WorkingArea.Width
            End If
            If SCREEN1.WorkingArea.Y + SCREEN1.WorkingArea.Height > HEIGTmax Then
                HEIGTmax = SCREEN1.WorkingArea.Y + SCREEN1.WorkingArea.Height
            End If
        Next
        Dim SAVE As Boolean = False
        ' Example: a form 800 wide at X 1500 with WIDTHmax 1920 moves to X 1120; the later check
        ' against 0 runs afterwards, so a form wider than the desktop ends at X 0.
        If LOCATION_POINT.X + frmNAME.width > WIDTHmax Then
            LOCATION_POINT.X = WIDTHmax - frmNAME.width : SAVE = True
        End If
        If LOCATION_POINT.X < 0 Then LOCATION_POINT.X = 0 : SAVE = True
        If LOCATION_POINT.Y + frmNAME.height > HEIGTmax Then
            LOCATION_POINT.Y = HEIGTmax - frmNAME.height : SAVE = True
        End If
        If LOCATION_POINT.Y < 0 Then LOCATION_POINT.Y = 0 : SAVE = True
        ' Settings are saved only when a coordinate had to be clamped.
        If SAVE = True Then My.Settings.Save()
        ' The window is set to Normal before the location is applied, then brought to the front.
        frmNAME.WindowState = FormWindowState.Normal
        frmNAME.location = LOCATION_POINT
        frmNAME.bringtofront()
    End Sub

    ''' <summary>
    ''' Both arguments are ByRef: TIMEtext comes back normalised and TIMERvalue gets the coded
    ''' value.
    ''' </summary>
    Sub ReadTIMERtime(ByRef TIMEtext As String, ByRef TIMERvalue As Integer)
        Dim TEXT_rev As String = TIMEtext.Trim.ToUpper
        Dim mode As Integer = 0
        Dim x As Integer = 0
        Dim sec As Single = ToSingle(TEXT_rev, False)
        ' The text counts as a DMXOUT reference when it contains pfDMXOUT; the index is clamped to
        ' 1..255.
        If InStr(TEXT_rev, pfDMXOUT) Then
            x = ToInteger(TEXT_rev, 0, Integer.MaxValue, 0, True)
            If x <= 0 Then x = 1
            If x > 255 Then x = 255
            mode = 2
            ' "F" is tested before "S", so a text containing both is treated as fast; with neither
            ' it is the plain band.
            If InStr(TEXT_rev, "F") Then
                mode = 1
            ElseIf InStr(TEXT_rev, "S") Then
                mode = 3
            End If
        End If
        If mode = 0 Then
            ' Seconds are clamped to 0.05..3200 and truncated to 1/20 steps, e.g. 1.23 gives 24.6,
            ' stored as 24 and shown as "1.2 Sec."; 3200 gives 64000, still below &HFB00.
            If sec <= 0.05 Then sec = 0.05
            If sec > 3200 Then sec = 3200
            TIMERvalue = CInt(Int(sec * 20))
            TIMEtext = Math.Round(TIMERvalue / 20, 2) & " Sec."
        ElseIf mode = 1 Then
            TIMEtext = pfDMXOUT & x & " fast"
            ' The index is stored minus one in the low byte, e.g. fast index 3 becomes &HFB02.
            TIMERvalue = &HFB00 + (x - 1)
        ElseIf mode = 3 Then
            TIMEtext = pfDMXOUT & x & " slow"
            TIMERvalue = &HFD00 + (x - 1)
        Else
            TIMEtext = pfDMXOUT & x
            TIMERvalue = &HFC00 + (x - 1)
        End If
    End Sub

    Sub ShowTIMERtime(ByRef TIMEtext As String, ByRef TIMERvalue As Integer)
        ' &HFFFF shows as empty text; any value outside the listed ranges leaves TIMEtext as it
        ' was.
        Select Case TIMERvalue
            Case &HFFFF
                TIMEtext = ""
            Case &H0 To &HFAFF
                TIMEtext = Math.Round(TIMERvalue / 20, 2) & " Sec."
            Case &HFB00 To &HFBFF
                ' Adding one to the low byte reverses the minus one applied in ReadTIMERtime.
                TIMEtext = pfDMXOUT & (TIMERvalue And &HFF) + 1 & " fast"
            Case &HFC00 To &HFCFF
                TIMEtext = pfDMXOUT & ((TIMERvalue And &HFF) + 1).ToString
            Case &HFD00 To &HFDFF
                TIMEtext = pfDMXOUT & (TIMERvalue And &HFF) + 1 & " slow"
        End Select
    End Sub
    ''' <summary>
    ''' "LOOP" gives 0 and "ONE" gives 1, with ONE tested last so it wins; the result is kept within
    ''' 0..255 and passed with fromTEXT to SHOW_TIMER_RUNS before being returned.
    ''' </summary>
    Function GET_TIMER_RUNS(ByRef fromTEXT As String) As Integer
        Dim TEXT_rev As String = fromTEXT.Trim.ToUpper
        Dim Times As Integer = ToInteger(fromTEXT, 0, 255, 0, True)
        If InStr(TEXT_rev, "LOOP") Then Times = 0
        If InStr(TEXT_rev, "ONE") Then Times = 1
        If Times < 0 Then Times = 1
        If Times > 255 Then Times = 255
        SHOW_TIMER_RUNS(Times, fromTEXT)
        Return Times
    End Function
End Module
