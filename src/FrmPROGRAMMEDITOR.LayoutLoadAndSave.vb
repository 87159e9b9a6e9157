' Builds the program editor's grid of labels, buttons and text boxes at runtime from hidden
' designer templates, loads every program and the tasks from DMXFACEconsole.DMXface into
' TEXT_BUFFER, and draws a window of four consecutive programs starting at PROG_POINTER. Loading
' must build the controls first, because drawing writes into txtCMD. Saving compiles each line of
' one program back into DMXface.PROGRAM, stores it, and may open a name box whose INPUT_DONE event
' stores the name. Outside changes call REFRESH_PROGRAM, which rebuilds the buffer at once and
' leaves the redraw to a timer. Closing only hides the form, so loaded state survives between
' openings.
Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    Private WithEvents PORTinput As frmOUTPORT

    Public WithEvents FormTASKproSETUP As FrmTASKproEDIT
    Private WithEvents NAMEinputBOX As frmTEXTinput
    ''' <summary>
    ''' Set in LOAD_DATA to the number of lines times the number of buffered programs, for example
    ''' 10 lines and 64 programs give 640.
    ''' </summary>
    Private CACHE_INDEX_COUNT As Object
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Menu for char buffers is hidden when the connected DMXface version is below 5.12.
        If DMXFACEconsole.DMXface.Version < 5.12F Then
            Me.mnuCHARbuffers.Visible = False
        End If
        If DMXFACEconsole.DMXface.OfflineMode Then
            Text = "DMXface offline mode, tasks and programs will no be executed, just editing!"
        End If

        ' Must run before LOAD_DATA, which sizes the buffers from PROGRAM_LINES and
        ' PROGRAM_COLUMNS and then draws into the created text boxes.
        CREATE_PROGRAM_FIELDS()

        FrmDMXFACE.txtINFO.Text = "Loading programs"
        ' Lets the status text paint before the blocking load that follows.
        Application.DoEvents()
        LOAD_DATA()

        FrmDMXFACE.txtINFO.Text = "Loading tasks"
        Application.DoEvents()
        Call DMXFACEconsole.DMXface.LOAD_TASKS(DMXFACEconsole.DMXface.SETUP)
        SHOWTASKpro()

        FrmDMXFACE.txtINFO.Text = ""
        Application.DoEvents()
    End Sub
    Private Sub FrmPROGRAMMEDITOR_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Resize and LocationChanged do nothing until this flag is set, so layout during loading
        ' neither rescales the form nor overwrites the saved location.
        isSHOWN = True
        ReorgTABindex()
    End Sub
    Private Sub FrmPROGCODE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the instance, its controls and TEXT_BUFFER alive, so showing
        ' the form again needs no reload.
        Me.Hide()
        e.Cancel = True
    End Sub
    Private Sub CREATE_PROGRAM_FIELDS()
        'build the fields of the SHOWN_PROGS programs on screen from the designer templates
        'field names: program offset, line, column (one digit each)
        PROGRAM_LINES = DMXFACEconsole.DMXface.PROGRAM_LINES
        PROGRAM_COLUMNS = 7 'command, up to 5 options, and EXIT
        COMMAND_SETUP()

        ' Four task labels placed side by side, each shifted one template width further right;
        ' double clicking any of them opens the task editor.
        ReDim lbTASKpro(3)
        For X As Integer = 0 To 3
            lbTASKpro(X) = New Label
            CopyLABEL(dlbTASKpro, lbTASKpro(X), Me, "T" & X.ToString)
            lbTASKpro(X).Left = dlbTASKpro.Left + X * dlbTASKpro.Width
            lbTASKpro(X).AutoSize = True 'the template is lower than a text line, Mono then draws no text
            lbTASKpro(X).BringToFront() 'above the menu strip as the template
            AddHandler lbTASKpro(X).DoubleClick, AddressOf MnuEDITtasks_Click
        Next

        ' Indexed as shown program slot, line, column; these are reused for whichever programs
        ' PROG_POINTER selects, not one set per stored program.
        ReDim txtCMD(SHOWN_PROGS - 1, PROGRAM_LINES - 1, PROGRAM_COLUMNS - 1)
        ReDim lbSTEP(SHOWN_PROGS - 1, PROGRAM_LINES - 1)
        ReDim lbPROG(SHOWN_PROGS - 1)
        ReDim cmdSAVE(SHOWN_PROGS - 1)
        ReDim cmdTEST(SHOWN_PROGS - 1)
        ReDim cmdCLEAR(SHOWN_PROGS - 1)
        ' Y_POSITION keeps growing across all slots, so the slots stack vertically: a name label,
        ' then one row per line, with Save, Test and Clear beside the first rows.
        Y_POSITION = SCROLL_PGNR.Top
        For bCOL = 0 To SHOWN_PROGS - 1
            lbPROG(bCOL) = New Label
            CopyLABEL(dlbPROG, lbPROG(bCOL), Me, bCOL.ToString)
            lbPROG(bCOL).Location = New Point(POS_PROGNAME, Y_POSITION)
            AddHandler lbPROG(bCOL).Click, AddressOf PANEL_Click
            Y_POSITION += Y_OFFSET_SMALL

            cmdSAVE(bCOL) = New Button
            CopyBUTTON(dcmdSAVE, cmdSAVE(bCOL), Me, bCOL.ToString, "Save")
            cmdSAVE(bCOL).Location = New Point(POS_BUTTONS, Y_POSITION)
            AddHandler cmdSAVE(bCOL).Click, AddressOf DcmdSAVE_Click
            cmdTEST(bCOL) = New Button
            CopyBUTTON(dcmdSAVE, cmdTEST(bCOL), Me, bCOL.ToString, "Test")
            cmdTEST(bCOL).Location = New Point(POS_BUTTONS, Y_POSITION + 2 * Y_OFFSET_WIDE)
            AddHandler cmdTEST(bCOL).Click, AddressOf DcmdTEST_Click
            cmdCLEAR(bCOL) = New Button
            CopyBUTTON(dcmdSAVE, cmdCLEAR(bCOL), Me, bCOL.ToString, "Clear")
            cmdCLEAR(bCOL).Location = New Point(POS_BUTTONS, Y_POSITION + 4 * Y_OFFSET_WIDE)
            AddHandler cmdCLEAR(bCOL).Click, AddressOf DcmdCLEAR_Click

            For j = 0 To PROGRAM_LINES - 1
                lbSTEP(bCOL, j) = New Label
                CopyLABEL(dlbSTEP, lbSTEP(bCOL, j), Me, bCOL.ToString & j.ToString, "Step " & (j + 1).ToString)
                lbSTEP(bCOL, j).Location = New Point(POS_STEP, Y_POSITION + 2)
                lbSTEP(bCOL, j).Width = POS_TEXTS - POS_STEP
                AddHandler lbSTEP(bCOL, j).MouseDown, AddressOf LBSTEP_MOUSEDOWN
                ' Boxes of a row are laid left to right with a 4 pixel gap; column 0 uses the
                ' wider command template, the option and exit columns the small one.
                Dim X As Integer = POS_TEXTS
                For i = 0 To PROGRAM_COLUMNS - 1
                    txtCMD(bCOL, j, i) = New TextBox
                    If i = 0 Then
                        CopyTEXTBOX(dtxtSTEPl, txtCMD(bCOL, j, i), Me, bCOL.ToString & j.ToString & i.ToString)
                    Else
                        CopyTEXTBOX(dtxtSTEPs, txtCMD(bCOL, j, i), Me, bCOL.ToString & j.ToString & i.ToString)
                    End If
                    txtCMD(bCOL, j, i).Location = New Point(X, Y_POSITION)
                    X += txtCMD(bCOL, j, i).Width + 4
                    AddHandler txtCMD(bCOL, j, i).Enter, AddressOf ENTER_TEXTBOX
                    AddHandler txtCMD(bCOL, j, i).Leave, AddressOf DtxtCMD_Leave
                    AddHandler txtCMD(bCOL, j, i).DoubleClick, AddressOf TxtCMD_DOUBLECLICK
                    AddHandler txtCMD(bCOL, j, i).MouseEnter, AddressOf DtxtSTEPs_MouseEnter
                    AddHandler txtCMD(bCOL, j, i).KeyDown, AddressOf CmbPROGRAM_KeyDown
                Next
                Y_POSITION += Y_OFFSET_WIDE
            Next
        Next
        lstSELECT.Visible = False
        ' Baseline for the ratio computed in Resize.
        origSIZE = Me.Size
    End Sub
    Private Sub ReorgTABindex()
        'upgrade Tab Index to sort in the right order
        Dim NR As Integer = 200 'start
        ' Only visible boxes get numbers, so Tab skips hidden option columns; numbering is slot by
        ' slot, line by line, column by column, from 200 upward.
        For bCOL = 0 To 4 - 1
            For j = 0 To PROGRAM_LINES - 1
                For i = 0 To PROGRAM_COLUMNS - 1
                    If txtCMD(bCOL, j, i).Visible Then
                        txtCMD(bCOL, j, i).TabIndex = NR
                        NR += 1
                    End If
                Next
            Next
        Next
    End Sub
    Private Sub PANEL_Click(sender As Object, e As EventArgs) Handles Me.Click
        lstSELECT.Hide()
        ' -1 in all three marks that no box owns the selection list.
        LISTBOX_PROG = -1
        LISTBOX_LINE = -1
        LISTBOX_TEXT = -1
    End Sub
    Private Sub FrmPROGRAMMEDITOR_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If isSHOWN AndAlso Me.WindowState <> FormWindowState.Minimized Then

            ' Scaling is relative to the last size, not the design size, because origSIZE is
            ' replaced after each step; widening from 800 to 1000 gives 1.25. Minimized sizes are
            ' skipped since they would give tiny factors.
            Dim RF As Double = Me.Width / origSIZE.Width
            Dim RH As Double = Me.Height / origSIZE.Height
            Call DMXfaceLIB.SCALE_FORM(Me, RF, RH, True)

            origSIZE = Me.Size
        End If
    End Sub
    Private Sub FrmPROGRAMMEDITOR_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If isSHOWN Then
            My.Settings.frmLOCATION_PROGRAMM_EDITOR = Me.Location
        End If
    End Sub
