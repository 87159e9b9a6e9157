''' <summary>
''' Lists the names of one kind of DMXface object (scenes, programs, triggers, sequences, DMX
''' channels, ports, timers, char buffers, timelines or LCD pages) in a grid where only the name
''' column can be edited, and writes changed names back through the matching DMXFACEconsole.DMXface
''' save routine. SHOWitems rebuilds the grid for the kind chosen by the buttons and records it in
''' SHOW_ITEM, and every later check, save and selection reads SHOW_ITEM to know which collection
''' the rows belong to. Before switching kinds, SaveBEFROREleave compares the grid against the
''' stored texts and offers to save, because SHOWitems discards the grid contents. A caller picks
''' which kinds may be chosen through ACCEPT_ITEMS_RESET and ACCEPT_ITEMS_ADD, sets ROW and COL, and
''' then receives a double-clicked scene or program through the SCENENwahl event. Closing only hides
''' the form, so that state persists between uses.
''' </summary>
Public Class FrmOverviewAndText
    ''' <summary>
    ''' Kind of object the grid currently shows; the check, save, double-click and paste code all
    ''' read it to map rows to a collection, so it must always match what SHOWitems last built.
    ''' </summary>
    Private SHOW_ITEM As ObjectNr = ObjectNr.SCENE
    ''' <summary>
    ''' Kinds of object whose double-click is passed to the caller; empty after ACCEPT_ITEMS_RESET
    ''' and extended one entry at a time by ACCEPT_ITEMS_ADD.
    ''' </summary>
    Private ACCEPT_ITEMS() As ObjectNr
    ''' <summary>
    ''' Raised on a double-click in an accepted scene or program list, with "S" or "P" followed by
    ''' the one-based number, plus the ROW and COL values the caller stored on the form.
    ''' </summary>
    Public Event SCENENwahl(ByVal Selection As String, ByVal ROW As Integer, ByVal COL As Integer)
    ''' <summary>
    ''' Set by the caller before showing the form and handed back unchanged in SCENENwahl, so the
    ''' caller can tell where the selection belongs.
    ''' </summary>
    Public ROW As Integer
    Public COL As Integer

    ''' <summary>
    ''' Stays False until the form has been shown once, so the window position is only stored in the
    ''' settings after the first display.
    ''' </summary>
    Private isSHOWN As Boolean = False

    ''' <summary>
    ''' Grid setup shared by every view; rows cannot be added or deleted by the user, which keeps
    ''' the row count equal to the size of the collection the check and save loops walk.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        With Me.DG
            .Font = New System.Drawing.Font("ARAIAL", 10, FontStyle.Regular)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Row heights follow only the displayed cells, which keeps long lists such as the DMX
            ' channels from measuring every row.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
        End With
    End Sub

    ''' <summary>
    ''' Restores the stored window position, makes sure the setup is loaded before any list reads
    ''' it, and hides buttons for lists that are empty or not offered at the current Version.
    ''' </summary>
    Private Sub FrmSCENENwahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DMXfaceLIB.SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_OVERVIEW_TEXT)
        ' Every list below reads DMXFACEconsole.DMXface data, so the setup is loaded here on first
        ' use if nothing has loaded it yet.
        If DMXFACEconsole.DMXface.SETUP.setupLOADED = False Then DMXFACEconsole.DMXface.LOAD_SETUP(DMXFACEconsole.DMXface.SETUP)
        ' With no output or input ports the buttons are hidden, so an empty port list cannot be
        ' opened from here.
        If DMXFACEconsole.DMXface.OUTPORT.Length = 0 Then cmdOUTPORTS.Visible = False
        If DMXFACEconsole.DMXface.INPORT.Length = 0 Then cmdINPORTS.Visible = False
        ' Timer and char buffer lists are only offered when Version is at least 5.5.
        If DMXFACEconsole.DMXface.Version < 5.5F Then
            CmdTIMER.Visible = False
            CmdCharBuffer.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the accepted kinds to an empty array; call this before ACCEPT_ITEMS_ADD, which reads
    ''' the current array's Count to grow it.
    ''' </summary>
    Public Sub ACCEPT_ITEMS_RESET()
        ReDim ACCEPT_ITEMS(-1)
    End Sub

    ''' <summary>
    ''' Appends one kind by growing the array by one and writing into the new last slot; adding the
    ''' same kind twice is harmless because the double-click only looks for a match.
    ''' </summary>
    Public Sub ACCEPT_ITEMS_ADD(ByVal ITEM As ObjectNr)
        ' ReDim to the old Count gives upper bound Count, that is one more element; for an empty
        ' array, Count 0 gives one slot at index 0.
        ReDim Preserve ACCEPT_ITEMS(ACCEPT_ITEMS.Count)
        ACCEPT_ITEMS(ACCEPT_ITEMS.Count - 1) = ITEM
    End Sub

    ''' <summary>
    ''' Throws away the current grid and rebuilds columns and rows for the requested kind, filling
    ''' the name column from the stored texts; unsaved edits are lost, which is why the button
    ''' handlers call SaveBEFROREleave first.
    ''' </summary>
    Public Sub SHOWitems(ByVal SHOWITEM As ObjectNr)
        ' Records the last shown kind on the main form so it can be shown again later.
        FrmDMXFACE.TEXT_AND_OVERVIW_LAST_SHOWN = SHOWITEM
        SHOW_ITEM = SHOWITEM
        Me.DG.Rows.Clear()
        Me.DG.Columns.Clear()
        Select Case SHOW_ITEM
            ' Scenes get eight columns: number, editable name, fade time, timer SET, timer RESET,
            ' hold time, next scene and a music trigger marker.
            Case ObjectNr.SCENE
                With DG
                    ' Only column 1, the name, is left writable; all others are marked ReadOnly
                    ' below, so only names can be edited and saved.
                    .ColumnCount = 8
                    .Columns(0).Name = "Scene Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Scene Name"
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    .Columns(1).Width = 290
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(2).Name = "DMX Fade Time"
                    .Columns(2).Width = 85
                    .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(2).ReadOnly = True
                    .Columns(3).Name = "Timer SET"
                    .Columns(3).Width = 70
                    .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(3).ReadOnly = True
                    .Columns(4).Name = "Timer RESET"
                    .Columns(4).Width = 100
                    .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(4).ReadOnly = True
                    .Columns(5).Name = "Time"
                    .Columns(5).Width = 90
                    .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(5).ReadOnly = True
                    .Columns(6).Name = "Next Scene"
                    .Columns(6).Width = 250
                    .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(6).ReadOnly = True
                    .Columns(7).Name = "Music Trig."
                    .Columns(7).Width = 50
                    .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(7).ReadOnly = True
                    ' One grid row per scene; row s holds scene index s, shown as s + 1.
                    .RowCount = DMXFACEconsole.DMXface.SCENE.Length
                    For s As Integer = 0 To DMXFACEconsole.DMXface.SCENE.Length - 1
                        ' Integer And 1 is non-zero for odd indexes, so rows 1, 3, 5 (shown as 2,
                        ' 4, 6) get the alternating lavender background; the same pattern is used
                        ' in every list.
                        If (s And 1) Then .Rows(s).DefaultCellStyle.BackColor = Color.Lavender
                        .Rows(s).Cells(0).Value = s + 1

                        .Rows(s).Cells(1).Value = DMXFACEconsole.DMXface.SCENE(s).TEXT
                        ' A fade time of zero leaves the fade cell empty; larger values are
                        ' formatted by GetFadeStringFrom10tel.
                        If DMXFACEconsole.DMXface.SCENE(s).FADEtime > 0 Then
                            Dim FADEstring As String = ""
                            FADEstring = DMXFACEconsole.DMXface.GetFadeStringFrom10tel(DMXFACEconsole.DMXface.SCENE(s).FADEtime)
                            .Rows(s).Cells(2).Value = FADEstring
                        End If
                        ' From Version 5.03 a scene's TIMERnumber is a bit mask of timers 1 to 8
                        ' and TIMERaction marks, bit by bit, which of them are SET; older versions
                        ' store a single timer number and one action.
                        If DMXFACEconsole.DMXface.Version >= 5.03F Then
                            Dim timer_SET As String = ""
                            Dim timer_reSET As String = ""
                            Dim action As Integer = 0
                            ' Only a hold time below 65535 lets the scene SET timers; the RESET
                            ' part below is worked out regardless of the hold time.
                            If DMXFACEconsole.DMXface.SCENE(s).TIMERholdtime < 65535 Then
                                ' SET timers are the masked bits that are also set in TIMERaction;
                                ' for TIMERnumber 5 (bits 0 and 2) and TIMERaction 1 this gives 1,
                                ' shown as "1".
                                action = DMXFACEconsole.DMXface.SCENE(s).TIMERaction And DMXFACEconsole.DMXface.SCENE(s).TIMERnumber
                                If action <> 0 Then timer_SET = GETtimerNR(action)
                            End If

                            ' RESET timers are the masked bits that are clear in TIMERaction: with
                            ' the same values, 255 - 1 = 254, 254 And 5 = 4, so timer "3" is
                            ' reset.
                            action = 255 - DMXFACEconsole.DMXface.SCENE(s).TIMERaction
                            action = action And DMXFACEconsole.DMXface.SCENE(s).TIMERnumber
                            ' The RESET text ends with a trailing space after the timer list.
                            If action <> 0 Then timer_reSET &= GETtimerNR(action) & " "

                            ' Time and next scene are only filled when the scene sets a timer,
                            ' since the hold time and the calls only apply to the SET case.
                            If timer_SET <> "" Then
                                .Rows(s).Cells(3).Value = timer_SET 'SET
                                .Rows(s).Cells(3).Style.BackColor = Color.Lime

                                ' The Time column gets its content through
                                ' DMXfaceLIB.ShowTIMERtime, which is given this cell's Value and
                                ' the scene's hold time.
                                With .Rows(s).Cells(5) 'TIME
                                    DMXfaceLIB.ShowTIMERtime(.Value, DMXFACEconsole.DMXface.SCENE(s).TIMERholdtime)
                                End With
                                ' For a scene flagged HasChanged only the first timer call object
                                ' is shown; otherwise every call object up to TIMER_CALLS_LEN is
                                ' listed.
                                If DMXFACEconsole.DMXface.SCENE(s).HasChanged Then
                                    .Rows(s).Cells(6).Value = DMXfaceLIB.OBJECTtoTEXT(DMXFACEconsole.DMXface.SCENE(s).TIMER_CALL_OBJECTS(0), False, "", False)
                                Else
                                    Dim nextSCENE As String = ""
                                    For i As Integer = 0 To DMXFACEconsole.DMXface.SCENE(s).TIMER_CALLS_LEN - 1
                                        ' Call slots holding 65535 are skipped; the others are
                                        ' joined with ", ", so calls to two scenes give "A, B".
                                        If DMXFACEconsole.DMXface.SCENE(s).TIMER_CALL_OBJECTS(i) <> 65535 Then
                                            If nextSCENE.Length > 0 Then nextSCENE &= ", "
                                            nextSCENE &= DMXfaceLIB.OBJECTtoTEXT(DMXFACEconsole.DMXface.SCENE(s).TIMER_CALL_OBJECTS(i), True, "", False)
                                        End If
                                    Next
                                    .Rows(s).Cells(6).Value = nextSCENE
                                End If
                            End If
                            If timer_reSET <> "" Then
                                .Rows(s).Cells(4).Value = timer_reSET 'RESET
                                .Rows(s).Cells(4).Style.BackColor = Color.Red
                            End If
                        Else
                            ' Before Version 5.03 the same hold time rule applies, but TIMERnumber
                            ' is a zero-based single timer: number 2 with action 1 shows "3 SET",
                            ' with any other action "3 RES".
                            If DMXFACEconsole.DMXface.SCENE(s).TIMERholdtime < 65535 Then
                                If DMXFACEconsole.DMXface.SCENE(s).TIMERaction = 1 Then 'SET
                                    .Rows(s).Cells(3).Value = (DMXFACEconsole.DMXface.SCENE(s).TIMERnumber + 1).ToString & " SET"
                                    .Rows(s).Cells(3).Style.BackColor = Color.Lime
                                    With .Rows(s).Cells(5) 'TIME
                                        DMXfaceLIB.ShowTIMERtime(.Value, DMXFACEconsole.DMXface.SCENE(s).TIMERholdtime)
                                    End With
                                Else
                                    ' A RESET in this older format colours the RESET cell and
                                    ' leaves the Time cell empty; the next scene below is still
                                    ' shown for both actions.
                                    .Rows(s).Cells(4).Style.BackColor = Color.Red 'RESET
                                    .Rows(s).Cells(4).Value = (DMXFACEconsole.DMXface.SCENE(s).TIMERnumber + 1).ToString & " RES"
                                End If
                                .Rows(s).Cells(6).Value = DMXfaceLIB.OBJECTtoTEXT(DMXFACEconsole.DMXface.SCENE(s).TIMER_CALL_OBJECTS(0), False, "", False)
                            End If
                        End If
                        ' A scene with an audio trigger is marked only by colouring the Music
                        ' column dark blue; the cell stays without text.
                        If DMXFACEconsole.DMXface.SCENE(s).AUDIOtrigger > 0 Then .Rows(s).Cells(7).Style.BackColor = Color.DarkBlue
                    Next
                End With

            ' Every other kind uses the same two-column layout: a read-only one-based number and
            ' an editable bold name.
            Case ObjectNr.PROGRAM
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "Prog. Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Program Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    ' The number in column 0 is what CheckTEXTchanges and CmdSAVE_Click read back
                    ' to find the object, so it must stay index + 1 here.
                    DG.RowCount = DMXFACEconsole.DMXface.PROGRAM.Length
                    For p_nr As Integer = 0 To DMXFACEconsole.DMXface.PROGRAM.Length - 1
                        If (p_nr And 1) Then .Rows(p_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(p_nr).Cells(0).Value = p_nr + 1
                        DG.Rows(p_nr).Cells(1).Value = DMXFACEconsole.DMXface.PROGRAM(p_nr).TEXT
                    Next
                End With

            Case ObjectNr.TRIGGER
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "Trig. Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Tigger Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.TRIGGER.Length
                    For p_nr As Integer = 0 To DMXFACEconsole.DMXface.TRIGGER.Length - 1
                        If (p_nr And 1) Then .Rows(p_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(p_nr).Cells(0).Value = p_nr + 1
                        DG.Rows(p_nr).Cells(1).Value = DMXFACEconsole.DMXface.TRIGGER(p_nr).TEXT
                    Next
                End With

            Case ObjectNr.SEQUENCE
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "Seq. Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Sequence Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.SEQUENCE.Length
                    For p_nr As Integer = 0 To DMXFACEconsole.DMXface.SEQUENCE.Length - 1
                        If (p_nr And 1) Then .Rows(p_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(p_nr).Cells(0).Value = p_nr + 1
                        DG.Rows(p_nr).Cells(1).Value = DMXFACEconsole.DMXface.SEQUENCE(p_nr).TEXT
                    Next
                End With

            ' DMX channels are listed up to DMX_LIMIT_TOTAL, not up to the length of DMX_Channels,
            ' and the check and save loops use the same limit.
            Case ObjectNr.DMXOUT
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "DMX Channel"
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Channel Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL
                    For CHANNEL As Integer = 0 To DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 1
                        If (CHANNEL And 1) Then .Rows(CHANNEL).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(CHANNEL).Cells(0).Value = CHANNEL + 1
                        DG.Rows(CHANNEL).Cells(1).Value = DMXFACEconsole.DMXface.DMX_Channels(CHANNEL).TEXT
                    Next
                End With

            Case ObjectNr.OUTPORT
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "OUTPORT Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "OUTPORT Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.OUTPORT.Length
                    For p_nr As Integer = 0 To DMXFACEconsole.DMXface.OUTPORT.Length - 1
                        If (p_nr And 1) Then .Rows(p_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(p_nr).Cells(0).Value = p_nr + 1
                        DG.Rows(p_nr).Cells(1).Value = DMXFACEconsole.DMXface.OUTPORT(p_nr).TEXT
                    Next
                End With
            ' Both PORTS and INPORT_AD show the input port list, so either kind maps rows to
            ' INPORT.
            Case ObjectNr.PORTS, ObjectNr.INPORT_AD
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "INPORT Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "INPORT Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.INPORT.Length
                    For p_nr As Integer = 0 To DMXFACEconsole.DMXface.INPORT.Length - 1
                        If (p_nr And 1) Then .Rows(p_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(p_nr).Cells(0).Value = p_nr + 1
                        DG.Rows(p_nr).Cells(1).Value = DMXFACEconsole.DMXface.INPORT(p_nr).TEXT
                    Next
                End With

            ' BUSPORT and BUSPORT_AD share the bus port list.
            Case ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "BUS Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "BUS PORT Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.BUSPORT.Count
                    For p_nr As Integer = 0 To DMXFACEconsole.DMXface.BUSPORT.Count - 1
                        If (p_nr And 1) Then .Rows(p_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(p_nr).Cells(0).Value = p_nr + 1
                        DG.Rows(p_nr).Cells(1).Value = DMXFACEconsole.DMXface.BUSPORT(p_nr).TEXT
                    Next
                End With

            Case ObjectNr.TIMER
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "Timer Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Timer Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    ' Timers always have a fixed eight rows, matching the timer bits 1 to 8 used
                    ' in the scene view.
                    DG.RowCount = 8
                    For t_nr As Integer = 0 To 7
                        If (t_nr And 1) Then .Rows(t_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(t_nr).Cells(0).Value = t_nr + 1
                        DG.Rows(t_nr).Cells(1).Value = DMXFACEconsole.DMXface.TIMER(t_nr).TEXT
                    Next
                End With
            Case ObjectNr.BUFFERS
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "CharBuffer Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Charbuffer Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.CHARbuffer.Count
                    For b_nr As Integer = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
                        If (b_nr And 1) Then .Rows(b_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(b_nr).Cells(0).Value = b_nr + 1
                        DG.Rows(b_nr).Cells(1).Value = DMXFACEconsole.DMXface.CHARbuffer(b_nr).TEXT
                    Next
                End With

            Case ObjectNr.TIMELINE
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "Timeline Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "Timeline Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.TIMELINE.Count
                    For b_nr As Integer = 0 To DMXFACEconsole.DMXface.TIMELINE.Count - 1
                        If (b_nr And 1) Then .Rows(b_nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(b_nr).Cells(0).Value = b_nr + 1
                        DG.Rows(b_nr).Cells(1).Value = DMXFACEconsole.DMXface.TIMELINE(b_nr).Text
                    Next
                End With

            ' LCD pages are numbered from zero: row nr shows nr and the check and save code use
            ' that number directly as the index, without subtracting 1.
            Case ObjectNr.LCDPAGE
                With DG
                    .Columns.Clear()
                    .Rows.Clear()
                    .ColumnCount = 2
                    .Columns(0).Name = "LCDpage Nr."
                    .Columns(0).Width = 60
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(0).ReadOnly = True
                    .Columns(1).Name = "LCDpage Name"
                    .Columns(1).Width = 300
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("ARIAL", 10, FontStyle.Bold)
                    DG.RowCount = DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Count
                    For nr As Integer = 0 To DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Count - 1
                        If (nr And 1) Then .Rows(nr).DefaultCellStyle.BackColor = Color.Lavender
                        DG.Rows(nr).Cells(0).Value = nr
                        DG.Rows(nr).Cells(1).Value = DMXFACEconsole.DMXface.LCD_DATA.LCDpage(nr).TEXT
                    Next
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Turns a timer bit mask into a list of one-based timer numbers: data 5 has bits 0 and 2 set
    ''' and returns "1, 3"; 0 returns an empty string and bits above 7 are ignored.
    ''' </summary>
    Public Function GETtimerNR(ByVal data As Integer) As String
        Dim result As String = ""
        For t_nr As Integer = 0 To 7
            ' 2 ^ t_nr is a Double, so it is converted to Long before being masked with data; any
            ' non-zero result counts as True.
            If CLng(2 ^ t_nr) And data Then
                If result <> "" Then result &= ", "
                result &= (t_nr + 1).ToString
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Cancels the close and hides instead, so the form, its grid and its accepted kinds survive
    ''' and can be shown again.
    ''' </summary>
    Private Sub FrmSCENENwahl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Once shown, later moves of the window are written to the settings by Frm_LocationChanged.
    ''' </summary>
    Private Sub FrmSCENENwahl_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        isSHOWN = True
    End Sub

    ''' <summary>
    ''' Returns True as soon as any row's name differs from the stored text of the object named by
    ''' column 0, so the caller knows there are unsaved edits; it assumes the grid was built by
    ''' SHOWitems for the current SHOW_ITEM.
    ''' </summary>
    Private Function CheckTEXTchanges() As Boolean
        Dim data As Integer = 0
        Select Case SHOW_ITEM
            Case ObjectNr.SCENE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.SCENE.Count - 1
                    ' Column 0 holds the one-based number, so 1 is subtracted to get the array
                    ' index; scene row "12" maps to SCENE(11).
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    ' The grid value is an Object and is compared late-bound with the stored
                    ' string, so a cell cleared to "" differs from a non-empty stored name.
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.SCENE(data).TEXT Then Return True
                Next
            Case ObjectNr.PROGRAM
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.PROGRAM.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.PROGRAM(data).TEXT Then Return True
                Next
            Case ObjectNr.TRIGGER
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.TRIGGER.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.TRIGGER(data).TEXT Then Return True
                Next
            Case ObjectNr.SEQUENCE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.SEQUENCE.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.SEQUENCE(data).TEXT Then Return True
                Next
            ' Uses DMX_LIMIT_TOTAL as the row count to match how the DMX channel list was filled.
            Case ObjectNr.DMXOUT
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.DMX_Channels(data).TEXT Then Return True
                Next
            Case ObjectNr.PORTS, ObjectNr.INPORT_AD
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.INPORT.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.INPORT(data).TEXT Then Return True
                Next
            Case ObjectNr.OUTPORT
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.OUTPORT.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.OUTPORT(data).TEXT Then Return True
                Next
            Case ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.BUSPORT.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.BUSPORT(data).TEXT Then Return True
                Next

            Case ObjectNr.TIMER
                For rowNr As Integer = 0 To 7
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.TIMER(data).TEXT Then Return True
                Next
            Case ObjectNr.BUFFERS
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.CHARbuffer(data).TEXT Then Return True
                Next
            Case ObjectNr.TIMELINE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.TIMELINE.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.TIMELINE(data).Text Then Return True
                Next
            Case ObjectNr.LCDPAGE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Count - 1
                    ' LCD page numbers are already zero-based, so the value is the index itself.
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True)
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.LCD_DATA.LCDpage(data).TEXT Then Return True
                Next
            ' Kinds with no list here report the problem and count as unchanged, so switching away
            ' never prompts for them.
            Case Else
                MsgBox("NON SHOWABLE ITEM : " & SHOW_ITEM.ToString)
                Return False
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Writes back only names whose grid text differs from the stored text, using the object's
    ''' index from column 0, then refreshes lists on other forms that show these names.
    ''' </summary>
    Private Sub CmdSAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSAVE.Click
        Me.cmdSAVE.Text = "Saving...."
        ' DoEvents lets the button repaint with "Saving...." before the save loop runs on the UI
        ' thread.
        System.Windows.Forms.Application.DoEvents()
        Dim data As Integer = 0
        Select Case SHOW_ITEM
            Case ObjectNr.SCENE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.SCENE.Count - 1
                    ' Same mapping as in CheckTEXTchanges: the one-based number minus 1 gives the
                    ' object index.
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    ' Unchanged names are not written, so saving a list with one edited name
                    ' causes a single SAVE_SCENE_TEXT call.
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.SCENE(data).TEXT Then DMXFACEconsole.DMXface.SAVE_SCENE_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
                ' Scene and DMX channel names are pushed to the main form through
                ' RELOAD_TEXTtoOBJECTS after saving.
                FrmDMXFACE.RELOAD_TEXTtoOBJECTS()
            Case ObjectNr.PROGRAM
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.PROGRAM.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.PROGRAM(data).TEXT Then DMXFACEconsole.DMXface.SAVE_PROGRAM_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
                ' Refreshing the program editor's names is wrapped in Try so that a failure there
                ' does not stop the save from finishing.
                Try
                    FrmDMXFACE.PROGRAMMEDITOR.RELOAD_PROGRAM_NAMES()
                Catch ex As Exception
                End Try
            Case ObjectNr.TRIGGER
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.TRIGGER.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.TRIGGER(data).TEXT Then DMXFACEconsole.DMXface.SAVE_TRIGGER_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
                ' Same for the trigger editor: the names are already saved, a failed refresh is
                ' ignored.
                Try
                    FrmDMXFACE.TRIGGEReditor.REFRESH_NAMES()
                Catch
                End Try
            Case ObjectNr.SEQUENCE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.SEQUENCE.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.SEQUENCE(data).TEXT Then DMXFACEconsole.DMXface.SAVE_SEQUENCE_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
            Case ObjectNr.DMXOUT
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.DMX_Channels(data).TEXT Then DMXFACEconsole.DMXface.SAVE_DMXOUT_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
                Try
                    FrmDMXFACE.RELOAD_TEXTtoOBJECTS()
                Catch ex As Exception
                End Try
            Case ObjectNr.OUTPORT
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.OUTPORT.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.OUTPORT(data).TEXT Then DMXFACEconsole.DMXface.SAVE_OUTPORT_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
            Case ObjectNr.PORTS, ObjectNr.INPORT_AD
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.INPORT.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.INPORT(data).TEXT Then DMXFACEconsole.DMXface.SAVE_INPORT_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
            Case ObjectNr.BUSPORT, ObjectNr.BUSPORT_AD
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.BUSPORT.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.BUSPORT(data).TEXT Then DMXFACEconsole.DMXface.SAVE_BUSPORT_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
            Case ObjectNr.TIMER
                For rowNr As Integer = 0 To 7
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.TIMER(data).TEXT Then DMXFACEconsole.DMXface.SAVE_TIMER_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
            Case ObjectNr.BUFFERS
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.CHARbuffer(data).TEXT Then DMXFACEconsole.DMXface.SAVE_CHARBUFFER_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
            Case ObjectNr.TIMELINE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.TIMELINE.Count - 1
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True) - 1
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.TIMELINE(data).Text Then DMXFACEconsole.DMXface.SAVE_TIMELINE_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next
                ' The timeline form's list is refilled so it shows the new names; errors there are
                ' ignored.
                Try
                    FrmTIMELINE.FillTimelineListe()
                Catch
                End Try
            Case ObjectNr.LCDPAGE
                For rowNr As Integer = 0 To DMXFACEconsole.DMXface.LCD_DATA.LCDpage.Count - 1
                    ' LCD page numbers are used as indexes directly, as in the list and the check.
                    data = DMXfaceLIB.ToInteger(DG.Rows(rowNr).Cells(0).Value, 0, Integer.MaxValue, 0, True)
                    If DG.Rows(rowNr).Cells(1).Value <> DMXFACEconsole.DMXface.LCD_DATA.LCDpage(data).TEXT Then DMXFACEconsole.DMXface.SAVE_LCDPAGE_TEXT(data, DG.Rows(rowNr).Cells(1).Value)
                Next

            ' Kinds without a save routine only produce a message; the button text is still reset
            ' below.
            Case Else
                MsgBox("NON SAVEABLE ITEM : " & SHOW_ITEM.ToString)
        End Select
        ' The button caption goes back to "Save Text" and is repainted, also after a kind that
        ' could not be saved.
        Me.cmdSAVE.Text = "Save Text"
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each list button first offers to save pending edits and then rebuilds the grid for its kind.
    ''' </summary>
    Private Sub CmdDMXchannels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDMXchannels.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.DMXOUT)
    End Sub

    Private Sub CmdSCENES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSCENES.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.SCENE)
    End Sub

    Private Sub CmdPROGRAMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPROGRAMS.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.PROGRAM)
    End Sub

    Private Sub CmdINPORTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdINPORTS.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.PORTS)
    End Sub

    Private Sub CmdOUTPORTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOUTPORTS.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.OUTPORT)
    End Sub

    Private Sub CmdBUSinport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBUSinport.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.BUSPORT)
    End Sub

    Private Sub CmdTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTrigger.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.TRIGGER)
    End Sub

    Private Sub CmdSEQUENCE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSEQUENCE.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.SEQUENCE)
    End Sub

    Private Sub CmdTIMER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTIMER.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.TIMER)
    End Sub

    Private Sub CmdCharBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCharBuffer.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.BUFFERS)
    End Sub


    Private Sub CmdLCDpages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLCDpages.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.LCDPAGE)
    End Sub

    Private Sub CmdTimelines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTimelines.Click
        SaveBEFROREleave()
        SHOWitems(ObjectNr.TIMELINE)
    End Sub


    ''' <summary>
    ''' Prompts only when CheckTEXTchanges finds an edit; answering Yes saves the current list
    ''' before the caller replaces it.
    ''' </summary>
    Private Sub SaveBEFROREleave()
        If CheckTEXTchanges() Then
            ' Any answer other than No saves; No discards the edits when SHOWitems clears the
            ' grid.
            If MsgBox("The page contains non saved text changes, do you want to save now!", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
                ' The click handler is called directly with Nothing arguments, since it does not
                ' read sender or e.
                CmdSAVE_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on double-click, despite its name; header cells (index -1) are ignored, and only
    ''' accepted kinds raise SCENENwahl.
    ''' </summary>
    Private Sub DG_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim ACCEPTED As Boolean = False
            ' Linear search through the accepted kinds; one match is enough.
            For item As Integer = 0 To Me.ACCEPT_ITEMS.Count - 1
                If Me.ACCEPT_ITEMS(item) = SHOW_ITEM Then
                    ACCEPTED = True
                    Exit For
                End If
            Next
            If ACCEPTED Then
                ' Reads the number shown in column 0, so the event carries the one-based scene or
                ' program number, such as "S12" for scene index 11.
                Dim nummer As Integer = DMXfaceLIB.ToInteger(DG.Rows(e.RowIndex).Cells(0).Value, 0, Integer.MaxValue, 0, True)
                Select Case SHOW_ITEM
                    Case ObjectNr.SCENE
                        ' Only scenes and programs produce an event; double-clicks in other
                        ' accepted lists do nothing.
                        RaiseEvent SCENENwahl("S" & nummer.ToString, Me.ROW, Me.COL)
                    Case ObjectNr.PROGRAM
                        RaiseEvent SCENENwahl("P" & nummer.ToString, Me.ROW, Me.COL)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores every new position in the settings once the form has been shown, so Load can restore
    ''' it next time.
    ''' </summary>
    Private Sub Frm_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If isSHOWN = True Then My.Settings.frmLOCATION_OVERVIEW_TEXT = Me.Location
    End Sub

    Private Sub Frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        isSHOWN = True
    End Sub

    ''' <summary>
    ''' Hides the form without checking for unsaved names; pending edits stay in the grid until the
    ''' next SHOWitems.
    ''' </summary>
    Private Sub CmdCLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCLOSE.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Names copied with Ctrl+C, in grid row order; it persists between key presses so one copy can
    ''' be pasted several times.
    ''' </summary>
    Dim BUFFER() As String
    ''' <summary>
    ''' Adds keyboard editing of the name column: Delete clears selected names, Ctrl+C copies them
    ''' and Ctrl+V pastes them.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        Dim i As Integer
        ' Only cells in column 1 are cleared, so selecting numbers or read-only columns has no
        ' effect.
        If e.KeyCode = Keys.Delete Then
            For i = 0 To DG.Rows.Count - 1
                If DG.Rows(i).Cells(1).Selected Then DG.Rows(i).Cells(1).Value = ""
            Next
        End If
        If My.Computer.Keyboard.CtrlKeyDown = True Then
            ' Each copy starts a new buffer and appends the selected names top to bottom, growing
            ' the array by one per name.
            If e.KeyCode = Keys.C Then
                ReDim BUFFER(-1)
                For i = 0 To DG.Rows.Count - 1
                    If DG.Rows(i).Cells(1).Selected Then
                        ReDim Preserve BUFFER(BUFFER.Count)
                        BUFFER(BUFFER.Count - 1) = DG.Rows(i).Cells(1).Value
                    End If
                Next
            End If
            ' Pasting works from each selected name cell downward: several buffered names fill
            ' that row and the rows below it in order.
            If e.KeyCode = Keys.V Then
                Try
                    ' With nothing copied the paste stops here.
                    If BUFFER.Count = 0 Then Exit Sub
                    Dim TEXT_LEN As Integer
                    Dim COMPARE_END As Integer
                    ' CheckNUMERICend is given the first buffered name and supplies TEXT_LEN and
                    ' COMPARE_END; the code uses TEXT_LEN as a prefix length and COMPARE_END as a
                    ' number to count up from.
                    DMXfaceLIB.CheckNUMERICend(BUFFER(0), COMPARE_END, TEXT_LEN)
                    For i = 0 To DG.Rows.Count - 1
                        If DG.Rows(i).Cells(1).Selected Then
                            For BUF As Integer = 0 To BUFFER.Count - 1
                                ' With a single buffered name and a positive TEXT_LEN, each
                                ' selected row gets the prefix plus the next number: if the call
                                ' gives TEXT_LEN 5 and COMPARE_END 3 for "Fade 3", three selected
                                ' rows receive "Fade 4", "Fade 5" and "Fade 6".
                                If TEXT_LEN > 0 And BUFFER.Count = 1 Then 'FADECHANGE (STEP=ZÄHLEN...)
                                    COMPARE_END += 1
                                    ' Mid with start 1 and length TEXT_LEN takes the leading text;
                                    ' the counter keeps rising across all selected rows.
                                    DG.Rows(i + BUF).Cells(1).Value = Mid(BUFFER(0), 1, TEXT_LEN) & COMPARE_END.ToString
                                Else
                                    ' Otherwise the buffered names are copied as they are into row
                                    ' i and the rows after it; writing past the last row throws,
                                    ' and the Try ends the paste there.
                                    DG.Rows(i + BUF).Cells(1).Value = BUFFER(BUF)
                                End If
                            Next
                        End If
                    Next
                Catch
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes the grid as semicolon-separated lines: a header line of column names, then one line
    ''' per row, every field followed by a semicolon.
    ''' </summary>
    Private Sub CmdEXPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEXPORT.Click
        Try
            saveDLG.FileName = ""
            saveDLG.Title = "Export to CSV"
            Dim path As String = ""
            If saveDLG.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                path = saveDLG.FileName
                ' A name chosen without an extension gets ".csv" added.
                If System.IO.Path.GetExtension(path) = "" Then path &= ".csv"
            End If
            ' A cancelled dialog leaves path empty and nothing is written.
            If path = "" Then Exit Sub

            ' The writer is opened in append mode, so exporting to an existing file adds a new
            ' header and rows after its current content.
            Dim writer As New System.IO.StreamWriter(path, True, System.Text.Encoding.UTF8)
            Dim ln As String = ""
            For i As Integer = 0 To Me.DG.ColumnCount - 1
                ' Each header is turned into Encoding.Default bytes and back, so the text written
                ' is what the system code page can represent.
                Dim bytes() As Byte = System.Text.Encoding.Default.GetBytes(Me.DG.Columns(i).Name)
                ln &= System.Text.Encoding.Default.GetString(bytes) & ";"
            Next
            writer.WriteLine(ln)
            For rowNr As Integer = 0 To Me.DG.Rows.Count - 1
                ln = ""
                For colNr As Integer = 0 To Me.DG.ColumnCount - 1
                    ' Empty cells, such as a scene without a fade time, give an empty field, so
                    ' every line keeps one field per column.
                    If IsNothing(DG.Rows(rowNr).Cells(colNr).Value) Then
                        ln &= ";"
                    Else
                        Dim bu() As Byte = System.Text.Encoding.Default.GetBytes(DG.Rows(rowNr).Cells(colNr).Value)
                        ln &= System.Text.Encoding.Default.GetString(bu) & ";"
                    End If
                Next
                writer.WriteLine(ln)
            Next
            ' Closing flushes the written lines to the file.
            writer.Close()
        Catch ex As Exception
            ' Any failure while choosing, opening or writing the file is reported with the error
            ' description.
            MsgBox("Could not write file: " & Err.Description, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
