' Handles editing in a grid of text boxes that shows a window of programs starting at
' PROG_POINTER. Leaving a field writes its text into TEXT_BUFFER and marks that program changed,
' while the wheel and scrollbar move the window and the save, test and clear buttons act on the
' program of the pressed button. Each control name carries its place: character 0 is the visible
' slot, which is added to PROG_POINTER, character 1 is the line and character 2 is the column.
' Single lines go through the clipboard as a marked, semicolon-delimited string, whole programs as
' setup strings, and a search walks every field from a packed position kept in FINDNEXT. Most
' edits end with SHOW_PROGRAM_BLOCK and a refresh of the program list.
Option Explicit On

Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used by StringToCodeLine as the length of the 15-character marker "xxxxPGLINEDATA:".
    ''' </summary>
    Private Const Y_OFFSET_SMALL As Integer = 15

    Private Sub DtxtCMD_Leave(sender As Object, e As System.EventArgs)
        Dim PROGR As Integer = Val(sender.name(0))
        PROGR += PROG_POINTER
        Dim STEPL As Integer = Val(sender.name(1))
        Dim COL As Integer = Val(sender.name(2))

        ' Only a real change marks the program as changed, so leaving a field untouched does not
        ' flag it for saving.
        If TEXT_BUFFER(PROGR).TEXT(STEPL, COL).Text <> sender.text Then
            TEXT_BUFFER(PROGR).TEXT(STEPL, COL).Text = sender.text
            TEXT_BUFFER(PROGR).HasChanged = True
            ' Column 0 holds the command, so a change there is also passed to CMD_TO_TEXT_BUFFER,
            ' with -1 in the place where StringToCodeLine passes a sub-command index.
            If COL = 0 Then
                CMD_TO_TEXT_BUFFER(PROGR, STEPL, sender.text, -1)
            End If
            SHOW_PROGRAM_BLOCK()
            PROGRAMM_LISTE_INDEX_CHANGE(PROGR)

        End If
    End Sub

    Private Sub Form1_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' While the command selection list is open, wheel scrolling is ignored so the fields under
        ' it stay where they are.
        If lstSELECT.Visible = True Then Exit Sub
        If e.Delta < 0 Then

            ' The pointer can grow only up to Count - 4; with 20 programs it stops at 16.
            If PROG_POINTER < DMXFACEconsole.DMXface.PROGRAM.Count - 4 Then
                PROG_POINTER += 1
                SCROLL_PGNR.Value = PROG_POINTER
                SHOW_PROGRAM_BLOCK()
            Else
                Exit Sub
            End If
        Else


            If PROG_POINTER > 0 Then
                PROG_POINTER -= 1
                SHOW_PROGRAM_BLOCK()
                SCROLL_PGNR.Value = PROG_POINTER
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub DtxtSTEPs_MouseEnter(sender As Object, e As System.EventArgs) Handles dtxtSTEPs.MouseEnter
        Try
            ' A name shorter than three characters makes the indexing throw, and the Catch below
            ' then clears the label.
            Dim PROGR As Integer = Val(sender.name(0)) + PROG_POINTER
            Dim STEPL As Integer = Val(sender.name(1))
            Dim COL As Integer = Val(sender.name(2))
            ' The command column has no detail text, so the label only says "Command".
            If COL = 0 Then
                lbDETAIL.Text = "Command"
                Exit Sub
            End If
            lbDETAIL.Text = TEXT_BUFFER(PROGR).TEXT(STEPL, COL).Text

        Catch
            lbDETAIL.Text = ""
        End Try
    End Sub

    Private Sub ENTER_TEXTBOX(sender As Object, e As EventArgs)

        ' This absolute position is what the line copy/paste and the program copy/paste menus
        ' later act on.
        LAST_ENTERED_PROGRAM = Val(sender.name(0)) + PROG_POINTER
        LAST_ENTERED_LINE = Val(sender.name(1))
        LAST_ENTERED_COLUMN = Val(sender.name(2))

        RECEIVE_CLIPBOARD()
        ' The label uses 1-based numbers; ClipBoardProg 2 and program index 4 give "Paste P3 to
        ' P5".
        If ClipBoardText <> "" Then mnuPASTE_PROGRAM.Text = "Paste P" & ClipBoardProg + 1 & " to P" & LAST_ENTERED_PROGRAM + 1
        PROGRAMM_LISTE_INDEX_CHANGE(LAST_ENTERED_PROGRAM)

    End Sub

    ''' <summary>
    ''' NAMErequest reaches SAVE_DATA negated; the test button calls this with False, so SAVE_DATA
    ''' then gets True, as it does from save-all.
    ''' </summary>
    Private Sub DcmdSAVE_Click(sender As Object, e As System.EventArgs, Optional NAMErequest As Boolean = True) Handles dcmdSAVE.Click
        ' A save button's name is just its slot digit.
        Dim PG As Integer = CInt(Val(sender.name)) + PROG_POINTER
        SAVE_DATA(PG, Not NAMErequest)
        SHOW_PROGRAM_BLOCK()
        SHOWTASKpro() 'update the tasklist views
    End Sub


    Private Sub DcmdTEST_Click(sender As Object, e As System.EventArgs, Optional NAMErequest As Boolean = True)
        Dim PG As Integer = DMXfaceLIB.ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        ' Unsaved edits are saved first, passing the save button of the same slot so its name
        ' resolves to the same program.
        If TEXT_BUFFER(PG + PROG_POINTER).HasChanged = True Then DcmdSAVE_Click(cmdSAVE(PG), Nothing, False)
        ' CallPROGRAM is given the 1-based program number.
        DMXFACEconsole.DMXface.CallPROGRAM(PG + PROG_POINTER + 1)
    End Sub

    Private Sub DcmdCLEAR_Click(sender As Object, e As System.EventArgs)
        Dim PG As Integer = DMXfaceLIB.ToInteger(sender.name, 0, Integer.MaxValue, 0, True) + PROG_POINTER


        If MsgBox("Shure to clear input fields of program " & PG + 1, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            TEXT_BUFFER(PG).HasChanged = True

            TEXT_BUFFER(PG).PG_TEXT = ""
            ' Each line is reset to EXIT_PROGRAM with the visible command text COMMAND_LIST(0),
            ' and every parameter column is hidden and emptied.
            For i As Integer = 0 To PROGRAM_LINES - 1
                TEXT_BUFFER(PG).COMMAND(i) = OPCODES.EXIT_PROGRAM
                TEXT_BUFFER(PG).TEXT(i, 0).Visible = True
                TEXT_BUFFER(PG).TEXT(i, 0).Text = COMMAND_LIST(0)
                TEXT_BUFFER(PG).TEXT(i, 0).Boxaction = CLICK_ACTION.COMMAND
                For y As Integer = 1 To PROGRAM_COLUMNS - 1
                    TEXT_BUFFER(PG).TEXT(i, y).Visible = False
                    TEXT_BUFFER(PG).TEXT(i, y).Text = ""
                    TEXT_BUFFER(PG).TEXT(i, y).Boxaction = CLICK_ACTION.COMMAND
                Next
            Next
            SHOW_PROGRAM_BLOCK()
            PROGRAMM_LISTE_NEU(PG)
        End If
    End Sub

    Private Sub SCROLL_PGNR_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles SCROLL_PGNR.Scroll
        If lstSELECT.Visible = True Then Exit Sub
        PROG_POINTER = SCROLL_PGNR.Value

        SHOW_PROGRAM_BLOCK()
    End Sub

    ''' <summary>
    ''' Save all datafields of all changed programs to the program table
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>updates also the UPLOAD Tasklist</remarks>
    Private Sub MnuSAVEall_Click(sender As System.Object, e As System.EventArgs) Handles mnuSAVEALL.Click
        ' Only programs flagged HasChanged are saved, each with True as SAVE_DATA's second
        ' argument.
        For i As Integer = 0 To TEXT_BUFFER.Count - 1
            If TEXT_BUFFER(i).HasChanged = True Then
                SAVE_DATA(i, True)
            End If
        Next

        SHOW_PROGRAM_BLOCK()
        SHOWTASKpro() 'update the Upoload - Task - list
        PROGRAMM_LISTE_NEU(-1)
    End Sub

    Private Sub MnuRELOAD_Click(sender As System.Object, e As System.EventArgs) Handles mnuRELOAD.Click
        LOAD_DATA()
        PROGRAMM_LISTE_NEU(-1)

    End Sub


    ''' <summary>
    ''' the function receives the keydown events of the program fields
    ''' ctrl + z shows the undo form, enter opens or confirms the command selection,
    ''' ctrl + c and ctrl + v copy and paste a line
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmbPROGRAM_KeyDown(sender As Object, e As KeyEventArgs)
        ' Ctrl+Z is checked before the name test, so it works from any field using this handler.
        If e.KeyCode = Keys.Z And e.Control = True Then
            FrmDMXFACE.UNDO_FORM_SHOW(Nothing, Nothing)
            Exit Sub
        End If
        ' The rest applies only to fields with three-character names in column 0, the command
        ' column.
        If Len(sender.name) <> 3 Then Exit Sub
        Dim EDIT_LINE As Integer = Val(sender.name(2))
        If EDIT_LINE <> 0 Then Exit Sub

        ' Enter opens the selection list if it is hidden, otherwise it confirms the selected
        ' entry, if there is one.
        If e.KeyCode = Keys.Enter Then
            If lstSELECT.Visible = False Then
                TxtCMD_DOUBLECLICK(sender, Nothing)
                Exit Sub
            Else
                If lstSELECT.SelectedIndex >= 0 Then
                    LstSELECT_CLICK(Nothing, Nothing)
                End If
            End If
        End If

        If e.Control = True Then
            If e.KeyCode = Keys.C Then
                COPY_A_LINE()
                ' SuppressKeyPress stops the key press from also reaching the text box.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.V Then
                PASTE_A_LINE()
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    Private Sub CopyLineToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyLineToolStripMenuItem.Click
        COPY_A_LINE()
    End Sub

    Private Sub PasteLineToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteLineToolStripMenuItem.Click

        PASTE_A_LINE()
    End Sub

    ''' <summary>
    ''' copy a line to the clipboard
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub COPY_A_LINE()
        ' A negative position means no field has been entered yet.
        If (LAST_ENTERED_LINE < 0) Or (LAST_ENTERED_PROGRAM < 0) Then Exit Sub
        Clipboard.SetText(CODElineTOstring(LAST_ENTERED_PROGRAM, LAST_ENTERED_LINE, -1))
    End Sub

    ''' <summary>
    ''' paste a codeline from the clipboard text to the program buffers
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PASTE_A_LINE()
        Dim DSTRING As String = Clipboard.GetText()
        If DSTRING = "" Then Exit Sub
        ' Clipboard text without the line marker or with the wrong part count makes
        ' StringToCodeLine return False, and nothing is redrawn.
        If StringToCodeLine(LAST_ENTERED_PROGRAM, LAST_ENTERED_LINE, DSTRING) Then
            SHOW_PROGRAM_BLOCK()
            PROGRAMM_LISTE_NEU(LAST_ENTERED_PROGRAM)

        End If
    End Sub

    ''' <summary>
    ''' create a string from a codeline 
    ''' </summary>
    ''' <param name="TextBufferIndex">source program</param>
    ''' <param name="TextLineIndex">line of source program</param>
    ''' <param name="byCOMMAND_ABC_INDEX">if not negative, the command text is taken from COMMAND_ABC at this index
    ''' and the parameters stay empty</param>
    ''' <returns>
    ''' ouput a string with the marker "xxxxPGLINEDATA:" followed by all column texts delimited by semicolons
    ''' </returns>
    ''' <remarks></remarks>
    Private Function CODElineTOstring(ByVal TextBufferIndex As Integer, ByVal TextLineIndex As Integer, Optional byCOMMAND_ABC_INDEX As Integer = -1) As String
        ' CLIP is never empty, so a ";" goes before every column; with three columns the result
        ' looks like "xxxxPGLINEDATA:;CMD;1;2", giving PROGRAM_COLUMNS + 1 parts when split.
        Dim CLIP = "xxxxPGLINEDATA:"
        For x As Integer = 0 To PROGRAM_COLUMNS - 1
            If CLIP <> "" Then CLIP += ";"
            If byCOMMAND_ABC_INDEX < 0 Then
                CLIP += TEXT_BUFFER(TextBufferIndex).TEXT(TextLineIndex, x).Text
            Else
                If x = 0 Then
                    CLIP += COMMAND_ABC(byCOMMAND_ABC_INDEX)
                Else
                    ' In command-only mode every parameter column stays empty but keeps its
                    ' delimiter, so the part count still matches.
                    CLIP += ""
                End If
            End If

        Next

        Return CLIP
    End Function

    ''' <summary>
    ''' write CODELINE to a code
    ''' </summary>
    ''' <param name="TextBufferIndex">destination program</param>
    ''' <param name="TextLineIndex">line of destination program</param>
    ''' <param name="Stringdata"></param>
    ''' <returns>true if number of paramters exactly matches the number of columns</returns>
    ''' <remarks></remarks>
    Private Function StringToCodeLine(ByVal TextBufferIndex As Integer, ByVal TextLineIndex As Integer, ByRef Stringdata As String) As Boolean
        ' Only the first 15 characters are compared against the marker.
        If Mid(Stringdata, 1, Y_OFFSET_SMALL) <> "xxxxPGLINEDATA:" Then Return False
        ' Part 0 is the marker and parts 1..PROGRAM_COLUMNS are the column texts; a semicolon
        ' inside any field text adds parts and the count check rejects the line.
        Dim Parameters() As String = Stringdata.Split(";")
        'code line + all parameter must match program_colums
        If Parameters.Count <> PROGRAM_COLUMNS + 1 Then Return False
        'first parameter of codeline is command text
        Dim TEXT As String = Parameters(1)
        'second parameter of codeline is command_Abc but can to be a keyword
        Dim SUBC As Integer = GetSUBcommandIDX(Parameters(2))
        ' The command is applied first, then every column text is overwritten from the clipboard
        ' parts.
        CMD_TO_TEXT_BUFFER(LAST_ENTERED_PROGRAM, LAST_ENTERED_LINE, TEXT, SUBC)
        TEXT_BUFFER(LAST_ENTERED_PROGRAM).HasChanged = True
        For x As Integer = 0 To PROGRAM_COLUMNS - 1
            TEXT_BUFFER(TextBufferIndex).TEXT(TextLineIndex, x).Text = Parameters(x + 1)
        Next
        Return True
    End Function

    Private Sub FrmPROGRAMMEDITOR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the selection list and resets the LISTBOX_* positions to -1.
        If e.KeyCode = Keys.Escape Then
            lstSELECT.Visible = False
            LISTBOX_PROG = -1
            LISTBOX_LINE = -1
            LISTBOX_TEXT = -1
        End If

        If e.KeyCode = Keys.F Then
            If My.Computer.Keyboard.CtrlKeyDown = True Then
                ' An empty or cancelled input keeps the previous search string, and F3 repeats the
                ' last search.
                Dim S As String = InputBox("Search", "Search for:")
                If S <> "" Then SEARCHSTRING = S
                If SEARCHSTRING = "" Then Exit Sub
                ' Both the search string and each field text are uppercased, so matching ignores
                ' case.
                FINDandPOSITION(SEARCHSTRING.ToUpper)
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            If SEARCHSTRING = "" Then Exit Sub
            FINDandPOSITION(SEARCHSTRING.ToUpper)

        End If
    End Sub

    Public Sub FINDandPOSITION(ByVal SearchString As String)
        Dim FPROG As Integer
        Dim FLINE As Integer
        Dim FCOLUMN As Integer
        Dim NEWNEXT As Integer = 0

        FPROG = FINDNEXT >> 16
        FLINE = (FINDNEXT >> 8) And &HFF
        FCOLUMN = FINDNEXT And &HFF
        Dim X As Boolean = True

        Do While X = True
            ' InStr returns 0 when the text is not found.
            Dim TXTNIX As Integer = InStr(TEXT_BUFFER(FPROG).TEXT(FLINE, FCOLUMN).Text.ToUpper, SearchString, CompareMethod.Binary)
            If TXTNIX <> 0 Then
                ' On a hit the window is moved so the found program comes first and its field is
                ' highlighted.
                PROG_POINTER = FPROG
                TEXT_BUFFER(FPROG).TEXT(FLINE, FCOLUMN).HIGHLITE = True
                SHOW_PROGRAM_BLOCK()


                X = False
            End If

            ' The position advances after a hit too, so FINDNEXT ends just past the match and the
            ' next search continues from there.
            FCOLUMN += 1
            If FCOLUMN >= PROGRAM_COLUMNS Then
                FCOLUMN = 0
                FLINE += 1
            End If
            If FLINE >= PROGRAM_LINES Then
                FPROG += 1
                FLINE = 0
            End If
            ' After the last program the walk wraps back to program 0.
            If FPROG >= TEXT_BUFFER.Length Then FPROG = 0
            NEWNEXT = (FPROG << 16) + (FLINE << 8) + FCOLUMN
            ' Coming back to the start position ends the loop when nothing, or nothing further,
            ' was found.
            If NEWNEXT = FINDNEXT Then
                MsgBox("Start of search was reached again")
                X = False
            End If

        Loop

        FINDNEXT = NEWNEXT
    End Sub

    Private Sub MnuCopyProgram_Click(sender As System.Object, e As System.EventArgs) Handles CopyProgramToolStripMenuItem.Click
        If LAST_ENTERED_PROGRAM < 0 Then Exit Sub
        Clipboard.Clear()
        ' The setup string is built from DMXface.PROGRAM, not from the edit buffer TEXT_BUFFER.
        Clipboard.SetText(DMXFACEconsole.DMXface.CreateSetupStringFromProgram(DMXFACEconsole.DMXface.PROGRAM(LAST_ENTERED_PROGRAM), True))
        mnuPASTE_PROGRAM.Text = "Paste P" & LAST_ENTERED_PROGRAM + 1 & " data"
    End Sub

    Private Sub MnuPASTE_PROGRAM_Click(sender As System.Object, e As System.EventArgs) Handles mnuPASTE_PROGRAM.Click
        If LAST_ENTERED_PROGRAM < 0 Then Exit Sub
        RECEIVE_CLIPBOARD()
        If ClipBoardText = "" Then Exit Sub
        Dim TEXT As String = "-"
        Dim PGINDEX As Integer
        ' A separate program object is filled from the clipboard setup string; PGINDEX and TEXT
        ' come back from the parse and are stored on it.
        Dim XPG As ClsPROGRAM = New ClsPROGRAM(DMXFACEconsole.DMXface.PROGRAM_LINES, DMXFACEconsole.DMXface.PROGRAM_BYTES)
        XPG.Initialize(65280)
        DMXFACEconsole.DMXface.CreateProgramfromSetupString(ClipBoardText, PGINDEX, XPG, TEXT)
        XPG.TEXT = TEXT
        XPG.MyIndex = PGINDEX
        ' The parsed program replaces the edit buffer of the last entered program and is marked
        ' changed, so it still has to be saved.
        PROGRAMtoTEXT_BUFFER(LAST_ENTERED_PROGRAM, XPG)
        TEXT_BUFFER(LAST_ENTERED_PROGRAM).HasChanged = True

        SHOW_PROGRAM_BLOCK()
        PROGRAMM_LISTE_NEU(LAST_ENTERED_PROGRAM)
    End Sub

End Class
