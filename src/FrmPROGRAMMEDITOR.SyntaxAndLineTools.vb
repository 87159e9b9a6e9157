' Holds the program editor's command text tables and the tools that edit program lines.
' COMMAND_SETUP builds the display strings from the OPCODES enum and the option tables, and the
' rest of the form relies on them: SET_EXIT_PROGRAM_TO_INDEX reads COMMAND_LIST(0), and
' GetSUBcommandIDX searches FX_SUBCOMMANDS, so COMMAND_SETUP has to run first. The channel helpers
' convert DMX channel numbers to and from the low and high option bytes stored in a program line.
' The line tools treat the lines of all programs as one flat index (program * PROGRAM_LINES +
' step). A mouse-down on a step label fills CACHE_START_INDEX and CACHE_END_INDEX, and the insert,
' remove and exchange menu items then shift rows of TEXT_BUFFER within that block and redraw it.
Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

#Region "VARIABLES"
    'index of the FX sub command (OPoption(0) of SCENE_FX_command) in FX_SUBCOMMANDS
    Const FX_idx_START As Integer = 0
    ''' <summary>
    ''' The positions run 0..7, matching the eight entries COMMAND_SETUP puts into FX_SUBCOMMANDS,
    ''' so an index from GetSUBcommandIDX can be compared with these constants.
    ''' </summary>
    Const FX_IDX_MIRROR As Integer = 1
    Const FX_IDX_COPY_SCENE As Integer = 2
    Const FX_IDX_COPY_SCENE_INDEXED As Integer = 3
    Const FX_IDX_SHIFT As Integer = 4
    Const FX_IDX_COPY_LAYER As Integer = 5
    Const FX_IDX_COPY_LAYER_INDEXED As Integer = 6
    Const FX_IDX_COPY_CHANNEL As Integer = 7

#End Region