#Region "File save and load"
    Private Sub LOAD_DATA()
        Dim X As Integer
        Dim i As Integer
        Dim ERR As String = ""

        If Not DMXFACEconsole.DMXface.SETUP.setupLOADED Then
            X = DMXFACEconsole.DMXface.LOAD_SETUP(DMXFACEconsole.DMXface.SETUP)
            If X <> 0 Then
                ERR = ERR + "Setup: load error!" & vbNewLine
            End If
        End If

        ' One buffer entry per stored program; the scroll bar maximum leaves room for the last
        ' four to fill the window.
        ReDim TEXT_BUFFER(DMXFACEconsole.DMXface.PROGRAM.Length - 1)

        SCROLL_PGNR.Maximum = DMXFACEconsole.DMXface.PROGRAM.Length - 4

        For i = 0 To TEXT_BUFFER.Count - 1
            TEXT_BUFFER(i).Initialize(PROGRAM_LINES, PROGRAM_COLUMNS)
        Next
        CACHE_INDEX_COUNT = PROGRAM_LINES * TEXT_BUFFER.Count

        X = 0
        For i = 0 To DMXFACEconsole.DMXface.PROGRAM.Length - 1
            ' Each program gets at most two load attempts: the first nonzero result drops X to 0
            ' and retries, the second records an error and jumps past the buffer copy, leaving
            ' that entry as initialized.
            X = 1
            Do While DMXFACEconsole.DMXface.LOAD_PROGRAM(i) <> 0
                If X > 0 Then
                    X -= 1
                Else
                    ERR = ERR + "Prog:" & i & " load error!" & vbNewLine
                    GoTo WEITER
                End If
            Loop
            PROGRAMtoTEXT_BUFFER(i, Nothing)
            TEXT_BUFFER(i).HasChanged = False
