Imports System.IO
Imports SPaL_FADERcontrol

Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form

    'translates VelvaLin COMMAND (pgm object) to Textline (Viewbuffer) CURRENT INTERFACE 
    Private Sub PROGRAMtoTEXT_BUFFER(ByVal Index As Integer, Optional ByVal FromProgram As ClsPROGRAM = Nothing)
        ' Converts one stored program into display text. Columns a case does not write are left as
        ' CMD_TO_TEXT_BUFFER set them, since this routine never touches them.
        Dim mPROG As ClsPROGRAM
        ' 65535 is only a starting value; every case that shows objNR assigns it first.
        Dim objNR As UInt16 = 65535
        ' A program passed in is used directly, and its MyIndex is set to Index, so the caller's
        ' object changes. Without one, the console's program at Index is shown.
        If Not (IsNothing(FromProgram)) Then
            'a pgm file was read 
            mPROG = FromProgram
            mPROG.MyIndex = Index
        Else
            'VelvaLinCONSOLELIB.VelvaLin.PROGRAM[index] might have been used until now
            mPROG = DMXFACEconsole.DMXface.PROGRAM(Index)
        End If
        ' The program's own text is copied once, before its lines are converted.
        TEXT_BUFFER(Index).PG_TEXT = mPROG.TEXT
        ' CNT is both the program line number and the row in TEXT_BUFFER(Index).TEXT, so program
        ' line n always lands in display row n. Column 0 is never written in this routine; every
        ' case below fills columns 1 and up.
        Dim CNT As Integer
        ' All PROGRAM_LINES slots are converted, whether a line is used or not.
        For CNT = 0 To PROGRAM_LINES - 1
            'DIRECT commands are not shown like 54 FFDIRECT
            If mPROG.LINE(CNT).OPcode < COMMAND_LIST.Count Then
                ' The command name goes into the row before any case runs; -1 means no
                ' sub-command. An opcode at or past COMMAND_LIST.Count gets no name here, yet the
                ' Select below still runs for it.
                CMD_TO_TEXT_BUFFER(Index, CNT, COMMAND_LIST(mPROG.LINE(CNT).OPcode), -1)
            End If
            ' The Select also runs for an opcode that got no name above. An opcode that matches no
            ' Case leaves the row as CMD_TO_TEXT_BUFFER left it, or untouched if no name was
            ' written, and TEXT_EXIT is not called for that row.
            Select Case mPROG.LINE(CNT).OPcode
                ' EXIT_PROGRAM has an empty case. Its row shows only the command name from
                ' CMD_TO_TEXT_BUFFER, and TEXT_EXIT is not called for it, unlike every case that
                ' fills columns.
                Case OPCODES.EXIT_PROGRAM
                ' Only column 1 is filled for this command. The port value is built from up to six
                ' option bytes into two 32-bit halves and handed to PORTtoSTRING together with the
                ' Text of that cell, s9a first and s9b second.
                Case OPCODES.SET_OUTPORT_pattern
                    ' Both halves start at zero. Below 5.15 the version block is skipped, and the
                    ' additions after it then yield just the two low option bytes.
                    Dim s9a As UInt32 = 0
                    Dim s9b As UInt32 = 0
                    ' From 5.15 on the port value grows to three bytes: s9a ends as
                    ' OPoption(4):OPoption(2):OPoption(0), high to low, so 1, 2, 3 gives &H010203
                    ' = 66051. s9b always ends with OPoption(1) as its low byte. Below 5.15 only
                    ' OPoption(0) and OPoption(1) count.
                    If DMXFACEconsole.DMXface.Version >= 5.15F Then
                        'INTERNAL PORTS UP TO 9216 for PCBv3 CPU  
                        s9a = mPROG.LINE(CNT).OPoption(4)
                        ' The shift after each byte moves what has been collected so far up by one
                        ' byte before the next lower byte is added. Swapping a shift and an add
                        ' would put the options in the wrong byte positions.
                        s9a = s9a << 8 'high byte
                        s9b = mPROG.LINE(CNT).OPoption(5)
                        s9b = s9b << 8
                        s9a = s9a + mPROG.LINE(CNT).OPoption(2)
                        s9a = s9a << 8 'high byte
                        s9b = s9b + mPROG.LINE(CNT).OPoption(3)
                        s9b = s9b << 8
                    End If
                    ' The low bytes are added on every version. For s9b, with OPoption(5)=0,
                    ' OPoption(3)=2 and OPoption(1)=5 on 5.15 or later, the result is &H000205 =
                    ' 517. On older firmware the same line gives just 5.
                    s9a = s9a + mPROG.LINE(CNT).OPoption(0)
                    s9b = s9b + mPROG.LINE(CNT).OPoption(1)
                    ' Here s9a is passed before s9b. The IF_INPORT and IF_OUTPORT pattern cases
                    ' pass their halves the other way round, so the argument order must match each
                    ' case's byte layout.
                    PORTtoSTRING(TEXT_BUFFER(Index).TEXT(CNT, 1).Text, s9a, s9b)
                    ' Each handled case ends with TEXT_EXIT, after its columns are filled.
                    TEXT_EXIT(mPROG, CNT)
                ' This form is not gated by version and uses only OPoption(0) and OPoption(1),
                ' each moved into the second byte. The shown values are always multiples of 256,
                ' from 0 to 65280.
                Case OPCODES.SET_OUTPORT_9to16
                    ' Same shift as the 9..16 test: each stored byte becomes bits 8..15 of the
                    ' port value, so 1 gives 256.
                    Dim s9a As UInt32 = CType(mPROG.LINE(CNT).OPoption(0), UInt32)
                    ' With OPoption(0)=2 the shift gives 512. No low byte is ever added, unlike in
                    ' the pattern case above.
                    s9a = s9a << 8
                    Dim s9b As UInt32 = CType(mPROG.LINE(CNT).OPoption(1), UInt32)
                    s9b = s9b << 8
                    PORTtoSTRING(TEXT_BUFFER(Index).TEXT(CNT, 1).Text, s9a, s9b)
                    TEXT_EXIT(mPROG, CNT)
                ' GETdmxOBJECTfromCODE is called with the pair 1, 3, the same pair used by
                ' ADD_to_DMXout, SUB_from_DMXout and the indexed add and subtract. All of these
                ' rows therefore show their channel object the same way.
                Case OPCODES.SET_DMXout
                    ' objNR is taken from the program line and is then only passed on to
                    ' OBJECTtoTEXT. Any empty prefix string means the column shows the object text
                    ' alone.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The value is printed as the stored byte, 0..255.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "to value " & mPROG.LINE(CNT).OPoption(1).ToString
                    TEXT_EXIT(mPROG, CNT)
                ' Only column 1 is filled; the one-byte target is the single argument of this
                ' command.
                Case OPCODES.CALL_o0
                    ' The one-byte option is turned into an object number by CallOldToObject
                    ' before it is shown.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    ' OBJECTtoTEXT is called with an empty prefix, so the column shows the name of
                    ' the called object only.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                Case OPCODES.IF_INPORT_pattern_o0, OPCODES.IF_INPORT_pattern_o1
                    'String IN port counts 8bit channels!
                    Select Case mPROG.LINE(CNT).OPcode
                        ' The outer Case admits only these two opcodes, so exactly one inner
                        ' branch runs and column 1 always gets an operator. The port text goes to
                        ' column 2 and the jump target to column 3.
                        Case OPCODES.IF_INPORT_pattern_o0
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "="
                        Case OPCODES.IF_INPORT_pattern_o1
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "<>"
                    End Select
                    ' Both halves start at zero, so before 5.15 they hold just OPoption(0) and
                    ' OPoption(1) after the additions below.
                    Dim s9a As UInt32 = 0
                    Dim s9b As UInt32 = 0
                    ' The byte layout differs from SET_OUTPORT. s9b =
                    ' OPoption(5):OPoption(3):OPoption(0) and s9a =
                    ' OPoption(6):OPoption(4):OPoption(1), and s9b is passed first to
                    ' PORTtoSTRING. For example, options 5=0, 3=1, 0=2 give s9b = &H000102 = 258.
                    If DMXFACEconsole.DMXface.Version >= 5.15F Then
                        'INTERNAL PORTS UP TO 9216 for PCBv3 CPU  
                        s9b = mPROG.LINE(CNT).OPoption(5)
                        ' For s9a, options 6=0, 4=1 and 1=&H10 give &H000110 = 272 on 5.15 or
                        ' later. The shift order mirrors the s9b lines above it.
                        s9b = s9b << 8 'high byte
                        s9b = s9b + mPROG.LINE(CNT).OPoption(3)
                        s9b = s9b << 8
                        s9a = mPROG.LINE(CNT).OPoption(6)
                        s9a = s9a << 8 'high byte
                        s9a = s9a + mPROG.LINE(CNT).OPoption(4)
                        s9a = s9a << 8
                    End If
                    ' The low bytes are added on every version. Below 5.15 the value is just
                    ' OPoption(0) for s9b and OPoption(1) for s9a.
                    s9b = s9b + mPROG.LINE(CNT).OPoption(0)
                    s9a = s9a + mPROG.LINE(CNT).OPoption(1)
                    ' The port text fills column 2 because column 1 already holds the operator.
                    PORTtoSTRING(TEXT_BUFFER(Index).TEXT(CNT, 2).Text, s9b, s9a)
                    ' OPoption(2) is never part of the port value in this layout, which uses
                    ' options 0, 1, 3, 4, 5 and 6. It holds the jump target that CallOldToObject
                    ' turns into an object for column 3.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' This case shows its operator with If/Else rather than Select. Any opcode other
                ' than _o0 gets "<>", and the Case allows only _o1 as the other one.
                Case OPCODES.IF_OUTPORT_pattern_o0, OPCODES.IF_OUTPORT_pattern_o1
                    If mPROG.LINE(CNT).OPcode = OPCODES.IF_OUTPORT_pattern_o0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "="
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "<>"
                    End If
                    ' Both halves start at zero for the same reason as in the IF_INPORT case.
                    Dim s9a As UInt32 = 0
                    Dim s9b As UInt32 = 0
                    ' Same layout as the IF_INPORT case above; keep the two in step.
                    If DMXFACEconsole.DMXface.Version >= 5.15F Then
                        'INTERNAL PORTS UP TO 9216 for PCBv3 CPU  
                        s9b = mPROG.LINE(CNT).OPoption(5)
                        ' The shift and add steps follow the IF_INPORT layout exactly. A change to
                        ' one of the two cases has to be made in the other as well.
                        s9b = s9b << 8 'high byte
                        s9b = s9b + mPROG.LINE(CNT).OPoption(3)
                        s9b = s9b << 8
                        s9a = mPROG.LINE(CNT).OPoption(6)
                        s9a = s9a << 8 'high byte
                        s9a = s9a + mPROG.LINE(CNT).OPoption(4)
                        s9a = s9a << 8
                    End If
                    ' The low bytes are added on every version, as in IF_INPORT.
                    s9b = s9b + mPROG.LINE(CNT).OPoption(0)
                    s9a = s9a + mPROG.LINE(CNT).OPoption(1)
                    ' s9b is passed first, matching IF_INPORT and not SET_OUTPORT_pattern.
                    PORTtoSTRING(TEXT_BUFFER(Index).TEXT(CNT, 2).Text, s9b, s9a)
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' This older form has no version gate. Column 1 takes the operator, column 2 the
                ' port text and column 3 the jump target, the same columns as the pattern form.
                Case OPCODES.IF_OUTPORT_9to16_o0, OPCODES.IF_OUTPORT_9to16_o1
                    'LAYER PORTS STARTING AT 4352 for PCBv2 CPU  
                    Select Case mPROG.LINE(CNT).OPcode
                        ' Exactly one of the two inner branches runs, because the outer Case
                        ' admits only these two opcodes.
                        Case OPCODES.IF_OUTPORT_9to16_o0
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "="
                        Case OPCODES.IF_OUTPORT_9to16_o1
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "<>"
                    End Select
                    ' In the old 9..16 form each byte is moved into bits 8..15, so OPoption(0)=3
                    ' gives 768, and the low byte is always zero.
                    Dim s9a As UInt32 = mPROG.LINE(CNT).OPoption(0)
                    Dim s9b As UInt32 = mPROG.LINE(CNT).OPoption(1)
                    s9a = s9a << 8
                    s9b = s9b << 8
                    ' In this form s9a is passed first, unlike the pattern compare cases, which
                    ' pass s9b first.
                    PORTtoSTRING(TEXT_BUFFER(Index).TEXT(CNT, 2).Text, s9a, s9b)
                    ' The jump target again comes from OPoption(2), as in both pattern compare
                    ' cases.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Six comparison opcodes share one layout: column 1 the channel, column 2 the
                ' operator, column 3 the value and column 4 the jump target. They differ only in
                ' which COMMAND_OPTS entry is shown.
                Case OPCODES.IF_DMXout_value_o0, OPCODES.IF_DMXout_value_o1, OPCODES.IF_DMXout_value_o2, OPCODES.IF_DMXout_value_o3, OPCODES.IF_DMXout_value_o4, OPCODES.IF_DMXout_value_o5
                    ' The channel object uses the pair 1, 4. The compare-with-channel case below
                    ' uses the same pair for its first operand.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    'use option 0..5 from table 1072
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = COMMAND_OPTS(mPROG.LINE(CNT).OPcode - CType(OPCODES.IF_DMXout_value_o0, Integer))
                    ' The comparison value is the raw option byte, 0..255, with no conversion.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Value " & mPROG.LINE(CNT).OPoption(1).ToString()
                    ' The jump target is in OPoption(2) for this command, and its object text goes
                    ' to column 4.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Column 1 is the channel and column 2 the amount with a sign in front. The amount
                ' is the raw OPoption(1), so 5 shows as "+5".
                Case OPCODES.ADD_to_DMXout
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' Only the prefix tells add from subtract here; the same layout appears in the
                    ' SUB case below with "-".
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "+" & mPROG.LINE(CNT).OPoption(1).ToString
                    TEXT_EXIT(mPROG, CNT)
                ' SUB_from_DMXout mirrors ADD_to_DMXout, with the same object pair 1, 3 and a "-"
                ' prefix.
                Case OPCODES.SUB_from_DMXout
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "-" & mPROG.LINE(CNT).OPoption(1).ToString
                    TEXT_EXIT(mPROG, CNT)
                ' OPoption(0)=0 gives TIMER1 and OPoption(0)=3 gives TIMER1+3.
                Case OPCODES.RESET_TIMER
                    'Only one Reset command. option0 selects which of the 8 timers are reset.
                    objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.TIMER1), UInt16)
                    ' Only column 1 is filled; the reset command has no jump target.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' OPoption(0)=2 gives TRIGGER1+2. The layout otherwise matches RESET_TIMER.
                Case OPCODES.RESET_TRIGGER
                    'Only one Reset command. Option0 selects which of the 8 triggers are reset.
                    objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.TRIGGER1), UInt16)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The three opcodes listed are _o0, _o3 and _o2. Column 1 is the analog port,
                ' column 2 the operator, column 3 the value and column 4 the jump target.
                Case OPCODES.IF_ANALOG_INPORT_o0, OPCODES.IF_ANALOG_INPORT_o3, OPCODES.IF_ANALOG_INPORT_o2
                    'analog in and output use OBJECTS from 2304
                    objNR = PortOldToObject(mPROG.LINE(CNT).OPoption(0), True)
                    ' The port object comes from PortOldToObject with True as its second argument.
                    ' SET_INPORT calls it with False.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' Exactly one of the three inner branches runs, because the outer Case admits
                    ' only these three opcodes.
                    Select Case mPROG.LINE(CNT).OPcode
                        Case OPCODES.IF_ANALOG_INPORT_o0
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "="
                        Case OPCODES.IF_ANALOG_INPORT_o3
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = ">"
                        Case OPCODES.IF_ANALOG_INPORT_o2
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "<"
                    End Select
                    ' The compared value is the raw OPoption(1), 0..255.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Value " & mPROG.LINE(CNT).OPoption(1).ToString()
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The analog source port comes from OPoption(0), the destination channel from
                ' GETdmxOBJECTfromCODE with the pair 2, 3, and the transfer mode from OPoption(3).
                Case OPCODES.MOVE_ANALOG_INPORT
                    'analog in and output use OBJECTS from 2304
                    objNR = PortOldToObject(mPROG.LINE(CNT).OPoption(0), True)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The "to " prefix marks column 2 as the destination of the move.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "to ", False)
                    ' Only exactly 1 selects table conversion; every other value is shown as a 1:1
                    ' byte transfer.
                    If mPROG.LINE(CNT).OPoption(3) = 1 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Convert via table when active"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Transfer Byte 1:1"
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' Both opcodes show three objects, from the pairs 1, 4, then 2, 5, then 3, 6:
                ' operand A, operand B and the destination. Only the text in front of the
                ' destination differs.
                Case OPCODES.ADD_DMXout_CHANNELS, OPCODES.SUB_DMXout_CHANNELS
                    ' The "A:" and "B:" prefixes label the two operands that the destination text
                    ' refers to as A+B or A-B.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "A:", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "B:", False)
                    ' The A+B or A-B text becomes the prefix of the destination object in column
                    ' 3.
                    Dim X As String = ""
                    ' Any opcode other than ADD_DMXout_CHANNELS takes the subtract text; within
                    ' this Case that can only be SUB_DMXout_CHANNELS.
                    If mPROG.LINE(CNT).OPcode = OPCODES.ADD_DMXout_CHANNELS Then
                        X = "A+B to "
                    Else
                        X = "A-B to "
                    End If
                    ' The destination uses the pair 3, 6, completing the sequence of pairs 1, 4,
                    ' then 2, 5, then 3, 6.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 6, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, X, False)
                    TEXT_EXIT(mPROG, CNT)
                ' The indexed add and subtract share one case. The object in column 1 is shown
                ' with the "IDX from " prefix, and the sign for column 2 is chosen by the opcode.
                Case OPCODES.ADD_indexed_DMXout, OPCODES.SUB_indexed_DMXout
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "IDX from ", False)
                    ' Any opcode other than ADD_indexed_DMXout gets "-"; within this Case that can
                    ' only be SUB_indexed_DMXout.
                    If mPROG.LINE(CNT).OPcode = OPCODES.ADD_indexed_DMXout Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "+" & mPROG.LINE(CNT).OPoption(1).ToString
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "-" & mPROG.LINE(CNT).OPoption(1).ToString
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' Only the scene object from OPoption(0) is shown, in column 1.
                Case OPCODES.SAVE_DMXout_to_SCENE

                    ' The scene number goes through CallOldToObject, the same conversion used for
                    ' jump targets elsewhere in this routine.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Only one object is shown, with the "Index from " prefix. It comes from the pair
                ' 1, 2.
                Case OPCODES.CALL_indexed_scene
                    ' The pair 1, 2 is used only by this case; all other single-channel commands
                    ' here use 1, 3 or 1, 4.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 2, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Index from ", False)
                    TEXT_EXIT(mPROG, CNT)
                ' This is the channel-to-channel form of IF_DMXout_value. The second operand is an
                ' object from the pair 2, 5 instead of a raw value, and the operator comes from
                ' the same opcode offset into COMMAND_OPTS.
                Case OPCODES.IF_DMXout_channel_o0, OPCODES.IF_DMXout_channel_o1, OPCODES.IF_DMXout_channel_o2, OPCODES.IF_DMXout_channel_o3, OPCODES.IF_DMXout_channel_o4, OPCODES.IF_DMXout_channel_o5
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The subtraction gives 0..5 only when the six opcodes are numbered one after
                    ' another from IF_DMXout_channel_o0. For example, _o2 shows COMMAND_OPTS(2).
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = COMMAND_OPTS(mPROG.LINE(CNT).OPcode - CType(OPCODES.IF_DMXout_channel_o0, Integer))
                    ' The second operand is shown as an object in column 3, with no prefix.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The jump target comes from OPoption(2) and goes to column 4, as in
                    ' IF_DMXout_value.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Source and destination come from the pairs 1, 3 and 2, 4, labelled "from " and
                ' "to ". OPoption(4) selects the transfer mode.
                Case OPCODES.COPY_DMXout_channel
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    ' The source channel shares its pair 1, 3 with SET_DMXout and ADD_to_DMXout.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "from ", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "to ", False)
                    ' Only exactly 1 selects table conversion; every other value is shown as 1:1.
                    If mPROG.LINE(CNT).OPoption(4) = 1 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Convert via table when active"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Transfer Byte 1:1"
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' Both comparisons share one layout: hour in column 1, minute in column 2 and jump
                ' target in column 3. In this routine they are told apart only by the command name
                ' written before the Select.
                Case OPCODES.IF_TIME_later_than, OPCODES.IF_TIME_before
                    ' Hex then Val reads the stored byte as two decimal digits, so &H23 shows as
                    ' 23 and &H07 as 7. A byte with a hex digit above 9, such as &H1A, yields only
                    ' what Val can parse, here 1.
                    Dim VAL_H As Integer = Val(Hex(mPROG.LINE(CNT).OPoption(0)))
                    ' The minute uses the same Hex then Val reading as the hour, so &H59 shows as
                    ' 59 and &H05 as 5.
                    Dim VAL_Min As Integer = Val(Hex(mPROG.LINE(CNT).OPoption(1)))
                    ' VAL_H is printed with no range check. Whatever Val produced is shown as is.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Hour " & VAL_H.ToString()
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Minute " & VAL_Min.ToString()
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The weekday goes to column 1 and the jump target to column 2.
                Case OPCODES.IF_WEEKDAY_is
                    ' 1 is Monday through 7 Sunday. Any other byte leaves column 1 unwritten.
                    Select Case mPROG.LINE(CNT).OPoption(0)
                        ' The cases are plain byte values 1..7, compared with the raw option byte.
                        Case 1
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Monday"
                        Case 2
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Tuesday"
                        Case 3
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Wednesday"
                        Case 4
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Thursday"
                        Case 5
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Friday"
                        Case 6
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Saturday"
                        Case 7
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Sunday"
                    End Select
                    ' The jump target sits in OPoption(1) for this command, not in OPoption(2) as
                    ' for most compare commands.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(1), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The scene comes from OPoption(0) through CallOldToObject and the submaster
                ' channel from the pair 2, 3. Column 3 describes the fade time only when the
                ' firmware is newer than 5.15.
                Case OPCODES.SCENE_with_SUBMASTER
                    ' The "Use scene " prefix is also used by ADD_brightness_with_scene,
                    ' SUB_brightness_with_scene and DMXin_to_scene_submaster.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Use scene ", False)
                    ' The submaster channel uses the pair 2, 3. SCENE_indexed_SUBMASTER uses 2, 4
                    ' for its submaster.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Submaster ", False)
                    ' This check is strictly above 5.15, unlike the >= 5.15 port checks. A marker
                    ' of &H11 in OPoption(3) means the fade byte follows in OPoption(4); any other
                    ' marker shows the scene's own fade time. At 5.15 or below, column 3 is not
                    ' written here.
                    If DMXFACEconsole.DMXface.Version > 5.15F Then
                        ' &H11 is the only value that selects an explicit fade time; every other
                        ' byte, 0 included, shows the scene's own fade time.
                        If mPROG.LINE(CNT).OPoption(3) <> &H11 Then
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Scene fadetime"
                        Else
                            'output Fadetime
                            Dim Speedtext As String = ""
                            ' The fade byte is widened to Integer and converted back to Byte for
                            ' the call, so a stored byte reaches GetFadeStringFromByte165
                            ' unchanged.
                            Dim Mytime As Integer = mPROG.LINE(CNT).OPoption(4)
                            ' GetFadeStringFromByte165 on the console object turns the byte into
                            ' the shown text. Here the label is "Fadetime:" with no space, while
                            ' SCENE_indexed_SUBMASTER writes "Fadetime: ".
                            Speedtext = DMXFACEconsole.DMXface.GetFadeStringFromByte165(CType(Mytime, Byte))
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Fadetime:" & Speedtext

                        End If
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The DMX.In start channel and the window size both come from GETdmxCHANNEL, with
                ' the pairs 1, 4 and 3, 6. The last argument is False for the channel and True for
                ' the size.
                Case OPCODES.MOVE_DMXin_all
                    ' The DMX.In channel is printed as a number from GETdmxCHANNEL, not as an
                    ' object name.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "from DMX.In:" & GETdmxCHANNEL(mPROG, CNT, 1, 4, False).ToString()
                    ' The destination in the output universe uses the pair 2, 5 and is shown with
                    ' the "to " prefix.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "to ", False)
                    ' The window size passes True as the last argument, as do all the "Window
                    ' size" lines in this routine.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Window size: " & GETdmxCHANNEL(mPROG, CNT, 3, 6, True).ToString()
                    TEXT_EXIT(mPROG, CNT)
                ' MOVE_DMXin_changed shares columns 1 to 3 with MOVE_DMXin_all and adds a mode
                ' text in column 4.
                Case OPCODES.MOVE_DMXin_changed
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "from DMX.In:" & GETdmxCHANNEL(mPROG, CNT, 1, 4, False).ToString()
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "to ", False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Window size: " & GETdmxCHANNEL(mPROG, CNT, 3, 6, True).ToString()
                    'option 7 may include option for no HSV2RGB
                    If DMXFACEconsole.DMXface.Version >= 5.21F Then
                        ' From 5.21 on, 170 and 187 in OPoption(6) select two other modes. Any
                        ' other byte, and any firmware below 5.21, shows channel-by-channel
                        ' checking, so column 4 is always written.
                        If mPROG.LINE(CNT).OPoption(6) = 170 Then
                            'option with NO HSV2RGB command
                            TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Move all at change"
                        ElseIf mPROG.LINE(CNT).OPoption(6) = 187 Then
                            TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Clear DMX.IN change flags only"
                        Else
                            'fill change flags, check channel by channel
                            TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Check channel by channel"
                        End If
                    Else
                        'fill change flags, check channel by channel
                        TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Check channel by channel"
                    End If

                    TEXT_EXIT(mPROG, CNT)
                ' The three opcodes listed are _o0, _o2 and _o3, each with one operator. The
                ' layout is the DMX.In channel in column 1, the operator in 2, the value in 3 and
                ' the jump target in 4.
                Case OPCODES.IF_DMXin_value_o0, OPCODES.IF_DMXin_value_o2, OPCODES.IF_DMXin_value_o3
                    ' The DMX.In channel is a number from GETdmxCHANNEL with the pair 1, 4, not an
                    ' object name, so it is joined to the "DMX.In:" text.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "DMX.In:" & GETdmxCHANNEL(mPROG, CNT, 1, 4, False).ToString()
                    Select Case mPROG.LINE(CNT).OPcode
                        Case OPCODES.IF_DMXin_value_o0
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "="
                        Case OPCODES.IF_DMXin_value_o2
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = ">"
                        Case OPCODES.IF_DMXin_value_o3
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "<"
                    End Select
                    ' The & operator turns the option byte into its decimal text, so 200 shows
                    ' "Value 200".
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Value " & mPROG.LINE(CNT).OPoption(1)
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The DMX.In channel number is in column 1 and the output object, from the pair 2,
                ' 5, in column 2. The jump target from OPoption(2) is in column 3.
                Case OPCODES.IF_DMXin_equal_DMXout
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "DMX.In:" & GETdmxCHANNEL(mPROG, CNT, 1, 4, False).ToString()
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The scene to stop comes from OPoption(0). OPoption(1) decides whether a timer is
                ' reset as well.
                Case OPCODES.STOP_scene_fading
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    ' The scene object text has no prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' 0 means no timer reset; any other value is printed unchanged as the timer
                    ' number.
                    If mPROG.LINE(CNT).OPoption(1) = 0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "No Timer reset"
                    Else
                        ' The timer number is printed as the raw byte, not turned into a TIMER
                        ' object, so 3 shows "Reset timer 3".
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Reset timer " & mPROG.LINE(CNT).OPoption(1)
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' Three full 16-bit object numbers are read directly from the option pairs 0/1,
                ' 2/3 and 4/5, high byte first, with no conversion helper. OPoption(6) holds the
                ' mode and the limit.
                Case OPCODES.DIFFERENTIAL_control
                    ' Q is reused for all three objects. Each read starts by assigning the high
                    ' byte, so nothing is carried over from the previous object.
                    Dim Q As Integer
                    'set object H
                    Q = mPROG.LINE(CNT).OPoption(0)
                    ' Q is an Integer, so a high byte shifted by 8 plus a low byte stays in
                    ' 0..65535. For example, &H09 and &H00 give 2304.
                    Q = (Q << 8) + mPROG.LINE(CNT).OPoption(1)
                    ' The prefixes "SET: ", "IS: " and "OUT: " label the three objects in columns
                    ' 1 to 3.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(Q, False, "SET: ", False)
                    'is object H
                    Q = mPROG.LINE(CNT).OPoption(2)
                    ' The second object comes from options 2 and 3 in the same high-then-low
                    ' order.
                    Q = (Q << 8) + mPROG.LINE(CNT).OPoption(3)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(Q, False, "IS: ", False)
                    'out object H
                    Q = mPROG.LINE(CNT).OPoption(4)
                    Q = (Q << 8) + mPROG.LINE(CNT).OPoption(5)
                    ' The third object comes from options 4 and 5.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(Q, False, "OUT: ", False)
                    ' X is filled by either branch below, so column 4 is always written.
                    Dim X As String = ""
                    ' Bit 7 of OPoption(6) chooses absolute or relative, and the lower seven bits
                    ' are the limit 0..127. So &H85 shows "Absolute,Limit:5" and &H05 shows
                    ' "Relative,Limit:5".
                    If (mPROG.LINE(CNT).OPoption(6) And 128) Then 'set bit 8
                        ' And 127 removes the mode bit, so the shown limit ranges from 0 to 127.
                        X = "Absolute,Limit:" & (mPROG.LINE(CNT).OPoption(6) And 127).ToString 'set bit 8=0
                    Else
                        X = "Relative,Limit:" & (mPROG.LINE(CNT).OPoption(6) And 127).ToString 'set bit 8=0
                    End If
                    ' Mode and limit share one cell, column 4.
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = X
                    TEXT_EXIT(mPROG, CNT)
                ' The input port is a plain offset from PORTin1, not a PortOldToObject conversion.
                ' The setpoint and output channels come from the pairs 2, 4 and 3, 5.
                Case OPCODES.REGULATE_by_inport
                    ' OPoption(0) is an offset from PORTin1, so 0 is PORTin1.
                    objNR = CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.PORTin1)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The setpoint channel is shown with the "Setpoint " prefix in column 2.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Setpoint ", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "Output ", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The two operands come from the pairs 1, 4 and 2, 5 and the product destination
                ' from 3, 6, the same pairs as ADD_DMXout_CHANNELS.
                Case OPCODES.MULTIPLY_DMXout_channels
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "A: ", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "B: ", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 6, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "AxB-> ", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Column 1 is a literal value taken from OPoption(0). The subtracted channel comes
                ' from the pair 2, 4 and the destination from 3, 5.
                Case OPCODES.SUB_DMXout_from_value
                    ' The value is the raw option byte, printed without a sign.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Value:" & mPROG.LINE(CNT).OPoption(0).ToString
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "Value-DMX to ", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The first object uses True as the last argument of GETdmxOBJECTfromCODE, as
                ' IF_DMXin_changed and DMXin_to_scene_submaster do. The second object and the jump
                ' target follow the usual 2, 5 pair and OPoption(2).
                Case OPCODES.IF_DMXin_nonequal_DMXout
                    ' This is one of three calls in this routine that pass True as the last
                    ' argument; all the others pass False.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, True)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' This case and the ones below start with a firmware gate. When the version is too
                ' low, a message is shown and the line is skipped.
                Case OPCODES.IF_DMXout_values_non_zero
                    ' On older firmware Continue For skips the rest of this iteration. TEXT_EXIT
                    ' is not called, and the row keeps only the name written by
                    ' CMD_TO_TEXT_BUFFER.
                    If DMXFACEconsole.DMXface.Version < 4.94F Then
                        ' The message box appears once for every such line, each time a program is
                        ' converted, so a program with several gated lines raises several
                        ' messages.
                        MsgBox("Interface Rev. <4.94 does not support command '" & COMMAND_LIST(52) & "'")
                        ' Continue For moves straight on to the next CNT, leaving columns 1 to 3
                        ' of this row as they were.
                        Continue For
                    End If
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Window size:" & GETdmxCHANNEL(mPROG, CNT, 2, 5, True).ToString
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The gate works as in the case above. After it, the source, destination and
                ' window size fill columns 1 to 3.
                Case OPCODES.COPY_DMXout_window
                    ' This gate names the command through COMMAND_LIST indexed by the line's own
                    ' opcode.
                    If DMXFACEconsole.DMXface.Version < 4.94F Then
                        MsgBox("Interface Rev. <4.94 does not support command '" & COMMAND_LIST(mPROG.LINE(CNT).OPcode) & "'")
                        Continue For
                    End If
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "from ", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 5, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "to ", False)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Window size:" & GETdmxCHANNEL(mPROG, CNT, 3, 6, True).ToString
                    TEXT_EXIT(mPROG, CNT)
                ' Same 4.94 gate. The start channel, window size and fill value go to columns 1, 2
                ' and 3.
                Case OPCODES.FILL_DMXout_WINDOW
                    If DMXFACEconsole.DMXface.Version < 4.94F Then
                        MsgBox("Interface Rev. <4.94 does not support command '" & COMMAND_LIST(mPROG.LINE(CNT).OPcode) & "'")
                        Continue For
                    End If
                    ' The start channel uses the pair 1, 4, the same as the zero and non-zero
                    ' window tests.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Start ", False)
                    ' The window size comes from GETdmxCHANNEL with the pair 2, 5 and True.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Window size:" & GETdmxCHANNEL(mPROG, CNT, 2, 5, True).ToString
                    ' The fill value is the raw OPoption(2) byte, joined with &.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Value:" & mPROG.LINE(CNT).OPoption(2)
                    TEXT_EXIT(mPROG, CNT)
                ' Same 4.94 gate. The changed-channel object goes to column 1 and the jump target
                ' from OPoption(1) to column 2.
                Case OPCODES.IF_DMXin_changed
                    If DMXFACEconsole.DMXface.Version < 4.94F Then
                        MsgBox("Interface Rev. <4.94 does not support command '" & COMMAND_LIST(mPROG.LINE(CNT).OPcode) & "'")
                        Continue For
                    End If
                    ' The channel uses the pair 1, 3 with True as the last argument, like the
                    ' first operand of IF_DMXin_nonequal_DMXout.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, True)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The jump target sits in OPoption(1) here, because this command has only one
                    ' operand.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(1), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' After the 4.95 gate nothing beyond the name is written; the command has no
                ' arguments.
                Case OPCODES.RESET_all_TRIGGERS
                    ' 4.95 is the minimum for both reset-all commands, one step above the 4.94
                    ' gate of the window commands.
                    If DMXFACEconsole.DMXface.Version < 4.95F Then
                        MsgBox("Interface Rev. <4.95 does not support command '" & COMMAND_LIST(mPROG.LINE(CNT).OPcode) & "'")
                        Continue For
                    End If
                    ' TEXT_EXIT is still called for this row, even though no column was filled.
                    TEXT_EXIT(mPROG, CNT)
                ' RESET_all_TIMERS mirrors RESET_all_TRIGGERS, with the same gate and no columns.
                Case OPCODES.RESET_all_TIMERS
                    If DMXFACEconsole.DMXface.Version < 4.95F Then
                        MsgBox("Interface Rev. <4.95 does not support command '" & COMMAND_LIST(mPROG.LINE(CNT).OPcode) & "'")
                        Continue For
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The scene comes from OPoption(0) and the brightness step from OPoption(1), shown
                ' with a sign in column 2.
                Case OPCODES.ADD_brightness_with_scene
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Use scene ", False)
                    ' The amount is the raw byte joined with &, so 10 shows "+10".
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "+" & mPROG.LINE(CNT).OPoption(1)
                    TEXT_EXIT(mPROG, CNT)
                ' SUB_brightness_with_scene mirrors the add case above, with "-".
                Case OPCODES.SUB_brightness_with_scene
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Use scene ", False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "-" & mPROG.LINE(CNT).OPoption(1)
                    TEXT_EXIT(mPROG, CNT)
                ' Only column 1 is filled, with the jump target taken from OPoption(0).
                Case OPCODES.IF_DMXin_has_no_signal
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Four opcodes share one layout: timer in column 1, duration in column 2 and jump
                ' target in column 3. The timer number comes either from OPoption(4) or from the
                ' opcode.
                Case OPCODES.SET_TIMER, OPCODES.SET_TIMER6, OPCODES.SET_TIMER7, OPCODES.SET_TIMER8
                    ' The jump target is written to column 3 before the other columns. Each step
                    ' writes its own column, so the order does not change the result.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' OPoption(0):OPoption(1) is a 16-bit count of twentieths of a second. &H01,
                    ' &H2C = 300 shows as 15 Sec. The text is rounded to one decimal.
                    Dim SPEED_SECS As Single = (mPROG.LINE(CNT).OPoption(0) * 256 + mPROG.LINE(CNT).OPoption(1)) / 20
                    ' The multiplication by 256 happens before the division, so the full 16-bit
                    ' count is divided. 1 gives 0.05 and shows "0.1 Sec." after rounding to one
                    ' decimal.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = Math.Round(SPEED_SECS, 1).ToString() & " Sec."
                    ' TimerNr is only declared here; in the Else branch exactly one of the four
                    ' opcode tests matches, given the four opcodes admitted by this Case.
                    Dim TimerNr As Integer
                    'Option 3=0xAA indicates that timer number directly follws as 4th option
                    If mPROG.LINE(CNT).OPoption(3) = 170 Then '0xAA
                        TimerNr = mPROG.LINE(CNT).OPoption(4)
                    Else
                        ' Without the &HAA marker the opcode fixes the timer: SET_TIMER shows
                        ' TIMER1+4, SET_TIMER6 TIMER1+5, SET_TIMER7 TIMER1+6 and SET_TIMER8
                        ' TIMER1+7.
                        If mPROG.LINE(CNT).OPcode = OPCODES.SET_TIMER Then TimerNr = 4
                        If mPROG.LINE(CNT).OPcode = OPCODES.SET_TIMER6 Then TimerNr = 5
                        If mPROG.LINE(CNT).OPcode = OPCODES.SET_TIMER7 Then TimerNr = 6
                        If mPROG.LINE(CNT).OPcode = OPCODES.SET_TIMER8 Then TimerNr = 7
                    End If
                    ' With the marker, OPoption(4)=2 shows TIMER1+2. The sum is an Integer and
                    ' goes straight to OBJECTtoTEXT.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(TimerNr + CUShort(ObjectNr.TIMER1), False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The jump target comes from OPoption(2), the DMX source channel from the pair 2,
                ' 4 and the timer from OPoption(0) as an offset from TIMER1.
                Case OPCODES.SET_TIMER_by_DMXout
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "From ", False)
                    ' OPoption(0) is a plain offset, so 0 shows TIMER1, matching RESET_TIMER.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.TIMER1), UInt16), False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The index channel uses the pair 1, 3 and the submaster the pair 2, 4. The fade
                ' marker and fade byte sit one option later than in SCENE_with_SUBMASTER.
                Case OPCODES.SCENE_indexed_SUBMASTER
                    ' The "Index " prefix marks column 1 as the channel that selects the scene.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Index ", False)
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Submstr ", False)
                    ' Same rule as SCENE_with_SUBMASTER, shifted one option along: the marker is
                    ' in OPoption(4) and the fade byte in OPoption(5).
                    If DMXFACEconsole.DMXface.Version > 5.15F Then
                        ' As in SCENE_with_SUBMASTER, only &H11 selects an explicit fade, and at
                        ' 5.15 or below column 3 is left as it was.
                        If mPROG.LINE(CNT).OPoption(4) <> &H11 Then
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Scene fadetime"
                        Else
                            'output Fadetime
                            Dim Speedtext As String = ""
                            Dim Mytime As Integer = mPROG.LINE(CNT).OPoption(5)
                            ' The same byte-to-text conversion is used as in SCENE_with_SUBMASTER,
                            ' here reading OPoption(5).
                            Speedtext = DMXFACEconsole.DMXface.GetFadeStringFromByte165(CType(Mytime, Byte))
                            ' This label has a space after the colon, unlike the one in
                            ' SCENE_with_SUBMASTER.
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Fadetime: " & Speedtext
                        End If
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The timer is an offset from TIMER1 in OPoption(0), and the jump target sits in
                ' OPoption(1).
                Case OPCODES.IF_TIMER_is_active
                    ' The sum is passed to OBJECTtoTEXT without being cast to UInt16, unlike
                    ' RESET_TIMER.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(mPROG.LINE(CNT).OPoption(0) + CUShort(ObjectNr.TIMER1), False, "", False)
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(1), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The layout matches IF_DMXout_values_non_zero, but the firmware gate is version
                ' 5.
                Case OPCODES.IF_DMXout_values_are_zero
                    ' A version below 5 skips the line in the same way as the other gates.
                    If DMXFACEconsole.DMXface.Version < 5 Then
                        MsgBox("Interface Rev. <5.00 does not support command '" & COMMAND_LIST(OPCODES.IF_DMXout_values_are_zero) & "'")
                        Continue For
                    End If
                    ' The start channel uses the pair 1, 4 and the window size the pair 2, 5, as
                    ' in the non-zero test.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 4, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The window size passes True as its last argument, like every window size in
                    ' this routine.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Window size:" & GETdmxCHANNEL(mPROG, CNT, 2, 5, True).ToString
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The mode in OPoption(1) chooses RESET, START or STOP. Only START names a
                ' timeline in column 2.
                Case OPCODES.TIMELINE_player
                    ' Below 5.02 the line is skipped and only its name stays in the row.
                    If DMXFACEconsole.DMXface.Version < 5.02F Then
                        MsgBox("Interface Rev. <5.02 does not support command '" & COMMAND_LIST(OPCODES.TIMELINE_player) & "'")
                        Continue For
                    End If
                    ' Only 0..2 are named; any other value leaves column 1 untouched. Column 2 is
                    ' filled only for START, with OPoption(0) counted from Timelines.
                    Select Case mPROG.LINE(CNT).OPoption(1)
                        ' 0 shows RESET and writes nothing else.
                        Case 0
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "RESET"
                        Case 1
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "START"
                            ' The timeline is an offset from Timelines, so OPoption(0)=0 shows
                            ' Timelines itself.
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(CUShort(ObjectNr.Timelines + mPROG.LINE(CNT).OPoption(0)), False, "", False)
                        Case 2
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "STOP"
                    End Select
                    TEXT_EXIT(mPROG, CNT)
                ' The watched channel comes from the pair 1, 3. Column 2 is either a window object
                ' built from &H5000 or a one-byte target, chosen by OPoption(3).
                Case OPCODES.IF_DMXout_changed
                    If DMXFACEconsole.DMXface.Version < 5.03F Then
                        MsgBox("Interface Rev. < 5.04 does not support command '" & COMMAND_LIST(OPCODES.IF_DMXout_changed) & "'")
                        Continue For
                    End If
                    ' The watched channel is shown in column 1 with no prefix.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 1, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' Option 3 = 32 picks an object counted from &H5000 with a 1-based
                    ' OPoption(1): 1 gives &H5000 and 2 gives &H5001. Any other option 3 treats
                    ' OPoption(1) as a one-byte target.
                    If mPROG.LINE(CNT).OPoption(3) = 32 Then
                        'dmxIO WINDOW was selected -> taken from sentence
                        objNR = CType((CUShort(&H5000) + CUShort(mPROG.LINE(CNT).OPoption(1))) - 1S, UInt16)
                        ' Both branches write column 2, so it is always filled for this command.
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    Else
                        'IO01..IOxx change selected
                        objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(1), ObjectNr.ALLOFF)
                        ' Without the value 32 in OPoption(3), the same OPoption(1) byte goes
                        ' through CallOldToObject.
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The scene comes from OPoption(0) and the channel from the pair 2, 3 with True as
                ' the last argument.
                Case OPCODES.DMXin_to_scene_submaster
                    If DMXFACEconsole.DMXface.Version < 5.03F Then
                        MsgBox("Interface Rev. < 5.04 does not support command '" & COMMAND_LIST(OPCODES.DMXin_to_scene_submaster) & "'")
                        Continue For
                    End If
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(0), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Use scene ", False)
                    ' This is the third call in this routine that passes True as the last argument
                    ' of GETdmxOBJECTfromCODE.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 3, False, True)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)

                ' The drive is an offset from LCDsendDrive1 and goes to column 1. The target in
                ' OPoption(1) goes to column 2.
                Case OPCODES.SEND_LCDPAGE
                    If DMXFACEconsole.DMXface.Version < 5.05F Then
                        MsgBox("Interface Rev. < 5.05 does not support command '" & COMMAND_LIST(OPCODES.SEND_LCDPAGE) & "'")
                        Continue For
                    End If
                    ' OPoption(0) is an offset from LCDsendDrive1.
                    objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.LCDsendDrive1), UInt16)
                    ' OPoption(0)=0 shows LCDsendDrive1 itself.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' &HAA and &HBB are reserved targets; every other value is taken as an LCD
                    ' address.
                    If mPROG.LINE(CNT).OPoption(1) = &HAA Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "to sender"
                    ElseIf mPROG.LINE(CNT).OPoption(1) = &HBB Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "to changer of busstate"
                    Else
                        ' Any value other than &HAA and &HBB is shown as a number after the
                        ' address text.
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "to LCD address" & mPROG.LINE(CNT).OPoption(1).ToString()
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The port comes from PortOldToObject with False, where the analog compare and
                ' move cases pass True. The new state is taken from OPoption(1).
                Case OPCODES.SET_INPORT
                    If DMXFACEconsole.DMXface.Version < 5.1F Then
                        MsgBox("Interface Rev. < 5.10 does not support command '" & COMMAND_LIST(OPCODES.SET_INPORT) & "'")
                        Continue For
                    End If
                    'analog in and output use OBJECTS from 2304
                    objNR = PortOldToObject(mPROG.LINE(CNT).OPoption(0), False)
                    ' Column 1 holds the port and column 2 the state text.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' Any nonzero value counts as ON; only 0 is OFF.
                    If mPROG.LINE(CNT).OPoption(1) <> 0 Then
                        ' For example, 1 and 255 both show "to ON (=1)".
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "to ON (=1)"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "to OFF (=0)"
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The port here is an offset from InportRAM1 and does not go through
                ' PortOldToObject as SET_INPORT does. The jump target comes from OPoption(2).
                Case OPCODES.IF_INPORT
                    If DMXFACEconsole.DMXface.Version < 5.1F Then
                        MsgBox("Interface Rev. < 5.10 does not support command '" & COMMAND_LIST(OPCODES.IF_INPORT) & "'")
                        Continue For
                    End If
                    'analog in and output use OBJECTS from 2304
                    objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.InportRAM1), UInt16)
                    ' OPoption(0)=0 shows InportRAM1 itself.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' Any nonzero value counts as ON; only 0 is OFF.
                    If mPROG.LINE(CNT).OPoption(1) <> 0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "is ON (=1)"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "is OFF (=0)"
                    End If
                    ' The jump target goes to column 3, after the port and the state text.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The source is in OPoption(0), the destination buffer offset in OPoption(1), the
                ' position in OPoption(2), the length in OPoption(3) and the terminator in
                ' OPoption(4).
                Case OPCODES.SUBSTRING
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.SUBSTRING) & "'")
                        Continue For
                    End If
                    ' mychar is set to CharBufferA first and is then always replaced by one of the
                    ' two branches below.
                    Dim mychar As UInt16 = CUShort(ObjectNr.CharBufferA)
                    ' &H80 selects LastReceived instead of a buffer. Any other value is an offset
                    ' from CharBufferA, so 0 is CharBufferA itself.
                    If mPROG.LINE(CNT).OPoption(0) = &H80 Then
                        'last received object
                        mychar = CUShort(ObjectNr.LastReceived)
                    Else
                        'CharBuffer content
                        mychar = CType(CUShort(ObjectNr.CharBufferA) + CUShort(mPROG.LINE(CNT).OPoption(0)), UInt16)
                    End If
                    ' The source gets the "from " prefix and the destination the "to " prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(mychar, False, "from ", False)
                    ' The destination is always an offset from CharBufferA. The &H80 rule applies
                    ' only to the source.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(CType(CUShort(ObjectNr.CharBufferA) + CUShort(mPROG.LINE(CNT).OPoption(1)), UInt16), False, "to ", False)
                    ' The position is stored 0-based and shown 1-based, so 0 shows "Position:1".
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Position:" & (mPROG.LINE(CNT).OPoption(2) + 1).ToString()
                    ' The length is printed as stored, with no 1-based shift, unlike the position.
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Length:" & mPROG.LINE(CNT).OPoption(3).ToString()
                    If DMXFACEconsole.DMXface.Version >= 5.12F Then
                        ' &HFF means no terminator; any other byte is shown through
                        ' VISIBLEofASCII.
                        If mPROG.LINE(CNT).OPoption(4) = &HFF Then
                            TEXT_BUFFER(Index).TEXT(CNT, 5).Text = "No termination"
                        Else
                            TEXT_BUFFER(Index).TEXT(CNT, 5).Text = "Termination:" & VISIBLEofASCII(mPROG.LINE(CNT).OPoption(4), False)
                        End If
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 5).Text = ""
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' CUTSTRING has no &H80 rule: OPoption(0) is always an offset from CharBufferA.
                ' OPoption(1) picks the side and OPoption(2) the length.
                Case OPCODES.CUTSTRING
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.CUTSTRING) & "'")
                        Continue For
                    End If
                    ' The buffer object is shown without a prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(CType(CUShort(ObjectNr.CharBufferA) + CUShort(mPROG.LINE(CNT).OPoption(0)), UInt16), False, "", False)
                    ' Any nonzero byte means the right side; only 0 means the left.
                    If mPROG.LINE(CNT).OPoption(1) <> 0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Right side"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Left side"
                    End If
                    ' The length is the raw option byte.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Length:" & mPROG.LINE(CNT).OPoption(2).ToString
                    TEXT_EXIT(mPROG, CNT)
                ' FILLSTRING shares its first three columns with CUTSTRING and adds the fill byte,
                ' shown through VISIBLEofASCII, in column 4.
                Case OPCODES.FILLSTRING
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.FILLSTRING) & "'")
                        Continue For
                    End If
                    ' As in CUTSTRING, OPoption(0) is always an offset from CharBufferA.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(CType(CUShort(ObjectNr.CharBufferA) + CUShort(mPROG.LINE(CNT).OPoption(0)), UInt16), False, "", False)
                    If mPROG.LINE(CNT).OPoption(1) <> 0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Right side"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Left side"
                    End If
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Length:" & mPROG.LINE(CNT).OPoption(2).ToString
                    ' The fill byte is passed to VISIBLEofASCII with False, the same second
                    ' argument used for terminators and compared characters.
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Fill Byte:" & VISIBLEofASCII(mPROG.LINE(CNT).OPoption(3), False)
                    TEXT_EXIT(mPROG, CNT)
                ' The layout is the buffer in column 1, the position in 2, the operator in 3, the
                ' character in 4 and the jump target in 5. The target comes from OPoption(4).
                Case OPCODES.IF_STRING_character
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.IF_STRING_character) & "'")
                        Continue For
                    End If
                    ' mychar starts at CharBufferA and is always replaced by one of the branches
                    ' below.
                    Dim mychar As UInt16 = CUShort(ObjectNr.CharBufferA)
                    ' Same &H80 rule as in SUBSTRING: LastReceived, otherwise an offset from
                    ' CharBufferA.
                    If mPROG.LINE(CNT).OPoption(0) = &H80 Then
                        'last received object
                        mychar = CUShort(ObjectNr.LastReceived)
                    Else
                        'CharBuffer content
                        mychar = CType(CUShort(ObjectNr.CharBufferA) + CUShort(mPROG.LINE(CNT).OPoption(0)), UInt16)
                    End If
                    ' The "in " prefix marks the buffer being searched.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(mychar, False, "in ", False)
                    ' The position is stored 0-based and shown 1-based.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Position:" & (mPROG.LINE(CNT).OPoption(1) + 1).ToString()
                    ' Any nonzero OPoption(2) means not equal; only 0 means equal.
                    If mPROG.LINE(CNT).OPoption(2) <> 0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "<>"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "="
                    End If
                    ' The character is shown through VISIBLEofASCII, the same way as the
                    ' terminator and fill bytes.
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = VISIBLEofASCII(mPROG.LINE(CNT).OPoption(3), False)
                    ' The jump target is in OPoption(4) because options 0 to 3 are already used.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(4), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 5).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The buffer is in column 1, the operator from COMMAND_OPTS in column 2, the
                ' length in column 3 and the jump target from OPoption(3) in column 4.
                Case OPCODES.IF_STRING_length
                    'detect character in CharBuffer/LastObject and return length of string
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.IF_STRING_length) & "'")
                        Continue For
                    End If
                    ' mychar starts at CharBufferA and is always replaced by one of the branches
                    ' below.
                    Dim mychar As UInt16 = CUShort(ObjectNr.CharBufferA)
                    ' Same &H80 rule as in SUBSTRING: LastReceived, otherwise an offset from
                    ' CharBufferA.
                    If mPROG.LINE(CNT).OPoption(0) = &H80 Then
                        'last received object
                        mychar = CUShort(ObjectNr.LastReceived)
                    Else
                        'CharBuffer content
                        mychar = CType(CUShort(ObjectNr.CharBufferA) + CUShort(mPROG.LINE(CNT).OPoption(0)), UInt16)
                    End If
                    ' The buffer object is shown without a prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(mychar, False, "", False)
                    ' The bound check leaves column 2 unwritten when OPoption(1) is outside
                    ' COMMAND_OPTS.
                    If mPROG.LINE(CNT).OPoption(1) < COMMAND_OPTS.Count Then
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = COMMAND_OPTS(mPROG.LINE(CNT).OPoption(1))
                    End If
                    ' The length is joined as the raw byte, so 12 shows "Length: 12".
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Length: " & mPROG.LINE(CNT).OPoption(2)
                    ' The jump target sits in OPoption(3) here, the first unused option.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(3), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' Only column 1 is filled, with the sequence object from OPoption(0).
                Case OPCODES.PLAY_SEQUENCE
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.PLAY_SEQUENCE) & "'")
                        Continue For
                    End If
                    ' Sequence numbers are stored 1-based, so OPoption(0)=1 maps to DMXsequences1.
                    objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(0)) - 1S + CUShort(ObjectNr.DMXsequences1), UInt16)
                    ' For example, OPoption(0)=3 shows DMXsequences1+2.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The sequence is shown in column 1, the destination buffer in column 2 and the
                ' write mode from OPoption(2) in column 3.
                Case OPCODES.SEQUENCE_to_CharBuffer
                    If DMXFACEconsole.DMXface.Version < 5.12F Then
                        MsgBox("Interface Rev. <5.12 does not support command '" & COMMAND_LIST(OPCODES.SEQUENCE_to_CharBuffer) & "'")
                        Continue For
                    End If
                    ' Here the sequence number sits in OPoption(1) and is 1-based as well, while
                    ' OPoption(0) is the CharBuffer offset.
                    objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(1)) - 1S + CUShort(ObjectNr.DMXsequences1), UInt16)
                    ' OPoption(1)=1 shows DMXsequences1 itself.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' The buffer offset in OPoption(0) is 0-based, so 0 shows CharBufferA, unlike
                    ' the 1-based sequence number.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.CharBufferA), UInt16), False, "to ", False)
                    ' Only &HAA appends; every other value writes from the start of the buffer.
                    If mPROG.LINE(CNT).OPoption(2) = &HAA Then '170
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "append to existing"
                    Else
                        TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "to buffer start"
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' This command has no firmware gate. Column 1 is the source, column 2 the
                ' position, column 3 the conversion mode and column 4 the target.
                Case OPCODES.STRING_convert
                    'used for DMXout,HEXvalx2 to Bytvalue or Hex
                    If mPROG.LINE(CNT).OPoption(0) = &H80 Then
                        'last received object
                        TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "from LAST RECEIVED"
                    Else
                        'ByteBuffer content VelvaLin1+X (from fix offset 40960)
                        TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(CType(CUShort(mPROG.LINE(CNT).OPoption(0)) + CUShort(ObjectNr.CharBufferA), UInt16), False, "from ", False)
                    End If
                    ' The position is stored 0-based and shown 1-based.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Position:" & (mPROG.LINE(CNT).OPoption(1) + 1).ToString
                    ' The conversion mode text comes from the OPT85_ strings, chosen by the raw
                    ' OPoption(2).
                    Select Case mPROG.LINE(CNT).OPoption(2)
                        Case 0
                            ' Codes 0 to 4 each map to their own fixed text.
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_BYTEtoBYTE
                        Case 1
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_HEXtoBYTE
                        Case 2
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_DEZIMALtoBYTE
                        Case 3
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_DEZIMALtoWORD
                        Case 4
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_OSCFLOATtoBYTE
                        ' Case 8 To 23 matches both ends, so exactly sixteen codes reach this
                        ' branch.
                        Case 8 To 23
                            ' Codes 8..23 are back-conversions, numbered 1..16 in the text, so 8
                            ' shows 1 and 23 shows 16. Codes 5..7, 24..31 and anything above 34
                            ' show as illegal.
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_BACKconvert & " " & (mPROG.LINE(CNT).OPoption(2) - 7)
                        ' Codes 32 to 34 are the only accepted values above 23.
                        Case 32
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_sBYTEto
                        Case 33
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_sWORDto
                        Case 34
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OPT85_sINTto
                        ' Any code not listed above, such as 5 or 40, shows "illegal option".
                        Case Else
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "illegal option"
                    End Select
                    ' The target comes back as a plain number. At or above CharBufferA it is used
                    ' directly as the object; below that it is an offset from PORTout1.
                    Dim SC16 As Integer = GETdmxCHANNEL(mPROG, CNT, 5, 4, True) 'Bit 7 indicates VelvaLin1 object
                    ' The target number comes from GETdmxCHANNEL with the pair 5, 4 and True. The
                    ' comparison decides whether it is an object number or a port offset.
                    If SC16 >= ObjectNr.CharBufferA Then
                        TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(SC16, False, "to ", False)
                    Else
                        ' For example, a returned 3 that is below CharBufferA shows the object
                        ' PORTout1+3.
                        TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(SC16 + ObjectNr.PORTout1, False, "to ", False)
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' The sub-command is stored in TEXT_BUFFER(Index).SUBcommand(CNT) and the row is
                ' named a second time with it. The row thus gets CMD_TO_TEXT_BUFFER twice, once
                ' with -1 and once here.
                Case OPCODES.SCENE_FX_command
                    ' Only 1 up to FX_SUBCOMMANDS.Count - 1 is kept. Both 0 and any out-of-range
                    ' value store 0.
                    If mPROG.LINE(CNT).OPoption(0) > 0 And mPROG.LINE(CNT).OPoption(0) < FX_SUBCOMMANDS.Count Then
                        ' Out-of-range bytes are stored as 0, so SUBcommand(CNT) always stays a
                        ' valid index into FX_SUBCOMMANDS.
                        TEXT_BUFFER(Index).SUBcommand(CNT) = mPROG.LINE(CNT).OPoption(0)
                    Else
                        TEXT_BUFFER(Index).SUBcommand(CNT) = 0
                    End If
                    ' This call uses the stored and clamped sub-command, while the Select below
                    ' uses the raw byte.
                    CMD_TO_TEXT_BUFFER(Index, CNT, COMMAND_LIST(mPROG.LINE(CNT).OPcode), TEXT_BUFFER(Index).SUBcommand(CNT))
                    ' The Select tests the raw OPoption(0). A byte that matches no FX index leaves
                    ' columns 1 to 4 as they were, but TEXT_EXIT still runs.
                    Select Case mPROG.LINE(CNT).OPoption(0)
                        ' The START sub-command writes only its name; it has no further columns.
                        Case FX_idx_START 'start fx command
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_idx_START)
                        Case FX_IDX_MIRROR
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_MIRROR)
                            ' OPoption(1) is the high byte and OPoption(2) the low byte. &H12 and
                            ' &H34 show "0x1234", and Hex drops leading zeros, so &H00 and &H0F
                            ' show "0xF".
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "0x" & Hex((CInt(mPROG.LINE(CNT).OPoption(1)) << 8) + mPROG.LINE(CNT).OPoption(2))
                        ' The scene comes from OPoption(2) through CallOldToObject, and
                        ' OPoption(3) decides whether the scene is shown.
                        Case FX_IDX_COPY_SCENE
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_COPY_SCENE)
                            objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                            ' Any nonzero OPoption(3) suppresses showing the scene.
                            If mPROG.LINE(CNT).OPoption(3) > 0 Then
                                ' For example, OPoption(3)=1 gives "dont show scene" and 0 gives
                                ' "and show scene".
                                TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "dont show scene"
                            Else
                                TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "and show scene"
                            End If
                        ' The indexed form takes its scene from the pair 3, 2 instead of a
                        ' one-byte scene number. The show flag is the same.
                        Case FX_IDX_COPY_SCENE_INDEXED
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_COPY_SCENE_INDEXED)
                            ' The pair is given in the order 3, 2 here. The FX sub-commands all
                            ' use the lower number second, unlike most other cases.
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 2, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Scene from:", False)
                            If mPROG.LINE(CNT).OPoption(3) > 0 Then
                                TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "dont show scene"
                            Else
                                TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "and show scene"
                            End If
                        ' The start and end channels come from the pairs 3, 2 and 5, 4.
                        Case FX_IDX_SHIFT
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_SHIFT)
                            ' The start channel goes to column 2 with the "Start:" prefix.
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 2, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Start:", False)
                            ' The end channel goes to column 3 with the "End:" prefix.
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 5, 4, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "End:", False)
                        ' The scene comes from OPoption(2), the shift source from the pair 5, 4
                        ' and the layer option from the low two bits of OPoption(5).
                        Case FX_IDX_COPY_LAYER
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_COPY_LAYER)
                            objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(2), ObjectNr.ALLOFF)
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                            ' The pair 5, 4 is shared with the SHIFT end channel and the indexed
                            ' copy-layer case.
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 5, 4, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "Shifts from:", False)
                            ' And 3 keeps the index in 0..3, so FX_LAYEROPTION needs four entries.
                            Dim myidx As Integer = mPROG.LINE(CNT).OPoption(5) And 3
                            ' For example, OPoption(5)=6 keeps only the two low bits, giving 2 and
                            ' FX_LAYEROPTION(2).
                            TEXT_BUFFER(Index).TEXT(CNT, 4).Text = FX_LAYEROPTION(myidx)
                        ' This differs from COPY_LAYER only in the scene: an object from the pair
                        ' 3, 2 instead of OPoption(2).
                        Case FX_IDX_COPY_LAYER_INDEXED
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_COPY_LAYER_INDEXED)
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 2, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Scene from:", False)
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 5, 4, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(objNR, False, "Shifts from:", False)
                            ' Same 0..3 mask as the plain copy-layer case.
                            Dim myidx As Integer = mPROG.LINE(CNT).OPoption(5) And 3
                            TEXT_BUFFER(Index).TEXT(CNT, 4).Text = FX_LAYEROPTION(myidx)
                        ' The start channel comes from the pair 3, 2. The layer channel and the
                        ' channel count are 16-bit values from options 3/4 and 5/6.
                        Case FX_IDX_COPY_CHANNEL
                            TEXT_BUFFER(Index).TEXT(CNT, 1).Text = FX_SUBCOMMANDS(FX_IDX_COPY_CHANNEL)
                            ' The start channel is shown with the "Start Ch:" prefix in column 2.
                            objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 3, 2, False, False)
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "Start Ch:", False)
                            ' OPoption(3) is the high byte, so &H01 and &H00 give 256, which is
                            ' shown as "Layer CH:257".
                            Dim mych As Integer = (CInt(mPROG.LINE(CNT).OPoption(3)) << 8) + mPROG.LINE(CNT).OPoption(4)
                            ' Only the layer channel is shown 1-based; the count below is printed
                            ' as stored.
                            TEXT_BUFFER(Index).TEXT(CNT, 3).Text = ("Layer CH:") & (mych + 1).ToString()
                            ' mych is reused for the count. Options 5 and 6 of 0 and 16 give 16.
                            mych = (CInt(mPROG.LINE(CNT).OPoption(5)) << 8) + mPROG.LINE(CNT).OPoption(6)
                            ' The count is printed without an offset, so 0 shows "Channel
                            ' count:0".
                            TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "Channel count:" & mych.ToString()

                    End Select
                    ' TEXT_EXIT runs for every FX line, whichever sub-command matched.
                    TEXT_EXIT(mPROG, CNT)
                ' This command has no firmware gate. OPoption(1) and OPoption(2) form the seconds,
                ' high byte first, and OPoption(0) carries the sign.
                Case OPCODES.RTC_correction
                    ' CInt before the shift keeps the arithmetic in Integer, so &HFF and &HFF give
                    ' 65535.
                    Dim myTime As Integer = (CInt(mPROG.LINE(CNT).OPoption(1)) << 8) + mPROG.LINE(CNT).OPoption(2)
                    ' Any nonzero OPoption(0) turns the correction negative; the seconds come from
                    ' options 1 and 2.
                    If mPROG.LINE(CNT).OPoption(0) > 0 Then
                        ' For example, OPoption(0)=1 with 0 and 30 shows "-30 Sec."
                        myTime = myTime * (-1)
                    End If
                    ' The seconds are printed as a whole number with no rounding.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = myTime.ToString() & " Sec."
                    TEXT_EXIT(mPROG, CNT)
                ' The index object comes from the pair 2, 1 and the destination from the pair 4,
                ' 3. Both are given higher number first.
                Case OPCODES.Copy_DMX_indexed16
                    If DMXFACEconsole.DMXface.Version < 5.18F Then
                        MsgBox("Interface Rev. <5.18 does not support command '" & COMMAND_LIST(OPCODES.Copy_DMX_indexed16) & "'")
                        Continue For
                    End If
                    ' The "from:" prefix labels the index object in column 1.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 1, False, False) 'first object code is index object
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "from:", False)
                    ' The "to IDX H:L " prefix labels the destination object in column 2.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 4, 3, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "to IDX H:L ", False)
                    TEXT_EXIT(mPROG, CNT)
                ' This command has no firmware gate. Only the index object from the pair 2, 1 is
                ' shown.
                Case OPCODES.SAVE_DMXout_to_indexed_scene
                    ' The pair 2, 1 matches the index object of Copy_DMX_indexed16.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 1, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "IDX from ", False)
                    TEXT_EXIT(mPROG, CNT)
                ' The player state comes from OPoption(2) and goes to column 1; the jump target
                ' comes from OPoption(1) and goes to column 2.
                Case OPCODES.IF_TIMELINE_player
                    If DMXFACEconsole.DMXface.Version < 5.25F Then
                        MsgBox("Interface Rev. <5.25 does not support command '" & COMMAND_LIST(OPCODES.IF_TIMELINE_player) & "'")
                        Continue For
                    End If
                    ' Column 2 is written before column 1; each step writes its own cell, so the
                    ' order does not matter.
                    objNR = CallOldToObject(mPROG.LINE(CNT).OPoption(1), ObjectNr.ALLOFF)
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(objNR, False, "", False)
                    ' speed is read as an Integer so it can be compared and clamped before use as
                    ' an index.
                    Dim speed As Integer = mPROG.LINE(CNT).OPoption(2)
                    ' Every value above 8 maps to entry 9, so TIMELINE_PLAYER_OPTIONS needs ten
                    ' entries. Any stored speed byte then stays within the table.
                    If speed > 8 Then speed = 9 ' 9=not active
                    ' For example, a stored 3 shows TIMELINE_PLAYER_OPTIONS(3), and a stored 200
                    ' shows entry 9.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = TIMELINE_PLAYER_OPTIONS(speed)
                    TEXT_EXIT(mPROG, CNT)

                ' The start object comes from the pair 2, 1, and the window size is a 16-bit
                ' number taken directly from two option bytes.
                Case OPCODES.SET_DMXout_changeflags
                    If DMXFACEconsole.DMXface.Version < 5.26F Then
                        MsgBox("Interface Rev. <5.26 does not support command '" & COMMAND_LIST(OPCODES.SET_DMXout_changeflags) & "'")
                        Continue For
                    End If
                    ' The start object goes to column 1 with the "Start:" prefix.
                    objNR = GETdmxOBJECTfromCODE(mPROG, CNT, 2, 1, False, False)
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(objNR, False, "Start:", False)
                    ' The window size is built from options 3 (high) and 4 (low), counted from 1 as
                    ' SETdmxCHANNELnew does, and the start channel from options 2 and 1.
                    Dim ARGS As Integer = (CInt(mPROG.LINE(CNT).OPoption(2)) << 8) + mPROG.LINE(CNT).OPoption(3)
                    ' ARGS has OPoption(2) as its high byte and OPoption(3) as its low byte, so 1
                    ' and 0 show "Window size:256". No 1 is added.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Window size:" & ARGS
                    TEXT_EXIT(mPROG, CNT)

                ' The length check and the data position are raw bytes. The hour offset is signed
                ' and the CharBuffer output is 1-based with 0 meaning none.
                Case OPCODES.NTP_receive_to_RTC
                    If DMXFACEconsole.DMXface.Version < 5.28F Then
                        MsgBox("Interface Rev. <5.28 does not support command '" & COMMAND_LIST(OPCODES.NTP_receive_to_RTC) & "'")
                        Continue For
                    End If
                    ' Both values are joined as raw bytes, so 48 shows "Verify RX length = 48".
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = "Verify RX length = " & mPROG.LINE(CNT).OPoption(0)
                    ' The data position is shown as stored, with no 1-based shift.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "Data position = " & mPROG.LINE(CNT).OPoption(1)
                    ' myOffset is set by either branch below, so it always holds -128..127.
                    Dim myOffset As Integer
                    ' OPoption(2) is a signed byte in two's complement. &HFE gives &H100 - 254 =
                    ' 2, negated to -2, while &H7F stays 127.
                    If mPROG.LINE(CNT).OPoption(2) And &H80 Then
                        ' &H80 gives &H100 - 128 = 128, which is negated below to -128, the lowest
                        ' offset shown.
                        myOffset = &H100 - CType(mPROG.LINE(CNT).OPoption(2), Integer) '2s complement is negative
                        myOffset = myOffset * (-1)
                    Else
                        myOffset = CType(mPROG.LINE(CNT).OPoption(2), Integer)
                    End If
                    ' The offset is written with an "h" suffix, for example "Offset -2 h".
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = "Offset " & myOffset.ToString() & " h"
                    ' 0 is the only value that turns the output off.
                    If mPROG.LINE(CNT).OPoption(3) = 0 Then
                        TEXT_BUFFER(Index).TEXT(CNT, 4).Text = "No output to CharBuffer"
                    Else
                        ' OPoption(3) is 1-based, with 0 meaning no output: 1 maps to CharBufferA
                        ' and 2 to the next buffer.
                        objNR = CType(CUShort(mPROG.LINE(CNT).OPoption(3) - 1S) + CUShort(ObjectNr.CharBufferA), UInt16)
                        ' For example, OPoption(3)=3 shows CharBufferA+2 with the "Output to "
                        ' prefix.
                        TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(objNR, False, "Output to ", False)
                    End If
                    TEXT_EXIT(mPROG, CNT)
                ' Three 16-bit objects come from option pairs 0/1, 2/3 and 4/5, and the operator
                ' from OPoption(6). The columns read operand, operator, operand, destination.
                Case OPCODES.MATH
                    If DMXFACEconsole.DMXface.Version < 5.31F Then
                        MsgBox("Interface Rev. <5.31 does not support command '" & COMMAND_LIST(OPCODES.MATH) & "'")
                        Continue For
                    End If
                    ' val16b is an Integer reused for all three objects. Each read starts by
                    ' assigning the high byte.
                    Dim val16b As Integer
                    ' MATH, MOVE_OBJECT, IF_OBJECT and CALL_OBJECT store full 16-bit object
                    ' numbers, high byte first, with no CallOldToObject conversion. For example,
                    ' &H01, &H00 gives object 256.
                    val16b = mPROG.LINE(CNT).OPoption(0)
                    ' The high byte is shifted before the low byte is added, giving 0..65535.
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(1)
                    ' The first operand goes to column 1 with no prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(val16b, False, "", False)

                    ' The second operand is read from options 2 and 3 and goes to column 3,
                    ' leaving column 2 for the operator.
                    val16b = mPROG.LINE(CNT).OPoption(2)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(3)
                    ' Columns 1 and 3 both show operand objects with no prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(val16b, False, "", False)

                    val16b = mPROG.LINE(CNT).OPoption(4)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(5)
                    ' The destination from options 4 and 5 is shown with the "to " prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(val16b, False, "to ", False)

                    ' Values 1..3 name SUB, MUL and DIV; 0 and every other value show as ADD. The
                    ' operator sits in column 2, between the operands in columns 1 and 3.
                    Select Case mPROG.LINE(CNT).OPoption(6)
                        ' Only 1, 2 and 3 select another operator, and Case Else writes ADD, so
                        ' column 2 is always filled.
                        Case 1
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "SUB"
                        Case 2
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "MUL"
                        Case 3
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "DIV"
                        Case Else
                            ' For example, 0 and 9 both show ADD.
                            TEXT_BUFFER(Index).TEXT(CNT, 2).Text = "ADD"
                    End Select

                    ' TEXT_EXIT runs after all four columns are set.
                    TEXT_EXIT(mPROG, CNT)
                ' The source comes from options 0/1 and the destination from options 2/3, each a
                ' 16-bit object with the high byte first.
                Case OPCODES.MOVE_OBJECT
                    If DMXFACEconsole.DMXface.Version < 5.31F Then
                        MsgBox("Interface Rev. <5.31 does not support command '" & COMMAND_LIST(OPCODES.MOVE_OBJECT) & "'")
                        Continue For
                    End If

                    ' val16b is reused for both objects. Each read starts from the high byte.
                    Dim val16b As Integer
                    val16b = mPROG.LINE(CNT).OPoption(0)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(1)
                    ' The source goes to column 1 without a prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(val16b, False, "", False)

                    val16b = mPROG.LINE(CNT).OPoption(2)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(3)
                    ' The destination goes to column 2 with the "to " prefix.
                    TEXT_BUFFER(Index).TEXT(CNT, 2).Text = OBJECTtoTEXT(val16b, False, "to ", False)

                    TEXT_EXIT(mPROG, CNT)

                ' The first operand comes from options 0/1, the second from 2/3 and the jump
                ' object from 4/5, all as full 16-bit numbers. The comparison is in OPoption(6).
                Case OPCODES.IF_OBJECT
                    If DMXFACEconsole.DMXface.Version < 5.4F Then
                        MsgBox("Interface Rev. <5.40 does not support command '" & COMMAND_LIST(OPCODES.IF_OBJECT) & "'")
                        Continue For
                    End If
                    Dim val16b As Integer
                    val16b = mPROG.LINE(CNT).OPoption(0)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(1)
                    ' The first operand goes to column 1.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(val16b, False, "", False)

                    ' The comparison byte is held as a Byte before the range test.
                    Dim Y As Byte = mPROG.LINE(CNT).OPoption(6)
                    ' Only 0..7 index COMMAND_OPTS; any other comparison byte leaves column 2
                    ' blank.
                    If Y >= 0 And Y <= 7 Then
                        ' For example, 2 shows COMMAND_OPTS(2), the same table the DMX compare
                        ' cases use.
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = COMMAND_OPTS(Y)
                    Else
                        ' Out-of-range bytes clear column 2 explicitly, so no earlier text stays
                        ' in it.
                        TEXT_BUFFER(Index).TEXT(CNT, 2).Text = ""
                    End If

                    val16b = mPROG.LINE(CNT).OPoption(2)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(3)
                    ' The second operand from options 2 and 3 goes to column 3.
                    TEXT_BUFFER(Index).TEXT(CNT, 3).Text = OBJECTtoTEXT(val16b, False, "", False)

                    val16b = mPROG.LINE(CNT).OPoption(4)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(5)
                    ' The jump object is taken as a full 16-bit number from options 4 and 5, not
                    ' through CallOldToObject.
                    TEXT_BUFFER(Index).TEXT(CNT, 4).Text = OBJECTtoTEXT(val16b, False, "", False)

                    TEXT_EXIT(mPROG, CNT)

                ' Only a 16-bit object from options 0 and 1 is shown, after the 5.40 gate.
                Case OPCODES.CALL_OBJECT
                    If DMXFACEconsole.DMXface.Version < 5.4F Then
                        MsgBox("Interface Rev. <5.40 does not support command '" & COMMAND_LIST(OPCODES.CALL_OBJECT) & "'")
                        Continue For
                    End If
                    Dim val16b As Integer
                    val16b = mPROG.LINE(CNT).OPoption(0)
                    val16b = (val16b << 8) + mPROG.LINE(CNT).OPoption(1)
                    ' For example, &H01 and &H02 give object 258.
                    TEXT_BUFFER(Index).TEXT(CNT, 1).Text = OBJECTtoTEXT(val16b, False, "", False)

                    TEXT_EXIT(mPROG, CNT)
            End Select
        Next
    End Sub

End Class