#Region "TEXT EXIT BOXES"
    ''' <summary>
    ''' Updates the exit cell of one displayed line from the program data. Columns are scanned from
    ''' the right down to column 1, because column 0 holds the command name. Only the first OPTEXIT
    ''' box found is set. A line without an OPTEXIT box is left unchanged.
    ''' </summary>
    Private Sub TEXT_EXIT(ByRef PRG As ClsPROGRAM, ByVal LINENR As Integer)
        Dim TARGET As Integer = PRG.MyIndex
        For N As Integer = PROGRAM_COLUMNS - 1 To 1 Step -1
            ' The text "and EXIT" written here is the same text that IS_PREVIOUS_ABSOLUT_EXIT and
            ' GET_PG_END_TO_CHACHE look for.
            If TEXT_BUFFER(TARGET).TEXT(LINENR, N).Boxaction = CLICK_ACTION.OPTEXIT Then
                If PRG.LINE(LINENR).AndExit <> 0 Then
                    TEXT_BUFFER(TARGET).TEXT(LINENR, N).Text = "and EXIT"
                Else
                    TEXT_BUFFER(TARGET).TEXT(LINENR, N).Text = ""
                End If
                Exit Sub
            End If
        Next
    End Sub

#End Region

#Region "CONVERT BETWEEN CHAN and OPOBJECT + other functions"


    ''' <summary>
    ''' Rebuilds a channel from two option bytes whose positions are 1-based, hence the "- 1". For
    ''' example, low = 44 and high = 1 on a DMXface version of 5.14 or later gives 44 + 256 = 300,
    ''' then 301 as a number, or 300 when ReturnAsIndex is set.
    ''' </summary>
    Private Function GETdmxCHANNEL(ByRef PRG As ClsPROGRAM, ByVal LINE As Integer, ByVal CODElowBYTEpos As Integer, _
                                   ByVal CODEhighBYTEpos As Integer, Optional ByVal ReturnAsIndex As Boolean = False) As Integer
        Try
            Dim CHN As Integer = 1
            CHN = PRG.LINE(LINE).OPoption((CODElowBYTEpos - 1))

            ' The high byte only counts from version 5.14 on; older units use the low byte alone,
            ' so the result stays below 256.
            If DMXFACEconsole.DMXface.Version >= 5.14F Then
                If PRG.LINE(LINE).OPoption((CODEhighBYTEpos - 1)) > 0 Then
                    CHN = CHN + PRG.LINE(LINE).OPoption((CODEhighBYTEpos - 1)) * 256
                End If
            End If
            If ReturnAsIndex = False Then CHN += 1
            Return CHN
        Catch ex As Exception
            ' Any failure, such as an option position outside OPoption, gives 1, whatever
            ' ReturnAsIndex asks for.
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Turns the user's text into a channel and stores it in the line as two option bytes. It
    ''' returns the object number (CHN), not the stored value. TEXT is passed ByRef, so the caller
    ''' sees the rewritten text.
    ''' </summary>
    Private Function SETdmxCHANNELnew(ByRef PGLINE As ClsPROGRAM.ClsPGline, ByVal CODElowBYTEpos As Integer, _
                           ByVal CODEhighBYTEpos As Integer, ByRef TEXT As String, _
                           Optional ByVal OPT As SETdmxOPTIONS = SETdmxOPTIONS.DMXOUT_INDEX, _
                           Optional ByVal ADDtext As String = "") As UInt16

        Dim CHN As UInt16 = UInt16.MaxValue
        Dim CHN2 As Integer
        If OPT = SETdmxOPTIONS.DMXOUT_INDEX Or OPT = SETdmxOPTIONS.DMXOUT_NUMBER Then          'SET DMX OUT CHANNELS WITHOUT OFFSET
            CHN = DMXfaceLIB.TEXTtoOBJECT(TEXT, TEXT, ADDtext, DMXfaceLIB.ALLOW_DMXOUT, "DMX.OUT", False)
            ' DMX OUT objects start at 8192. For example, object 8491 is stored as index 299, or
            ' as 300 with DMXOUT_NUMBER.
            CHN2 = CHN - CUShort(8192)   'remove DMX OUT object offset
            If OPT = SETdmxOPTIONS.DMXOUT_NUMBER Then
                CHN2 += 1    'OUTPUT AS NUMBER 1..512 (IF NOT 1-512 AUTOCAL)
            End If
        ElseIf OPT = SETdmxOPTIONS.DMXIN_INDEX Or OPT = SETdmxOPTIONS.DMXIN_NUMBER Then       'SET DMX IN CHANNELS
            CHN = DMXfaceLIB.TEXTtoOBJECT(TEXT, TEXT, ADDtext, DMXfaceLIB.ALLOW_DMXIN, "DMX.IN", False)
            ' DMX IN objects start at 12288, so the stored index is the object number minus 12288.
            CHN2 = CHN - CUShort(12288)  'remove DMX IN object offset
            If OPT = SETdmxOPTIONS.DMXIN_NUMBER Then
                CHN2 += 1    'OUTPUT AS NUMBER 1..512 (IF NOT 1-512 AUTOCAL)
            End If
        Else                                             'SET dmxCHANNEL as number...
            Dim NEWMAX As Integer = DMXFACEconsole.DMXface.DMX_LIMIT_TOTAL
            If (OPT = SETdmxOPTIONS.DMXIN_INDEX Or OPT = SETdmxOPTIONS.DMXIN_NUMBER) AndAlso NEWMAX > 512 Then
                NEWMAX = 512
            End If
            ' Plain numbers are limited to 1..NEWMAX, and the text is rebuilt as ADDtext followed
            ' by the accepted number.
            CHN = DMXfaceLIB.ToInteger(TEXT, 1, NEWMAX, 0, True)
            CHN2 = CHN
            TEXT = ADDtext & CHN.ToString
        End If
        ' A result of UInt16.MaxValue leaves the line untouched and is handed back to the caller
        ' as it is.
        If CHN = UInt16.MaxValue Then Return CHN
        Try
            ' The value is split into two bytes: 300 becomes low 300 And 255 = 44 and high 300 >>
            ' 8 = 1. GETdmxCHANNEL and GETdmxOBJECTfromCODE put the same pair back together. The
            ' empty Catch ignores option positions that do not exist.
            PGLINE.OPoption((CODElowBYTEpos - 1)) = (CHN2 And 255)
            PGLINE.OPoption((CODEhighBYTEpos - 1)) = (CHN2 >> 8)
        Catch
        End Try
        Return CHN
    End Function

    ''' <summary>
    ''' Does the reverse of SETdmxCHANNELnew and returns an object number rather than a channel. For
    ''' example, low 44 and high 1 with STOREDwithSTART1 give 300 - 1 = 299, which becomes DMX OUT
    ''' object 8491 or DMX IN object 12587.
    ''' </summary>
    Private Function GETdmxOBJECTfromCODE( _
                           ByRef PG As ClsPROGRAM, ByVal LINE As Integer, ByVal CODElowBYTEpos As Integer, _
                                     ByVal CODEhighBYTEpos As Integer, _
                           Optional ByVal STOREDwithSTART1 As Boolean = False, Optional ByVal DMXINchannel As Boolean = False) As UInt16

        '//CONVERT BYTE CODE to dmxOBJECT
        Try

            Dim CHN As UInt16 = PG.LINE(LINE).OPoption((CODElowBYTEpos - 1))
            If DMXFACEconsole.DMXface.Version >= 5.14F Then
                CHN += PG.LINE(LINE).OPoption((CODEhighBYTEpos - 1)) * 256
            End If
            If STOREDwithSTART1 = True Then CHN -= 1
            If CHN < 0 Then CHN = 0
            If DMXINchannel = False Then
                ' The channel is clamped to DMX_LIMIT_SYSTEM - 1 before the DMX OUT offset is
                ' added, so the object always lies inside the system range.
                If CHN >= DMXFACEconsole.DMXface.DMX_LIMIT_SYSTEM Then CHN = DMXFACEconsole.DMXface.DMX_LIMIT_SYSTEM - 1   'OCCURS IF NO OBJECT IN EXIT PROGRAM IS SELECTED
                Return (CHN + 8192)
            Else
                '512 IS MAXIMUM AVAILABLE
                If CHN >= 512 Then CHN = 511 'END
                ' DMX IN is limited to 512 channels, so the index is clamped to 511 before the
                ' 12288 offset is added.
                Return CHN + 12288
            End If
        Catch ex As Exception
            If DMXINchannel = False Then Return 8192 Else Return 12288    'ON ANY PROBLEM GIVE CHANNEL 1 OR DMXIN NO CHANNEL ASSIGNED
        End Try

    End Function

