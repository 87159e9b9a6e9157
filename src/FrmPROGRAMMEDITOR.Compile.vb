' Compiles one row of the program editor's grid into a ClsPGline record: an opcode plus option
' bytes in OPoption, and an AndExit flag. The command name in column 0 is matched against
' COMMAND_LIST. A per-opcode Select then reads the parameter columns through TEXTtoOBJECT,
' SETdmxCHANNELnew and ToInteger, and packs the results into bytes. It also writes each cell back
' in a normalised spelling, so compiling reformats the editor text. Commands are gated on
' DMXFACEconsole.DMXface.Version and DMX_PRO_EDITION. Problems are reported only as text in
' COMPILE_RESULT, never as exceptions.
Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PGNR selects the program in TEXT_BUFFER and LINENR the row within it. A freshly built line
    ''' is returned on every path, including failures. Callers must therefore inspect COMPILE_RESULT
    ''' rather than test for Nothing.
    ''' </summary>
    Private Function COMPILE_LINE(ByVal PGNR As Integer, ByVal LINENR As Integer) As ClsPROGRAM.ClsPGline


        ' Typed OPCODES because it first holds the COMMAND_LIST index that becomes the opcode, and
        ' several cases later reuse it as a loop counter. The version error messages build
        ' COMMAND_LIST(x) and need x to still hold the command index. Those checks must therefore
        ' stay ahead of any loop in the same case that reuses x.
        Dim x As OPCODES
        ' Receives object numbers from TEXTtoOBJECT and SETdmxCHANNELnew. Failure is tested
        ' against ObjectNr.NOTHNG here. The UInt16 locals such as x2 and xt test the same kind of
        ' result against &HFFFF instead.
        Dim i As ObjectNr = ObjectNr.NOTHNG
        Dim IDX As Integer
        Dim [CHAR] As String

        Dim xt As UInt16
        Dim x2 As UInt16
        Dim iI As Integer
        ' Holds the hour after the decimal digits have been re-read as hexadecimal in the time
        ' comparison case.
        Dim HourI As Integer
        Dim CurrentLine As ClsPROGRAM.ClsPGline
        CurrentLine = Nothing
        CurrentLine = New ClsPROGRAM.ClsPGline
        ' The option array is sized from PROGRAM_BYTES. Every OPoption index written below, up to
        ' slot 6, must fall inside that size.
        CurrentLine.Initialize(DMXFACEconsole.DMXface.PROGRAM_BYTES)
        [CHAR] = TEXT_BUFFER(PGNR).TEXT(LINENR, 0).Text
        ' Spaces are removed and the text is upper-cased before the comparison. Differences in
        ' spacing and letter case therefore do not prevent a match.
        [CHAR] = UCase(Replace([CHAR], " ", ""))
        ' An empty command cell is not an error. The cell gets the first list entry,
        ' COMPILE_RESULT is cleared, and the jump skips all parameter handling and DoEvents. The
        ' opcode stays at whatever Initialize set.
        If [CHAR] = "" Then


            TEXT_BUFFER(PGNR).TEXT(LINENR, 0).Text = COMMAND_LIST(0)
            CurrentLine.COMPILE_RESULT = ""
            GoTo L1

        Else
            ' Linear search in list order. Only entries flagged in COMMAND_FIND are compared, and
            ' the first FULL_MATCH ends the loop. If nothing matches, the For loop finishes with x
            ' equal to COMMAND_LIST.Count.
            For x = 0 To COMMAND_LIST.Count - 1

                If COMMAND_FIND(x) Then
                    If CHECKcode([CHAR], COMMAND_LIST(x)) = COMPARE_RESULT.FULL_MATCH Then Exit For
                End If

            Next

            ' That end value is the not-found signal. The second check rejects a match against a
            ' blank list entry.
            If x >= COMMAND_LIST.Count Then
                CurrentLine.COMPILE_RESULT = "Command not found"
                GoTo L1
            End If
            If COMMAND_LIST(x) = "" Then
                CurrentLine.COMPILE_RESULT = "Command not found"
                GoTo L1
            End If
            ' The opcode is the list index itself. The order of COMMAND_LIST must therefore stay
            ' aligned with the numbering of OPCODES, or every command would encode as a different
            ' one.
            CurrentLine.OPcode = x
            ' The cell shows the canonical spelling, whatever spacing or case the user typed.
            TEXT_BUFFER(PGNR).TEXT(LINENR, 0).Text = COMMAND_LIST(x)
        End If
        ' Each case reads columns 1 onward, rewrites them and fills the OPoption slots. The column
        ' after the last parameter goes to CHECKexit together with AndExit, so that column differs
        ' per command. Most cases keep going after a bad parameter so that later cells are still
        ' normalised. A later error message then replaces an earlier one.
        Select Case CurrentLine.OPcode
            ' These two commands carry no parameters and read no exit cell; only the opcode is
            ' encoded.
            Case OPCODES.EXIT_PROGRAM
            Case OPCODES.STEP_OVER
            Case OPCODES.SET_OUTPORT_pattern
                Dim ONMASK As UInt32 = 0
                Dim OFFMASK As UInt32 = 0
                ' Firmware 5.15 and above handles 24 ports. The ON and OFF masks are split
                ' bytewise and interleaved: slots 0/1 hold ports 1-8, 2/3 hold ports 9-16, and 4/5
                ' hold ports 17-24. For example, ONMASK &H010203 gives slot 0 = 3, slot 2 = 2 and
                ' slot 4 = 1. Older firmware gets only the low byte, parsed with an 8-bit limit.
                If DMXFACEconsole.DMXface.Version >= 5.15F Then
                    STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, ONMASK, OFFMASK, &HFFFFFF)
                    CurrentLine.OPoption(0) = (ONMASK And &HFF)
                    CurrentLine.OPoption(1) = (OFFMASK And &HFF)
                    CurrentLine.OPoption(2) = (ONMASK And &HFF00) >> 8
                    CurrentLine.OPoption(3) = (OFFMASK And &HFF00) >> 8
                    CurrentLine.OPoption(4) = (ONMASK And &HFF0000) >> 16
                    CurrentLine.OPoption(5) = (OFFMASK And &HFF0000) >> 16

                Else
                    STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, ONMASK, OFFMASK, &HFF)
                    CurrentLine.OPoption(0) = (ONMASK And &HFF)
                    CurrentLine.OPoption(1) = (OFFMASK And &HFF)

                End If
                PORTtoSTRING(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, ONMASK, OFFMASK)
                ' The exit option of this command sits in column 2, right after the single pattern
                ' cell.
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            Case OPCODES.SET_OUTPORT_9to16
                Dim ONMASK As UInt32 = 0
                Dim OFFMASK As UInt32 = 0
                ' Only ports 9-16 are accepted, through the &HFF00 limit. The second byte is
                ' shifted down, so output 9 (bit 8, &H100) lands in bit 0 of slot 0.
                STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, ONMASK, OFFMASK, &HFF00US)
                CurrentLine.OPoption(0) = (ONMASK And &HFF00) >> 8
                CurrentLine.OPoption(1) = (OFFMASK And &HFF00) >> 8
                PORTtoSTRING(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, ONMASK, OFFMASK)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            Case OPCODES.SET_DMXout
                ' If the channel is rejected, the error text is set but the value cell is still
                ' parsed and rewritten.
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.Out channel number"

                ' The value is bounded to 0..255, stored in slot 1, and shown back as "to Value
                ' n".
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 255, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "to Value " + IDX.ToString

                CurrentLine.OPoption(1) = IDX

                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)


            Case OPCODES.CALL_o0
                ' Accepts a scene or a program. OBJECTtoCALLold reduces the object number to the
                ' single call byte kept in slot 0.
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SCENE_PROG, "S", False)
                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal scene or program number"
                Else
                    CurrentLine.OPoption(0) = OBJECTtoCALLold(i, 0)

                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)


            Case OPCODES.IF_INPORT_pattern_o0
                ' The comparison chooses the opcode variant. An "=" match keeps o0; any other text
                ' selects IF_INPORT_pattern_o1 and is shown as "<>".
                If CHECKcode(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "=") Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "="
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "<>"
                    CurrentLine.OPcode = OPCODES.IF_INPORT_pattern_o1
                End If
                Dim ONMASK As UInt32 = 0
                Dim OFFMASK As UInt32 = 0
                ' Slot 2 is reserved for the call byte here. The upper mask bytes therefore go to
                ' slots 3-6, unlike SET_OUTPORT_pattern, which uses slots 2-5.
                If DMXFACEconsole.DMXface.Version >= 5.15F Then
                    STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK, &HFFFFFF)
                    CurrentLine.OPoption(0) = (ONMASK And &HFF)
                    CurrentLine.OPoption(1) = (OFFMASK And &HFF)
                    CurrentLine.OPoption(3) = (ONMASK And &HFF00) >> 8
                    CurrentLine.OPoption(4) = (OFFMASK And &HFF00) >> 8
                    CurrentLine.OPoption(5) = (ONMASK And &HFF0000) >> 16
                    CurrentLine.OPoption(6) = (OFFMASK And &HFF0000) >> 16
                Else
                    STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK, &HFF)
                    CurrentLine.OPoption(0) = (ONMASK And &HFF)
                    CurrentLine.OPoption(1) = (OFFMASK And &HFF)

                End If
                PORTtoSTRING(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK)
                ' The call target sits in column 3. COMPILE_RESULT reports an illegal target, and
                ' slot 2 is written with the converted value either way.
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.IF_OUTPORT_pattern_o0
                If CHECKcode(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "=") Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "="
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "<>"
                    ' The "<>" variant is chosen by adding 1. This needs the not-equal opcode to
                    ' follow IF_OUTPORT_pattern_o0 directly in OPCODES.
                    CurrentLine.OPcode = CurrentLine.OPcode + 1
                End If
                Dim ONMASK As UInt32 = 0
                Dim OFFMASK As UInt32 = 0
                If DMXFACEconsole.DMXface.Version >= 5.15F Then
                    STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK, &HFFFFFF)
                    CurrentLine.OPoption(0) = (ONMASK And &HFF)
                    CurrentLine.OPoption(1) = (OFFMASK And &HFF)
                    CurrentLine.OPoption(3) = (ONMASK And &HFF00) >> 8
                    CurrentLine.OPoption(4) = (OFFMASK And &HFF00) >> 8
                    CurrentLine.OPoption(5) = (ONMASK And &HFF0000) >> 16
                    CurrentLine.OPoption(6) = (OFFMASK And &HFF0000) >> 16
                Else
                    STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK, &HFF)
                    CurrentLine.OPoption(0) = (ONMASK And &HFF)
                    CurrentLine.OPoption(1) = (OFFMASK And &HFF)

                End If
                PORTtoSTRING(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK)
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                ' Unlike the inport pattern case, the call byte and the exit cell are only
                ' processed when the target is legal.
                If x2 = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                Else
                    CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
                End If

            ' Mirrors the 9-16 output setter: the ports are read from the high byte and the "<>"
            ' form is chosen by opcode plus 1. The call target and the exit option follow in
            ' columns 3 and 4.
            Case OPCODES.IF_OUTPORT_9to16_o0


                If CHECKcode(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "=") Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "="
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "<>"
                    CurrentLine.OPcode = CurrentLine.OPcode + 1
                End If
                Dim ONMASK As UInt32 = 0
                Dim OFFMASK As UInt32 = 0
                STRINGtoPORT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK, &HFF00US)
                CurrentLine.OPoption(0) = (ONMASK And &HFF00) >> 8
                CurrentLine.OPoption(1) = (OFFMASK And &HFF00) >> 8
                PORTtoSTRING(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, ONMASK, OFFMASK)
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.IF_DMXout_value_o0
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.Out channel number"

                ' The comparison text in column 2 is matched against COMMAND_OPTS from the
                ' EXIT_PROGRAM index up to 5. The matched index x is added to the opcode, so a
                ' match at index 2 yields IF_DMXout_value_o0 + 2. The variants must therefore be
                ' consecutive in OPCODES. When nothing matches, x falls back to the loop's start
                ' value and the cell shows that option.
                For x = OPCODES.EXIT_PROGRAM To 5
                    If CHECKcode(COMMAND_OPTS(x), TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text) = COMPARE_RESULT.FULL_MATCH Then Exit For
                Next
                If x > 5 Then x = OPCODES.EXIT_PROGRAM
                CurrentLine.OPcode = CurrentLine.OPcode + x
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = COMMAND_OPTS(x)

                ' The compared value is bounded to 0..255 and stored in slot 1. The call target
                ' follows in column 4 and the exit option in column 5.
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 0, 255, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Value " + IDX.ToString

                CurrentLine.OPoption(1) = IDX

                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)


            Case OPCODES.ADD_to_DMXout
                ' The value and exit cells are processed only when the channel is accepted. This
                ' differs from SET_DMXout, which parses them regardless.
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")

                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal DMX channel"
                Else

                    IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 255, 0, True)
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "+" + IDX.ToString

                    CurrentLine.OPoption(1) = IDX

                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
                End If
            Case OPCODES.SUB_from_DMXout
                ' Same layout as the addition command; only the opcode and the "-" display prefix
                ' differ.
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal DMX channel"
                Else
                    IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 255, 0, True)
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "-" + IDX.ToString

                    CurrentLine.OPoption(1) = IDX

                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
                End If

            Case OPCODES.RESET_TIMER
                ' Timer objects are numbered from &H9000 for timer 1, as the +1 in the SET_TIMER
                ' case shows. Slot 0 receives the zero-based index, so &H9002 (timer 3) is stored
                ' as 2.
                xt = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_TIMER, "Timer", False)

                If xt = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal Timer"
                Else

                    CurrentLine.OPoption(0) = xt - &H9000US

                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)

                End If

            Case OPCODES.RESET_TRIGGER
                ' Triggers are object numbers based at &H6000. After CUInt the base is subtracted,
                ' leaving the trigger index for slot 0.
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_TRIGGER, "T", False)

                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal Trigger"
                Else

                    CurrentLine.OPoption(0) = CUInt(i) - &H6000US

                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)

                End If
            Case OPCODES.IF_ANALOG_INPORT_o0
                ' Accepts analog inports and busports. ObjectToPortOld turns the object number
                ' into the port byte in slot 0.
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_INPORT_ADandBUSPORT_AD, "IN", False)

                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal Inport / Busport"
                Else
                    CurrentLine.OPoption(0) = ObjectToPortOld(i)

                    ' Matching is on the trimmed text exactly. ">" selects o3 and "<" selects o2;
                    ' anything else, including a blank cell, becomes "=" with o0. The opcode is
                    ' assigned by name here, so these variants do not rely on adjacent numbering.
                    Select Case Trim(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text)
                        Case ">"
                            CurrentLine.OPcode = OPCODES.IF_ANALOG_INPORT_o3
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = ">"
                        Case "<"
                            CurrentLine.OPcode = OPCODES.IF_ANALOG_INPORT_o2

                            TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "<"
                        Case Else
                            CurrentLine.OPcode = OPCODES.IF_ANALOG_INPORT_o0
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "="
                    End Select
                    ' The threshold is bounded to 0..255 and stored in slot 1. The call target and
                    ' the exit cell follow in columns 4 and 5.
                    IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 0, 255, 0, True)
                    CurrentLine.OPoption(1) = IDX
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Value " + IDX.ToString

                    x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "", ALLOW_SCENE_PROG, "S", False)
                    If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                    CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)

                End If

            Case OPCODES.MOVE_ANALOG_INPORT
                ' Moves an analog port value into a DMX.OUT channel. The port byte goes to slot 0
                ' and the destination channel is read from column 2. Slot 3 becomes 1 only when
                ' column 3 contains "Convert", which selects table conversion over a plain byte
                ' copy.
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_INPORT_ADandBUSPORT_AD, "IN", False)

                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal Inport / Busport"
                Else
                    CurrentLine.OPoption(0) = ObjectToPortOld(i)

                    i = SETdmxCHANNELnew(CurrentLine, 2, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "to ")
                    If i = ObjectNr.NOTHNG Then
                        CurrentLine.COMPILE_RESULT = "Illegal DMX channel"
                    Else
                        CurrentLine.OPoption(3) = 0
                        If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "Convert") Then
                            CurrentLine.OPoption(3) = 1
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Convert via table when active"
                        Else
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Transfer Byte 1:1"
                        End If
                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

                    End If

                End If
            Case OPCODES.ADD_DMXout_CHANNELS, OPCODES.SUB_DMXout_CHANNELS
                ' Shared by addition and subtraction: channel A, channel B, then the destination.
                ' The checks are nested, so the first illegal channel stops the rest. Only the
                ' display prefix of the destination tells the two operations apart.
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "A: ")
                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal DMX channel"
                Else
                    i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "B: ")
                    If i = ObjectNr.NOTHNG Then
                        CurrentLine.COMPILE_RESULT = "Illegal DMX channel"
                    Else
                        Dim OPT As String = "A+B to "
                        If CurrentLine.OPcode = OPCODES.SUB_DMXout_CHANNELS Then OPT = "A-B to "
                        i = SETdmxCHANNELnew(CurrentLine, 3, 6, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, OPT)
                        If i = ObjectNr.NOTHNG Then
                            CurrentLine.COMPILE_RESULT = "Illegal DMX channel"
                        Else
                            CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
                        End If
                    End If
                End If
            Case OPCODES.ADD_indexed_DMXout, OPCODES.SUB_indexed_DMXout
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "IDX from ")
                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal DMX index channel"
                Else
                    ' The step is bounded to 1..255, so zero cannot be encoded. The sign appears
                    ' only in the rewritten cell; the operation itself is carried by the opcode.
                    Dim IDX2 As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 1, 255, 0, True)
                    If CurrentLine.OPcode = OPCODES.ADD_indexed_DMXout Then
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "+" + IDX2.ToString
                    Else
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "-" + IDX2.ToString
                    End If
                    CurrentLine.OPoption(1) = IDX2
                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

                End If

            Case OPCODES.SAVE_DMXout_to_SCENE
                ' Slots 1 and 2 are cleared before the scene is resolved. Only scenes are
                ' accepted, and the call byte goes to slot 0 even when the scene is illegal.
                CurrentLine.OPoption(1) = 0
                CurrentLine.OPoption(2) = 0
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SCENE_ONLY, "S", False)
                If x2 = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal scene"
                End If

                CurrentLine.OPoption(0) = OBJECTtoCALLold(x2, 0)
                CurrentLine.OPoption(1) = 0
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            Case OPCODES.CALL_indexed_scene

                CurrentLine.OPoption(1) = 0
                CurrentLine.OPoption(2) = 0
                ' Reads the DMX.OUT channel that supplies the scene index. The cell is finally
                ' replaced by OBJECTtoTEXT of the result, so that text replaces the "Index from "
                ' prefix passed here.
                i = SETdmxCHANNELnew(CurrentLine, 1, 2, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Index from ")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX index"

                TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = OBJECTtoTEXT(i, False, "", False)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            ' A numeric range is used instead of named members. Renumbering OPCODES has to keep
            ' these six values in step. The two channels come from columns 1 and 3, the comparison
            ' from column 2, the call from column 4 and the exit from column 5.
            Case 29 To 34
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX channel"

                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX channel"


                ' Same operator scheme as the DMX.OUT value comparison: the COMMAND_OPTS index
                ' that matches is added to the opcode, and unmatched text falls back to the loop's
                ' start value.
                For x = OPCODES.EXIT_PROGRAM To 5
                    If CHECKcode(COMMAND_OPTS(x), TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text) = COMPARE_RESULT.FULL_MATCH Then Exit For
                Next
                If x > 5 Then x = OPCODES.EXIT_PROGRAM
                CurrentLine.OPcode = CurrentLine.OPcode + x
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = COMMAND_OPTS(x)

                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.COPY_DMXout_channel

                CurrentLine.OPoption(1) = 0
                CurrentLine.OPoption(2) = 0
                ' Copies from a source channel to a destination channel. Here the conversion flag
                ' lives in slot 4, not slot 3 as in the analog move, and it is set only when
                ' column 3 contains "Convert".
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "from ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal source channel"
                i = SETdmxCHANNELnew(CurrentLine, 2, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "to ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal destination channel"

                CurrentLine.OPoption(4) = 0
                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "Convert") Then
                    CurrentLine.OPoption(4) = 1
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Convert via table when active"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Transfer Byte 1:1"
                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)


            Case OPCODES.IF_TIME_later_than, OPCODES.IF_TIME_before

                ' The hour (0..23) and minute (0..59) are stored as two-digit BCD. The decimal
                ' digits are re-read as hexadecimal, so hour 23 becomes &H23 = 35 and minute 59
                ' becomes &H59 = 89.
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, 0, 23, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Hour " + IDX.ToString
                HourI = Val("&H" + IDX.ToString)
                CurrentLine.OPoption(0) = HourI
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 59, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Minute " + IDX.ToString
                IDX = Val("&H" + IDX.ToString)

                CurrentLine.OPoption(1) = IDX

                ' The call target for the time condition is in column 3 and its call byte goes to
                ' slot 2.
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

            Case OPCODES.IF_WEEKDAY_is
                ' Only the first three letters are examined, and Monday = 1 through Sunday = 7.
                ' Unrecognised text keeps the default of 1 and leaves the cell as typed.
                Dim WD As Integer = 1
                Dim WDCMD As UInt16
                Select Case Mid(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, 1, 3).ToUpper
                    Case "MON"
                        WD = 1
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Monday"
                    Case "TUE"
                        WD = 2
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Tuesday"
                    Case "WED"
                        WD = 3
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Wednesday"
                    Case "THU"
                        WD = 4
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Thursday"
                    Case "FRI"
                        WD = 5
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Friday"
                    Case "SAT"
                        WD = 6
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Saturday"
                    Case "SUN"
                        WD = 7
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Sunday"
                End Select
                CurrentLine.OPoption(0) = WD


                ' The call target for the weekday condition sits in column 2, and its call byte
                ' goes to slot 1 rather than slot 2.
                WDCMD = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_PROG, "S", False)
                If WDCMD = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                End If

                CurrentLine.OPoption(1) = OBJECTtoCALLold(WDCMD, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.SCENE_with_SUBMASTER
                ' Only scenes are accepted here, and the call byte is stored in slot 0 whether or
                ' not the scene is legal.
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "Use scene ", ALLOW_SCENE_ONLY, "S", False)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(0) = OBJECTtoCALLold(i, 0)
                i = SETdmxCHANNELnew(CurrentLine, 2, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Submaster ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal submaster channel"
                ' Up to and including firmware 5.15, column 3 is the exit option. Version 5.15
                ' itself therefore takes the short form here, but the 24-port branch of the
                ' pattern commands. On later firmware column 3 holds the fade time and column 4
                ' the exit.
                If DMXFACEconsole.DMXface.Version <= 5.15F Then
                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
                Else
                    CurrentLine.OPoption(3) = 0
                    CurrentLine.OPoption(4) = 0
                    Dim S2 As String = TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text.ToUpper
                    ' Text containing "SCENE", or an empty cell, keeps the scene's own fade, and
                    ' slots 3 and 4 stay 0. Otherwise slot 3 = 17 marks an explicit fade and slot
                    ' 4 holds the fade byte. The cell is rebuilt from that byte, so it shows the
                    ' fade that was actually encoded.
                    If InStr(S2, "SCENE") Then S2 = ""
                    If S2 <> "" Then
                        Call DMXFACEconsole.DMXface.GetFadeByte165ByString(S2, IDX)
                        CurrentLine.OPoption(3) = 17
                        CurrentLine.OPoption(4) = IDX And 255
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Fadetime:" + DMXFACEconsole.DMXface.GetFadeStringFromByte165(IDX)
                    End If
                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
                End If
            Case OPCODES.MOVE_DMXin_all
                ' Reads a DMX.IN start, a DMX.OUT destination and a window size; the window's
                ' return value is not kept here.
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXIN_INDEX, "from ")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN channel"
                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "to ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal destination channel"
                SETdmxCHANNELnew(CurrentLine, 3, 6, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMX_WINDOW, "Window size: ")
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.MOVE_DMXin_changed
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXIN_INDEX, "from ")
                ' Channel offsets are obtained by subtracting the object bases: &H3000 for DMX.IN
                ' and &H2000 for DMX.OUT. They are used only to clamp the window below.
                Dim INPORT As UShort = i - &H3000
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN channel"
                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "to ")
                Dim OUTPORT As Integer = CUShort(i - &H2000)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal destination channel"
                Dim WINSIZE As Integer = SETdmxCHANNELnew(CurrentLine, 3, 6, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMX_WINDOW, "")
                ' The window is shrunk so that both ranges fit. For example, INPORT 500 with a
                ' requested window of 20 gives 500 + 20 - 1 = 519 > 512, so the window becomes 512
                ' - 500 + 1 = 13. The output side is clamped the same way against
                ' DMX_Channels.Count, and the result is finally capped at 512.
                If (OUTPORT + WINSIZE - 1) > DMXFACEconsole.DMXface.DMX_Channels.Count Then
                    WINSIZE = DMXFACEconsole.DMXface.DMX_Channels.Count - OUTPORT + 1
                End If
                If (INPORT + WINSIZE - 1) > 512 Then
                    WINSIZE = 512 - INPORT + 1
                End If
                If WINSIZE > 512 Then WINSIZE = 512
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Window size: " + WINSIZE.ToString

                ' Slot 6 selects the transfer mode. Firmware below 5.12 leaves it untouched and
                ' 5.12 up to 5.21 forces 0. Later firmware stores 170 for text containing "Move",
                ' 187 for "Clear" and 0 otherwise. The cell always ends as one of the three fixed
                ' phrases.
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Check channel by channel"
                ElseIf DMXFACEconsole.DMXface.Version < 5.21F Then
                    CurrentLine.OPoption(6) = 0
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Check channel by channel"
                ElseIf InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "Move") Then
                    CurrentLine.OPoption(6) = 170
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Move all at change"
                ElseIf InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "Clear") Then
                    CurrentLine.OPoption(6) = 187
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Clear DMX.IN change flags only"
                Else
                    CurrentLine.OPoption(6) = 0
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Check channel by channel"
                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.IF_DMXin_value_o0, OPCODES.IF_DMXin_value_o2, OPCODES.IF_DMXin_value_o3
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXIN_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN channel"
                ' ">" adds 1 and "<" adds 2 to whichever opcode the command list matched; anything
                ' else is shown as "=". The value goes to slot 1 and the call byte to slot 2.
                If Trim(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text) = ">" Then
                    CurrentLine.OPcode = CurrentLine.OPcode + 1
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = ">"
                ElseIf Trim(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text) = "<" Then
                    CurrentLine.OPcode = CurrentLine.OPcode + 2
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "<"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "="
                End If
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 0, 255, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Value " + IDX.ToString
                CurrentLine.OPoption(1) = IDX
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)

            Case OPCODES.IF_DMXin_equal_DMXout
                ' Compares a DMX.IN channel with a DMX.OUT channel. Only the call byte is written
                ' by this case, into slot 2.
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXIN_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN channel"
                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT channel"
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)


            Case OPCODES.STOP_scene_fading

                CurrentLine.OPoption(1) = 0
                CurrentLine.OPoption(2) = 0
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SCENE_ONLY, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene"

                CurrentLine.OPoption(0) = OBJECTtoCALLold(x2, 0)
                ' Slot 1 selects a timer to reset, bounded to 0..8, where 0 means none; the cell
                ' text reflects that choice.
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 8, 0, True)
                CurrentLine.OPoption(1) = IDX
                If IDX = 0 Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "No timer reset"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Reset timer " + IDX.ToString
                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.DIFFERENTIAL_control
                ' Needs firmware 5.40. It reads three object numbers (setpoint, actual value and
                ' output), each stored high byte first across slots 0-5.
                If DMXFACEconsole.DMXface.Version < 5.4F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev.  < 5.40 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                Dim set1 As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "SET: ", ALLOW_READABLE, "DMX.OUT", False)
                Dim Istwert As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "IS: ", ALLOW_READABLE, "DMX.OUT", False)
                Dim out As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "OUT: ", ALLOW_WRITEABLE, "DMX.OUT", False)
                ' The limit is bounded to 1..127 so that bit 7 is free. An "ABS" mark sets that
                ' bit, so a limit of 20 in absolute mode becomes 20 Or &H80 = 148 in slot 6.
                Dim Limit As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, 1, 127, 0, True)
                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text.ToUpper, "ABS") Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Absolut,Limit:" + Limit.ToString
                    Limit = Limit Or &H80
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Relative,Limit:" + Limit.ToString
                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)

                CurrentLine.OPoption(0) = (set1 >> 8)
                CurrentLine.OPoption(1) = set1 And 255
                CurrentLine.OPoption(2) = (Istwert >> 8)
                CurrentLine.OPoption(3) = Istwert And 255
                CurrentLine.OPoption(4) = (out >> 8)
                CurrentLine.OPoption(5) = out And 255
                CurrentLine.OPoption(6) = Limit And 255

            Case OPCODES.REGULATE_by_inport
                ' The port byte is written to slot 0 even after an illegal port is reported. The
                ' setpoint and output channels follow in columns 2 and 3.
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_INPORT_ADandBUSPORT_AD, "IN", False)
                If i = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal Inport / Busport"
                End If
                CurrentLine.OPoption(0) = ObjectToPortOld(i)
                i = SETdmxCHANNELnew(CurrentLine, 2, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Setpoint ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT Setpoint"
                i = SETdmxCHANNELnew(CurrentLine, 3, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Output ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT Output"
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.MULTIPLY_DMXout_channels
                ' Three DMX.OUT channels: the factors A and B, then the product destination. Each
                ' failure sets its own message, and processing continues.
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "A: ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT source"
                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "B: ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT source"
                i = SETdmxCHANNELnew(CurrentLine, 3, 6, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "AxB to")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT destination"
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

            Case OPCODES.SUB_DMXout_from_value
                ' A constant 0..255 goes to slot 0. The DMX.OUT operand and the destination
                ' follow, labelled as value minus DMX.
                iI = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, 0, 255, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Value:" + iI.ToString
                CurrentLine.OPoption(0) = iI


                i = SETdmxCHANNELnew(CurrentLine, 2, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT source"
                i = SETdmxCHANNELnew(CurrentLine, 3, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Value-DMX to ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT destination"
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.IF_DMXin_nonequal_DMXout
                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXIN_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN channel"
                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT channel"
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)


            Case OPCODES.IF_DMXout_values_non_zero
                ' Pattern shared by the version-gated commands: below the minimum firmware, the
                ' error names the command and jumps to L1. The parameter cells are then left
                ' exactly as typed, and the opcode stays set.
                If DMXFACEconsole.DMXface.Version < 4.94F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.94 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT start"
                ' With DMX_WINDOW the call returns the window size, which is echoed into the cell.
                ' The call target follows in column 3 and goes to slot 2.
                IDX = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMX_WINDOW, "")
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Window size: " + IDX.ToString

                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.COPY_DMXout_window
                If DMXFACEconsole.DMXface.Version < 4.94F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.94 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")

                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT source"
                i = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT destination"
                ' Source start, destination start and window size. The window value is shown back
                ' in column 3.
                IDX = SETdmxCHANNELnew(CurrentLine, 3, 6, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMX_WINDOW, "")
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Window size: " + IDX.ToString
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)


            Case OPCODES.FILL_DMXout_WINDOW
                If DMXFACEconsole.DMXface.Version < 4.94F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.94 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT start"
                IDX = SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMX_WINDOW, "")
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Window size: " + IDX.ToString
                ' The fill value, bounded to 0..255, is stored in slot 2 after the start channel
                ' and the window.
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 0, 255, 0, True)
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Value: " + IDX.ToString
                CurrentLine.OPoption(2) = IDX
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

            Case OPCODES.IF_DMXin_changed
                If DMXFACEconsole.DMXface.Version < 4.94F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.94 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' Column 1 is the watched DMX.IN channel. The call byte goes to slot 1, since the
                ' channel uses only column 1.
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXIN_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN channel"
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(1) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.RESET_all_TRIGGERS
                If DMXFACEconsole.DMXface.Version < 4.95F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.95 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' Resetting all triggers or all timers takes no parameters, so column 1 is already
                ' the exit option.
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, CurrentLine.AndExit)
            Case OPCODES.RESET_all_TIMERS
                If DMXFACEconsole.DMXface.Version < 4.95F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.95 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, CurrentLine.AndExit)
            Case OPCODES.ADD_brightness_with_scene
                If DMXFACEconsole.DMXface.Version < 4.98F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.98 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' The brightness step is read as 0..255 and then raised to at least 1, so a step
                ' of 0 is never encoded.
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "Use scene:", ALLOW_SCENE_ONLY, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene"
                CurrentLine.OPoption(0) = OBJECTtoCALLold(x2, 0)
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 255, 0, True)
                If IDX < 1 Then IDX = 1

                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "+" + IDX.ToString
                CurrentLine.OPoption(1) = IDX

                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.SUB_brightness_with_scene
                If DMXFACEconsole.DMXface.Version < 4.98F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.98 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' Mirror of the addition case: the same scene lookup and the same minimum step of
                ' 1, displayed with a "-" sign.
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "Use scene:", ALLOW_SCENE_ONLY, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene"
                CurrentLine.OPoption(0) = OBJECTtoCALLold(x2, 0)
                IDX = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 255, 0, True)
                If IDX < 1 Then IDX = 1
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "-" + IDX.ToString

                CurrentLine.OPoption(1) = IDX

                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)


            Case OPCODES.IF_DMXin_has_no_signal

                If DMXFACEconsole.DMXface.Version < 4.98F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.98 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' The only parameter is the call target, whose byte goes to slot 0.
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(0) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            Case OPCODES.SET_TIMER, OPCODES.SET_TIMER6, OPCODES.SET_TIMER7, OPCODES.SET_TIMER8
                If DMXFACEconsole.DMXface.Version < 4.98F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.98 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Firmware older than 5.25 ties SET_TIMER to &H9004, which is timer 5.
                ' SET_TIMER6-8 are fixed at &H9005-&H9007 on any firmware. Only SET_TIMER on 5.25
                ' or later reads the timer from column 1, and only that lookup can yield &HFFFF.
                Dim tiI As UShort
                If CurrentLine.OPcode = OPCODES.SET_TIMER Then
                    If DMXFACEconsole.DMXface.Version < 5.25F Then
                        tiI = &H9004US
                    Else

                        tiI = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_TIMER, "Timer", False)
                    End If
                ElseIf CurrentLine.OPcode = OPCODES.SET_TIMER6 Then
                    tiI = &H9005US
                ElseIf CurrentLine.OPcode = OPCODES.SET_TIMER7 Then
                    tiI = &H9006US
                ElseIf CurrentLine.OPcode = OPCODES.SET_TIMER8 Then
                    tiI = &H9007US
                End If
                If tiI = &HFFFFUS Then
                    CurrentLine.COMPILE_RESULT = "Illegal timer number"
                    GoTo L1
                End If
                ' The timer number is 1-based: &H9004 gives (4) + 1 = 5. This is what the range
                ' check for old firmware tests.
                Dim timer As Integer = (tiI - &H9000US) + 1
                Dim newTM As Boolean = True
                If DMXFACEconsole.DMXface.Version < 5.25F Then
                    newTM = False
                    If timer < 5 Or timer > 8 Then
                        CurrentLine.COMPILE_RESULT = "Interface Rev. <5.25 only support timer 5-8 " + COMMAND_LIST(x) + "'"
                        GoTo L1

                    End If
                End If

                ' The call target comes from column 3 and the duration from column 2, so the
                ' columns are not processed in display order.
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)

                Dim AVALUE As Single = ToSingle(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, False)
                ' The duration is rounded down to 0.05 s steps and clamped to 0.05..3200 s, then
                ' counted in twentieths. For example, 1.27 gives Int(25.4) / 20 = 1.25, TT = 25,
                ' slot 0 = 0 and slot 1 = 25. The maximum, 3200, gives 64000 = &HFA00, stored as
                ' 250 and 0.
                AVALUE = Int(AVALUE * 20) / 20
                If AVALUE > 3200.0 Then AVALUE = 3200.0
                If AVALUE <= 0.05 Then AVALUE = 0.05
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = Math.Round(AVALUE, 2) & " Sec."
                Dim TT As Integer = Int(AVALUE * 20)
                CurrentLine.OPoption(0) = TT >> 8
                CurrentLine.OPoption(1) = TT And &HFF

                ' Old firmware selects the timer through one of four opcodes. Newer firmware
                ' always uses SET_TIMER, with 170 in slot 3 as a marker and the zero-based timer
                ' in slot 4, so timer 6 becomes 5.
                If newTM = False Then
                    If timer = 5 Then CurrentLine.OPcode = OPCODES.SET_TIMER
                    If timer = 6 Then CurrentLine.OPcode = OPCODES.SET_TIMER6
                    If timer = 7 Then CurrentLine.OPcode = OPCODES.SET_TIMER7
                    If timer = 8 Then CurrentLine.OPcode = OPCODES.SET_TIMER8
                Else

                    CurrentLine.OPcode = OPCODES.SET_TIMER
                    CurrentLine.OPoption(3) = 170
                    CurrentLine.OPoption(4) = timer - 1
                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)


            Case OPCODES.SET_TIMER_by_DMXout
                If DMXFACEconsole.DMXface.Version < 4.98F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <4.98 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Timer, then the DMX.OUT channel that supplies the duration, then the call
                ' target. An illegal timer aborts; the other failures only set a message.
                Dim xss As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_TIMER, "Timer", False)
                If xss = &HFFFFUS Then
                    CurrentLine.COMPILE_RESULT = "Illegal timer number"
                    GoTo L1
                End If

                CurrentLine.OPoption(0) = xss - &H9000US

                i = SETdmxCHANNELnew(CurrentLine, 2, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT channel"

                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                End If
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
            Case OPCODES.SCENE_indexed_SUBMASTER
                If DMXFACEconsole.DMXface.Version < 5 Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.00 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Index channel, then submaster channel. The fade option works as in
                ' SCENE_with_SUBMASTER, but its bytes go to slots 4 and 5. An empty or "SCENE"
                ' cell is shown as "Scene fadetime".
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Index ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT index channel"
                i = SETdmxCHANNELnew(CurrentLine, 2, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Submstr:")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT submaster"
                If DMXFACEconsole.DMXface.Version <= 5.15F Then
                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
                Else
                    CurrentLine.OPoption(3) = 0
                    CurrentLine.OPoption(4) = 0
                    Dim S2 As String = TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text.ToUpper
                    If InStr(S2, "SCENE") Then S2 = ""
                    If S2 <> "" Then

                        Call DMXFACEconsole.DMXface.GetFadeByte165ByString(S2, iI)
                        CurrentLine.OPoption(4) = 17
                        CurrentLine.OPoption(5) = iI And 255
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Fadetime: " + DMXFACEconsole.DMXface.GetFadeStringFromByte165(iI)
                    Else
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Scene fadetime"
                    End If

                    CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
                End If
            Case OPCODES.IF_TIMER_is_active
                If DMXFACEconsole.DMXface.Version < 5 Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.00 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                Dim tin As ObjectNr
                ' Declared as ObjectNr, so failure is compared with NOTHNG. Slot 0 gets the
                ' zero-based timer index and slot 1 the call byte.
                tin = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_TIMER, "Timer", False)
                If tin = ObjectNr.NOTHNG Then
                    CurrentLine.COMPILE_RESULT = "Illegal timer number"
                    GoTo L1
                End If
                CurrentLine.OPoption(0) = tin - &H9000US
                Dim tcmd As UInt16
                tcmd = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_PROG, "S", False)
                If tcmd = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                End If
                CurrentLine.OPoption(1) = OBJECTtoCALLold(tcmd, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.IF_DMXout_values_are_zero
                If DMXFACEconsole.DMXface.Version < 5 Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.00 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                i = SETdmxCHANNELnew(CurrentLine, 1, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT start"
                ' The window's return value is discarded here, unlike the non-zero variant, which
                ' echoes it into the cell.
                SETdmxCHANNELnew(CurrentLine, 2, 5, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMX_WINDOW, "Window size: ")


                Dim fcc As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If fcc = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(fcc, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

            Case OPCODES.TIMELINE_player
                If DMXFACEconsole.DMXface.Version < 5.02F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.02 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' The player number is bounded to 1..4, or 1..8 with the PRO edition, and stored
                ' zero-based in slot 0. "START" or "PLAY" anywhere in column 1 gives 1 and "STOP"
                ' gives 2. Anything else becomes RESET with 0. InStr positions combined by Or are
                ' non-zero when either word is present.
                Dim MAXTL As Integer = 4
                If DMXFACEconsole.DMXface.DMX_PRO_EDITION Then MAXTL = 8
                CurrentLine.OPoption(0) = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 1, MAXTL, 1, True)
                CurrentLine.OPoption(0) -= 1
                Dim CMD As Integer = 0
                Dim S = TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text.ToUpper
                If InStr(S, "START") Or InStr(S, "PLAY") Then
                    CMD = 1
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "START"

                    ' For START the player is shown as the object &H4000 plus its zero-based
                    ' index. STOP and RESET clear the column.
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = OBJECTtoTEXT(CurrentLine.OPoption(0) + &H4000US, False, "", False)
                ElseIf InStr(S, "STOP") Then
                    CMD = 2
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "STOP"
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = ""
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "RESET"
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = ""
                End If
                CurrentLine.OPoption(1) = CMD
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.IF_DMXout_changed
                If DMXFACEconsole.DMXface.Version < 5.03F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.03 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                i = SETdmxCHANNELnew(CurrentLine, 1, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT channel"
                Dim x2T As UInt16
                ' This command also accepts sequences.
                x2T = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_PROG_SEQUENCE, "S", False)
                If x2T = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"

                ' Sequence objects, at &H5000 and above, are re-encoded as &H2000 + low byte + 1,
                ' so &H5003 becomes &H2004. Scenes and programs use the old call byte. The 16-bit
                ' result is split with the low byte in slot 1 and the high byte in slot 3.
                If x2T >= &H5000 Then
                    x2T = &H2000US + (x2T And &HFF) + 1
                Else
                    x2T = OBJECTtoCALLold(x2T, 0)
                End If

                CurrentLine.OPoption(1) = x2T And &HFF
                CurrentLine.OPoption(3) = x2T >> 8
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.DMXin_to_scene_submaster
                Dim x2Tr As UInt16
                ' Only scenes are accepted; the DMX.IN channel that drives the submaster comes
                ' from column 2.
                x2Tr = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SCENE_ONLY, "S", False)
                If x2Tr = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene"
                CurrentLine.OPoption(0) = OBJECTtoCALLold(x2Tr, 0)
                i = SETdmxCHANNELnew(CurrentLine, 2, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXIN_INDEX, "")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.IN submaster"
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.SEND_LCDPAGE
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_LCDPAGE, "LCD", False)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal LCD page"
                ' Without the PRO edition, pages above &HB00F are clamped to &HB00F and the cell
                ' is rewritten. Slot 0 therefore holds at most 15.
                If DMXFACEconsole.DMXface.DMX_PRO_EDITION = False Then
                    If i > &HB00FUS Then
                        i = &HB00FUS
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = OBJECTtoTEXT(i, False, "", False)
                    End If
                End If
                CurrentLine.OPoption(0) = i - &HB000

                Dim adr As Integer = 0

                ' The destination is compared trimmed and upper-cased against two fixed phrases,
                ' encoded &HAA and &HBB. Any other text is read as an LCD address from 0 to 7.
                Dim s2p As String = TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text.Trim.ToUpper
                If s2p = "TO SENDER" Then
                    adr = &HAA
                    s2p = "to sender"
                ElseIf s2p = "TO CHANGER OF BUSSTATE" Then
                    adr = &HBB
                    s2p = "to changer of busstate"
                Else
                    adr = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 0, 7, 0, True)
                    s2p = "to LCD address" + adr.ToString
                End If
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = s2p
                CurrentLine.OPoption(1) = adr
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.SET_INPORT
                If DMXFACEconsole.DMXface.Version < 5.1F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.10 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_INPORTandBUSPORT, "In.Dig", False)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal Inport / Busport"
                CurrentLine.OPoption(0) = ObjectToPortOld(i)
                ' GEToff_on decides the level. A non-zero result is shown as ON and zero as OFF,
                ' so the cell always ends in one of two fixed phrasings.
                CurrentLine.OPoption(1) = GEToff_on(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text)
                If CurrentLine.OPoption(1) Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "to ON (=1)"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "to OFF (=0)"

                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.IF_INPORT
                If DMXFACEconsole.DMXface.Version < 5.1F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.10 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_INPORTandBUSPORT, "In.Dig", False)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal Inport / Busport"
                CurrentLine.OPoption(0) = ObjectToPortOld(i)
                ' Same level parsing as SET_INPORT, followed by a call target in column 3 stored
                ' in slot 2.
                CurrentLine.OPoption(1) = GEToff_on(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text)
                If CurrentLine.OPoption(1) Then

                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "is ON (=1)"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "is OFF (=0)"

                End If
                x2 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_SCENE_PROG, "S", False)
                If x2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(2) = OBJECTtoCALLold(x2, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

            Case OPCODES.SUBSTRING
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                Dim ox_1 As UInt16()
                ' The source may be any character buffer from &HA000, or the object &HAD00. &HAD00
                ' is stored as &H80, the same byte STRING_convert uses for "LAST RECEIVED". The
                ' destination list allows only character buffers.
                ox_1 = {&HA000US, &HAD00US}
                Dim cstrin As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "from ", ox_1, "CHAR", False)
                If cstrin = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                    GoTo L1
                ElseIf cstrin = &HAD00 Then
                    CurrentLine.OPoption(0) = &H80S
                Else
                    CurrentLine.OPoption(0) = cstrin - &HA000
                End If
                ox_1 = {&HA000US}
                Dim cstrout As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "to ", ox_1, "CHAR", False)
                If cstrout = &HFFFF Then
                    CurrentLine.COMPILE_RESULT = "Illegal destination object / number"
                    GoTo L1
                Else

                    CurrentLine.OPoption(1) = cstrout - &HA000
                End If


                Dim ivali As Integer

                ' Positions are 1-based in the cell and zero-based in the byte, so "Position:1" is
                ' stored as 0.
                ivali = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 1, 255, 0, True)
                ivali -= 1
                CurrentLine.OPoption(2) = ivali

                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Position:" + (ivali + 1).ToString
                ' The length is bounded by CHARBUFFER_LENGTH from the connected interface and
                ' stored in slot 3.
                ivali = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, 1, DMXFACEconsole.DMXface.CHARBUFFER_LENGTH, 0, True)
                CurrentLine.OPoption(3) = ivali
                TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Length:" + ivali.ToString

                ' An empty cell, or one containing "NO", means no terminator and is stored as 255.
                ' A character that ASCIIofVISIBLE maps to 255 is shown the same way.
                If TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text = "" Or InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text.ToUpper, "NO") Then

                    ivali = 255
                Else
                    ivali = ASCIIofVISIBLE(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text)
                End If
                If ivali = 255 Then

                    TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text = "No termination"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text = "Termination:" + VISIBLEofASCII(ivali, False)
                End If
                CurrentLine.OPoption(4) = ivali
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 6).Text, CurrentLine.AndExit)
            Case OPCODES.CUTSTRING
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                Dim ox_1 As UInt16() = {&HA000US}
                Dim cstrin As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "from ", ox_1, "CHAR", False)
                If cstrin = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                If cstrin = &HAD00 Then
                    CurrentLine.OPoption(0) = &H80S
                Else
                    CurrentLine.OPoption(0) = cstrin - &HA000
                End If
                ' Text containing "RIGHT" cuts from the right (1); anything else cuts from the
                ' left (0). The length is bounded to 1..32.
                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text.ToUpper, "RIGHT") Then
                    CurrentLine.OPoption(1) = 1
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Right side"
                Else
                    CurrentLine.OPoption(1) = 0
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Left side"
                End If
                Dim ivali As Integer

                ivali = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 1, 32, 0, True)
                CurrentLine.OPoption(2) = ivali
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Length:" + ivali.ToString
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

            Case OPCODES.FILLSTRING
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                Dim ox_1 As UInt16() = {&HA000US}
                Dim cstrin As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ox_1, "CHAR", False)
                If cstrin = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                CurrentLine.OPoption(0) = cstrin - &HA000
                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text.ToUpper, "RIGHT") Then
                    CurrentLine.OPoption(1) = 1
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Right side"
                Else
                    CurrentLine.OPoption(1) = 0
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Left side"
                End If
                Dim ivali As Integer

                ' The fill length may be 0 here, unlike the cut length. The fill character is
                ' converted with ASCIIofVISIBLE and shown back through VISIBLEofASCII.
                ivali = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 0, DMXFACEconsole.DMXface.CHARBUFFER_LENGTH, 0, True)
                CurrentLine.OPoption(2) = ivali
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Length:" + ivali.ToString
                ivali = ASCIIofVISIBLE(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text)
                CurrentLine.OPoption(3) = ivali
                TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Fill Byte:" + VISIBLEofASCII(ivali, False)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.IF_STRING_character
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                Dim ox_1 As UInt16() = {&HA000US, &HAD00US}
                Dim cstrin As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "in ", ox_1, "CHAR", False)
                If cstrin = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"

                If cstrin = &HAD00 Then
                    CurrentLine.OPoption(0) = &H80S
                Else
                    CurrentLine.OPoption(0) = cstrin - &HA000
                End If

                Dim ivali As Integer
                ' The 1-based position becomes a zero-based byte. A cell containing "=" compares
                ' for equality (0); anything else means not equal (1).
                ivali = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 1, 255, 0, True)
                ivali -= 1
                CurrentLine.OPoption(1) = ivali

                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Position:" + (ivali + 1).ToString

                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text.ToUpper, "=") Then
                    CurrentLine.OPoption(2) = 0
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "="
                Else
                    CurrentLine.OPoption(2) = 1
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "<>"
                End If
                ' The character is converted to its byte and echoed back. The call target follows
                ' in column 5 and its byte goes to slot 4.
                ivali = ASCIIofVISIBLE(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text)
                CurrentLine.OPoption(3) = ivali
                TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = VISIBLEofASCII(ivali, False)

                Dim scmd As UInt16
                scmd = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, "", ALLOW_SCENE_PROG, "S", False)
                If scmd = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(4) = OBJECTtoCALLold(scmd, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 6).Text, CurrentLine.AndExit)
            Case OPCODES.IF_STRING_length
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                Dim ox_1 As UInt16() = {&HA000US, &HAD00US}
                Dim cstrin As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ox_1, "CHAR", False)
                If cstrin = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                If cstrin = &HAD00 Then

                    CurrentLine.OPoption(0) = &H80S
                Else
                    CurrentLine.OPoption(0) = cstrin - &HA000
                End If
                ' The operator must equal a COMMAND_OPTS entry exactly. If none does, slot 1 keeps
                ' its initial value and the cell keeps its text.
                For x = OPCODES.EXIT_PROGRAM To COMMAND_OPTS.Count - 1
                    If TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = COMMAND_OPTS(x) Then
                        CurrentLine.OPoption(1) = x
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = COMMAND_OPTS(x)
                        Exit For
                    End If
                Next
                ' The length is bounded to 0..255 and stored in slot 2, and the call byte goes to
                ' slot 3.
                Dim lenI As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 0, 255, 0, True)
                CurrentLine.OPoption(2) = lenI
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Length:" + lenI.ToString
                Dim scmd As UInt16
                scmd = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "", ALLOW_SCENE_PROG, "S", False)
                If scmd = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(3) = OBJECTtoCALLold(scmd, 0)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.PLAY_SEQUENCE
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SEQUENCE, "SEQ", False)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal Sequence number"

                ' Sequence objects start at &H5000 and are stored 1-based, so &H5000 is encoded as
                ' 1.
                CurrentLine.OPoption(0) = (i - &H5000) + 1

                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)

            Case OPCODES.SEQUENCE_to_CharBuffer
                If DMXFACEconsole.DMXface.Version < 5.12F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.12 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_SEQUENCE, "SEQ", False)
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal Sequence number"


                CurrentLine.OPoption(1) = (i - &H5000) + 1

                ' The buffer number is 1-based, up to CHARbuffer.Count, and stored zero-based in
                ' slot 0. The sequence number goes to slot 1.
                Dim bufs As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 1, DMXFACEconsole.DMXface.CHARbuffer.Count, 0, True)

                CurrentLine.OPoption(0) = bufs - 1

                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = OBJECTtoTEXT(bufs + &HA000 - 1, False, "", False)
                CurrentLine.OPoption(2) = 0
                ' Append mode (&HAA) needs firmware 5.31 and the exact phrase "append to
                ' existing". Every other case resets the cell to "to buffer start".
                If DMXFACEconsole.DMXface.Version >= 5.31F Then
                    If TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "append to existing" Then CurrentLine.OPoption(2) = &HAA
                End If
                If CurrentLine.OPoption(2) = &HAA Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "append to existing"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "to buffer start"
                End If

                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)


            Case OPCODES.STRING_convert
                If DMXFACEconsole.DMXface.Version < 5.14F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.14 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                Dim IC As Integer
                ' The source is either the last received string, encoded as &H80, or a 1-based
                ' buffer number stored zero-based.
                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text.ToUpper, "LAST RECEIVED") Then
                    CurrentLine.OPoption(0) = &H80
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "LAST RECEIVED"
                Else
                    IC = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, 1, DMXFACEconsole.DMXface.CHARbuffer.Count, 0, True)
                    IC -= 1
                    CurrentLine.OPoption(0) = IC
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = OBJECTtoTEXT(IC + &HA000US, False, "", False)
                End If
                IC = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 1, 255, 0, True)
                IC -= 1
                CurrentLine.OPoption(1) = IC
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Position:" + (IC + 1).ToString

                ' Back-conversion through data table n is stored as n + 7, so table 1 becomes 8.
                ' The named conversions use 1-4 and 32-34, matched exactly against the OPT85
                ' texts. Unknown text gives 0.
                If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, OPT85_BACKconvert) Then
                    IC = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, 1, DMXFACEconsole.DMXface.DATA_TABLE_LAST_IDX + 1, 0, True)
                    CurrentLine.OPoption(2) = IC + 7
                Else
                    Select Case TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text
                        Case OPT85_HEXtoBYTE
                            CurrentLine.OPoption(2) = 1
                        Case OPT85_DEZIMALtoBYTE
                            CurrentLine.OPoption(2) = 2
                        Case OPT85_DEZIMALtoWORD
                            CurrentLine.OPoption(2) = 3
                        Case OPT85_OSCFLOATtoBYTE
                            CurrentLine.OPoption(2) = 4
                        Case OPT85_sBYTEto
                            CurrentLine.OPoption(2) = 32
                        Case OPT85_sWORDto
                            CurrentLine.OPoption(2) = 33
                        Case OPT85_sINTto
                            CurrentLine.OPoption(2) = 34
                        Case Else
                            CurrentLine.OPoption(2) = 0
                    End Select
                End If

                i = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "to ", ALLOW_DMXOUTandCHARbuff, "DMX", False)
                ' DMX.OUT objects below &HA000 are rebased by -&H2000, while character buffers
                ' keep their number. &H2010 becomes slot 3 = 0 and slot 4 = 16; &HA002 becomes
                ' slot 3 = &HA0 and slot 4 = 2.
                If i < &HA000 Then i = i - &H2000
                CurrentLine.OPoption(4) = i And &HFF
                CurrentLine.OPoption(3) = CUShort(i) >> 8
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.SCENE_FX_command
                If DMXFACEconsole.DMXface.Version < 5.16F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.16 does not support command" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Requires firmware 5.16 and the PRO edition.
                If DMXFACEconsole.DMXface.DMX_PRO_EDITION = False Then
                    CurrentLine.COMPILE_RESULT = "DMXface without PRO firmware option do not support '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' The sub-command is picked by exact text against FX_SUBCOMMANDS. There is no Case
                ' Else, so unmatched text encodes nothing beyond the opcode and skips CHECKexit.
                Select Case TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text
                    Case FX_SUBCOMMANDS(0)
                        CurrentLine.OPoption(0) = 0
                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
                    Case FX_SUBCOMMANDS(1)
                        CurrentLine.OPoption(0) = 1
                        Dim S As String = TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text.ToUpper
                        ' Parsed as 16-bit hexadecimal: "0x1F" and "1F" both become "&H1F", which
                        ' is 31. Any exception gives 0. The result is clamped to 0..&HFFFF and
                        ' split high byte into slot 1, low byte into slot 2.
                        If InStr(S, "0X") Then
                            S = Replace(S, "0X", "&H")
                        Else
                            S = "&H" + S
                        End If
                        Dim vali As Integer = 0

                        Try
                            vali = Val(S)

                        Catch
                            vali = 0
                        End Try
                        If vali > &HFFFF Then vali = &HFFFF
                        If vali < 0 Then vali = 0
                        CurrentLine.OPoption(1) = vali >> 8
                        CurrentLine.OPoption(2) = vali And &HFF
                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

                    Case FX_SUBCOMMANDS(2)
                        CurrentLine.OPoption(0) = 2
                        CurrentLine.OPoption(1) = 0
                        Dim SCMD As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_ONLY, "S", False)
                        If SCMD = &HFFFFUS Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                        CurrentLine.OPoption(2) = OBJECTtoCALLold(SCMD, 0)
                        ' Text containing "DONT" stores 1 (load without showing); anything else
                        ' stores 0.
                        If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text.ToUpper, "DONT") Then
                            CurrentLine.OPoption(3) = 1
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "dont show scene"
                        Else
                            CurrentLine.OPoption(3) = 0
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "and show scene"
                        End If

                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
                    Case FX_SUBCOMMANDS(3)
                        CurrentLine.OPoption(0) = 3
                        i = SETdmxCHANNELnew(CurrentLine, 3, 2, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Scene from:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT index"
                        If InStr(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text.ToUpper, "DONT") Then
                            CurrentLine.OPoption(3) = 1
                            TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "dont show scene"
                        Else
                            CurrentLine.OPoption(3) = 0

                            TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "and show scene"
                        End If

                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)

                    Case FX_SUBCOMMANDS(4)
                        CurrentLine.OPoption(0) = 4
                        i = SETdmxCHANNELnew(CurrentLine, 3, 2, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Start:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT start"
                        i = SETdmxCHANNELnew(CurrentLine, 5, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "End:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT end"
                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, CurrentLine.AndExit)
                    Case FX_SUBCOMMANDS(5)
                        CurrentLine.OPoption(0) = 5
                        CurrentLine.OPoption(1) = 0
                        Dim SCMD As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_ONLY, "S", False)
                        If SCMD = &HFFFFUS Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                        CurrentLine.OPoption(2) = OBJECTtoCALLold(SCMD, 0)
                        i = SETdmxCHANNELnew(CurrentLine, 5, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Shifts from:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT Shift"
                        Dim S As String = TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text
                        CurrentLine.OPoption(5) = 0
                        ' The layer option must equal an FX_LAYEROPTION entry exactly; otherwise
                        ' index 0 is used. The cell is then rewritten from the stored index. x is
                        ' reused as the loop counter here.
                        For x = 0 To FX_LAYEROPTION.Count - 1
                            If S = FX_LAYEROPTION(x) Then
                                CurrentLine.OPoption(5) = x
                                Exit For
                            End If
                        Next
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = FX_LAYEROPTION(CurrentLine.OPoption(5))
                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
                    Case FX_SUBCOMMANDS(6)
                        CurrentLine.OPoption(0) = 6
                        i = SETdmxCHANNELnew(CurrentLine, 3, 2, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Scene from:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT scene index"
                        i = SETdmxCHANNELnew(CurrentLine, 5, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Shifts from:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT Shift index"
                        Dim S As String = TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text
                        CurrentLine.OPoption(5) = 0
                        For x = 0 To FX_LAYEROPTION.Count - 1
                            If S = FX_LAYEROPTION(x) Then
                                CurrentLine.OPoption(5) = x
                                Exit For
                            End If
                        Next
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = FX_LAYEROPTION(CurrentLine.OPoption(5))
                        CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
                    Case FX_SUBCOMMANDS(7)
                        CurrentLine.OPoption(0) = 7
                        i = SETdmxCHANNELnew(CurrentLine, 3, 2, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "DMX start:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT Start"
                        i = SETdmxCHANNELnew(CurrentLine, 5, 4, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Layer channel:")
                        If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal Layer channel"
                        ' The layer channel is taken 1-based from the DMX.OUT object base 8192
                        ' (&H2000), so &H2000 shows as channel 1. The channel count, bounded
                        ' 1..512, is split across slots 5 and 6; for example, 300 becomes 1 and
                        ' 44. This sub-command reads no exit cell.
                        Dim TMI As Integer = CUShort(i - 8192) + 1

                        TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Layer CH:" & TMI

                        TMI = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, 1, 512, 0, True)
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "Channel count:" & TMI
                        CurrentLine.OPoption(5) = TMI >> 8
                        CurrentLine.OPoption(6) = TMI And &HFF

                End Select
            Case OPCODES.RTC_correction
                If DMXFACEconsole.DMXface.Version < 5.17F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. < 5.17 does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' The correction is bounded to ±43200 s and stored as a sign flag in slot 0 plus a
                ' 16-bit magnitude. -100 gives 1, 0, 100 and 43200 gives 0, 168, 192. No exit cell
                ' is read.
                Dim rtcval As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, -43200, 43200, 0, False)
                If rtcval < 0 Then
                    CurrentLine.OPoption(0) = 1
                    CurrentLine.OPoption(1) = ((rtcval * -1) >> 8)
                    CurrentLine.OPoption(2) = ((rtcval * -1) And &HFF)

                Else
                    CurrentLine.OPoption(0) = 0
                    CurrentLine.OPoption(1) = (rtcval >> 8)
                    CurrentLine.OPoption(2) = (rtcval And &HFF)

                End If
                TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = rtcval.ToString + " Sec."
            Case OPCODES.Copy_DMX_indexed16
                If DMXFACEconsole.DMXface.Version < 5.18F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.18  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Source channel, then the channel pair labelled as a high:low index. The exit
                ' option is in column 3.
                i = SETdmxCHANNELnew(CurrentLine, 2, 1, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "from ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT source"
                i = SETdmxCHANNELnew(CurrentLine, 4, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMXOUT_INDEX, "to IDX H:L ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT index"
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.SAVE_DMXout_to_indexed_scene
                CurrentLine.OPoption(1) = 0
                CurrentLine.OPoption(2) = 0
                If DMXFACEconsole.DMXface.Version < 5.18F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.18  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' Only the DMX.OUT index channel is read, after slots 1 and 2 are cleared.
                i = SETdmxCHANNELnew(CurrentLine, 2, 1, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "IDX from ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT index"
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            Case OPCODES.IF_TIMELINE_player
                If DMXFACEconsole.DMXface.Version < 5.25F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.25  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                CurrentLine.OPoption(0) = 0
                Dim SCMD As UInt16 = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "", ALLOW_SCENE_PROG, "S", False)
                If SCMD = &HFFFFUS Then CurrentLine.COMPILE_RESULT = "Illegal scene / progam call"
                CurrentLine.OPoption(1) = OBJECTtoCALLold(SCMD, 0)
                CurrentLine.OPoption(2) = 0
                ' The loop has no Exit For, so the last matching entry wins. With no match slot 2
                ' stays 0, and index 9 is encoded as 255.
                For x = OPCODES.EXIT_PROGRAM To TIMELINE_PLAYER_OPTIONS.Count - 1
                    If TIMELINE_PLAYER_OPTIONS(x) = TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text.Trim Then
                        CurrentLine.OPoption(2) = x
                    End If
                Next
                If CurrentLine.OPoption(2) = 9 Then CurrentLine.OPoption(2) = 255
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)
            Case OPCODES.SET_DMXout_changeflags
                If DMXFACEconsole.DMXface.Version < 5.26F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.26  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Start channel and window size; the window's return value is not kept.
                i = SETdmxCHANNELnew(CurrentLine, 2, 1, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, SETdmxOPTIONS.DMXOUT_INDEX, "Start: ")
                If i = ObjectNr.NOTHNG Then CurrentLine.COMPILE_RESULT = "Illegal DMX.OUT start"
                SETdmxCHANNELnew(CurrentLine, 4, 3, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, SETdmxOPTIONS.DMX_WINDOW, "Window size: ")
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.NTP_receive_to_RTC
                If DMXFACEconsole.DMXface.Version < 5.28F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.28  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' The expected receive length is bounded to 4..128. The data position is limited
                ' to 1..length - 3 so that four bytes fit; a length of 48 allows positions up to
                ' 45.
                Dim NTPL As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, 4, 128, 0, True)
                CurrentLine.OPoption(0) = NTPL
                TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text = "Verify RX length = " + NTPL.ToString

                NTPL = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, 1, CurrentLine.OPoption(0) - 3, 0, True)
                CurrentLine.OPoption(1) = NTPL
                TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "Data position = " + NTPL.ToString

                ' The hour offset, -12..12, is stored as a byte in two's complement. For -3, -3
                ' And &H7F gives &H7D, and Or &H80 gives &HFD = 253. Positive offsets are stored
                ' unchanged.
                Dim NTPH As Integer = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, -12, 12, 0, True)
                CurrentLine.OPoption(2) = (NTPH And &H7F)
                If NTPH < 0 Then
                    CurrentLine.OPoption(2) = CurrentLine.OPoption(2) Or &H80
                End If
                TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text = "Offset " + NTPH.ToString + " h"

                ' 0 means no output. Otherwise the 1-based buffer number is stored as typed and
                ' shown as object &HA000 + n - 1.
                NTPL = ToInteger(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, 0, DMXFACEconsole.DMXface.CHARbuffer.Count, 0, True)
                CurrentLine.OPoption(3) = NTPL
                If NTPL = 0 Then
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = "No output to CharBuffer"
                Else
                    TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text = OBJECTtoTEXT(NTPL - 1 + &HA000US, False, "Output to ", False)
                End If
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.MATH
                If DMXFACEconsole.DMXface.Version < 5.31F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.31  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Operand A is in column 1, the operator in column 2, operand B in column 3 and
                ' the destination in column 4. The three object numbers are stored high byte first
                ' across slots 0-5. The operator goes to slot 6: ADD 0, SUB 1, MUL 2, DIV 3, with
                ' unknown text treated as ADD.
                Dim c1 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_READABLE, "CHAR", False)
                If c1 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                Dim c2 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_READABLE, "CHAR", False)
                If c2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                Dim c3 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "to ", ALLOW_WRITEABLE, "CHAR", False)
                If c3 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal destination object / number"
                Dim Opts As Integer = 0
                Select Case TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text.Trim.ToUpper
                    Case "DIV"
                        Opts = 3
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "DIV"
                    Case "SUB"
                        Opts = 1
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "SUB"
                    Case "MUL"
                        Opts = 2
                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "MUL"
                    Case Else
                        Opts = 0

                        TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text = "ADD"
                End Select
                CurrentLine.OPoption(0) = (c1 >> 8)
                CurrentLine.OPoption(1) = (c1 And &HFF)
                CurrentLine.OPoption(2) = (c2 >> 8)
                CurrentLine.OPoption(3) = (c2 And &HFF)
                CurrentLine.OPoption(4) = (c3 >> 8)
                CurrentLine.OPoption(5) = (c3 And &HFF)
                CurrentLine.OPoption(6) = Opts
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.MOVE_OBJECT
                If DMXFACEconsole.DMXface.Version < 5.31F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.31  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If

                ' The source list allows an empty entry, and its result is not checked against
                ' &HFFFF. Only the destination raises an error. Slots 4 and 5 are cleared.
                Dim c1 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_READABLEandEMPTY, "CHAR", False)
                Dim c2 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, "to ", ALLOW_WRITEABLE, "CHAR", False)
                If c2 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal destination object / number"

                CurrentLine.OPoption(0) = (c1 >> 8)
                CurrentLine.OPoption(1) = (c1 And &HFF)
                CurrentLine.OPoption(2) = (c2 >> 8)
                CurrentLine.OPoption(3) = (c2 And &HFF)
                CurrentLine.OPoption(4) = 0
                CurrentLine.OPoption(5) = 0
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, CurrentLine.AndExit)

            Case OPCODES.IF_OBJECT
                If DMXFACEconsole.DMXface.Version < 5.4F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.40  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' Two readable objects and a callable target are each stored high byte first. The
                ' compare method is the COMMAND_OPTS index 0..7 matching the trimmed text. Without
                ' a match the loop leaves x2M at 8, which is what slot 6 receives alongside the
                ' error.
                Dim c1 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_READABLE, "CHAR", False)
                If c1 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                Dim c3 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 3).Text, "", ALLOW_READABLE, "CHAR", False)
                If c3 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal source object / number"
                Dim c4 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 4).Text, "", ALLOW_CALLABLE, "S", True)
                If c4 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal CALL object / number"
                Dim x2M As Integer
                Dim Fnd As Boolean = False
                For x2M = 0 To 7
                    If COMMAND_OPTS(x2M) = TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text.Trim Then
                        Fnd = True
                        Exit For
                    End If
                Next
                If Fnd = False Then CurrentLine.COMPILE_RESULT = "Illegal compare method"
                CurrentLine.OPoption(0) = (c1 >> 8)
                CurrentLine.OPoption(1) = (c1 And &HFF)
                CurrentLine.OPoption(2) = (c3 >> 8)
                CurrentLine.OPoption(3) = (c3 And &HFF)
                CurrentLine.OPoption(4) = (c4 >> 8)
                CurrentLine.OPoption(5) = (c4 And &HFF)
                CurrentLine.OPoption(6) = x2M And &HFF
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 5).Text, CurrentLine.AndExit)
            Case OPCODES.CALL_OBJECT
                If DMXFACEconsole.DMXface.Version < 5.4F Then
                    CurrentLine.COMPILE_RESULT = "Interface Rev. <5.40  does not support command '" + COMMAND_LIST(x) + "'"
                    GoTo L1
                End If
                ' The callable object's 16-bit number is split high byte into slot 0 and low byte
                ' into slot 1.
                Dim c4 As Integer = TEXTtoOBJECT(TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, TEXT_BUFFER(PGNR).TEXT(LINENR, 1).Text, "", ALLOW_CALLABLE, "S", True)
                If c4 = &HFFFF Then CurrentLine.COMPILE_RESULT = "Illegal CALL object / number"
                CurrentLine.OPoption(0) = (c4 >> 8)
                CurrentLine.OPoption(1) = (c4 And &HFF)
                CHECKexit(TEXT_BUFFER(PGNR).TEXT(LINENR, 2).Text, CurrentLine.AndExit)
            Case Else
                ' Reached when the command name matched a list entry that has no case here.
                CurrentLine.COMPILE_RESULT = "Illegal Command"
        End Select
        ' Processes pending window messages after each compiled row. Every GoTo L1 bypasses this
        ' call.
        Application.DoEvents()
L1:

        Return CurrentLine
    End Function

End Class
