' Drives the editor's side list, which shows either the stored programs or the list of commands.
' In programs mode the list is rebuilt from TEXT_BUFFER, owner-drawn with a colored mark, and
' clicking a row either selects that program and scrolls the editor to it or, with Ctrl held,
' starts a drag that queues a program move on mouse up. The shared LstPROGS_MODE decides how rows
' are drawn and what a click does. DragSourceIDX carries the drag source from MouseDown to
' MouseUp, and a key release on the form cancels it.
Imports System.IO.Ports
Imports System.Exception

Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by PROGRAMM_LISTE_NEU and the command list menu, and read by the draw and click
    ''' handlers, so list indexes mean program numbers in one mode and command numbers in the other.
    ''' </summary>
    Public Enum PROG_LIST_MODE As Integer
        PROGRAMS
        COMMANDS
    End Enum
    ''' <summary>
    ''' The mark is a square with side Bounds.Height - 4; for a 16 pixel row that is 12x12, and the
    ''' text starts 12 + 10 = 22 pixels right of the row's left edge.
    ''' </summary>
    Private Sub LstPROGS_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstPROGS.DrawItem
        Dim INDEX As Integer = e.Index
        If INDEX = -1 Then Exit Sub
        Select Case LstPROGS_MODE
            Case PROG_LIST_MODE.PROGRAMS
                Dim markColor As Color = Color.RoyalBlue
                Dim tFont As Font = lstPROGS.Font
                Dim STR As String = lstPROGS.Items(e.Index).ToString
                ' An empty program after one without an absolute exit is shown as a continuation;
                ' the changed check comes after, so orange wins the color while the suffix stays.
                If TEXT_BUFFER(INDEX).PG_TEXT = "" AndAlso IS_PREVIOUS_ABSOLUT_EXIT(INDEX) = False Then
                    markColor = Color.LightBlue
                    STR &= " continuation"
                End If
                If TEXT_BUFFER(INDEX).HasChanged Then
                    markColor = Color.Orange
                End If

                e.DrawBackground()
                Dim R As New Rectangle(0, e.Bounds.Top, e.Bounds.Height - 4, e.Bounds.Height - 4)
                Using markBrush As New SolidBrush(markColor)
                    e.Graphics.FillRectangle(markBrush, R)
                End Using

                e.Graphics.DrawString(STR, tFont, Brushes.White, New RectangleF(e.Bounds.X + R.Width + 10, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            Case PROG_LIST_MODE.COMMANDS
                e.DrawBackground()
                Dim tFont As Font = lstPROGS.Font
                e.Graphics.DrawString(lstPROGS.Items(e.Index).ToString, tFont, Brushes.White, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
        End Select
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Each list row i is built from TEXT_BUFFER(i), so list index equals program index; with 10
    ''' buffers a SELECTED_INDEX of 10 or -1 leaves nothing selected.
    ''' </summary>
    Public Sub PROGRAMM_LISTE_NEU(Optional ByVal SELECTED_INDEX As Integer = -1)
        LstPROGS_MODE = PROG_LIST_MODE.PROGRAMS
        lstPROGS.Items.Clear()
        For iLine As Integer = 0 To TEXT_BUFFER.Count - 1
            lstPROGS.Items.Add(GetLabelText(iLine, ""))
        Next
        If (SELECTED_INDEX < 0 Or SELECTED_INDEX >= TEXT_BUFFER.Count) = False Then
            lstPROGS.SelectedIndex = SELECTED_INDEX
        End If
    End Sub

    Public Sub PROGRAMM_LISTE_INDEX_CHANGE(ByVal SELECTED_INDEX As Integer)
        ' While commands are shown the list is rebuilt as programs and the requested index is
        ' dropped, not selected.
        If LstPROGS_MODE <> PROG_LIST_MODE.PROGRAMS Then
            PROGRAMM_LISTE_NEU()
            Exit Sub
        End If
        ' The index is assigned only when it differs from the current selection.
        If lstPROGS.SelectedIndex <> SELECTED_INDEX Then
            lstPROGS.SelectedIndex = SELECTED_INDEX
        End If
    End Sub

    Private Sub CommandListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CommandListToolStripMenuItem.Click
        LstPROGS_MODE = PROG_LIST_MODE.COMMANDS
        lstPROGS.Items.Clear()
        For I As Integer = 0 To COMMAND_ABC.Length - 1
            lstPROGS.Items.Add(COMMAND_ABC(I))
        Next
    End Sub

    ''' <summary>
    ''' Runs on MouseDown; the mode check comes before the Ctrl check, so a Ctrl click in commands
    ''' mode copies and never starts a drag.
    ''' </summary>
    Private Sub LstPROGS_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstPROGS.MouseDown
        Dim CURSOR_IDX As Integer
        lstSELECT.Visible = False
        CURSOR_IDX = lstPROGS.SelectedIndex
        If CURSOR_IDX < 0 Then Exit Sub 'Index beyond List End

        If LstPROGS_MODE = PROG_LIST_MODE.COMMANDS Then
            'Copy the command to the clipboard
            Dim S As String
            S = CODElineTOstring(-1, -1, CURSOR_IDX)
            Clipboard.Clear()
            Clipboard.SetText(S)
            lbDETAIL.Text = "Command copied to clipboard, you can paste it to a program line with CTRL-V"
            Exit Sub
        End If


        ' The drag source is taken from the mouse point, not from SelectedIndex, and is used later
        ' by LstPROGS_MouseUp.
        If My.Computer.Keyboard.CtrlKeyDown Then
            'Store this index, as souce for drag&drop a Program Line
            DragSourceIDX = lstPROGS.IndexFromPoint(e.X, e.Y)
            Me.Cursor = Cursors.NoMoveVert
            Exit Sub
        End If

        LAST_ENTERED_PROGRAM = CURSOR_IDX
        LAST_ENTERED_LINE = 0
        LAST_ENTERED_COLUMN = 0

        ' Refreshes the clipboard state so the paste menu names source and target; a clipboard
        ' program index of 2 with program 4 selected gives "Paste P3 to P5".
        RECEIVE_CLIPBOARD()
        If ClipBoardText <> "" Then
            mnuPASTE_PROGRAM.Text = "Paste P" & CStr(ClipBoardProg + 1) & " to P" & CStr(LAST_ENTERED_PROGRAM + 1)
        End If
        ' Clicking program 5 gives PROG_POINTER 4, so the clicked program is second in the block;
        ' clicking program 0 stays at 0.
        CURSOR_IDX -= 1 'position the first program shown one step above
        If CURSOR_IDX < 0 Then CURSOR_IDX = 0
        PROG_POINTER = CURSOR_IDX

        SHOW_PROGRAM_BLOCK()
        ' The value is clamped because a ScrollBar rejects a Value above Maximum.
        If CURSOR_IDX <= SCROLL_PGNR.Maximum Then
            SCROLL_PGNR.Value = CURSOR_IDX
        Else
            SCROLL_PGNR.Value = SCROLL_PGNR.Maximum
        End If

    End Sub


    Private Sub LstPROGS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstPROGS.KeyDown
        Dim CURSOR_IDX As Integer
        If e.KeyCode = Keys.Delete Then
            CURSOR_IDX = lstPROGS.SelectedIndex
            If CURSOR_IDX < 0 Then Exit Sub
            ' Delete clears the program in the device model, re-renders it into its text buffer
            ' and marks it changed, so its row is drawn orange.
            DMXFACEconsole.DMXface.PROGRAM(CURSOR_IDX).Initialize(-1)
            PROGRAMtoTEXT_BUFFER(CURSOR_IDX, Nothing)
            TEXT_BUFFER(CURSOR_IDX).HasChanged = True
            SHOW_PROGRAM_BLOCK()
        End If
    End Sub

    Private Sub FrmPROGRAMMEDITOR_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        DragSourceIDX = -1
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub LstPROGS_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstPROGS.MouseUp
        ' Dropping on an empty area or on the source row itself only resets the drag.
        If DragSourceIDX >= 0 Then
            Dim targetIDX As Integer = lstPROGS.IndexFromPoint(e.X, e.Y)
            If targetIDX >= 0 AndAlso targetIDX <> DragSourceIDX Then
                'Move the source program to target place.
                DMXfaceLIB.MoveObjects_Add(CType(CUShort((DragSourceIDX << 4) + ObjectNr.PROGRAM), ObjectNr), CType(CUShort((targetIDX << 4) + ObjectNr.PROGRAM), ObjectNr), "")
            End If
        End If
        Me.Cursor = Cursors.Default
        DragSourceIDX = -1
    End Sub

    ''' <summary>
    ''' Holds one program's editor state: a line-by-column grid of text boxes plus one opcode and
    ''' one sub-command per line.
    ''' </summary>
    Public Structure _TEXT_BUFFER
        Public PG_TEXT As String
        Public HasChanged As Boolean
        Public HAS_DATA As Boolean
        Public TEXT(,) As TXT_BOX
        Public COMMAND() As OPCODES
        Public SUBcommand() As Integer
        ''' <summary>
        ''' Every line starts with -1 as opcode and sub-command, and both flags are cleared, so a
        ''' fresh buffer counts as unchanged and without data.
        ''' </summary>
        Public Sub Initialize(ByVal LINES As Integer, ByVal COLUMNS As Integer)
            PG_TEXT = ""
            HasChanged = False
            HAS_DATA = False
            ReDim TEXT(LINES - 1, COLUMNS - 1)
            ReDim COMMAND(LINES - 1)
            ReDim SUBcommand(LINES - 1)
            For I As Integer = 0 To LINES - 1
                COMMAND(I) = CType(-1, OPCODES)
                SUBcommand(I) = -1
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Tells which kind of value a text box holds, stored in TXT_BOX.Boxaction.
    ''' </summary>
    Public Enum CLICK_ACTION As Integer
        COMMAND
        SCENE
        SCENEONLY
        DMXCHANNEL
        DMXCHANNELSOURCE
        DMXCHANNELDESTIATION
        DMXCHANNELINDEX
        DMXandCHARBUFF
        INPORT
        OUTPORT
        INPORTNR
        OUTPORTNR
        INandBUSPORT_AD
        TIMERNR
        TRIGGERNR
        COMP_FULL
        COMP_FULL_STRING
        COMP_GL_UNGL
        COMP_GR_KL_GL
        OPTEXIT
        VALUE
        VALUE_0to23
        VALUE_0_1
        VALUE_INT
        WINDOW
        TIMEHOUR
        TIMEMINUTE
        WEEKDAY
        TIMER_TIME
        TIMELINE
        STOP_START_RESET
        DMXINCHANNEL
        OUTPORT2
        LCDADRESS
        LCDPAGE
        STRING_SOURCE_CHARBUFF
        STRING_SOURCE_CHARBUFF_RX
        STRING_DEST_CHARBUFF
        STRING_POSITION
        STRING_LENGTH
        STRING_CHARACTER
        STRING_LEFT_RIGHT
        SEQUENCE
        CONVERT_FORMAT
        SCENE_PG_SEQUENCE
        FX_COMMANDS
        FX_BIT_SELECT
        FX_SHOW_SCENE
        FX_LAYER_OPTION
        FX_DMX_START
        FX_DMX_END
        FX_DMXIDX_SHIFT
        FX_DMX_LAYER
        SCENE_FADE
        DMX_TRANSFER_MODE
        TIMELINE_PLAYER
        NTP_POSITION
        NTP_LENGTH
        NTP_LOCAL_OFFSET
        USE_TABLE_CONVERSION
        OPTION_APPEND
        MATH_OPTIONS
        READABLE_OBJECTS
        READABLE_OBJECTSandEMPTY
        WRITEABLE_OBJECTS
        CALLABLE_OBJECTS
        ABSOLUT_DELTA_LIMIT127
    End Enum

    Private Enum COMPARE_RESULT As Integer
        NO_MATCH
        PARTIAL_MATCH
        FULL_MATCH
    End Enum

    Public Enum SETdmxOPTIONS As Integer
        DMXOUT_INDEX
        DMXOUT_NUMBER
        DMXIN_INDEX
        DMXIN_NUMBER
        DMX_WINDOW
    End Enum

    ''' <summary>
    ''' One cell of the TEXT grid in _TEXT_BUFFER; Boxaction gives the kind of value the cell holds.
    ''' </summary>
    Public Structure TXT_BOX
        Public Text As String
        Public Visible As Boolean
        Public Boxaction As CLICK_ACTION
        Public HIGHLITE As Boolean
    End Structure
End Class