#End Region

#Region "COMMAND SET UP and SYNTAX"

    ''' <summary>
    ''' Rebuilds every lookup list from scratch, so it can be called again without leaving
    ''' duplicates. COMMAND_LIST and COMMAND_FIND grow together and share one index. COMMAND_ABC
    ''' gets only the entries still marked ABC, and is then sorted.
    ''' </summary>
    Private Sub COMMAND_SETUP()    'SETUP COMMAND SYNTAX FOR TEXT OUTPUT ON MOUSE CLICK
        Dim Z As Integer
        Dim NEUTRALstring As String
        Dim ABC As Boolean
        ReDim COMMAND_LIST(-1)
        ReDim COMMAND_ABC(-1) 'LIST FOR ALPHABETICALLY SORTED CODES 
        ReDim COMMAND_FIND(-1)  'SHOW IN SEARCH LIST
        'OPCODES
        For Z = OPCODES.EXIT_PROGRAM To 127
            NEUTRALstring = CType(Z, OPCODES).ToString
            ' An enum value with no name turns into its own digits. When those digits parse back
            ' to Z, the entry is blanked, so gaps in OPCODES add nothing to the lists.
            If Z = DMXfaceLIB.ToInteger(NEUTRALstring, -1000, Integer.MaxValue, 0, True) Then NEUTRALstring = ""
            ABC = True
            NEUTRALstring = Replace(NEUTRALstring, "_o0", "")
            'check option and set to ZERO
            If InStr(NEUTRALstring, "_o1") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o1", "") : ABC = False
            If InStr(NEUTRALstring, "_o2") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o2", "") : ABC = False
            If InStr(NEUTRALstring, "_o3") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o3", "") : ABC = False
            If InStr(NEUTRALstring, "_o4") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o4", "") : ABC = False
            If InStr(NEUTRALstring, "_o5") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o5", "") : ABC = False
            If InStr(NEUTRALstring, "_o6") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o6", "") : ABC = False
            If InStr(NEUTRALstring, "_o7") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o7", "") : ABC = False
            If InStr(NEUTRALstring, "_o8") <> 0 Then NEUTRALstring = Replace(NEUTRALstring, "_o8", "") : ABC = False


            NEUTRALstring = Replace(NEUTRALstring, "non_zero", ">0")
            NEUTRALstring = Replace(NEUTRALstring, "are_zero", "=0")

            ' The order of these replacements matters. "non_equal" and "equals" must be handled
            ' before "equal"; otherwise "A_non_equal_B" would become "A non = B" instead of "A <>
            ' B".
            NEUTRALstring = Replace(NEUTRALstring, "non_equal", "<>")
            NEUTRALstring = Replace(NEUTRALstring, "nonequal", "<>")
            NEUTRALstring = Replace(NEUTRALstring, "equals", "=")
            NEUTRALstring = Replace(NEUTRALstring, "equal", "=")

            ' Underscores become spaces last, because the patterns above contain underscores
            ' themselves.
            NEUTRALstring = Replace(NEUTRALstring, "_", " ")


            If NEUTRALstring = "" Then Continue For
            ReDim Preserve COMMAND_LIST(COMMAND_LIST.Count)
            ' Because the loop starts at OPCODES.EXIT_PROGRAM, the first entry here is "EXIT
            ' PROGRAM". SET_EXIT_PROGRAM_TO_INDEX reads it as COMMAND_LIST(0), and the line tools
            ' compare against the same text.
            COMMAND_LIST(COMMAND_LIST.Count - 1) = NEUTRALstring 'save to list
            ReDim Preserve COMMAND_FIND(COMMAND_FIND.Count)
            COMMAND_FIND(COMMAND_FIND.Count - 1) = ABC

            If ABC = False Then Continue For
            ReDim Preserve COMMAND_ABC(COMMAND_ABC.Count)
            COMMAND_ABC(COMMAND_ABC.Count - 1) = COMMAND_LIST(COMMAND_LIST.Count - 1)
        Next
        Array.Sort(COMMAND_ABC)


        'SPECIAL OPT_
        COMMAND_OPTS(0) = "="        ' = numeric
        ' COMMAND_OPTS is not resized here, so it must already hold at least eight slots. Entries
        ' 0..5 are numeric comparisons and 6..7 are string comparisons.
        COMMAND_OPTS(1) = "<>"
        COMMAND_OPTS(2) = "<"
        COMMAND_OPTS(3) = ">"
        COMMAND_OPTS(4) = ">="
        COMMAND_OPTS(5) = "<="
        COMMAND_OPTS(6) = "String ="     'string comparison
        COMMAND_OPTS(7) = "String <>"


        ' These positions are the values named by the FX_IDX constants at the top of the class.
        ReDim FX_SUBCOMMANDS(7)
        FX_SUBCOMMANDS(0) = "Reset scene FX"
        FX_SUBCOMMANDS(1) = "Set scene FX Bits"
        FX_SUBCOMMANDS(2) = "Copy scene to Layer"
        FX_SUBCOMMANDS(3) = "Copy IDX scene to Layer"
        FX_SUBCOMMANDS(4) = "Set DMX window"
        FX_SUBCOMMANDS(5) = "Show scene"
        FX_SUBCOMMANDS(6) = "Show IDX scene"
        FX_SUBCOMMANDS(7) = "Copy DMX Window to layer"

        ReDim FX_LAYEROPTION(4)
        FX_LAYEROPTION(0) = "Show scene only"
        FX_LAYEROPTION(1) = "Show scene+layer"
        FX_LAYEROPTION(2) = "Show layer+scene"
        FX_LAYEROPTION(3) = "Show layer+relative scene"
        FX_LAYEROPTION(4) = "Show layer+relative scene x2"

        'OPTION Byte conversion
        OPT85_BYTEtoBYTE = "Byte to Byte"
        OPT85_HEXtoBYTE = "ASCII HEXcode to Byte"
        OPT85_DEZIMALtoBYTE = "ASCII Decimal to Byte"
        OPT85_DEZIMALtoWORD = "ASCII Decimal to Word"

        OPT85_OSCFLOATtoBYTE = "OSC float to Byte"

        OPT85_sBYTEto = "Read byte signed-> int32"
        OPT85_sWORDto = "Read word signed-> int32"
        OPT85_sINTto = "Read int32 signed -> int32"

        OPT85_BACKconvert = "Backconvert with table"

        ReDim TIMELINE_PLAYER_OPTIONS(9)
        TIMELINE_PLAYER_OPTIONS(0) = "Reset / Stop"
        ' Entries 1..8 name the timeline whose number equals the index; 0 stops and 9 means any
        ' timeline.
        For Z = 1 To 8
            TIMELINE_PLAYER_OPTIONS(Z) = "Plays timeline " & Z.ToString
        Next
        TIMELINE_PLAYER_OPTIONS(9) = "Plays any timeline"

    End Sub


    ''' <summary>
    ''' Compares while ignoring spaces and case. Typed "ifa" against "IF A = B" becomes "IFA" inside
    ''' "IFA=B", which is a partial match. An empty input gives a partial match against any
    ''' non-empty command, because InStr with an empty search string returns 1.
    ''' </summary>
    Private Function CHECKcode(ByVal Input_TEXT As String, ByVal BEFEHL As String) As COMPARE_RESULT
        'COMMAND IS INProgramEDITOR.COMMAND_TEXT
        'BEFEHL IS INPUT FROM THE PROGRAM CELLS

        Input_TEXT = UCase(Replace(Input_TEXT, " ", ""))
        BEFEHL = UCase(Replace(BEFEHL, " ", ""))
        'CHECK PARTIAL EQUALITY
        If Input_TEXT = BEFEHL Then
            Return COMPARE_RESULT.FULL_MATCH
        ElseIf InStr(BEFEHL, Input_TEXT) <> 0 Then
            Return COMPARE_RESULT.PARTIAL_MATCH
        Else
            Return COMPARE_RESULT.NO_MATCH
        End If
    End Function

    ''' <summary>
    ''' Any input that contains EXIT in any case turns on the exit flag. The value 128 goes into the
    ''' command byte, and the cell text is normalised to "and EXIT"; anything else clears both.
    ''' </summary>
    Private Sub CHECKexit(ByRef Input_TEXT As String, ByRef COMMANDOP As Byte)

        Input_TEXT = Replace(Input_TEXT.ToUpper, " ", "")

        If InStr(Input_TEXT, "EXIT") <> 0 Then
            Input_TEXT = "and EXIT"
            COMMANDOP = 128
        Else
            Input_TEXT = ""
            COMMANDOP = 0
        End If
    End Sub

    ''' <summary>
    ''' The match is exact and case-sensitive against FX_SUBCOMMANDS, which COMMAND_SETUP must have
    ''' filled. It returns -1 when nothing matches.
    ''' </summary>
    Public Function GetSUBcommandIDX(ByVal INDATA As String) As Integer

        For n As Integer = 0 To FX_SUBCOMMANDS.Count - 1

            If FX_SUBCOMMANDS(n) = INDATA Then Return n
        Next n
        Return -1
    End Function





