Imports System.Threading

Public Class DMXfaceOFFLINE

    Public DMXfaceREFERENCE As ClsDMXface     'WITHOUT DMXface', console can't run (common FUNCTIONS)
    Dim FADING() As _FADING                 'fade data TEMP (values that fade need for ever channel temp values)
    Dim TIMER() As _TIMER                   'used for saving and executing timer programming
    Dim SCENE_TIMER_SET As Integer           'if timers renew from scene with timer renew function this set an other timer
    Dim SCENE_LOCK As New Object             'serializes scene calls and their one-shot settings
    Dim DMX_FLAGS() As Integer               'to imprint the flag bits on the DMX channel's DMX value.
    Public FADE_OVERRIDE As Integer
    Public SCENE_SUBMASTER As Integer
    Public OUTPORT As Integer          'buff values
    Public IO_INPORT As ULong
    Dim IO_INPORTbuff As ULong
    Dim IO_INPORTflag As ULong
    Dim THREAD_STOP As Boolean = False
    Dim TIMELINE_CTRL As Integer
    Dim TIMELINE_CTR As Integer
    Dim TIMELINE_STARTbyPG As Boolean
    Dim TIMELINE_LINE As Integer
    Dim TIMELINE_THREAD_TIMECOUNT As Double
    Dim TRIG_COUNT(), TRIG_IOtime() As Integer

    Public Sub New(ByVal ConnectToDMXface As ClsDMXface)

        DMXfaceREFERENCE = ConnectToDMXface
        ' Arrays are sized from the channel and trigger counts at construction, so those counts
        ' must not grow afterwards.
        ReDim FADING(DMXfaceREFERENCE.DMX_Channels.Count - 1) 'make room for DMX channels
        ReDim DMX_FLAGS(DMXfaceREFERENCE.DMX_Channels.Count - 1) 'needed to save the channel bits in DMX stream
        ReDim TIMER(7)
        For i = 0 To TIMER.Count - 1
            TIMER(i).INITIALIZE()
        Next
        ReDim TRIG_COUNT(DMXfaceREFERENCE.TRIGGER.Count - 1)
        ReDim TRIG_IOtime(DMXfaceREFERENCE.TRIGGER.Count - 1)
        TIMELINE_CTR = 0 'timing signal generation
        TIMELINE_CTRL = 0
        TIMELINE_STARTbyPG = False
        ' 65535 means no timeline line has been called yet.
        TIMELINE_LINE = 65535   'do not call a line
        SCENE_SUBMASTER = 255   'set to no dimming

        'START THREADS-------------------------------------------------
        Dim THREAD_CHANNEL_FADING As New Thread(New ThreadStart(AddressOf EXECUTE_FADEING))
        THREAD_CHANNEL_FADING.Start()
        Dim THREAD_timer_execute As New Thread(New ThreadStart(AddressOf EXECUTE_TIMERS))
        THREAD_timer_execute.Start()
        Dim TIMELINE_TIMER As New Thread(New ThreadStart(AddressOf TIMELINE_CHECKER))
        TIMELINE_TIMER.Start()
        Dim IO_CHECK_TRIG As New Thread(New ThreadStart(AddressOf IO_CHECK_TRIGGER))
        IO_CHECK_TRIG.Start()
        Dim IO_PORT_LONG_CLICK As New Thread(New ThreadStart(AddressOf IO_PORT_LONGCLICK))
        IO_PORT_LONG_CLICK.Start()
        '--------------------------------------------------------------

    End Sub
    Public Sub STOP_THREADS()
        THREAD_STOP = True
        ' Each loop exits only when it next checks THREAD_STOP, and the longest sleep between
        ' checks is 100 ms. This wait does not join the threads.
        System.Threading.Thread.Sleep(100)
    End Sub