WEITER:
        Next
        SHOW_PROGRAM_BLOCK()
        Call PROGRAMM_LISTE_NEU(-1)

        If ERR <> "" Then
            MsgBox(ERR)
        End If
    End Sub
    Private Sub SAVE_DATA(ByVal PGNR As Integer, Optional ByVal SUPRESS_NAME_REQUEST As Boolean = False)
        Dim X As Integer = 0

        ' The undo entry packs the program number above the low four bits of the object number, so
        ' program 2 adds 32.
        Call DMXfaceLIB.UNDO_Add(ObjectNr.PROGRAM + (PGNR << 4), "")

        For LCNR = 0 To PROGRAM_LINES - 1
            '*** do lexical analysis of the command text of the line
            DMXFACEconsole.DMXface.PROGRAM(PGNR).LINE(LCNR) = COMPILE_LINE(PGNR, LCNR)
            ' The first line with a compile message stops the save before SAVE_PROGRAM, so nothing
            ' is stored, HasChanged stays set and no name box or list refresh follows.
            If DMXFACEconsole.DMXface.PROGRAM(PGNR).LINE(LCNR).COMPILE_RESULT <> "" Then
                MsgBox(DMXFACEconsole.DMXface.PROGRAM(PGNR).LINE(LCNR).COMPILE_RESULT & " Program:" & (PGNR + 1).ToString & " Line:" & (LCNR + (1.ToString)))
                Exit Sub
            End If
        Next
        X = DMXFACEconsole.DMXface.SAVE_PROGRAM(PGNR)
        ' The changed marker is cleared only when the store returns 0; otherwise the Save button
        ' stays yellow on the next redraw.
        If X = 0 Then
            TEXT_BUFFER(PGNR).HasChanged = False
        End If

        If Not SUPRESS_NAME_REQUEST Then
            'er möchte einen neuen Namen geben
            If Not IsNothing(NAMEinputBOX) Then
                ' Any earlier name box is disposed so only one is open; its event arrives in
                ' INPUTBOX_DONE with IDX set to this program.
                NAMEinputBOX.Dispose()
            End If
            NAMEinputBOX = New frmTEXTinput("Change program name", "Program " & (PGNR + 1).ToString, CUShort(PGNR), TEXT_BUFFER(PGNR).PG_TEXT)
            NAMEinputBOX.Show()
        End If
        Call PROGRAMM_LISTE_NEU(PGNR)
    End Sub
    Private Sub INPUTBOX_DONE(ByVal newTEXT As String, ByVal IDX As Integer, ByVal Cancelled As Boolean) Handles NAMEinputBOX.INPUT_DONE
        ' The name is stored only when it differs from the current one; the box is disposed either
        ' way.
        If DMXFACEconsole.DMXface.PROGRAM(IDX).TEXT <> newTEXT Then
            Call DMXFACEconsole.DMXface.SAVE_PROGRAM_TEXT(IDX, newTEXT)
            TEXT_BUFFER(IDX).PG_TEXT = DMXFACEconsole.DMXface.PROGRAM(IDX).TEXT
            SHOW_PROGRAM_BLOCK()
        End If
        NAMEinputBOX.Dispose()
        Call PROGRAMM_LISTE_NEU(IDX)
    End Sub