#End Region

#Region "clipboard and editor TOP MENU"



#Region "CLIPBOARD"

    Public Function RECEIVE_CLIPBOARD() As Boolean
        'GET THE CLIPBOARD DATA AND CHECK IF RELATED TO DMXFACE
        Dim CLIPtx As String = Clipboard.GetText
        ' Only clipboard text that starts with "PRG" is accepted. Characters 4..7 are read as hex,
        ' so "PRG001A..." sets ClipBoardProg to 26. Text that is not hex gives 0 through Val.
        If Mid(CLIPtx, 1, 3) <> "PRG" Then Return False
        ClipBoardProg = Val("&H" & Mid(CLIPtx, 4, 4))
        ClipBoardText = CLIPtx
        Return True
    End Function


#End Region


    Private Sub MnuEDITtasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEDITtasks.Click, dlbTASKpro.DoubleClick
        ' If showing the existing instance throws, for example after that form was closed and
        ' disposed, a new FrmTASKproEDIT takes its place.
        Try
            FormTASKproSETUP.Show()
            FormTASKproSETUP.WindowState = FormWindowState.Normal
            FormTASKproSETUP.BringToFront()
        Catch
            FormTASKproSETUP = New FrmTASKproEDIT
            FormTASKproSETUP.Show()
        End Try
    End Sub

    Private Sub TASKproEDITORsaves() Handles FormTASKproSETUP.TASKsetupSAVED
        ' Refreshes the task labels each time the setup form reports a save, so the editor shows
        ' the new times and objects.
        SHOWTASKpro()
    End Sub

    Public Sub SHOWTASKpro()

        For X As Integer = 0 To 3
            ' A task object of UInt16.MaxValue marks an unused task slot. The labels count from 1,
            ' while the slots count from 0 to 3.
            If DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(X) <> UInt16.MaxValue Then
                lbTASKpro(X).Text = "TASK" & (X + 1) & ": " & _
                DMXfaceLIB.GetTIMEofINT(DMXFACEconsole.DMXface.SETUP.TASK_TIME(X)) & " - " & _
                DMXfaceLIB.OBJECTtoTEXT(DMXFACEconsole.DMXface.SETUP.TASK_OBJECT(X), False, "", False)
            Else
                lbTASKpro(X).Text = "TASK" & (X + 1) & ": not active"
            End If
        Next

    End Sub

    Private Sub MnuCHARbuffers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCHARbuffers.Click
        My.Forms.FrmCHARbuffer.Show()
        My.Forms.FrmCHARbuffer.WindowState = FormWindowState.Normal
        My.Forms.FrmCHARbuffer.BringToFront()
    End Sub


