Public Class FrmSCENElink
    ''' <summary>
    ''' Scene numbers (1-based) parsed from the list by LOADlistedSCENES; Apply and Copy index
    ''' DMXface.SCENE with each value minus one.
    ''' </summary>
    Private SZarray() As Integer
    ''' <summary>
    ''' Resized at each copy run to hold one entry per copied scene.
    ''' </summary>
    Private SZposNEW(30) As Integer 'new positions of the copied scenes
    ''' <summary>
    ''' Fade value from the fade box, where -1 (blank box) means each scene keeps its own fade time.
    ''' </summary>
    Private Vfade As Integer
    ''' <summary>
    ''' Action code: -1 for a blank action (timers untouched), -2 when the text contains "REM"
    ''' (remove links), otherwise the timer index 0 to 7.
    ''' </summary>
    Private Vchaser As Integer
    Private Stime As Single
    ''' <summary>
    ''' Hold time read by ReadTIMERtime; 65535 is the value the code writes when a scene gets no
    ''' timer.
    ''' </summary>
    Private Vtime As Integer
    Private Vaudio As Integer
    ''' <summary>
    ''' 1-based; Copy accepts only 1 to POSmax and writes the copies to POSnew, POSnew+1 and so on.
    ''' </summary>
    Private POSnew As Integer       'position of New scene
    ''' <summary>
    ''' Stays False until the form is first shown, so moves made by SET_WINDOW_LOCATION during Load
    ''' are not saved as the remembered location.
    ''' </summary>
    Private isSHOWN As Boolean = False
    ''' <summary>
    ''' 1-based destination numbers from the last copy run, read by the Transfer button.
    ''' </summary>
    Private ARRAYofCOPIED() As Integer


    Private Sub FrmSCENElink_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_SCENE_LINK)
        chkLOOP.Checked = My.Settings.lastCHECKLOOP
        lbINFOb.Text = ""
        lbINFOa.Text = ""
    End Sub

    ''' <summary>
    ''' Duplicates are found with ARRAYscenes, where 0 marks a free slot; scene numbers here start
    ''' at 1, so 0 is not taken for a real entry. Example: LINKSCENES 5, 3, 5 shows 5 and 3.
    ''' </summary>
    Sub INITLIST()  'collects all positions in scene-link array, resolves doppels and shows the scene numbers in list
        Dim cnt As Integer
        Dim cnt2 As Integer
        Dim flag As Boolean = False
        Dim ARRAYscenes(100) As Integer

        lstSCENES.Items.Clear()     '8.40
        For cnt = 0 To DMXFACEconsole.LINKSCENES.Count - 1             'read all array positions
            flag = True
            ' The scan stops at the first free slot, which stores the number, or at the first
            ' equal entry, which marks a duplicate.
            For cnt2 = 0 To ARRAYscenes.Count - 1             'read all array positions
                If ARRAYscenes(cnt2) = 0 Then
                    ARRAYscenes(cnt2) = DMXFACEconsole.LINKSCENES(cnt)
                    Exit For
                ElseIf ARRAYscenes(cnt2) = DMXFACEconsole.LINKSCENES(cnt) Then
                    flag = False
                    Exit For
                End If
            Next
            ' OBJECTtoTEXT gets the zero-based index, so the number is reduced by one.
            If flag = True Then lstSCENES.Items.Add(OBJECTtoTEXT(DMXFACEconsole.LINKSCENES(cnt) - 1 + 0, False, "", False))
        Next
    End Sub

    Private Sub CmdCLOSE_CLICK(sender As Object, e As EventArgs) Handles cmdCLOSE.Click
        ' Disposing rather than hiding also drops the form's fields, including ARRAYofCOPIED.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds SZarray from the list and loads every scene with LOAD_SCENE; the first nonzero
    ''' result shows a message and returns False, so neither Apply nor Copy goes on. An empty list
    ''' gives a zero-length SZarray and returns True.
    ''' </summary>
    Private Function LOADlistedSCENES() As Boolean
        Dim retval As Integer = 0
        Dim cnt As Integer = 0
        ReDim SZarray(lstSCENES.Items.Count - 1)
        For cnt = 0 To lstSCENES.Items.Count - 1    'scan whole list
            SZarray(cnt) = ToInteger(CStr(lstSCENES.Items(cnt)), 0, Integer.MaxValue, 0, True)   'value range Integer
            retval = DMXFACEconsole.DMXface.LOAD_SCENE(DMXFACEconsole.DMXface.SCENE(SZarray(cnt) - 1), False) 'laden
            If retval <> 0 Then
                MsgBox("Fehler beim laden der SCENEn:" & retval)
                LOADlistedSCENES = False       'ERROR
                Exit Function
            End If
        Next
        LOADlistedSCENES = True
    End Function

    ''' <summary>
    ''' Reads every input control into the fields; Apply and Copy both call it after
    ''' LOADlistedSCENES has succeeded.
    ''' </summary>
    Private Sub GETinputDATA()
        Dim Sdummy As String
        ' "0" is tested first so a zero fade is set directly, and a blank box gives -1 (keep
        ' fade).
        If txtFADETIME.Text.Trim = "0" Then
            Vfade = 0
        ElseIf txtFADETIME.Text.Trim = "" Then
            Vfade = -1
        Else
            DMXFACEconsole.DMXface.GetFade10telByString(txtFADETIME.Text, Vfade)
        End If

        If cmbACTION.Text = "" Then
            Vchaser = -1
        ElseIf InStr(cmbACTION.Text.ToUpper, "REM") <> 0 Then
            Vchaser = -2
        Else
            Vchaser = ToInteger(cmbACTION.Text, 0, Integer.MaxValue, 0, True)     'value range Integer
            Vchaser -= 1
            ' Out-of-range entries are clamped to 0 to 7 and the box rewritten. Example: 9 gives 8
            ' after the minus one, then 7, and the box reads "Timer 8".
            If Vchaser < 0 Then
                Vchaser = 0
                cmbACTION.Text = "Timer " & (Vchaser + 1)
            End If
            If Vchaser > 7 Then
                Vchaser = 7
                cmbACTION.Text = "Timer " & (Vchaser + 1)
            End If
        End If

        ' The text goes through Sdummy and is written back, so any change ReadTIMERtime makes to
        ' it shows in the box.
        Sdummy = cmbPROGTIME.Text
        ReadTIMERtime(Sdummy, Vtime)
        cmbPROGTIME.Text = Sdummy

        Vaudio = 0
        If chkAUDIO.Checked = True Then Vaudio = 1

        POSnew = ToInteger(txtNEWPOS.Text, 0, Integer.MaxValue, 0, True)    'value range Integer
    End Sub

    ''' <summary>
    ''' Chains the listed scenes in list order: each scene's first timer call points to the next
    ''' scene, and the last one points back to the first.
    ''' </summary>
    Private Sub CmdAPPLY_Click(sender As Object, e As EventArgs) Handles cmdAPPLY.Click
        Dim cnt As Integer
        Dim SZEIGER As Integer

        If LOADlistedSCENES() = True Then                        ' nur wenn LOADED
            GETinputDATA()
            For cnt = 0 To SZarray.Count - 1
                ' SZEIGER is the next scene number, wrapping at the end. Example: list 4, 7, 9
                ' gives 4 to 7, 7 to 9 and 9 to 4.
                If cnt < SZarray.Count - 1 Then
                    SZEIGER = SZarray(cnt + 1)
                Else
                    SZEIGER = SZarray(0)
                End If
                With DMXFACEconsole.DMXface.SCENE(SZarray(cnt) - 1)
                    ' Only scenes without text get a label; existing labels are kept.
                    If .TEXT = "" Then
                        If Vchaser >= 0 Then
                            DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(SZarray(cnt) - 1, "Linked to Scene " & SZEIGER.ToString)
                        Else
                            DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(SZarray(cnt) - 1, "Scene " & SZarray(cnt))
                        End If

                    End If
                    ' Removing clears all calls, zeroes timer number, action and audio trigger,
                    ' and sets the hold time to 65535.
                    If Vchaser = -2 Then                        'remove link
                        .CLEAR_CALLS()
                        .TIMERnumber = 0
                        .TIMERaction = 0
                        .AUDIOtrigger = 0
                        .TIMERholdtime = 65535                    'no timer no
                    ElseIf Vchaser >= 0 Then                    'CREATE LINK
                        ' Up to 5.02 the timer is stored as its index; later versions store it as
                        ' a bit mask. Example: Vchaser 2 gives TIMERnumber and TIMERaction 4.
                        If DMXFACEconsole.DMXface.Version <= 5.02F Then
                            .TIMERnumber = Vchaser
                            .TIMERaction = 1
                            .TIMER_CALL_OBJECTS(0) = CallOldToObject(CByte(SZEIGER), ObjectNr.ALLOFF)
                        Else
                            .TIMERnumber = 2 ^ Vchaser      'calculate Bit position
                            .TIMERaction = 2 ^ Vchaser
                            .TIMER_CALL_OBJECTS(0) = CallOldToObject(CByte(SZEIGER), ObjectNr.ALLOFF)
                        End If
                        .AUDIOtrigger = Vaudio
                        .TIMERholdtime = Vtime              'shadow
                        'last scene ends the chain unless a loop is wanted
                        If cnt = SZarray.Count - 1 And chkLOOP.Checked = False Then
                            .TIMERholdtime = 65535
                            .TIMERaction = 0
                            .CLEAR_CALLS()
                            If Vfade > -1 Then .FADEtime = Vfade
                        End If
                    End If
                    ' The fade is set on every listed scene whatever the action, including removal
                    ' and a blank action.
                    If Vfade > -1 Then .FADEtime = Vfade
                End With
                DMXFACEconsole.DMXface.SAVE_SCENE(SZarray(cnt) - 1)
            Next
            ' Redraws the scene buttons, then shows the result for three seconds through Timer1.
            FrmDMXFACE.SHOW_SceneButtons(FrmDMXFACE.BTNnormal)
            lbINFOa.Text = "Scenes updated"
            Timer1.Interval = 3000
            Timer1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' One-shot: clears both info labels and switches itself off.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        lbINFOa.Text = ""
        lbINFOb.Text = ""
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Copies the listed scenes to consecutive slots starting at POSnew and, unless Keep data is
    ''' checked, points links between them to the copies.
    ''' </summary>
    Private Sub CmdCOPY_Click(sender As Object, e As EventArgs) Handles cmdCOPY.Click
        Dim cnt As Integer = 0
        Dim cnt2 As Integer
        Dim cntTMR As Integer
        Dim POSmax As Integer
        If LOADlistedSCENES() = True Then
            GETinputDATA()
            ' Highest start that still fits every copy. Example: 100 scenes with 3 listed gives
            ' 97, so copies land in 97 to 99.
            POSmax = DMXFACEconsole.DMXface.SCENE.Length - SZarray.Count
            Dim FALSCH As Boolean = False
            If POSnew < 1 Then FALSCH = True
            If POSnew > POSmax Then FALSCH = True
            If FALSCH = True Then
                MsgBox("The destination location can only be SCENE 1 to " & POSmax.ToString, vbOKOnly Or vbCritical)
                Exit Sub
            End If

            ReDim ARRAYofCOPIED(SZarray.Count - 1)
            ReDim SZposNEW(SZarray.Count - 1)
            ' The sources are copied aside first, so a destination that overlaps a source not yet
            ' copied does not overwrite it.
            Dim SOURCES(SZarray.Count - 1) As ClsSCENE
            For cnt = 0 To SZarray.Count - 1
                SOURCES(cnt) = New ClsSCENE
                SOURCES(cnt).Initialize(DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL)
                DMXFACEconsole.DMXface.COPY_SCENE(DMXFACEconsole.DMXface.SCENE(SZarray(cnt) - 1), SOURCES(cnt))
            Next
            For cnt = 0 To SZarray.Count - 1
                ' SCENE is zero-based, so destination POSnew+cnt is index POSnew+cnt-1.
                DMXFACEconsole.DMXface.COPY_SCENE(SOURCES(cnt), DMXFACEconsole.DMXface.SCENE(POSnew + cnt - 1))
                ARRAYofCOPIED(cnt) = POSnew + cnt
                ' Only blank copies are labelled "Copy of Scene n".
                If DMXFACEconsole.DMXface.SCENE(POSnew + cnt - 1).TEXT = "" Then DMXFACEconsole.DMXface.SCENE(POSnew + cnt - 1).TEXT = "Copy of Scene " & POSnew + cnt
                SZposNEW(cnt) = POSnew + cnt                    'ARRAY with the new scene position
            Next

            cnt2 = 0
            ' For each copy with an active timer (hold time below 65535), a timer call to a listed
            ' source is replaced by a call to that source's copy. Example: sources 4 and 7 copied
            ' to 20 and 21 make copy 20's call to 7 a call to 21. Calls to scenes outside the list
            ' are kept.
            If chkKEEPDATA.Checked = False Then ' RESOLVE INTERNAL POINTER TO SCENE
                For cnt = 0 To SZarray.Count - 1
                    If DMXFACEconsole.DMXface.SCENE(SZposNEW(cnt) - 1).TIMERholdtime < 65535 Then ' wenn Timer aktiv ist....
                        For cntTMR = 0 To DMXFACEconsole.DMXface.SCENE(SZposNEW(cnt) - 1).TIMER_CALL_OBJECTS.Count - 1 'read TIMER_calls in target scene
                            For cnt2 = 0 To SZarray.Count - 1                                               'read TIMER_calls in collected inputscenes
                                If DMXFACEconsole.DMXface.SCENE(SZposNEW(cnt) - 1).TIMER_CALL_OBJECTS(cntTMR) = CUShort(CallOldToObject(CByte(SZarray(cnt2)), ObjectNr.ALLOFF)) Then
                                    DMXFACEconsole.DMXface.SCENE(SZposNEW(cnt) - 1).TIMER_CALL_OBJECTS(cntTMR) = CallOldToObject(CByte(SZposNEW(cnt2)), ObjectNr.ALLOFF)       'replace with linked scene number or NEWscene number
                                    If cntTMR = 0 Then DMXFACEconsole.DMXface.SCENE(SZposNEW(cnt) - 1).TIMER_CALL_OBJECTS(0) = CallOldToObject(CByte(SZposNEW(cnt2)), ObjectNr.ALLOFF)
                                    ' One call matches at most one source, so the search stops at
                                    ' the first match.
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                Next
            End If

            ' Each copy's text is saved, then the scene; the first failing save stops the run, so
            ' later copies stay unsaved and no info text is shown.
            For cnt = 0 To SZarray.Count - 1                'SAVE new position
                DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(SZposNEW(cnt) - 1, DMXFACEconsole.DMXface.SCENE(SZposNEW(cnt) - 1).TEXT)
                If DMXFACEconsole.DMXface.SAVE_SCENE(SZposNEW(cnt) - 1) <> 0 Then
                    MsgBox("Problem during copydata upload", vbCritical Or vbOKOnly)
                    Exit Sub
                End If
            Next

            FrmDMXFACE.SHOW_SceneButtons(FrmDMXFACE.BTNnormal)
            lbINFOb.Text = "Scenes copied"
            Timer1.Interval = 3000
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the checkbox state so Load can restore it next time.
    ''' </summary>
    Private Sub ChkLOOP_CheckedChanged(sender As Object, e As EventArgs) Handles chkLOOP.CheckedChanged
        My.Settings.lastCHECKLOOP = chkLOOP.Checked
    End Sub

    Private Sub FrmSCENElink_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        isSHOWN = True
    End Sub

    Private Sub FrmSCENElink_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If isSHOWN = True Then
            ' Stored on every move once shown; Load passes it to SET_WINDOW_LOCATION.
            My.Settings.frmLOCATION_SCENE_LINK = Me.Location
        End If
    End Sub

    ''' <summary>
    ''' Replaces the list with the last copy's destination numbers, so Apply can then chain the
    ''' copies rather than the sources.
    ''' </summary>
    Private Sub CmdTRANSFER_Click(sender As Object, e As EventArgs) Handles cmdTRANSFER.Click
        ' Before any copy the array is Nothing, and after a copy run over an empty list it is
        ' empty. Both cases show the first-copy hint.
            If IsNothing(ARRAYofCOPIED) OrElse ARRAYofCOPIED.Length = 0 Then
                lbINFOb.Text = "First copy scenes"
                Timer1.Interval = 3000
                Timer1.Enabled = True
            Else

                Dim cnt As Integer
                lstSCENES.Items.Clear()     '8.40 0r 8.93
                For cnt = 0 To ARRAYofCOPIED.Count - 1             'read all array positions
                    lstSCENES.Items.Add(OBJECTtoTEXT(ARRAYofCOPIED(cnt) - 1 + 0, False, "", False))
                Next
                lbINFOb.Text = "Sent to list"
                Timer1.Interval = 3000
                Timer1.Enabled = True
            End If
    End Sub

End Class