#Region "SCENE"
    ''' <summary>
    ''' Called from the timer, timeline and trigger threads as well as from outside; calls run one
    ''' at a time under SCENE_LOCK. Number 0 switches everything off, and numbers outside 0..scene count do
    ''' nothing.
    ''' </summary>
    Public Sub CALL_SCENE(ByVal SCENE_NUMBER As Integer)
        'find and execute a SCENE
        Dim SCENE_INDEX As Integer = SCENE_NUMBER - 1
        SyncLock SCENE_LOCK

        With DMXfaceREFERENCE

            Select Case SCENE_NUMBER

                Case 0 'CALL SCENE 0 switch all OFF
                    'DMX
                    OUTPORT = 0
                    For i = 0 To DMXfaceREFERENCE.DMX_Channels.Count - 1
                        SET_DMXOUT_FADESTOP(i, 0)       'disable all channels
                    Next
                    'TIMERS
                    For i = 0 To TIMER.Count - 1
                        TIMER(i).INITIALIZE()
                    Next
                    'TIMELINE
                    TIMELINE_CTRL = 0
                    'STATUS
                    .STATUS.LAST_SCENE_PG = 0
                    .STATUS.LAST_SCENE_TMR = 0
                    .STATUS.LAST_SCENE_TRIG = 0

                Case 1 To DMXfaceCONSOLE.DMXface.SCENE.Count 'scene available, set channel values and start timers
                    'DMX
                    CALC_FADES(SCENE_INDEX)

                    ' Only bits set in the 16-bit mask change OUTPORT. Mask &H00FF with value
                    ' &H0012 sets the low byte to &H12 and keeps the high byte.
                    Dim m As Integer = (.SCENE(SCENE_INDEX).OUTPORT2_mask << 8) + .SCENE(SCENE_INDEX).OUTPORT1_mask
                    Dim v As Integer = (.SCENE(SCENE_INDEX).OUTPORT2_value << 8) + .SCENE(SCENE_INDEX).OUTPORT1_value
                    v = v And m
                    OUTPORT = OUTPORT And Not m
                    OUTPORT = OUTPORT Or v
                    'TIMERS
                    If .SCENE(SCENE_INDEX).TIMERnumber <> 0 Then
                        For I = 0 To 7
                            ' TIMERnumber selects the timers this scene touches. The matching
                            ' TIMERaction bit programs the timer when set and stops it when clear.
                            If .SCENE(SCENE_INDEX).TIMERnumber And (1 << I) Then
                                If .SCENE(SCENE_INDEX).TIMERaction And (1 << I) Then
                                    SCENE_TIMER_SET = I 'scene sets timer

                                    TIMER(I).TIMER_AUDIO = .SCENE(SCENE_INDEX).AUDIOtrigger
                                    TIMER(I).TIMER_BUFF_AUDIO = TIMER(I).TIMER_AUDIO
                                    TIMER(I).TIMER_BUFF_FADE = .SCENE(SCENE_INDEX).FADEtime
                                    TIMER(I).TIMER_BUFF_TIME = .SCENE(SCENE_INDEX).TIMERholdtime
                                    ' A DMX based hold time is read from the channel now, and
                                    ' again at each reload.
                                    TIMER(I).TIMER_TIME = GET_TIMER_TIME(TIMER(I).TIMER_BUFF_TIME)
                                    TIMER(I).TIMER_CALL_OBJECTS(0) = .SCENE(SCENE_INDEX).TIMER_CALL_OBJECTS(0) 'first call, every timer has it
                                    TIMER(I).TIMER_PTR = 0
                                    TIMER(I).TIMER_RUNS = 1 'run one time normal
                                    TIMER(I).TIMER_BUFF_CTRL = 0
                                    ' In TIMER_CTRL, bit 0 cycles through the call list, bit 1
                                    ' starts at once, and bit 2 applies the stored fade time at
                                    ' every step. Values above 7 leave the timer as a single run.
                                    If .SCENE(SCENE_INDEX).TIMER_CTRL <= 7 Then
                                        If .SCENE(SCENE_INDEX).TIMER_CTRL And 1 Then 'cycle ON
                                            TIMER(I).TIMER_BUFF_CTRL = .SCENE(SCENE_INDEX).TIMER_CTRL
                                            TIMER(I).TIMER_RUNS = .SCENE(SCENE_INDEX).TIMER_RUNS
                                            For cc = 1 To (.SCENE(SCENE_INDEX).TIMER_CALLS_LEN - 1)
                                                TIMER(I).TIMER_CALL_OBJECTS(cc) = .SCENE(SCENE_INDEX).TIMER_CALL_OBJECTS(cc)  'this timer is played one time, copy (try to) all next calls.
                                            Next
                                            If .SCENE(SCENE_INDEX).TIMER_CTRL And 2 Then 'bit 1, start 1 time immediately 
                                                TIMER(I).TIMER_TIME = 1
                                                ' &H20 lets this first expiry skip the audio wait in
                                                ' EXECUTE_TIMERS, and TIMER_TIME 1 makes it fire on
                                                ' the next timer pass.
                                                TIMER(I).TIMER_AUDIO = TIMER(I).TIMER_AUDIO Or &H20
                                            End If
                                        End If

                                    End If


                                Else
                                    TIMER(I).INITIALIZE() 'stop this timer
                                End If
                            End If
                        Next
                    End If


            End Select

        End With
        End SyncLock

    End Sub

    Private Sub CALC_FADES(ByVal Scene_INDEX As Integer)
        'fade is a function that helps the light operator to setup a scene that fades in from a schene or black or any pre set DMX value.
        Dim f, i, fadetime As Integer
        With DMXfaceREFERENCE.SCENE(Scene_INDEX)
            ' A nonzero high byte marks an override and the low byte replaces the scene's fade
            ' time, so an override of 256 forces an instant switch.
            If FADE_OVERRIDE And &HFF00 Then
                fadetime = FADE_OVERRIDE And 255
            Else
                fadetime = .FADEtime
            End If
            If fadetime = 0 Then
                'no fade time, switch to the scene values direct 
                For I = 0 To .CHANNELflag.Count - 1
                    If .CHANNELflag(I) Then
                        f = .CHANNELvalue(I)
                        ' Submaster scales by n/256. The +1 applies only to nonzero results and
                        ' offsets the divide by 256: 255 at submaster 254 gives 253 + 1 = 254.
                        If SCENE_SUBMASTER < 255 Then  'if not in range 0 -255 then dimming is possible
                            f = (f * SCENE_SUBMASTER) >> 8
                            If f > 0 Then f += 1
                        End If
                        SET_DMXOUT_FADESTOP(I, f)          'set DMX values direct
                    End If
                Next
            Else
                'scene has a fade time

                'first convert time
                If fadetime > 100 Then
                    fadetime = (fadetime - 90) * 40
                Else
                    fadetime = (fadetime) * 4
                End If

                'process all channels and make DMX values what they have to be, calculate required fade value. 
                For I = 0 To .CHANNELflag.Count - 1
                    If .CHANNELflag(I) Then
                        f = .CHANNELvalue(I)
                        ' Same submaster scaling as the direct branch, so faded and direct scenes
                        ' end on the same values.
                        If SCENE_SUBMASTER < 255 Then  'if not in range 0 -255 then dimming is possible
                            f = (f * SCENE_SUBMASTER) >> 8
                            If f > 0 Then f += 1
                        End If

                        FADING(I).VALUE_FINAL = f  ' final value end of fade
                        FADING(I).VALUE_CURRENT = DMXfaceREFERENCE.DMX_Channels(I).VALUE << (8) 'set fade to value start of fade
                        Dim VALUE_ADD As Integer = f - DMXfaceREFERENCE.DMX_Channels(I).VALUE
                        If VALUE_ADD = 0 Then
                            FADING(I).VALUE_ADD = 0
                        Else
                            ' Scales the difference by 257 (d + d<<8) into the same 8.8 fixed
                            ' point as VALUE_CURRENT, then divides by the tick count. Example: 0
                            ' to 255 over 200 ticks gives 65535/200, stored as 328; after 200
                            ' ticks 65600>>8 = 256, which the fade thread clamps to 255.
                            VALUE_ADD += VALUE_ADD << (8) 'convert to 256 needed in timer
                            VALUE_ADD = (VALUE_ADD) / fadetime 'make value to how much to add till final value is reached
                            ' A step that rounds to zero becomes +1. For a rising channel this is
                            ' the slowest fade possible; for a falling one the fade thread sees f
                            ' at or above the target on its next tick and sets the final value at
                            ' once.
                            If VALUE_ADD = 0 Then VALUE_ADD = 1
                            FADING(I).VALUE_ADD = VALUE_ADD 'make DMXvalue and add with 256 so we can calculate red not reachable value till it passes 256 
                        End If
                    End If
                Next

            End If
            ' Override and submaster are one shot. A caller sets them right before CALL_SCENE, and
            ' they revert after this scene.
            FADE_OVERRIDE = 0
            SCENE_SUBMASTER = 255

        End With
    End Sub

    Private Sub EXECUTE_FADEING()
        'here starts the real fade time's. Main reason is that some values of colors and DMX values of ceratin function can change when fading

        Do While THREAD_STOP = False


            With DMXfaceREFERENCE

                For I = 0 To FADING.Count - 1
                    If FADING(I).VALUE_ADD <> 0 Then
                        FADING(I).VALUE_CURRENT += FADING(I).VALUE_ADD 'value is incremented by scene function (add value with 256 is needed)
                        Dim f As Integer = FADING(I).VALUE_CURRENT >> 8
                        If FADING(I).VALUE_ADD > 0 Then
                            If f >= FADING(I).VALUE_FINAL Then
                                FADING(I).VALUE_ADD = 0
                                f = FADING(I).VALUE_FINAL
                            End If
                        Else
                            If f <= FADING(I).VALUE_FINAL Then
                                FADING(I).VALUE_ADD = 0
                                f = FADING(I).VALUE_FINAL
                            End If
                        End If
                        .DMX_Channels(I).VALUE = f 'immediate set DMX value, but this process can be FOLLOWED by other FADE process
                    End If
                Next
                System.Threading.Thread.Sleep(25)   'wait 0.025S
            End With

        Loop
    End Sub
#End Region
#Region "TIMER"
    Private Sub EXECUTE_TIMERS()

        Dim i As Integer
        Do While THREAD_STOP = False

            With DMXfaceREFERENCE

                .STATUS.TIMER_STATUS = 0
                For i = 0 To TIMER.Count - 1
                    If TIMER(i).TIMER_TIME < 65535 Then
                        .STATUS.TIMER_STATUS = .STATUS.TIMER_STATUS Or (1 << i) 'mark in console status that 1 of the 8 timers runs
                        If TIMER(i).TIMER_AUDIO And 1 Then 'this timer has audio enabled
                            ' The audio wait happens when one count is left. The first pass clears
                            ' &H80 and sets &H40, and the timer then holds at 1 until &H80 is
                            ' present. &H20 lets one expiry pass without waiting and is then
                            ' cleared.
                            If TIMER(i).TIMER_TIME = 1 Then   'one second no more
                                If (TIMER(i).TIMER_AUDIO And &H20) <> 0 Then
                                    TIMER(i).TIMER_AUDIO = TIMER(i).TIMER_AUDIO And (Not &H20)
                                ElseIf TIMER(i).TIMER_AUDIO And &H40 Then
                                    If TIMER(i).TIMER_AUDIO And &H80 Then
                                        'audio received, count on
                                    Else
                                        GoTo SKIP_THIS_TIMER 'wait for audio
                                    End If
                                Else
                                    TIMER(i).TIMER_AUDIO = TIMER(i).TIMER_AUDIO And (Not &H80)
                                    TIMER(i).TIMER_AUDIO = TIMER(i).TIMER_AUDIO Or &H40
                                    GoTo SKIP_THIS_TIMER
                                End If
                            End If
                        End If

                        TIMER(i).TIMER_TIME -= 1
                        If TIMER(i).TIMER_TIME <= 0 Then
                            ' Set before the scene call so the timer stays stopped unless the
                            ' reload below or the called scene restarts it.
                            TIMER(i).TIMER_TIME = 65535 'show is OFF, make sure timer is not at end of show with 100 mS timer will is 6 seconds (> 65000)
                            ' While TIMERblock is set no scene runs, but the pointer still
                            ' advances and the timer still reloads.
                            If .STATUS.TIMERblock = False Then
                                .STATUS.LAST_SCENE_TMR = DMXfaceLIB.OBJECTtoCALLold(TIMER(i).TIMER_CALL_OBJECTS(TIMER(i).TIMER_PTR), 0) 'give to console what scene has run last
                                SyncLock SCENE_LOCK
                                If (TIMER(i).TIMER_BUFF_CTRL And 4) <> 0 Then 'change fade time bit;
                                    FADE_OVERRIDE = TIMER(i).TIMER_BUFF_FADE + 256
                                End If

                                ' CALL_SCENE writes the index of any timer it programs. The value
                                ' -1 lets the check after the call tell whether this timer was
                                ' among them.
                                SCENE_TIMER_SET = -1 'scene can activate and countinue timer
                                CALL_SCENE(DMXfaceLIB.OBJECTtoCALLold(TIMER(i).TIMER_CALL_OBJECTS(TIMER(i).TIMER_PTR), 255))
                                ' The called scene reprogrammed this same timer, so the code below
                                ' must not advance its fresh pointer, time and run count.
                                If SCENE_TIMER_SET = i Then GoTo SKIP_THIS_TIMER
                                End SyncLock

                            End If

                            ' Only cycling timers reload. A timer without bit 0 fires once and
                            ' stays stopped.
                            If TIMER(i).TIMER_BUFF_CTRL And 1 Then
                                'show runs again
                                Dim END_TIMER_SHOW As Integer = 0
                                TIMER(i).TIMER_PTR += 1
                                If TIMER(i).TIMER_PTR >= 20 Then
                                    TIMER(i).TIMER_PTR = 0 ' failure END OF LIST jump to start
                                    END_TIMER_SHOW += 1
                                End If

                                ' An entry that maps to 0 ends the list, as does running past the
                                ' 20th slot. Either case restarts at entry 0 and counts one
                                ' finished pass.
                                If DMXfaceLIB.OBJECTtoCALLold(TIMER(i).TIMER_CALL_OBJECTS(TIMER(i).TIMER_PTR), 0) = 0 Then
                                    TIMER(i).TIMER_PTR = 0 'no more- jump to beginning
                                    DMXfaceLIB.OBJECTtoCALLold(TIMER(i).TIMER_CALL_OBJECTS(TIMER(i).TIMER_PTR), 0)
                                    END_TIMER_SHOW += 1
                                End If
                                If END_TIMER_SHOW Then
                                    ' TIMER_RUNS counts full passes through the list. A value of 0
                                    ' repeats endlessly because it is never decremented. With 3
                                    ' the list plays three times, then the timer stays at 65535
                                    ' and is stopped.
                                    If TIMER(i).TIMER_RUNS Then
                                        TIMER(i).TIMER_RUNS -= 1
                                        If TIMER(i).TIMER_RUNS = 0 Then GoTo SKIP_THIS_TIMER
                                    End If
                                End If

                                TIMER(i).TIMER_TIME = GET_TIMER_TIME(TIMER(i).TIMER_BUFF_TIME)
                                TIMER(i).TIMER_AUDIO = TIMER(i).TIMER_BUFF_AUDIO
                            End If

                        End If
SKIP_THIS_TIMER:
                    End If
                Next

            End With
            ' Each count in TIMER_TIME is one pass of this loop.
            System.Threading.Thread.Sleep(50)  '0.05S

        Loop

    End Sub

    Private Function GET_TIMER_TIME(ByVal TIMER_TIME_VALUE As Integer) As Integer
        'converts value to a time in counts of 50 mS
        Dim TIMETIME As Integer
        ' Values below 251<<8 (64256) are used as counts directly. Otherwise the high byte picks a
        ' multiplier and the low byte a DMX channel index, which must be below the channel count.
        ' Example: &HFC05 with channel 5 at 10 gives 200. High bytes 254 and 255 also take the
        ' x200 branch.
        If TIMER_TIME_VALUE < (251 << 8) Then
            'time function is OFF, so no DMX base
            TIMETIME = TIMER_TIME_VALUE
        Else
            'is a time based on DMX channel
            Dim DMXCHANNEL As Integer = TIMER_TIME_VALUE And &HFF 'DMX channel
            Dim DMVALUE As Integer
            Dim TIMETYPE As Integer = TIMER_TIME_VALUE >> 8
            DMVALUE = DMXfaceREFERENCE.DMX_Channels(DMXCHANNEL).VALUE
            ' A channel at 0 counts as 1, so a DMX based time never yields 0. The largest result,
            ' 255 x 200 = 51000, stays below the 65535 stop marker.
            If DMVALUE = 0 Then DMVALUE = 1
            Select Case TIMETYPE
                Case 251
                    TIMETIME = DMVALUE '* 0.1>S
                Case 252
                    TIMETIME = DMVALUE * 20 '* 2S
                Case Else 'case 253
                    TIMETIME = DMVALUE * 200 '* 20S
            End Select
        End If
        Return TIMETIME
    End Function
#End Region 'On a hard-wired console this process is REAL
#Region "TIMER DISPLAY and IO devices"
    Public Sub READ_TIMER_STATUS(ByRef TIMERDATA As String) 'used for console timer display function
        'in TIMERdata will be written 
        '16 bytes how much time is left on the 8 timers, each timer has MSB and LSB
        '8 bytes the object (scenes) that run next, 1 byte per timer
        '8 bytes the audio flags, 1 byte per timer
        'for The HWconsole: byte space is 1
        TIMERDATA = ""
        For b = 0 To 7
            ' Fixed 32 character layout: 8 pairs of high and low byte of TIMER_TIME (255,255 =
            ' stopped), then 8 next objects, then 8 audio flag bytes.
            TIMERDATA = TIMERDATA & Chr(TIMER(b).TIMER_TIME >> 8)
            TIMERDATA = TIMERDATA & Chr(TIMER(b).TIMER_TIME And 255)
        Next
        For b = 0 To 7
            TIMERDATA = TIMERDATA & Chr(DMXfaceLIB.OBJECTtoCALLold(TIMER(b).TIMER_CALL_OBJECTS(TIMER(b).TIMER_PTR), 0))
        Next
        For b = 0 To 7
            TIMERDATA = TIMERDATA & Chr(TIMER(b).TIMER_AUDIO)
        Next
    End Sub
#End Region
#Region "DMX"
    Private Sub SET_DMXOUT_FADESTOP(ByVal DMX_INDEX As Integer, ByVal DMXvalue As Integer)
        'DMX channel set to a value, and make sure it is set long so some refrash function  can not change the channel value 
        'all channels are fading every 25mS, so if this channel is fading stop the fade, it executes now.
        'IMPORTANT DMXvalue is on average higher of the light, dimmer are on a higher value. A value of 186 can be ON 186 > 0 == ON

        With DMXfaceREFERENCE

            ' Stopping the channel's fade first keeps the fade thread from overwriting the value
            ' set here.
            FADING(DMX_INDEX).VALUE_ADD = 0 'sometimes this value can run and add to the current value so the output goes on or of to a value above 0 or 255
            If .DMX_Channels.Count > DMX_INDEX Then
                'protect against false call
                If .DMX_Channels(DMX_INDEX).VALUE = DMXvalue Then
                    FADING(DMX_INDEX).VALUE_ADD = 0
                End If
                Dim AddTimeFlags As Byte
                If DMXvalue = 0 Then
                    AddTimeFlags = &HEE 'OFF
                Else
                    AddTimeFlags = &HE  'above 0 = ON
                End If
                If .DMX_Channels(DMX_INDEX).VALUE = 0 Then AddTimeFlags = AddTimeFlags Or &HE0 'off value > 0 both set ON or OFF, new = different value so previous MUST be different >1 = ON

                .DMX_Channels(DMX_INDEX).VALUE = DMXvalue


                ' Bit 0 follows the new value (1 = on). The other bits only accumulate, since
                ' earlier flags are ORed in and never cleared here; &HE0 is added whenever the new
                ' or the previous value is 0.
                AddTimeFlags = AddTimeFlags Or DMX_FLAGS(DMX_INDEX) 'add base flags
                AddTimeFlags = AddTimeFlags And &HFE
                If DMXvalue > 0 Then AddTimeFlags = AddTimeFlags Or &H1
                DMX_FLAGS(DMX_INDEX) = AddTimeFlags 'this data COULD be added to correct DMX stream.
            End If
        End With
    End Sub

#End Region
#Region "TIMELINE"
    Private Sub TIMELINE_CHECKER()
        'TIMELINE: time checker for starting scenes based on time & timers, make a range from 0 to 66 sec, range >= 10 & <=.50.000S
        Dim TIMELINE_X As Integer

        TIMELINE_THREAD_TIMECOUNT = Now.Ticks / 10000.0

        Do While THREAD_STOP = False

            ' The target moves forward 50 ms per pass from the start time, so time spent in the
            ' loop body does not add up. Each TIMELINE_CTR count is 50 ms, and the cap of 65535 is
            ' about 3277 s.
            TIMELINE_THREAD_TIMECOUNT += 50 'time to count to 

            If TIMELINE_CTRL > 0 Then

                ' TIMELINE_CTRL is 1 based, and 0 means no timeline runs.
                Dim TIMELINE_ACTIVE As Integer = TIMELINE_CTRL - 1
                With DMXfaceREFERENCE
                    'TIMELINE active, there is only LOGIC, the calls need startup
                    For TIME_LINE_SLOT = 0 To .TIMELINE(TIMELINE_ACTIVE).ENTRY.Count - 1
                        'timeeach occures
                        If .TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).EVENT_TIME = 65535 Then Exit For
                        ' Entries must be sorted by EVENT_TIME. The scan stops at the first entry
                        ' later than the counter, and 65535 ends the list.
                        If .TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).EVENT_TIME > TIMELINE_CTR Then Exit For
                        ' Only an exact match fires, so entries that TIMELINE_SETTIME jumps over
                        ' are never called.
                        If .TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).EVENT_TIME = TIMELINE_CTR Then
                            TIMELINE_LINE = TIME_LINE_SLOT
                            TIMELINE_STARTbyPG = False
                            If .TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).CALL_OBJECTS0 <> ObjectNr.NOTHNG Then
                                CALL_SCENE(DMXfaceLIB.OBJECTtoCALLold(.TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).CALL_OBJECTS0, 0))
                                .STATUS.LAST_SCENE_TRIG = DMXfaceLIB.OBJECTtoCALLold(.TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).CALL_OBJECTS0, 0)
                            End If
                            If .TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).CALL_OBJECTS1 <> ObjectNr.NOTHNG Then
                                CALL_SCENE(DMXfaceLIB.OBJECTtoCALLold(.TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).CALL_OBJECTS1, 0))
                                .STATUS.LAST_SCENE_TRIG = DMXfaceLIB.OBJECTtoCALLold(.TIMELINE(TIMELINE_ACTIVE).ENTRY(TIME_LINE_SLOT).CALL_OBJECTS1, 0)
                            End If
                        End If
                        'here check if u must enter the timeline with a base time from X
                        If TIMELINE_STARTbyPG = True Then Exit For 'go out for the new started position

                    Next
                End With
                If TIMELINE_CTR < 65535 Then TIMELINE_CTR += 1
            End If


            'Measure if there is a other program that flows better (to use more CPU) else wait
            Do While Now.Ticks / 10000.0 < TIMELINE_THREAD_TIMECOUNT
                '10 mS the real-time but this is windows
                System.Threading.Thread.Sleep(10)
            Loop
        Loop

    End Sub

    Public Sub TIMELINE_GETTIME(ByRef currentTIME As Integer, ByRef lastLINEcalled As Integer, ByRef STATUS As Integer)
        'give time
        currentTIME = TIMELINE_CTR
        lastLINEcalled = TIMELINE_LINE
        STATUS = TIMELINE_CTRL
    End Sub

    Public Sub TIMELINE_SETTIME(ByVal newtime As Integer)
        'set time
        TIMELINE_CTR = newtime
    End Sub
    Public Sub TIMELINE_STOP()
        TIMELINE_CTRL = 0
    End Sub
    Public Sub TIMELINE_START(ByVal TIMELINE_NUMBER)
        TIMELINE_CTRL = TIMELINE_NUMBER
    End Sub
    Public Sub TIMELINE_RESET()
        'timeline start for the moment by start by call or programmer 
        TIMELINE_CTR = 0 'set the time to 00:00:00
        TIMELINE_CTRL = 0

    End Sub

#End Region 'part of DMXfaceOFFLINE, handles the backend part (real)
#Region "IO HW commands"

    Private Sub IO_CHECK_TRIGGER()

        'pin interrupts have no level priority, level is the difference between 2 IO events (the new and the older) 
        '1 is ON and 0 is OFF, the result is a number how many devices are changed, so 0 means 0 devices are changed NONE != ONE of the other
        'if the actual input is 00011011 and the buffered value is 00011011 then the XOR = 00000000 and this bye is ignored.
        Do While THREAD_STOP = False

            ' Only a change since the last poll is handled. A pin that changes and changes back
            ' within one 50 ms poll is not seen.
            Dim IO_INPORTnow As ULong = IO_INPORT
            If IO_INPORTnow <> IO_INPORTbuff Then
                'trigger pins can start functions
                With DMXfaceREFERENCE

                    For i = 0 To .TRIGGER.Count - 1
                        'check if trigger is assigned to an input PIN
                        'IO_PIN_NUMBER 1 to 16 (up to 128) must be set from SETUP utility
                        If .TRIGGER(i).INPORTnumber Then
                            Dim MASK As ULong = (1UL << (.TRIGGER(i).INPORTnumber - 1)) 'set a mask to the IOPINS (for the NEW value)
                            If (IO_INPORTbuff Xor IO_INPORTnow) And MASK Then 'is there a change
                                'no more check needed: IO_PORT_LONGCLICK checks if value is long enough.
                                'LEVEL (immediate) needs level check and delay time.
                                If (.TRIGGER(i).INPORTtime And &H40) Or (.TRIGGER(i).INPORTtime <= 0) Then ' this is NOT the long click mode
                                    'This code is for IO trigger according to level,  
                                    'IO, if bit set 0 = OFF, if clr 1 = ON 
                                    'IO, if bit set DELAY , if clr IMMEDIATE
                                    '####################### FIRST IF
                                    Dim IOAV As ULong = 0
                                    If .TRIGGER(i).INPORTvalue And 1 Then IOAV = MASK

                                    ' The pin is not at the active level. In delay mode the
                                    ' trigger fires now only if an earlier active level armed the
                                    ' flag, so it fires on release.
                                    If (IO_INPORTnow And MASK) <> IOAV Then

                                        '####################### SECOND IF
                                        '#######################
                                        '# THIS IO trigger is to set or reset
                                        'If the trigger is a delay bit, than check if the trigger flag is alreadey set or cleared then gooo on. .IO_INPORTflag
                                        If (.TRIGGER(i).INPORTvalue And 2) Then 'DELAY       'ONLY IF A DELAY
                                            If (IO_INPORTflag And MASK) = 0 Then GoTo SKIP_THIS_TRIG
                                            IO_INPORTflag = IO_INPORTflag And Not MASK
                                        Else
                                            GoTo SKIP_THIS_TRIG
                                        End If
                                    Else 'NO DELAY 
                                        ' The active level is reached. Delay mode only arms the
                                        ' flag and waits for release; without delay the trigger
                                        ' fires at once.
                                        If .TRIGGER(i).INPORTvalue And 2 Then IO_INPORTflag = IO_INPORTflag Or MASK : Continue For
                                    End If

                                    '################################
                                    'NORMALY here + long-click process
                                    IO_CALL_TRIGGER_EVENT(i)
                                End If
                            End If
SKIP_THIS_TRIG:
                        End If
                    Next
                    ' The buffer is updated after all triggers are checked, so every trigger
                    ' compares against the same old value.
                    IO_INPORTbuff = IO_INPORTnow
                End With
            End If
            System.Threading.Thread.Sleep(50)

        Loop

    End Sub

    Public Sub IO_CALL_TRIGGER_EVENT(ByVal TRIGGER_IDX)
        'use of an IO SW trigger or a IO long click SW or HW key
        With DMXfaceREFERENCE
            If .TRIGGER(TRIGGER_IDX).TRIG_ROUTING > 0 Then
                If .TRIGGER(TRIGGER_IDX).TRIG_ROUTING <= .TRIGGER.Count Then
                    ' TRIG_ROUTING 1..Count forwards to that trigger (1 based). Its objects and
                    ' call counter are used, so routed triggers share one sequence.
                    TRIGGER_IDX = .TRIGGER(TRIGGER_IDX).TRIG_ROUTING - 1
                End If
            End If
            If .TRIGGER(TRIGGER_IDX).CALL_OBJECTS(0) = &HFFFF Then Exit Sub
            ' Each press calls the next of up to four objects, and an &HFFFF entry restarts at the
            ' first. Example: A, B, &HFFFF gives A, B, A, B.
            If .TRIGGER(TRIGGER_IDX).CALL_OBJECTS(TRIG_COUNT(TRIGGER_IDX)) = &HFFFF Then TRIG_COUNT(TRIGGER_IDX) = 0

            .STATUS.LAST_SCENE_TRIG = DMXfaceLIB.OBJECTtoCALLold(.TRIGGER(TRIGGER_IDX).CALL_OBJECTS(TRIG_COUNT(TRIGGER_IDX)), 0)
            CALL_SCENE(DMXfaceLIB.OBJECTtoCALLold(.TRIGGER(TRIGGER_IDX).CALL_OBJECTS(TRIG_COUNT(TRIGGER_IDX)), 0))

            TRIG_COUNT(TRIGGER_IDX) += 1
            If TRIG_COUNT(TRIGGER_IDX) > 3 Then TRIG_COUNT(TRIGGER_IDX) = 0
        End With

    End Sub

    Private Sub IO_PORT_LONGCLICK()

        'the long click is input testet for 50 mS so to fly the faster the IO port test value is shorter then the set input click time
        'a very long delay can skip the click

        Do While THREAD_STOP = False

            With DMXfaceREFERENCE
                For i = 0 To .TRIGGER.Count - 1
                    If .TRIGGER(i).INPORTtime > 0 Then
                        If .TRIGGER(i).INPORTnumber > 0 Then ' add 
                            Dim Click_mask As ULong = 1 'make vaiable to execute a SHL extension
                            Click_mask = Click_mask << (.TRIGGER(i).INPORTnumber - 1)
                            Dim IO_CLICK_VALUE As ULong = IO_INPORT And Click_mask
                            Dim VALUE_CONDITION As ULong = 0
                            If .TRIGGER(i).INPORTvalue And 1 Then VALUE_CONDITION = Click_mask
                            If (VALUE_CONDITION = IO_CLICK_VALUE) Then ' this value is the OK and must be clicked long enough
                                ' The low 6 bits are the hold time in 100 ms polls (10 -> about 1
                                ' s). A value of 0 fires on the first poll at the active level.
                                Dim TMR As Integer = (.TRIGGER(i).INPORTtime And &H3F)
                                ' 255 latches a fired trigger until the pin leaves the active
                                ' level. With bit &H80 the counter restarts instead, so the
                                ' trigger repeats every TMR polls while held. TMR is at most 63,
                                ' so counting never reaches 255.
                                If TRIG_IOtime(i) <> 255 Then
                                    TRIG_IOtime(i) += 1
                                    If TRIG_IOtime(i) >= TMR Then 'only trig event 1 time
                                        'CALL PG BATCH IF USED ELSE SET
                                        If (.TRIGGER(i).INPORTtime And &H80) Then  'control the bit for re-arm
                                            TRIG_IOtime(i) = 0
                                        Else
                                            TRIG_IOtime(i) = 255
                                        End If
                                        IO_CALL_TRIGGER_EVENT(i)
                                        ' Clears the delay flag so the release of this long press
                                        ' does not fire the trigger a second time through
                                        ' IO_CHECK_TRIGGER.
                                        IO_INPORTflag = IO_INPORTflag And Not Click_mask

                                    End If
                                End If
                            Else
                                TRIG_IOtime(i) = 0
                            End If

                        End If
                    End If

                Next
            End With
            System.Threading.Thread.Sleep(100)

        Loop

    End Sub
#End Region
    Public Sub IO_INPORT_SET(ByVal INPORT_INDEX As Integer, ByVal newvalue As Boolean) 'used by for example Sound input handlers
        ' Pin number n of a trigger (INPORTnumber) is bit n-1 here. Indexes outside 0..63 are
        ' ignored.
        If INPORT_INDEX < 64 And INPORT_INDEX >= 0 Then
            If newvalue Then
                IO_INPORT = IO_INPORT Or (1UL << INPORT_INDEX)
            Else
                IO_INPORT = IO_INPORT And Not (1UL << INPORT_INDEX)
            End If
        End If
    End Sub

End Class

#Region "BACK-END NEEED VARIABLES FOR Processing (executeing) DMXface''s "

Structure _TIMER
    'TIMER
    Public TH_INITIALIZE As Boolean
    Public TIMER_TIME As Integer '65535 or 16 MSB OFF (255) 8 LSB dimmer value,next 65534 = DMX master, 63279 = 100 DMX MASTER,  63279 - 47279 = DMX master 1 - 250
    Public TIMER_CALL_OBJECTS() As UShort '20 calls with options
    Public TIMER_AUDIO As Integer  'the SAME as the time con control!
    Public TIMER_PTR As Integer
    Public TIMER_RUNS As Integer
    Public TIMER_BUFF_CTRL As Integer
    Public TIMER_BUFF_TIME As Integer
    Public TIMER_BUFF_AUDIO As Integer
    Public TIMER_BUFF_FADE As Integer

    Public Sub INITIALIZE()
        ' Sets up 20 call slots, all &HFFFF (empty). TIMER_TIME 65535 marks the timer stopped, and
        ' all other fields keep their values.
        ReDim TIMER_CALL_OBJECTS(19)
        For i = 0 To TIMER_CALL_OBJECTS.Count - 1
            TIMER_CALL_OBJECTS(i) = &HFFFF
        Next
        TIMER_TIME = 65535
        TH_INITIALIZE = True 'if not yet done the timer thread will complete the last initialization step
    End Sub

End Structure

#End Region