#End Region


#Region "SELECT PROGRAM BLOCKS"


    Private Sub LBSTEP_MOUSEDOWN(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The sender's name encodes the cell: its first character is the program slot relative to
        ' PROG_POINTER, and its second is the row. With name "23" and PROG_POINTER 10, the flat
        ' index is 12 * PROGRAM_LINES + 3.
        Dim ProgNr As Integer = CInt(Val(sender.name(0))) + PROG_POINTER
        Dim RowNr As Integer = Val(sender.Name(1))
        CACHE_START_INDEX = GET_INDEX_NR(ProgNr, RowNr)
        ' Every click fixes the block first, so the context menu items below work on the line that
        ' was just clicked.
        GET_PG_END_TO_CHACHE()

        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuBEARBEITEN.Show(Cursor.Position.X, Cursor.Position.Y)
        End If
    End Sub

    ''' <summary>
    ''' True when program INDEX starts a new block: it is the first program, or the program before
    ''' it ends for sure (an EXIT PROGRAM line or a command other than IF with "and EXIT"), so it
    ''' can not run on into INDEX.
    ''' </summary>
    Public Function IS_PREVIOUS_ABSOLUT_EXIT(ByVal INDEX As Integer) As Boolean
        If INDEX <= 0 Then Return True
        For L As Integer = 0 To PROGRAM_LINES - 1
            If TEXT_BUFFER(INDEX - 1).TEXT(L, 0).Text = "EXIT PROGRAM" Then Return True
            ' An IF line is skipped because its exit only happens when the condition holds.
            If Mid(TEXT_BUFFER(INDEX - 1).TEXT(L, 0).Text, 1, 2) = "IF" Then Continue For
            For N As Integer = 1 To PROGRAM_COLUMNS - 1
                If TEXT_BUFFER(INDEX - 1).TEXT(L, N).Boxaction = CLICK_ACTION.OPTEXIT And _
                TEXT_BUFFER(INDEX - 1).TEXT(L, N).Text = "and EXIT" Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Finds the end of the block that contains CACHE_START_INDEX, searching down through the flat
    ''' index, across program borders, until it reaches an "EXIT PROGRAM" line. If no end is found,
    ''' both cache indices become -1, and insert, remove and exchange then do nothing.
    ''' </summary>
    Private Sub GET_PG_END_TO_CHACHE(Optional ByVal SEARCH_FOR_REMOVE As Boolean = False)
        CACHE_END_AT_EXIT = False
        If CACHE_START_INDEX = -1 Then
            CACHE_START_INDEX = -1
            CACHE_END_INDEX = -1
            Exit Sub
        End If

        Dim SRCHstartIDX As Integer = CACHE_START_INDEX

        '//SEARCHES THE END PROGRAM IDX
        If SEARCH_FOR_REMOVE = True Then SRCHstartIDX += 1
        For IX As Integer = SRCHstartIDX To CACHE_INDEX_COUNT - 1
            Dim PRG_NR As Integer = GET_PROG_NR_FROM_IDX(IX)
            Dim STEP_NR As Integer = GET_STEP_NR_FROM_IDX(IX)

            If TEXT_BUFFER(PRG_NR).TEXT(STEP_NR, 0).Text = "EXIT PROGRAM" Then
                CACHE_END_INDEX = IX
                Exit Sub
            ElseIf SEARCH_FOR_REMOVE = True Then
                'IF LAST STEP BUT IF IF COMMAND FIND EXIT ANDEXIT
                If STEP_NR = PROGRAM_LINES - 1 Then
                    For N As Integer = 1 To PROGRAM_COLUMNS - 1
                        If TEXT_BUFFER(PRG_NR).TEXT(STEP_NR, N).Boxaction = CLICK_ACTION.OPTEXIT And _
                        TEXT_BUFFER(PRG_NR).TEXT(STEP_NR, N).Text = "and EXIT" Then
                            If Mid(TEXT_BUFFER(PRG_NR).TEXT(STEP_NR, 0).Text, 1, 2) = "IF" Then Exit For
                            CACHE_END_INDEX = IX
                            CACHE_END_AT_EXIT = True
                            Exit Sub
                        End If
                    Next
                End If
            End If
        Next
        CACHE_END_INDEX = -1
        CACHE_START_INDEX = -1

    End Sub


    Private Sub InsertLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertLineToolStripMenuItem.Click
        If CACHE_START_INDEX = -1 Or CACHE_END_INDEX = -1 Then Exit Sub
        ' Shifts rows from the bottom up, so each row is copied before it is overwritten. With
        ' start 5 and end 8, the copies are 7→8, 6→7 and 5→6. The old end row is used as the free
        ' slot, and the opened row 5 becomes EXIT PROGRAM.
        For IX As Integer = CACHE_END_INDEX - 1 To CACHE_START_INDEX Step -1
            COPY_TEXT_BUFFER(IX, IX + 1)
        Next
        SET_EXIT_PROGRAM_TO_INDEX(CACHE_START_INDEX)
        SHOW_PROGRAM_BLOCK()
    End Sub

    Private Sub RemoveLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveLineToolStripMenuItem.Click
        If CACHE_START_INDEX = -1 Or CACHE_END_INDEX = -1 Then Exit Sub
        ' The end is searched again in remove mode, which can change CACHE_END_INDEX. If nothing
        ' is found, both indices become -1 and the loop below does not run.
        GET_PG_END_TO_CHACHE(True)    'SEARCH FOR REMOVE
        ' Shifts rows up from the top, overwriting the start row. With start 5 and end 8, the
        ' copies are 6→5, 7→6 and 8→7. Row 8 keeps its old content.
        For IX As Integer = CACHE_START_INDEX + 1 To CACHE_END_INDEX
            COPY_TEXT_BUFFER(IX, IX - 1)
        Next

        ' When the block ended on an "and EXIT" line rather than on EXIT PROGRAM, the freed last
        ' row is made into an EXIT PROGRAM line.
        If CACHE_END_AT_EXIT = True Then
            SET_EXIT_PROGRAM_TO_INDEX(CACHE_END_INDEX)
        End If
        SHOW_PROGRAM_BLOCK()
    End Sub

    Private Sub ExchangeWithNextLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExchangeWithNextLineToolStripMenuItem.Click
        If CACHE_START_INDEX + 2 >= CACHE_INDEX_COUNT Then Exit Sub
        If CACHE_START_INDEX = -1 Or CACHE_END_INDEX = -1 Then Exit Sub
        Dim TEMP As New TXT_BOX
        Dim PRG1 As Integer = GET_PROG_NR_FROM_IDX(CACHE_START_INDEX)
        Dim STP1 As Integer = GET_STEP_NR_FROM_IDX(CACHE_START_INDEX)
        Dim PRG2 As Integer = GET_PROG_NR_FROM_IDX(CACHE_START_INDEX + 1)
        Dim STP2 As Integer = GET_STEP_NR_FROM_IDX(CACHE_START_INDEX + 1)
        ' Swaps the text, visibility and box action of each column, and then the command code. The
        ' two lines may belong to different programs when the start is the last step of one
        ' program.
        For N As Integer = 0 To PROGRAM_COLUMNS - 1
            TEMP.Text = TEXT_BUFFER(PRG1).TEXT(STP1, N).Text
            TEMP.Visible = TEXT_BUFFER(PRG1).TEXT(STP1, N).Visible
            TEMP.Boxaction = TEXT_BUFFER(PRG1).TEXT(STP1, N).Boxaction

            TEXT_BUFFER(PRG1).TEXT(STP1, N).Text = TEXT_BUFFER(PRG2).TEXT(STP2, N).Text
            TEXT_BUFFER(PRG1).TEXT(STP1, N).Visible = TEXT_BUFFER(PRG2).TEXT(STP2, N).Visible
            TEXT_BUFFER(PRG1).TEXT(STP1, N).Boxaction = TEXT_BUFFER(PRG2).TEXT(STP2, N).Boxaction

            TEXT_BUFFER(PRG2).TEXT(STP2, N).Text = TEMP.Text
            TEXT_BUFFER(PRG2).TEXT(STP2, N).Visible = TEMP.Visible
            TEXT_BUFFER(PRG2).TEXT(STP2, N).Boxaction = TEMP.Boxaction

        Next
        Dim TEMPCMD = TEXT_BUFFER(PRG1).COMMAND(STP1)
        TEXT_BUFFER(PRG1).COMMAND(STP1) = TEXT_BUFFER(PRG2).COMMAND(STP2)
        TEXT_BUFFER(PRG2).COMMAND(STP2) = TEMPCMD
        TEXT_BUFFER(PRG1).HasChanged = True
        TEXT_BUFFER(PRG2).HasChanged = True
        SHOW_PROGRAM_BLOCK()
        PROGRAMM_LISTE_NEU(PRG1)
    End Sub

    Private Function GET_PROG_NR_FROM_IDX(ByVal INDEX As Integer) As Integer
        ' With PROGRAM_LINES = 10, for example, flat index 37 is program 3; GET_STEP_NR_FROM_IDX
        ' gives step 7.
        Return INDEX \ PROGRAM_LINES
    End Function
    Private Function GET_STEP_NR_FROM_IDX(ByVal INDEX As Integer) As Integer
        Return INDEX Mod PROGRAM_LINES
    End Function


    ''' <summary>
    ''' Returns -1 for positions beyond the cached range. The block tools take this as no selection.
    ''' </summary>
    Private Function GET_INDEX_NR(ByVal PROGR_NR As Integer, ByVal STEP_NR As Integer)
        Dim VAL As Integer = PROGR_NR * PROGRAM_LINES + STEP_NR
        If VAL >= CACHE_INDEX_COUNT Then VAL = -1
        Return VAL
    End Function

    ''' <summary>
    ''' Copies one whole row: every column's text, visibility and box action, and also the command
    ''' code. The destination program is marked as changed, and the program list is refreshed with
    ''' -1.
    ''' </summary>
    Private Sub COPY_TEXT_BUFFER(ByVal SOURCE_IDX, ByVal DEST_IDX)

        Dim SRC_PRG As Integer = GET_PROG_NR_FROM_IDX(SOURCE_IDX)
        Dim SRC_LINE As Integer = GET_STEP_NR_FROM_IDX(SOURCE_IDX)
        Dim DST_PRG As Integer = GET_PROG_NR_FROM_IDX(DEST_IDX)
        Dim DST_LINE As Integer = GET_STEP_NR_FROM_IDX(DEST_IDX)

        For N As Integer = 0 To PROGRAM_COLUMNS - 1

            TEXT_BUFFER(DST_PRG).TEXT(DST_LINE, N).Text = TEXT_BUFFER(SRC_PRG).TEXT(SRC_LINE, N).Text
            TEXT_BUFFER(DST_PRG).TEXT(DST_LINE, N).Visible = TEXT_BUFFER(SRC_PRG).TEXT(SRC_LINE, N).Visible
            TEXT_BUFFER(DST_PRG).TEXT(DST_LINE, N).Boxaction = TEXT_BUFFER(SRC_PRG).TEXT(SRC_LINE, N).Boxaction
            TEXT_BUFFER(DST_PRG).COMMAND(DST_LINE) = TEXT_BUFFER(SRC_PRG).COMMAND(SRC_LINE)

            TEXT_BUFFER(DST_PRG).HasChanged = True
            PROGRAMM_LISTE_NEU(-1)
        Next
    End Sub

    Private Sub SET_EXIT_PROGRAM_TO_INDEX(ByVal INDEX As Integer)

        ' Sets the command cell and opcode to EXIT PROGRAM, then clears and hides the option
        ' columns. Box actions are kept.
        TEXT_BUFFER(GET_PROG_NR_FROM_IDX(INDEX)).TEXT(GET_STEP_NR_FROM_IDX(INDEX), 0).Text = COMMAND_LIST(0)
        TEXT_BUFFER(GET_PROG_NR_FROM_IDX(INDEX)).COMMAND(GET_STEP_NR_FROM_IDX(INDEX)) = OPCODES.EXIT_PROGRAM
        For N As Integer = 1 To PROGRAM_COLUMNS - 1
            TEXT_BUFFER(GET_PROG_NR_FROM_IDX(INDEX)).TEXT(GET_STEP_NR_FROM_IDX(INDEX), N).Text = ""
            TEXT_BUFFER(GET_PROG_NR_FROM_IDX(INDEX)).TEXT(GET_STEP_NR_FROM_IDX(INDEX), N).Visible = False
        Next

    End Sub

#End Region

#Region "COPY and INSERT PROGRAM PARTS"


#Region "MOUSE ON_OFF"

    Private Sub LstPROGS_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPROGS.MouseEnter
        With lstPROGS
            ' Widens the list while the mouse is over it. MouseLeave halves it again, returning it
            ' to its earlier width as long as both events arrive in pairs.
            .Width *= 2
        End With
    End Sub

    Private Sub LstPROGS_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPROGS.MouseLeave
        With lstPROGS
            .Width /= 2
        End With
    End Sub

#End Region

#End Region

End Class