#End Region
#Region "external refresh and display update"
    Public Sub RELOAD_PROGRAM_NAMES()
        For i = 0 To DMXFACEconsole.DMXface.PROGRAM.Count - 1
            TEXT_BUFFER(i).PG_TEXT = DMXFACEconsole.DMXface.PROGRAM(i).TEXT
        Next
        SHOW_PROGRAM_BLOCK()
        Call PROGRAMM_LISTE_NEU(-1)
    End Sub
    Public Sub REFRESH_PROGRAM(ByVal OBJNR As UShort)
        Dim PGNR As Integer = -1

        ' After the type check PGNR is used as the program index; objects that are not programs
        ' are ignored.
        If TYPEofOBJECT(CType(OBJNR, ObjectNr), PGNR) = ObjectNr.PROGRAM Then
            PROGRAMtoTEXT_BUFFER(PGNR, Nothing)
            TEXT_BUFFER(PGNR).HasChanged = False
            ' Only the buffer is rebuilt here; redrawing the block, the program list and the task
            ' labels waits for the timer tick.
            TimerRefresh.Interval = 500
            TimerRefresh.Enabled = True
        End If
    End Sub
    Private Sub TimerRefresh_Tick(sender As Object, e As EventArgs) Handles TimerRefresh.Tick
        ' Turning the timer off first makes each start give a single redraw.
        TimerRefresh.Enabled = False
        SHOW_PROGRAM_BLOCK()
        Call PROGRAMM_LISTE_NEU(-1)
        SHOWTASKpro()
    End Sub
    Private Sub SHOW_PROGRAM_BLOCK()
        Dim i As Integer

        If TEXT_BUFFER.Count = 0 Then
            Return
        End If

        ' Keeps four programs in the window; with 64 programs the pointer is limited to 60,
        ' showing programs 60 to 63.
        If PROG_POINTER > TEXT_BUFFER.Count - 4 Then
            PROG_POINTER = TEXT_BUFFER.Count - 4
        End If

        For bCOL = 0 To 4 - 1
            If TEXT_BUFFER(PROG_POINTER + bCOL).HasChanged Then
                ' Yellow Save button marks unsaved edits in that program, blue marks a saved
                ' state.
                cmdSAVE(bCOL).BackgroundImage = My.Resources.Button_Gelb
            Else
                cmdSAVE(bCOL).BackgroundImage = My.Resources.Button_Blau1
            End If

            ' Programs that do not follow an absolute exit are labelled green as a continuation of
            ' the block before them.
            If IS_PREVIOUS_ABSOLUT_EXIT(PROG_POINTER + bCOL) Then
                lbPROG(bCOL).ForeColor = Color.Yellow
                lbPROG(bCOL).Text = GetLabelText(PROG_POINTER + bCOL)
            Else
                lbPROG(bCOL).ForeColor = Color.LightGreen
                lbPROG(bCOL).Text = GetLabelText(PROG_POINTER + bCOL, " -continuation of block")
            End If
            For j = 0 To PROGRAM_LINES - 1
                For i = 0 To PROGRAM_COLUMNS - 1
                    txtCMD(bCOL, j, i).BackColor = Color.White
                    txtCMD(bCOL, j, i).Visible = TEXT_BUFFER(bCOL + PROG_POINTER).TEXT(j, i).Visible
                    txtCMD(bCOL, j, i).Text = TEXT_BUFFER(bCOL + PROG_POINTER).TEXT(j, i).Text
                    If TEXT_BUFFER(bCOL + PROG_POINTER).TEXT(j, i).Text = "EXIT PROGRAM" Then
                        txtCMD(bCOL, j, i).ForeColor = Color.Red
                    Else
                        txtCMD(bCOL, j, i).ForeColor = Color.Black
                    End If

                    ' Option boxes holding an exit action are narrowed to 75 and right aligned,
                    ' blue after an IF command and crimson otherwise; every option box resets its
                    ' color here, so the red EXIT PROGRAM color survives only in column 0.
                    If i > 0 Then
                        If TEXT_BUFFER(bCOL + PROG_POINTER).TEXT(j, i).Boxaction = CLICK_ACTION.OPTEXIT Then
                            txtCMD(bCOL, j, i).Width = 75
                            txtCMD(bCOL, j, i).TextAlign = HorizontalAlignment.Right
                            If Mid(txtCMD(bCOL, j, 0).Text, 1, 2) = "IF" Then
                                txtCMD(bCOL, j, i).ForeColor = Color.Blue
                            Else
                                txtCMD(bCOL, j, i).ForeColor = Color.Crimson
                            End If
                        Else
                            txtCMD(bCOL, j, i).Width = dtxtSTEPs.Width
                            txtCMD(bCOL, j, i).ForeColor = Color.Black
                            txtCMD(bCOL, j, i).TextAlign = HorizontalAlignment.Left
                        End If
                    End If

                    If TEXT_BUFFER(bCOL + PROG_POINTER).TEXT(j, i).HIGHLITE = True Then
                        txtCMD(bCOL, j, i).BackColor = Color.Yellow
                        ' Highlight is one shot: cleared once drawn, so the yellow background
                        ' lasts only until the next redraw.
                        TEXT_BUFFER(bCOL + PROG_POINTER).TEXT(j, i).HIGHLITE = False
                    End If
                Next
            Next
        Next

    End Sub
    Private Function GetLabelText(ByVal INDEX As Integer, Optional ByVal AddText As String = "") As String
        ' Adding "1" to the Integer index is numeric addition, so index 0 is labelled P1.
        Dim txt As String = "P" & (INDEX + 1.ToString)
        If TEXT_BUFFER(INDEX).PG_TEXT <> "" Then
            txt &= " (" & TEXT_BUFFER(INDEX).PG_TEXT & ")"
        End If
        If AddText <> "" Then
            txt &= AddText
        End If
        Return txt
    End Function
#End Region
End Class
