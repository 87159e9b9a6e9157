' Lays out one row of the program editor's grid for a command. The typed command text is matched
' against COMMAND_LIST, the resulting opcode is stored in TEXT_BUFFER(PGNR).COMMAND(LINE), and the
' method decides which parameter cells of that row are shown and what click action each cell
' carries. Column 0 always holds the command text. Columns 1 and up are parameter cells: they are
' cleared and hidden whenever the command changes, then switched back on one by one for the chosen
' opcode. A row that keeps the same opcode and gets no sub-command keeps its parameters untouched,
' and only its command text is refreshed. The COMMAND entry written here is the value the next
' call compares against, so the order of writes in the method matters.
Imports System.Runtime.InteropServices
Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

#Region "Platzhalter für Kommandobuchstaben"

    ''' <summary>
    ''' Rebuilds one row, LINE, of program PGNR from the command text typed or picked for it.
    ''' SUBcommand defaults to -1, meaning none. Any other value forces a full re-layout even when
    ''' the row already holds the same opcode. For SCENE_FX_command, SUBcommand also selects which
    ''' parameter set is shown. The method returns nothing: its result is the changed Visible, Text
    ''' and Boxaction values of the row's cells and the row's COMMAND entry.
    ''' </summary>
    Private Sub CMD_TO_TEXT_BUFFER(ByVal PGNR As Integer, ByVal LINE As Integer, ByVal newCOMMAND As String, Optional ByVal SUBcommand As Integer = -1)
        ' Holds the opcode being tested and, after the search, the one chosen. Its value after the
        ' loop matters, because it is compared with COMMAND_LIST.Count - 1 to detect that nothing
        ' matched.
        Dim cc As OPCODES
        Dim c As Integer
        ' A Nothing argument becomes an empty string, so the Trim call below cannot fail. The row
        ' then takes the EXIT_PROGRAM branch, exactly as blank input does.
        If IsNothing(newCOMMAND) Then
            newCOMMAND = ""
        End If
        ' Column 0 is made visible before any matching. It therefore stays shown even when the
        ' text matches no command and the rest of the method changes nothing.
        TEXT_BUFFER(PGNR).TEXT(LINE, 0).Visible = True
        ' Text made only of spaces counts as empty. For example, "   " trims to "" and selects
        ' EXIT_PROGRAM without searching the list at all.
        If newCOMMAND.Trim = "" Then
            cc = OPCODES.EXIT_PROGRAM
        Else
            ' Linear search from EXIT_PROGRAM up to the last list index, where the first index
            ' that passes both tests wins. If two entries could fully match the same text, the
            ' lower index is used. When nothing matches, the For loop leaves the variable at
            ' COMMAND_LIST.Count, one past the last index.
            For cc = OPCODES.EXIT_PROGRAM To COMMAND_LIST.Count - 1
                ' An entry is considered only when COMMAND_FIND(cc) is True, and only a FULL_MATCH
                ' result from CHECKcode ends the search. Because of AndAlso, CHECKcode is never
                ' called for entries whose COMMAND_FIND value is False.
                If (COMMAND_FIND(cc) = True AndAlso CHECKcode(newCOMMAND, COMMAND_LIST(cc)) = COMPARE_RESULT.FULL_MATCH) Then
                    Exit For
                End If
            Next
        End If
        ' Catches the no-match case. With, say, 40 list entries, unmatched text leaves the index
        ' at 40 and this test fails. The row then keeps its old text, opcode, cells and click
        ' actions; only column 0 was made visible above.
        If (cc <= COMMAND_LIST.Count - 1) Then
            ' The row will show the list's own spelling of the command, not the typed text.
            ' Whatever CHECKcode accepted as a full match is replaced by the COMMAND_LIST entry.
            newCOMMAND = COMMAND_LIST(cc)
            ' EXIT_PROGRAM always clears the parameter cells, with no early return, because it
            ' carries no parameters worth keeping.
            If (cc = OPCODES.EXIT_PROGRAM) Then
                ' Columns 1 through PROGRAM_COLUMNS - 1 are emptied and hidden. Column 0 is left
                ' alone because it receives the command text further down.
                For c = 1 To PROGRAM_COLUMNS - 1
                    TEXT_BUFFER(PGNR).TEXT(LINE, c).Text = ""
                    TEXT_BUFFER(PGNR).TEXT(LINE, c).Visible = False
                Next
            Else
                ' When the opcode matches the stored one and no sub-command was passed, only
                ' column 0 is refreshed and the method returns. Values the user entered in columns
                ' 1 and up survive, along with their visibility and click actions. Passing any
                ' SUBcommand other than -1 skips this shortcut; that is how a sub-command change
                ' on an existing SCENE_FX_command row gets a fresh layout.
                If (TEXT_BUFFER(PGNR).COMMAND(LINE) = cc And SUBcommand = -1) Then
                    ' Rewriting column 0 restores the list spelling even when the command itself
                    ' is unchanged, for text that differed from the entry but still fully matched.
                    TEXT_BUFFER(PGNR).TEXT(LINE, 0).Text = COMMAND_LIST(cc)
                    Exit Sub
                Else
                    ' A different opcode, or an explicit sub-command, discards the old parameters:
                    ' every parameter cell is emptied and hidden, so the Select Case below shows
                    ' exactly the cells the new command needs. For example, changing SET_DMXout
                    ' (cells 1 to 3) to CALL_o0 (cells 1 and 2) leaves cell 3 blank and hidden.
                    For c = 1 To PROGRAM_COLUMNS - 1
                        TEXT_BUFFER(PGNR).TEXT(LINE, c).Text = ""
                        TEXT_BUFFER(PGNR).TEXT(LINE, c).Visible = False
                    Next
                End If
            End If
            ' Text and opcode are written only after clearing. COMMAND(LINE) then holds the value
            ' the same-command shortcut compares against on the next call.
            TEXT_BUFFER(PGNR).TEXT(LINE, 0).Text = newCOMMAND
            TEXT_BUFFER(PGNR).COMMAND(LINE) = cc
            ' Each case switches on the parameter cells for its opcode, from column 1 rightward,
            ' and sets the Boxaction each cell uses when clicked. An opcode without a case ends
            ' with only column 0 visible, since its cells were hidden above. The highest column a
            ' case touches must stay below PROGRAM_COLUMNS, or the clearing loops would not hide
            ' it on the next change.
            Select Case (cc)
                ' EXIT_PROGRAM and STEP_OVER take no parameters and get no OPTEXIT cell, so their
                ' rows consist of the command text alone.
                Case OPCODES.EXIT_PROGRAM
                Case OPCODES.STEP_OVER

                ' The two outport setters differ only in the click action of column 1: OUTPORT
                ' here, OUTPORT2 for the 9to16 variant. Both close the row with an OPTEXIT cell in
                ' column 2.
                Case OPCODES.SET_OUTPORT_pattern
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    ' Boxaction is set per cell, so the same column index stands for different
                    ' inputs under different commands.
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.OUTPORT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                Case OPCODES.SET_OUTPORT_9to16
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.OUTPORT2
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                ' SET_DMXout takes a channel and a value, which moves the OPTEXIT cell out to
                ' column 3.
                Case OPCODES.SET_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' CALL_o0 has a single SCENE cell in column 1 before OPTEXIT.
                Case OPCODES.CALL_o0
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT

                ' Six port-test opcodes share one layout: a COMP_GL_UNGL comparison in column 1, a
                ' port cell in column 2, a SCENE in column 3 and OPTEXIT in column 4. Only column
                ' 2's click action depends on the opcode, and the nested Select Case picks it.
                Case OPCODES.IF_INPORT_pattern_o0, OPCODES.IF_INPORT_pattern_o1, OPCODES.IF_OUTPORT_pattern_o0, OPCODES.IF_OUTPORT_pattern_o1, OPCODES.IF_OUTPORT_9to16_o0, OPCODES.IF_OUTPORT_9to16_o1
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.COMP_GL_UNGL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    ' No Case Else is needed here, because the outer Case already limits the value
                    ' to these six opcodes. Column 2 therefore always receives one of the three
                    ' port actions.
                    Select Case (cc)
                        Case OPCODES.IF_INPORT_pattern_o0, OPCODES.IF_INPORT_pattern_o1
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.INPORT
                        Case OPCODES.IF_OUTPORT_pattern_o0, OPCODES.IF_OUTPORT_pattern_o1
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OUTPORT
                        Case OPCODES.IF_OUTPORT_9to16_o0, OPCODES.IF_OUTPORT_9to16_o1
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OUTPORT2
                    End Select
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' The six IF_DMXout_value variants build one identical five-cell row. Their
                ' comparison cell uses COMP_FULL rather than the two-way COMP_GL_UNGL of the port
                ' tests, and the stored opcode is what tells the variants apart.
                Case OPCODES.IF_DMXout_value_o0, OPCODES.IF_DMXout_value_o1, OPCODES.IF_DMXout_value_o2, OPCODES.IF_DMXout_value_o3, OPCODES.IF_DMXout_value_o4, OPCODES.IF_DMXout_value_o5
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.COMP_FULL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' ADD_to_DMXout and SUB_from_DMXout below build identical rows: channel, value,
                ' OPTEXIT. Only the stored opcode distinguishes them.
                Case OPCODES.ADD_to_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                Case OPCODES.SUB_from_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' Each reset command takes one number in column 1, either TIMERNR or TRIGGERNR,
                ' then OPTEXIT in column 2.
                Case OPCODES.RESET_TIMER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TIMERNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                Case OPCODES.RESET_TRIGGER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TRIGGERNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT

                ' Only the three listed analog-input opcodes reach this layout: a port selector, a
                ' three-way COMP_GR_KL_GL comparison, a value, a scene and OPTEXIT.
                Case OPCODES.IF_ANALOG_INPORT_o0, OPCODES.IF_ANALOG_INPORT_o3, OPCODES.IF_ANALOG_INPORT_o2
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.INandBUSPORT_AD
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.COMP_GR_KL_GL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' MOVE_ANALOG_INPORT pairs an INandBUSPORT_AD cell with a DMXCHANNEL cell. Column
                ' 3 carries the USE_TABLE_CONVERSION choice, in the same position
                ' COPY_DMXout_channel uses for it.
                Case OPCODES.MOVE_ANALOG_INPORT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.INandBUSPORT_AD
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.USE_TABLE_CONVERSION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Two DMXCHANNELSOURCE cells are followed by a DMXCHANNELDESTIATION cell.
                ' MULTIPLY_DMXout_channels reuses this same source, source, destination pattern.
                Case OPCODES.ADD_DMXout_CHANNELS, OPCODES.SUB_DMXout_CHANNELS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Indexed add and subtract take a DMXCHANNELINDEX cell instead of a plain
                ' DMXCHANNEL in column 1, followed by a VALUE.
                Case OPCODES.ADD_indexed_DMXout, OPCODES.SUB_indexed_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' Saving takes a SCENEONLY cell here. SAVE_DMXout_to_indexed_scene further down
                ' puts a DMXCHANNELINDEX cell in the same column instead.
                Case OPCODES.SAVE_DMXout_to_SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENEONLY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT

                ' CALL_indexed_scene uses the same single DMXCHANNELINDEX cell as the indexed
                ' save.
                Case OPCODES.CALL_indexed_scene
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                ' Same five cells as the IF_DMXout_value group, except column 3, which takes a
                ' second DMXCHANNEL in place of a VALUE.
                Case OPCODES.IF_DMXout_channel_o0, OPCODES.IF_DMXout_channel_o1, OPCODES.IF_DMXout_channel_o2, OPCODES.IF_DMXout_channel_o3, OPCODES.IF_DMXout_channel_o4, OPCODES.IF_DMXout_channel_o5
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.COMP_FULL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' Source and destination channels come first, then USE_TABLE_CONVERSION in column
                ' 3, with OPTEXIT in column 4.
                Case OPCODES.COPY_DMXout_channel
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.USE_TABLE_CONVERSION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Both time tests split the time into a TIMEHOUR cell and a TIMEMINUTE cell, then
                ' add a SCENE and OPTEXIT.
                Case OPCODES.IF_TIME_later_than, OPCODES.IF_TIME_before
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TIMEHOUR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.TIMEMINUTE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                ' IF_WEEKDAY_is needs only the day and a scene, so OPTEXIT lands in column 3.
                Case OPCODES.IF_WEEKDAY_is
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.WEEKDAY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' The cell count depends on DMXFACEconsole.DMXface.Version. At 5.15 or below,
                ' column 3 is the OPTEXIT cell. Above it, for example at 5.16, column 3 becomes a
                ' SCENE_FADE cell and OPTEXIT moves to column 4.
                Case OPCODES.SCENE_with_SUBMASTER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENEONLY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    ' The version is read only when the row is laid out. A row laid out earlier
                    ' keeps its old cell count until it is re-entered with a different opcode or
                    ' with a sub-command.
                    If (DMXFACEconsole.DMXface.Version <= 5.15F) Then
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                    Else
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE_FADE
                        TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                        TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                    End If

                ' MOVE_DMXin_all and MOVE_DMXin_changed share the first three cells: DMXINCHANNEL,
                ' DMXCHANNELDESTIATION and WINDOW. The changed variant inserts a DMX_TRANSFER_MODE
                ' cell at column 4 and pushes OPTEXIT to column 5.
                Case OPCODES.MOVE_DMXin_all
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Column 4 is the one difference from MOVE_DMXin_all, so the two rows need
                ' different widths.
                Case OPCODES.MOVE_DMXin_changed
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.DMX_TRANSFER_MODE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' These DMX-input tests mirror the analog-input layout, with DMXINCHANNEL in place
                ' of the port selector. Only the o0, o2 and o3 opcodes are listed.
                Case OPCODES.IF_DMXin_value_o0, OPCODES.IF_DMXin_value_o2, OPCODES.IF_DMXin_value_o3
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.COMP_GR_KL_GL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' IF_DMXin_equal_DMXout and IF_DMXin_nonequal_DMXout below build identical rows.
                ' The comparison is carried by the opcode, not by a cell.
                Case OPCODES.IF_DMXin_equal_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' STOP_scene_fading pairs a SCENEONLY cell with a TIMERNR cell before OPTEXIT.
                Case OPCODES.STOP_scene_fading
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENEONLY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.TIMERNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' DIFFERENTIAL_control takes two READABLE_OBJECTS cells and one WRITEABLE_OBJECTS
                ' cell, then an ABSOLUT_DELTA_LIMIT127 cell in column 4. MATH further down uses
                ' the same readable, readable, writeable pattern.
                Case OPCODES.DIFFERENTIAL_control
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.READABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.READABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.WRITEABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.ABSOLUT_DELTA_LIMIT127
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' REGULATE_by_inport combines an INandBUSPORT_AD selector with a source and a
                ' destination channel.
                Case OPCODES.REGULATE_by_inport
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.INandBUSPORT_AD
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Same source, source, destination layout as ADD_DMXout_CHANNELS and
                ' SUB_DMXout_CHANNELS; only the stored opcode differs.
                Case OPCODES.MULTIPLY_DMXout_channels
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' SUB_DMXout_from_value puts the VALUE first, in column 1, ahead of the source
                ' channel. In ADD_to_DMXout, by contrast, the value follows the channel.
                Case OPCODES.SUB_DMXout_from_value
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Identical to the IF_DMXin_equal_DMXout row above.
                Case OPCODES.IF_DMXin_nonequal_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' IF_DMXout_values_non_zero and IF_DMXout_values_are_zero build the same four-cell
                ' row: a DMXCHANNEL cell, a WINDOW cell, SCENE and OPTEXIT.
                Case OPCODES.IF_DMXout_values_non_zero
                    ' if one of a channels is non_zero the condition goes to true
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' COPY_DMXout_window uses WINDOW in column 3. FILL_DMXout_WINDOW below puts WINDOW
                ' in column 2 and takes a VALUE where the copy takes a destination channel.
                Case OPCODES.COPY_DMXout_window
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELDESTIATION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                Case OPCODES.FILL_DMXout_WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' IF_DMXin_changed needs only the input channel and a scene.
                Case OPCODES.IF_DMXin_changed
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' The reset-all commands have no parameters of their own, yet column 1 is still
                ' shown as an OPTEXIT cell. EXIT_PROGRAM and STEP_OVER, by contrast, show no cell
                ' at all.
                Case OPCODES.RESET_all_TRIGGERS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.OPTEXIT
                Case OPCODES.RESET_all_TIMERS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.OPTEXIT

                ' Brightness add and subtract share the same scene-plus-value layout and differ
                ' only in the stored opcode.
                Case OPCODES.ADD_brightness_with_scene
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENEONLY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                Case OPCODES.SUB_brightness_with_scene
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENEONLY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' IF_DMXin_has_no_signal has no input parameter; its row holds just the SCENE cell
                ' in column 1.
                Case OPCODES.IF_DMXin_has_no_signal
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                ' Four timer-setting opcodes share one layout: timer number, TIMER_TIME, SCENE and
                ' OPTEXIT.
                Case OPCODES.SET_TIMER, OPCODES.SET_TIMER6, OPCODES.SET_TIMER7, OPCODES.SET_TIMER8
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TIMERNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.TIMER_TIME
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' SET_TIMER_by_DMXout replaces the TIMER_TIME cell with a DMXCHANNELSOURCE cell in
                ' column 2 and otherwise keeps the SET_TIMER layout.
                Case OPCODES.SET_TIMER_by_DMXout
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TIMERNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' Follows the same version rule as SCENE_with_SUBMASTER, but column 1 is a
                ' DMXCHANNELINDEX cell instead of SCENEONLY. The SCENE_FADE cell appears only
                ' above version 5.15.
                Case OPCODES.SCENE_indexed_SUBMASTER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    If (DMXFACEconsole.DMXface.Version <= 5.15F) Then
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                    Else
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                        TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE_FADE
                        TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                        TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                    End If

                ' IF_TIMER_is_active takes a timer number and a scene.
                Case OPCODES.IF_TIMER_is_active
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TIMERNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' Same layout as IF_DMXout_values_non_zero; the opcode alone selects which of the
                ' two tests the row holds.
                Case OPCODES.IF_DMXout_values_are_zero
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' TIMELINE_player starts with a STOP_START_RESET cell, then a TIMELINE cell.
                ' IF_TIMELINE_player further down uses a single TIMELINE_PLAYER cell instead.
                Case OPCODES.TIMELINE_player
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STOP_START_RESET
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.TIMELINE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' IF_DMXout_changed is the one case whose target cell uses SCENE_PG_SEQUENCE
                ' rather than SCENE.
                Case OPCODES.IF_DMXout_changed
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENE_PG_SEQUENCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' DMXin_to_scene_submaster puts the scene in column 1, before the DMX input
                ' channel.
                Case OPCODES.DMXin_to_scene_submaster
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SCENEONLY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXINCHANNEL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' SEND_LCDPAGE takes an LCDPAGE cell and an LCDADRESS cell.
                Case OPCODES.SEND_LCDPAGE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.LCDPAGE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.LCDADRESS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' SET_INPORT and IF_INPORT share an INPORTNR cell and a VALUE_0_1 cell. The IF
                ' form adds a SCENE before OPTEXIT, so its OPTEXIT sits in column 4 instead of 3.
                Case OPCODES.SET_INPORT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.INPORTNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE_0_1
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                Case OPCODES.IF_INPORT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.INPORTNR
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.VALUE_0_1
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                ' SUBSTRING fills six parameter cells, the widest rows here together with
                ' IF_STRING_character. TEXT(LINE, 6) must therefore exist, and must be below
                ' PROGRAM_COLUMNS to be cleared later.
                Case OPCODES.SUBSTRING
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STRING_SOURCE_CHARBUFF_RX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.STRING_DEST_CHARBUFF
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.STRING_POSITION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.STRING_LENGTH
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.STRING_CHARACTER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 6).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 6).Boxaction = CLICK_ACTION.OPTEXIT

                ' CUTSTRING and FILLSTRING share the STRING_SOURCE_CHARBUFF, STRING_LEFT_RIGHT and
                ' STRING_LENGTH cells. FILLSTRING adds a STRING_CHARACTER cell, which moves
                ' OPTEXIT from column 4 to 5. Unlike SUBSTRING, neither uses the _RX source
                ' action.
                Case OPCODES.CUTSTRING
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STRING_SOURCE_CHARBUFF
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.STRING_LEFT_RIGHT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.STRING_LENGTH
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT

                Case OPCODES.FILLSTRING
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STRING_SOURCE_CHARBUFF
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.STRING_LEFT_RIGHT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.STRING_LENGTH
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.STRING_CHARACTER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' IF_STRING_character places a STRING_POSITION and a STRING_CHARACTER cell around
                ' a COMP_GL_UNGL cell. IF_STRING_length below uses COMP_FULL with a STRING_LENGTH
                ' instead.
                Case OPCODES.IF_STRING_character
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STRING_SOURCE_CHARBUFF_RX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.STRING_POSITION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.COMP_GL_UNGL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.STRING_CHARACTER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 6).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 6).Boxaction = CLICK_ACTION.OPTEXIT

                Case OPCODES.IF_STRING_length
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STRING_SOURCE_CHARBUFF_RX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.COMP_FULL
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.STRING_LENGTH
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' PLAY_SEQUENCE and SEQUENCE_to_CharBuffer both start with a SEQUENCE cell. The
                ' latter adds a destination buffer and an OPTION_APPEND cell.
                Case OPCODES.PLAY_SEQUENCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SEQUENCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                Case OPCODES.SEQUENCE_to_CharBuffer
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.SEQUENCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.STRING_DEST_CHARBUFF
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTION_APPEND
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                ' STRING_convert ends with a DMXandCHARBUFF cell after the CONVERT_FORMAT choice.
                Case OPCODES.STRING_convert
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.STRING_SOURCE_CHARBUFF_RX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.STRING_POSITION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.CONVERT_FORMAT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.DMXandCHARBUFF
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT
                ' SCENE_FX_command is the only opcode whose layout depends on SUBcommand. Column 1
                ' always gets the FX_COMMANDS action, and its Text is set to the matching
                ' FX_SUBCOMMANDS entry, so it shows the sub-command instead of staying blank after
                ' clearing.
                Case OPCODES.SCENE_FX_command
                    ' A SUBcommand outside -1 to 7 matches no case. The row is then left with only
                    ' the command text visible, because the parameter cells were already hidden.
                    Select Case (SUBcommand)
                        ' The default -1 and 0 give the same layout. A freshly chosen
                        ' SCENE_FX_command row therefore starts on FX_SUBCOMMANDS(0), with just
                        ' OPTEXIT after it.
                        Case -1, 0
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(0)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT
                        ' Sub-command 1 adds an FX_BIT_SELECT cell, putting OPTEXIT in column 3.
                        Case 1
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(1)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.FX_BIT_SELECT
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                        ' Sub-commands 2 and 3 differ only in column 2, SCENEONLY versus
                        ' DMXCHANNELINDEX. Both are followed by FX_SHOW_SCENE.
                        Case 2
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(2)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENEONLY
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.FX_SHOW_SCENE
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                        Case 3
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(3)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.FX_SHOW_SCENE
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                        ' Sub-command 4 takes a start cell and an end cell, FX_DMX_START and
                        ' FX_DMX_END.
                        Case 4
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(4)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.FX_DMX_START
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.FX_DMX_END
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.OPTEXIT
                        ' Sub-commands 5 and 6 mirror 2 and 3: a SCENEONLY or DMXCHANNELINDEX
                        ' cell, then FX_DMXIDX_SHIFT and FX_LAYER_OPTION, with OPTEXIT in column
                        ' 5.
                        Case 5
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(5)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENEONLY
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.FX_DMXIDX_SHIFT
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.FX_LAYER_OPTION
                            TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT
                        Case 6
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(6)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.FX_DMXIDX_SHIFT
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.FX_LAYER_OPTION
                            TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT
                        ' Sub-command 7 reuses FX_DMX_START and adds an FX_DMX_LAYER cell and a
                        ' WINDOW cell.
                        Case 7
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_COMMANDS
                            TEXT_BUFFER(PGNR).TEXT(LINE, 1).Text = FX_SUBCOMMANDS(7)
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.FX_DMX_START
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.FX_DMX_LAYER
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.WINDOW
                            TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                            TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT
                    End Select

                ' RTC_correction takes a single VALUE_INT cell, not the plain VALUE used
                ' elsewhere.
                Case OPCODES.RTC_correction
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.VALUE_INT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT

                ' Copy_DMX_indexed16 pairs a source channel with a DMXCHANNELINDEX cell.
                Case OPCODES.Copy_DMX_indexed16
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELSOURCE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' The indexed save reuses the single DMXCHANNELINDEX cell of CALL_indexed_scene.
                Case OPCODES.SAVE_DMXout_to_indexed_scene
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.DMXCHANNELINDEX
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT

                ' IF_TIMELINE_player has one TIMELINE_PLAYER cell before its SCENE target.
                Case OPCODES.IF_TIMELINE_player
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.TIMELINE_PLAYER
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.SCENE
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' SET_DMXout_changeflags uses the FX_DMX_START action outside the FX command for
                ' its first cell, followed by a WINDOW cell.
                Case OPCODES.SET_DMXout_changeflags
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.FX_DMX_START
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.WINDOW
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT
                ' NTP_receive_to_RTC has three NTP cells, NTP_LENGTH, NTP_POSITION and
                ' NTP_LOCAL_OFFSET, then a destination buffer cell before OPTEXIT in column 5.
                Case OPCODES.NTP_receive_to_RTC
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.NTP_LENGTH
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.NTP_POSITION
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.NTP_LOCAL_OFFSET
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.STRING_DEST_CHARBUFF
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT
                ' MATH places the MATH_OPTIONS cell between its two READABLE_OBJECTS operands and
                ' puts the WRITEABLE_OBJECTS cell in column 4.
                Case OPCODES.MATH
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.READABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.MATH_OPTIONS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.READABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.WRITEABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' The source cell of MOVE_OBJECT is the only one in this method given
                ' READABLE_OBJECTSandEMPTY.
                Case OPCODES.MOVE_OBJECT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.READABLE_OBJECTSandEMPTY
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.WRITEABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.OPTEXIT

                ' IF_OBJECT puts a COMP_FULL_STRING cell between two READABLE_OBJECTS cells. Its
                ' column 4 takes a CALLABLE_OBJECTS cell where other tests take SCENE.
                Case OPCODES.IF_OBJECT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.READABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.COMP_FULL_STRING
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 3).Boxaction = CLICK_ACTION.READABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 4).Boxaction = CLICK_ACTION.CALLABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 5).Boxaction = CLICK_ACTION.OPTEXIT

                ' CALL_OBJECT has just the CALLABLE_OBJECTS cell before OPTEXIT.
                Case OPCODES.CALL_OBJECT
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 1).Boxaction = CLICK_ACTION.CALLABLE_OBJECTS
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Visible = True
                    TEXT_BUFFER(PGNR).TEXT(LINE, 2).Boxaction = CLICK_ACTION.OPTEXIT

            End Select
        End If
    End Sub

#End Region


End Class
