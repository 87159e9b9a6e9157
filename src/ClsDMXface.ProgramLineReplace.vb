Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net                              'access to IP-address
Imports System.Text                             '// for ASCIIEncoding
Imports System.Math
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices

Partial Public Class ClsDMXface

    ' ================================================================================
    ' replace a object in a line with a 'new' one
    ' returns True if the line is modified
    ' ================================================================================
    Public Function ProgramLineReplaceObject(ByVal oldOBJECT As UShort, ByVal newOBJECT As UShort, ByRef PgLine As ClsPROGRAM.ClsPGline) As Boolean
        ' Accumulates over every replacement in the line. With Option Strict Off, CHANGED += True
        ' adds the numeric values of the Booleans (True is -1) and converts the sum back, so once
        ' CHANGED is True it stays True and a later False never clears it.
        Dim CHANGED As Boolean = False
        Dim oldTYPE, n As UShort
        ' Set to 0 before every TYPEofOBJECT call, so each call starts from the same input.
        Dim memIdx As Integer = 0   ' used in TYPEofOBJECT(obj, memIdx)

        ' oldTYPE is the base value of the range oldOBJECT falls in. It is compared below with
        ' constants such as &H7000, &H8000 and &H9000.
        oldTYPE = DMXfaceLIB.TYPEofOBJECT(oldOBJECT, memIdx)
        ' Example: oldOBJECT = &H7003 gives oldTYPE = &H7000 and n = 3.
        n = oldOBJECT - oldTYPE                                                 ' the number of the old object in the object list
        ' newOBJECT is counted from oldOBJECT's base, so it is taken to be of the same type. For
        ' example, newOBJECT = &H7005 gives nullOBJECT = 5.
        Dim nullOBJECT As UShort = newOBJECT - oldTYPE                          ' the number of the new object in the object list

        ' Each opcode stores objects in its own options with its own encoding. Opcodes not listed
        ' here leave the line unchanged, and the function returns False.
        Select Case PgLine.OPcode
            Case OPCODES.SET_OUTPORT_pattern

                ' The port pattern holds one bit per port, so only ports 0..23 on both sides can
                ' be moved.
                If oldTYPE = &H7000 AndAlso (n < 24 And nullOBJECT < 24) Then
                    Dim outPattern As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 0, 2, 4, -1))          ' port merge pattern
                    Dim outValue As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 1, 3, 5, -1))            ' port values
                    Dim outPatternNEW As UInteger = outPattern
                    Dim outValueNEW As UInteger = outValue
                    ' The merge pattern and the values are moved with the same bit positions, so a
                    ' port keeps its mask bit and its value together.
                    DMXfaceLIB.MoveBit(outPatternNEW, n, nullOBJECT)
                    DMXfaceLIB.MoveBit(outValueNEW, n, nullOBJECT)
                    ' The options are rewritten, and the line reported as changed, only when one
                    ' of the two words differs after the move.
                    If outPattern <> outPatternNEW Or outValue <> outValueNEW Then
                        SetPortValueToOPoption(outPatternNEW, PgLine, 0, 2, 4, -1)  ' port merge pattern
                        SetPortValueToOPoption(outValueNEW, PgLine, 1, 3, 5, -1)    ' port values
                        CHANGED += True
                    End If
                End If

            Case OPCODES.SET_DMXout
                CHANGED += REPLACE_DMXout(2, 0, PgLine, oldOBJECT, newOBJECT, True)     ' replace DMXout channels
            Case OPCODES.CALL_o0                                                        ' call an object
                CHANGED += REPLACE_CALLold(0, PgLine, oldOBJECT, newOBJECT)             ' replace the object of the 1st option of OPcode
            Case OPCODES.IF_INPORT_pattern_o0, OPCODES.IF_INPORT_pattern_o1

                ' This is the same bit move as for SET_OUTPORT_pattern, but the two words start
                ' one option later (options 0,3,5 and 1,4,6).
                If oldTYPE = &H8000 AndAlso (n < 24 And nullOBJECT < 24) Then
                    Dim inPattern As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 0, 3, 5, -1))       ' port merge pattern
                    Dim inValue As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 1, 4, 6, -1))         ' port values
                    Dim inPatternNEW As UInteger = inPattern
                    Dim inValueNEW As UInteger = inValue
                    DMXfaceLIB.MoveBit(inPatternNEW, n, nullOBJECT)
                    DMXfaceLIB.MoveBit(inValueNEW, n, nullOBJECT)
                    If inPattern <> inPatternNEW Or inValue <> inValueNEW Then
                        SetPortValueToOPoption(inPatternNEW, PgLine, 0, 3, 5, -1)       ' port merge pattern
                        SetPortValueToOPoption(inValueNEW, PgLine, 1, 4, 6, -1)         ' port values
                        CHANGED += True
                    End If
                End If
                ' Runs whatever oldTYPE is, so a swapped object of another type still reaches
                ' option 2.
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 3rd option of OPcode

            Case OPCODES.IF_OUTPORT_pattern_o0, OPCODES.IF_OUTPORT_pattern_o1

                If oldTYPE = &H7000 AndAlso (n < 24 And nullOBJECT < 24) Then
                    Dim inPattern As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 0, 3, 5, -1))       ' port merge pattern
                    Dim inValue As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 1, 4, 6, -1))         ' port values
                    Dim inPatternNEW As UInteger = inPattern
                    Dim inValueNEW As UInteger = inValue
                    DMXfaceLIB.MoveBit(inPatternNEW, n, nullOBJECT)
                    DMXfaceLIB.MoveBit(inValueNEW, n, nullOBJECT)
                    If inPattern <> inPatternNEW Or inValue <> inValueNEW Then
                        SetPortValueToOPoption(inPatternNEW, PgLine, 0, 3, 5, -1)       ' port merge pattern
                        SetPortValueToOPoption(inValueNEW, PgLine, 1, 4, 6, -1)         ' port values
                        CHANGED += True
                    End If
                End If
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 3rd option of OPcode

            Case OPCODES.IF_OUTPORT_9to16_o0, OPCODES.IF_OUTPORT_9to16_o1

                ' Here the pattern covers only ports 8..15, one bit each in options 0 and 1. Both
                ' the old and the new port must lie in that range, otherwise the pattern is left
                ' as it is.
                If oldTYPE = &H7000 AndAlso (n < 16 And nullOBJECT < 16 And (n > 7 And nullOBJECT > 7)) Then
                    Dim inPattern As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 0, -1, -1, -1))     ' port merge pattern
                    Dim inValue As UInteger = CUInt(GetPortValueFromOPoption(PgLine, 1, -1, -1, -1))       ' port values
                    Dim inPatternNEW As UInteger = inPattern
                    Dim inValueNEW As UInteger = inValue
                    ' Bit positions are relative to port 8. For example, n = 10 and nullOBJECT =
                    ' 13 move bit 2 to bit 5.
                    DMXfaceLIB.MoveBit(inPatternNEW, n - 8, nullOBJECT - 8)
                    DMXfaceLIB.MoveBit(inValueNEW, n - 8, nullOBJECT - 8)
                    If inPattern <> inPatternNEW Or inValue <> inValueNEW Then
                        SetPortValueToOPoption(inPatternNEW, PgLine, 0, -1, -1, -1)         ' port merge pattern
                        SetPortValueToOPoption(inValueNEW, PgLine, 1, -1, -1, -1)           ' port values
                        CHANGED += True
                    End If
                End If
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 3rd option of OPcode

            Case OPCODES.IF_DMXout_value_o0, OPCODES.IF_DMXout_value_o1,
                 OPCODES.IF_DMXout_value_o2, OPCODES.IF_DMXout_value_o3,
                 OPCODES.IF_DMXout_value_o4, OPCODES.IF_DMXout_value_o5

                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 3rd option of OPcode

            Case OPCODES.ADD_to_DMXout, OPCODES.SUB_from_DMXout
                CHANGED += REPLACE_DMXout(2, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.RESET_TIMER                                                    ' reset TIMER
                ' Option 0 holds the timer index itself, not the full object value.
                If oldTYPE = &H9000 AndAlso PgLine.OPoption(0) = n Then               ' old object
                    PgLine.OPoption(0) = nullOBJECT                                     ' new object
                    CHANGED += True
                End If
            Case OPCODES.RESET_TRIGGER                                                  ' reset TRIGGER
                ' Option 0 holds the trigger index itself, not the full object value.
                If oldTYPE = &H6000 AndAlso PgLine.OPoption(0) = n Then               ' old object
                    PgLine.OPoption(0) = nullOBJECT                                     ' new object
                    CHANGED += True
                End If
            Case OPCODES.IF_ANALOG_INPORT_o0, OPCODES.IF_ANALOG_INPORT_o3, OPCODES.IF_ANALOG_INPORT_o2
                CHANGED += REPLACE_PORT(0, PgLine, oldOBJECT, newOBJECT, True, True)         ' replace analog port
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 3rd option of OPcode
            Case OPCODES.MOVE_ANALOG_INPORT
                CHANGED += REPLACE_DMXout(2, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_PORT(0, PgLine, oldOBJECT, newOBJECT, True, True)         ' replace analog port
            Case OPCODES.ADD_DMXout_CHANNELS, OPCODES.SUB_DMXout_CHANNELS
                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_DMXout(5, 2, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.ADD_indexed_DMXout, OPCODES.SUB_indexed_DMXout
                CHANGED += REPLACE_DMXout(2, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.SAVE_DMXout_to_SCENE
                CHANGED += REPLACE_CALLold(0, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 1st option of OPcode
            Case OPCODES.CALL_indexed_scene
                CHANGED += REPLACE_DMXout(1, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.IF_DMXout_channel_o0, OPCODES.IF_DMXout_channel_o1, OPCODES.IF_DMXout_channel_o2,
                 OPCODES.IF_DMXout_channel_o3, OPCODES.IF_DMXout_channel_o4, OPCODES.IF_DMXout_channel_o5

                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 3rd option of OPcode
            Case OPCODES.COPY_DMXout_channel
                CHANGED += REPLACE_DMXout(2, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(3, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.IF_TIME_later_than, OPCODES.IF_TIME_before
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 3rd option of OPcode
            Case OPCODES.IF_WEEKDAY_is
                CHANGED += REPLACE_CALLold(1, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 2nd option of OPcode
            Case OPCODES.SCENE_with_SUBMASTER
                CHANGED += REPLACE_DMXout(2, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_CALLold(0, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 1st option of OPcode
            Case OPCODES.MOVE_DMXin_all, OPCODES.MOVE_DMXin_changed
                CHANGED += REPLACE_DMXin(3, 0, PgLine, oldOBJECT, newOBJECT, True)           ' replace DMXin channels
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.IF_DMXin_value_o0, OPCODES.IF_DMXin_value_o2, OPCODES.IF_DMXin_value_o3
                CHANGED += REPLACE_DMXin(3, 0, PgLine, oldOBJECT, newOBJECT, True)           ' replace DMXin channels
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 3rd option of OPcode
            Case OPCODES.IF_DMXin_equal_DMXout
                CHANGED += REPLACE_DMXin(3, 0, PgLine, oldOBJECT, newOBJECT, True)           ' replace DMXin channels
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 3rd option of OPcode
            Case OPCODES.STOP_scene_fading
                CHANGED += REPLACE_CALLold(0, PgLine, oldOBJECT, newOBJECT)                      ' replace the object of the 1st option of OPcode
                ' Option 1 holds the submaster index plus 1, with 0 meaning none, so 0 is skipped.
                ' For example, n = 4 is stored as 5.
                If oldTYPE = &H9000 AndAlso PgLine.OPoption(1) > 0 AndAlso (n + 1) = PgLine.OPoption(1) Then
                    PgLine.OPoption(1) = nullOBJECT + 1                                                    ' replace SUBMASTER
                    CHANGED += True
                End If
            Case OPCODES.DIFFERENTIAL_control
                CHANGED += REPLACE_OBJECT(0, PgLine, oldOBJECT, newOBJECT)                        ' replace object
                CHANGED += REPLACE_OBJECT(2, PgLine, oldOBJECT, newOBJECT)                      ' replace object
                CHANGED += REPLACE_OBJECT(4, PgLine, oldOBJECT, newOBJECT)                      ' replace object
            Case OPCODES.REGULATE_by_inport
                CHANGED += REPLACE_PORT(0, PgLine, oldOBJECT, newOBJECT, True, True)         ' replace analog port
                CHANGED += REPLACE_DMXout(3, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(4, 2, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
            Case OPCODES.MULTIPLY_DMXout_channels
                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(5, 2, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
            Case OPCODES.SUB_DMXout_from_value
                CHANGED += REPLACE_DMXout(3, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(4, 2, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
            Case OPCODES.IF_DMXin_nonequal_DMXout
                CHANGED += REPLACE_DMXin(3, 0, PgLine, oldOBJECT, newOBJECT, True)           ' replace DMXin channel
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 3rd option of OPcode
            Case OPCODES.IF_DMXout_values_non_zero
                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 3rd option of OPcode
            Case OPCODES.COPY_DMXout_window
                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(4, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
            Case OPCODES.FILL_DMXout_WINDOW
                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
            Case OPCODES.IF_DMXin_changed
                CHANGED += REPLACE_DMXin(2, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXin channel
                CHANGED += REPLACE_CALLold(1, PgLine, oldOBJECT, newOBJECT) ' replace the object of the 2nd option of OPcode
            Case OPCODES.ADD_brightness_with_scene, OPCODES.SUB_brightness_with_scene, OPCODES.IF_DMXin_has_no_signal
                CHANGED += REPLACE_CALLold(0, PgLine, oldOBJECT, newOBJECT)
            Case OPCODES.SET_TIMER
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)
                ' Option 4 is treated as a timer index only when Version is at least 5.25. Below
                ' that, it is left untouched.
                If Version >= 5.25F Then
                    CHANGED += REPLACE_TimerIndex(4, PgLine, oldOBJECT, newOBJECT)         ' replace a TIMER, option 4
                End If
            Case OPCODES.SET_TIMER6, OPCODES.SET_TIMER7, OPCODES.SET_TIMER8
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)
            Case OPCODES.SET_TIMER_by_DMXout
                CHANGED += REPLACE_DMXout(3, 1, PgLine, oldOBJECT, newOBJECT, True)                ' replace DMXout channel
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)
                CHANGED += REPLACE_TimerIndex(0, PgLine, oldOBJECT, newOBJECT)         ' replace a TIMER, option 0
            Case OPCODES.SCENE_indexed_SUBMASTER
                CHANGED += REPLACE_DMXout(2, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                CHANGED += REPLACE_DMXout(3, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
            Case OPCODES.IF_TIMER_is_active
                CHANGED += REPLACE_CALLold(1, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 2nd option of OPcode
                CHANGED += REPLACE_TimerIndex(0, PgLine, oldOBJECT, newOBJECT)               ' replace a TIMER, option 0
            Case OPCODES.IF_DMXout_values_are_zero
                CHANGED += REPLACE_DMXout(3, 0, PgLine, oldOBJECT, newOBJECT, True)                  ' replace DMXout channel
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)                 ' replace the object of the 3rd option of OPcode
            Case OPCODES.TIMELINE_player
                ' Option 0 holds the timeline index counted from &H4000 with no offset, so option
                ' 0 = 2 matches &H4002.
                If oldOBJECT = PgLine.OPoption(0) + &H4000S Then
                    PgLine.OPoption(0) = newOBJECT - &H4000S                           ' replace TIMELINE
                    CHANGED += True
                End If
            Case OPCODES.IF_DMXout_changed
                CHANGED += REPLACE_DMXout(2, 0, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                ' With option 3 = 32, option 1 holds a sequencer index plus 1, counted from
                ' &H5000. With any other value, option 1 is handled as a call target.
                If PgLine.OPoption(3) = 32 Then '  SCENE_SEQUENCER
                    ' Example: option 1 = 3 matches oldOBJECT &H5002.
                    If oldOBJECT = CShort(PgLine.OPoption(1) - 1) + &H5000S Then
                        ' Only the low byte of newOBJECT is kept before adding 1, so &H5007 is
                        ' stored as 8.
                        PgLine.OPoption(1) = (newOBJECT And &HFF) + 1                  ' replace a SEQUENCER
                        CHANGED += True
                    End If
                Else
                    CHANGED += REPLACE_CALLold(1, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 2nd option of OPcode
                End If
            Case OPCODES.DMXin_to_scene_submaster
                CHANGED += REPLACE_DMXin(2, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXin channel
                CHANGED += REPLACE_CALLold(0, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 1st option of OPcode
            Case OPCODES.SEND_LCDPAGE
                ' Option 0 holds the page index. Adding &HB000 gives the full object value used in
                ' the comparison.
                Dim PAGE As UShort = PgLine.OPoption(0) + &HB000                 ' page
                If PAGE = oldOBJECT Then    ' same old page
                    PAGE = newOBJECT - &HB000            ' convert to a 'normal' page
                    ' Stored as a single byte, so the high bits are dropped.
                    PgLine.OPoption(0) = PAGE And &HFFUS                             ' replace the page
                    CHANGED += True
                End If

            Case OPCODES.SET_INPORT
                CHANGED += REPLACE_PORT(0, PgLine, oldOBJECT, newOBJECT, False, True)    ' replace digital port
            Case OPCODES.IF_INPORT
                CHANGED += REPLACE_PORT(0, PgLine, oldOBJECT, newOBJECT, False, True)    ' replace digital port
                CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)     ' replace the object of the 3rd option of OPcode
            Case OPCODES.SUBSTRING
                CHANGED += REPLACE_CHARBUFFER(0, PgLine, oldOBJECT, newOBJECT)
                CHANGED += REPLACE_CHARBUFFER(1, PgLine, oldOBJECT, newOBJECT)
            Case OPCODES.CUTSTRING, OPCODES.FILLSTRING
                CHANGED += REPLACE_CHARBUFFER(0, PgLine, oldOBJECT, newOBJECT)
            Case OPCODES.IF_STRING_character
                CHANGED += REPLACE_CHARBUFFER(0, PgLine, oldOBJECT, newOBJECT)
                CHANGED += REPLACE_CALLold(4, PgLine, oldOBJECT, newOBJECT)     ' replace the object of the 5th option of OPcode
            Case OPCODES.IF_STRING_length
                CHANGED += REPLACE_CHARBUFFER(0, PgLine, oldOBJECT, newOBJECT)
                CHANGED += REPLACE_CALLold(3, PgLine, oldOBJECT, newOBJECT)     ' replace the object of the 4th option of OPcode
            Case OPCODES.PLAY_SEQUENCE  ' play a sequence
                ' Option 0 holds the sequence index plus 1, so option 0 = 1 refers to &H5000.
                Dim SEQUENCER_old As UShort = PgLine.OPoption(0) - 1 + &H5000US
                If oldOBJECT = SEQUENCER_old Then
                    ' Written back as index plus 1, limited to one byte, so &H5004 is stored as 5.
                    PgLine.OPoption(0) = (newOBJECT - &H5000US + 1) And &HFF
                    CHANGED += True
                End If
            Case OPCODES.SEQUENCE_to_CharBuffer ' sequence to charbuffer
                CHANGED += REPLACE_CHARBUFFER(0, PgLine, oldOBJECT, newOBJECT)   ' replace the object of the 1st option of OPcode
                ' Uses the same index-plus-1 encoding as PLAY_SEQUENCE, but in option 1.
                Dim SEQUENCER_old As UShort = PgLine.OPoption(1) - 1 + &H5000US
                If oldOBJECT = SEQUENCER_old Then
                    PgLine.OPoption(1) = (newOBJECT - &H5000US + 1) And &HFF
                    CHANGED += True
                End If
            Case OPCODES.STRING_convert
                CHANGED += REPLACE_CHARBUFFER(0, PgLine, oldOBJECT, newOBJECT)          ' replace the object of the 1st option of OPcode

                memIdx = 0
                ' The type is tested again to decide how option 3 is encoded.
                Dim oldTYPE1 As UShort = DMXfaceLIB.TYPEofOBJECT(oldOBJECT, memIdx)

                If oldTYPE1 = &H2000 Then    ' string40 =  OBJECT
                    ' For &H2000 objects, REPLACE_OBJECT is given the indexes within the range,
                    ' not the full object values.
                    Dim oldNUMBER As ObjectNr = oldOBJECT - &H2000US                  ' the number of the old object in the object list
                    Dim newNUMBER As ObjectNr = newOBJECT - &H2000US                  ' the number of the new object in the object list
                    CHANGED += REPLACE_OBJECT(3, PgLine, oldNUMBER, newNUMBER)                           ' replace the object of the 4th option of OPcode
                ElseIf oldTYPE1 = &HA000 Then            ' string40 = table row
                    ' For &HA000 objects, the full object values are passed unchanged.
                    CHANGED += REPLACE_OBJECT(3, PgLine, oldOBJECT, newOBJECT)                           ' replace the object of the 4th option of OPcode
                End If

                ' Reset so this TYPEofOBJECT call starts from the same input as the others.
                memIdx = 0
                ' now test the character position in the table 0..15 = chr(8)..chr(23)
                If DMXfaceLIB.TYPEofOBJECT(oldOBJECT, memIdx) = ObjectNr.DATATABLE AndAlso (PgLine.OPoption(2) >= 8 And PgLine.OPoption(2) <= 23) Then
                    ' test if this row-object is oldOBJECT
                    Dim TAB As UShort = PgLine.OPoption(2) - 8 + &HC000
                    ' Option 2 values 8..23 stand for rows &HC000..&HC00F. For example, option 2 =
                    ' 10 is row &HC002.
                    If (TAB = oldOBJECT) Then
                        ' Written back with the same offset of 8, so &HC005 becomes 13.
                        TAB = (newOBJECT - &HC000US) + 8                                        ' replace the row object
                        PgLine.OPoption(2) = TAB
                        ' This is a plain assignment, with the same effect here as += True.
                        CHANGED = True
                    End If
                End If

            Case OPCODES.SCENE_FX_command                                       ' SCENE FX command
                ' Option 0 selects the FX sub-command. Values other than 2..7 carry no object and
                ' leave the line unchanged.
                Select Case PgLine.OPoption(0)
                    Case 2                                                      ' FREEZE XY
                        CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)              ' replace value 
                    Case 3                                                      ' SPEED
                        CHANGED += REPLACE_DMXout(1, 2, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channel
                    Case 4, 6, 7
                        CHANGED += REPLACE_DMXout(1, 2, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                        CHANGED += REPLACE_DMXout(3, 4, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                    Case 5
                        CHANGED += REPLACE_DMXout(3, 4, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
                        CHANGED += REPLACE_CALLold(2, PgLine, oldOBJECT, newOBJECT)          ' replace XY value
                End Select
            Case OPCODES.Copy_DMX_indexed16   ' copy buffer index
                CHANGED += REPLACE_DMXout(0, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout base channels
                CHANGED += REPLACE_DMXout(2, 3, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout offset channels
            Case OPCODES.SAVE_DMXout_to_indexed_scene, OPCODES.SET_DMXout_changeflags
                CHANGED += REPLACE_DMXout(0, 1, PgLine, oldOBJECT, newOBJECT, True)          ' replace DMXout channels
            Case OPCODES.IF_TIMELINE_player
                CHANGED += REPLACE_CALLold(1, PgLine, oldOBJECT, newOBJECT)                  ' replace the object of the 2nd option of OPcode
                ' Option 2 holds the timeline index plus 1. Values of 0, or above TIMELINE_MAX,
                ' are not compared.
                If PgLine.OPoption(2) > 0 And PgLine.OPoption(2) <= TIMELINE_MAX Then
                    If oldOBJECT = (PgLine.OPoption(2) - 1) + &H4000S Then
                        ' Example: newOBJECT = &H4003 is stored as 4.
                        PgLine.OPoption(2) = newOBJECT - &H4000S + 1                       ' replace TIMELINE
                        CHANGED += True
                    End If
                End If
            Case OPCODES.NTP_receive_to_RTC  ' receive NTP
                ' Option 3 holds a table row index plus 1, with 0 meaning none. For example,
                ' option 3 = 2 matches &HA001.
                If PgLine.OPoption(3) > 0 Then
                    If oldOBJECT = PgLine.OPoption(3) - 1 + &HA000 Then
                        ' Written back as index plus 1, limited to one byte.
                        PgLine.OPoption(3) = (newOBJECT - &HA000US + 1) And &HFF
                        CHANGED += True
                    End If
                End If
            Case OPCODES.MATH, OPCODES.IF_OBJECT
                CHANGED += REPLACE_OBJECT(0, PgLine, oldOBJECT, newOBJECT)                      ' replace object
                CHANGED += REPLACE_OBJECT(2, PgLine, oldOBJECT, newOBJECT)                      ' replace object
                CHANGED += REPLACE_OBJECT(4, PgLine, oldOBJECT, newOBJECT)                      ' replace object
            Case OPCODES.MOVE_OBJECT
                CHANGED += REPLACE_OBJECT(0, PgLine, oldOBJECT, newOBJECT)                      ' replace object
                CHANGED += REPLACE_OBJECT(2, PgLine, oldOBJECT, newOBJECT)                      ' replace object
            Case OPCODES.CALL_OBJECT
                CHANGED += REPLACE_OBJECT(0, PgLine, oldOBJECT, newOBJECT)                      ' replace object
        End Select
        Return CHANGED
    End Function

End Class
