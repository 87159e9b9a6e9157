Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32
Imports SPaL_FADERcontrol



' different modes for a comm object
Public Enum NW_SOCKET_MODES
    ''' <summary>
    ''' OFF is 0, so an unassigned mode variable reads as OFF.
    ''' </summary>
    SOCKET_MODE_OFF
    SOCKET_MODE_TCPSERVER
    SOCKET_MODE_TCPCLIENT
    SOCKET_MODE_UDPSERVER
    SOCKET_MODE_UDPCLIENT
    SOCKET_MODE_UDPBROAD
End Enum

' sockets can be flexibly configured for different network communication purposes
Public Enum NW_DATADESTS
    SOCKET_DEST_MAIN
    SOCKET_DEST_ACTIVESEND
    SOCKET_DEST_TRIGGER
End Enum


''' <summary>
''' The underscore keeps these names clear of the Visual Basic keywords Get and Set. The Byte
''' base holds the values to 0..255.
''' </summary>
Friend Enum TxRxCmd As Byte
    _Get = 40
    _Set = 41
End Enum

Public Enum SEQtype
    [NOT_USED] = 0
    ' !!! NO USE AS [TXdataTYPE]
    ' !!! THIS NUMBERS ARE FIXED LIKE CONFIGURED !!!
    IR_CODE = 1

    SERIAL_PORT1 = 2
    BUS_COMMAND = 3
    SERIAL_PORT2 = 4

    MIDI_OUT = 5

    KNX_COMMAND = 6

    ''' <summary>
    ''' LAN sockets 0 to 7 map to 16 to 23, so the socket index is the value minus 16.
    ''' </summary>
    LAN_SOCKET0 = 16
    LAN_SOCKET1 = 17
    LAN_SOCKET2 = 18
    LAN_SOCKET3 = 19
    LAN_SOCKET4 = 20
    LAN_SOCKET5 = 21
    LAN_SOCKET6 = 22
    LAN_SOCKET7 = 23

    ''' <summary>
    ''' CharBuffer n is 223 + n, for example CharBuffer5 = 228. The run ends at 235.
    ''' </summary>
    CharBuffer1 = 224
    CharBuffer2 = 225
    CharBuffer3 = 226
    CharBuffer4 = 227
    CharBuffer5 = 228
    CharBuffer6 = 229
    CharBuffer7 = 230
    CharBuffer8 = 231
    CharBuffer9 = 232
    CharBuffer10 = 233
    CharBuffer11 = 234
    CharBuffer12 = 235
End Enum

''' <summary>
''' Serial port 2 mode as the device stores it (SETUP.SerialPort2_MODE, sent with "w" 17 and the
''' SP2 setup line). The numbers are decimal: MIDI is 30 (&amp;H1E) and DALI 40 (&amp;H28).
''' </summary>
Public Enum MODE
    UNDEFINED = 0
    RS232MODE = 1
    CANOPEN_SENDCHANNEL = 20
    KNX_SENDCHANNEL = 21
    MIDI_MODE = 30
    DALI_SENDCHANNEL = 40
    DALI_SENDGROUP = 41
End Enum

Public Enum SEQcommands
    ''' <summary>
    ''' Values are explicit, so members may be reordered. A new command still needs the next
    ''' free number after 43.
    ''' </summary>
    [ADD_ASCII] = 0
    DMXasBYTE_1 = 1
    DMXasDEZIMAL_1 = 2
    DMXasHEX_1 = 3
    ADasBYTE = 4
    ADfromTABLE = 5
    INPORTasBYTE = 6
    INPORTasCHAR = 7
    INPORTasONoff = 8
    INSERTcharbuffer = 9
    DMXfromTABLE_1 = 10
    OUTPORTasBYTE = 11
    OUTPORTasCHAR = 12
    OUTPORTasONoff = 13
    DMXasBYTE_257 = 14
    DMXasBYTE_513 = 15
    DMXasDEZIMAL_257 = 16
    DMXasDEZIMAL_513 = 17
    DMXasHEX_257 = 18
    DMXasHEX_513 = 19
    DMXfromTABLE_257 = 20
    DMXfromTABLE_513 = 21
    DMXasOSCvolume_1 = 22
    DMXasOSCvolume_257 = 23
    DMXasOSCvolume_513 = 24
    CurrentDate = 25
    CurrentTime = 26
    DMXasDEZIMAL99_1 = 27
    DMXasDEZIMAL99_257 = 28
    DMXasDEZIMAL99_513 = 29
    DMXas7BIT_1 = 30
    DMXas7BIT_257 = 31
    DMXas7BIT_513 = 32
    DMXfromTABLEnoLEAD_1 = 33
    DMXfromTABLEnoLEAD_257 = 34
    DMXfromTABLEnoLEAD_513 = 35
    DMXasDEZIMALnoTRAIL_1 = 36
    DMXasDEZIMALnoTRAIL_257 = 37
    DMXasDEZIMALnoTRAIL_513 = 38
    InsertXORchecksum = 39
    InsertMODBUSchecksum = 40
    FillToPositionPrevious = 41
    FillToPositionX00 = 42
    FillToPositionBlank = 43
End Enum

Public Enum TextNumber
    Channel = &H0
    ''' <summary>
    ''' &amp;H0 + &amp;H400 = &amp;H400 (1024). This is larger than every member except LCDPAGE
    ''' and TIMELINE, so declaration order does not match numeric order.
    ''' </summary>
    Channel_upper = Channel + &H400
    SCENE = &H100
    Trigger = &H200
    Inport = &H280
    Outport = &H300
    Program = &H320
    SEQUENCE = &H360
    LCDPAGE = &H580
    TIMELINE = &H5C0
    TIMER = &H5D0
End Enum


''' <summary>
''' A new StrPROTECTION has all fields at zero, which means ITEM = NOT_USED, NUMBER = 0 and
''' Protection = NOT_PROTECTED.
''' </summary>
Public Structure StrPROTECTION
    Public ITEM As PROTECT_ITEMS
    Public NUMBER As Integer
    Public Protection As PROTECT_STATUS
End Structure

Public Enum PROTECT_ITEMS
    NOT_USED = 0
    SCENE = 1
    [TIMER] = 2
    SCENEGROUP = 3

    ' currently not accessible as this can currently nor be edited nor called during playback...
    OUTPORT = 4
End Enum

Public Enum PROTECT_STATUS
    NOT_PROTECTED = 0
    ' protected resource can only be called from a live backup device
    CALL_ONLY = 1

    ' protected resource is not editable nor connectable / available
    NOT_ACCESSIBLE = 2
End Enum

''' <summary>
''' A new entry has SZnumber 0 and SZname Nothing, not an empty string.
''' </summary>
Public Structure StrSCENEupdateLIST
    Public SZnumber As Integer
    Public SZname As String
End Structure

Public Enum OPCODES
    ''' <summary>
    ''' Values are implicit from 0 in declaration order and must stay equal to the numbers in
    ''' the trailing comments. New opcodes go after CALL_OBJECT (96).
    ''' </summary>
    EXIT_PROGRAM    ' 0
    SET_OUTPORT_pattern     ' 1      byte   (bit0...bit7)  - digits in outports
    SET_DMXout      ' 2    char16 (bit8...bit23) - value for addressed DMXout
    CALL_o0         ' 3    uint16 (bit24...bit39) [next command]
    IF_INPORT_pattern_o0        ' 4
    IF_INPORT_pattern_o1        ' 5
    IF_OUTPORT_pattern_o0     ' 6
    IF_OUTPORT_pattern_o1     ' 7
    IF_DMXout_value_o0     ' 8
    IF_DMXout_value_o1     ' 9
    IF_DMXout_value_o2     ' 10
    IF_DMXout_value_o3     ' 11
    IF_DMXout_value_o4     ' 12
    IF_DMXout_value_o5     ' 13
    ADD_to_DMXout          ' 14
    SUB_from_DMXout        ' 15
    RESET_TIMER       ' 16
    RESET_TRIGGER     ' 17
    STEP_OVER       ' 18
    IF_ANALOG_INPORT_o0     ' 19
    IF_ANALOG_INPORT_o3     ' 20
    ''' <summary>
    ''' IF_ANALOG_INPORT_o3 is 20 and o2 is 21, because members get their values from their
    ''' position. Keep this order and never insert above a member, or every later opcode shifts.
    ''' </summary>
    IF_ANALOG_INPORT_o2     ' 21
    MOVE_ANALOG_INPORT     ' 22
    ADD_DMXout_CHANNELS     ' 23
    SUB_DMXout_CHANNELS     ' 24
    ADD_indexed_DMXout      ' 25
    SUB_indexed_DMXout      ' 26
    SAVE_DMXout_to_SCENE    ' 27
    CALL_indexed_scene      ' 28
    IF_DMXout_channel_o0    ' 29
    IF_DMXout_channel_o1    ' 30
    IF_DMXout_channel_o2    ' 31
    IF_DMXout_channel_o3    ' 32
    IF_DMXout_channel_o4    ' 33
    IF_DMXout_channel_o5    ' 34
    COPY_DMXout_channel    ' 35
    IF_TIME_later_than      ' 36 24Bit, 3Bytes only !
    IF_TIME_before      ' 37 24Bit, 3Bytes only !
    IF_WEEKDAY_is      ' 38 8bit
    SCENE_with_SUBMASTER      ' 39 Scene number + 0xE8 (24/25) bit + (16) bit level, next command
    MOVE_DMXin_all      ' 40 Senderadr, Empfängeradr (CH Nr), next command
    MOVE_DMXin_changed      ' 41 Senderadr, Empfängeradr (CH Nr), next command
    IF_DMXin_value_o0      ' 42 Einsprungadr, Senderadr, (absolute) Vergleichswert
    IF_DMXin_value_o2      ' 43 Einsprungadr, Senderadr, (absolute) Vergleichswert
    IF_DMXin_value_o3      ' 44 Einsprungadr, Senderadr, (absolute) Vergleichswert
    IF_DMXin_equal_DMXout      ' 45 Channel Nr, Sender DMXinadr, next command
    STOP_scene_fading      ' 46 Scene, 16bit, Parameter wordmapped
    DIFFERENTIAL_control      ' 47 0xCx / 83 (colectors level ...)
    REGULATE_by_inport      ' 48 0xDx / DMXout channel, Inport/Sensoradr, next command
    MULTIPLY_DMXout_channels     ' 49 (unsigned 8/16 bit value)
    SUB_DMXout_from_value          ' 50
    IF_DMXin_nonequal_DMXout      ' 51 Channel Nr, Sender DMXinadr, next command
    IF_DMXout_values_non_zero      ' 52 DMXoutadr, next command
    COPY_DMXout_window    ' 53
    FILL_DMXout_WINDOW    ' 54
    IF_DMXin_changed     ' 55 Einsprungadr, Senderadr
    RESET_all_TRIGGERS       ' 56
    RESET_all_TIMERS       ' 57
    ADD_brightness_with_scene     ' 58 Scene number + 0xE8 (24/25) bit + brightmode bits + (16/15/14) bit level, next command
    SUB_brightness_with_scene     ' 59 Scene number + 0xE8 (24/25) bit + brightmode bits + (16/15/14) bit level, next command
    IF_DMXin_has_no_signal      ' 60 Channel Nr, Sender DMXinadr, next command
    SET_TIMER              ' 61 Timer Nr, next command
    SET_TIMER6              ' 62 Timer Nr, next command
    SET_TIMER7              ' 63 Timer Nr, next command
    SET_TIMER8              ' 64 Timer Nr, next command
    SET_TIMER_by_DMXout      ' 65 DMXout Channel Nr, Timer Nr, next command
    SCENE_indexed_SUBMASTER      ' 66 DMXout adr, next command
    IF_TIMER_is_active      ' 67 [einsprungadresse], TimerNr, next command
    IF_DMXout_values_are_zero    ' 68 DMXoutadr, next command
    TIMELINE_player      ' 69 Timeline nummer, 4 bit steuercode (playmodes), next command
    IF_DMXout_changed      ' 70 Einsprungadr, absolute OFFSET, next command
    DMXin_to_scene_submaster      ' 71 DMXinadr, SCENE Nummer, next command
    SET_OUTPORT_9to16      ' 72  byte   (bit0...bit7)  - digits in outports
    IF_OUTPORT_9to16_o0       ' 73 byte   (bit0...bit7)  - digits in outports
    IF_OUTPORT_9to16_o1      ' 74
    SEND_LCDPAGE    ' 75
    SET_INPORT    ' 76
    IF_INPORT    ' 77
    SUBSTRING    ' 78  char16 (bit8...bit23) - Inport / Ouport / Values
    CUTSTRING    ' 79
    FILLSTRING    ' 80
    IF_STRING_character    ' 81
    IF_STRING_length    ' 82
    PLAY_SEQUENCE      ' 83  four comand bytes fit into one command line (32 Bit)
    SEQUENCE_to_CharBuffer      ' 84 sequence number  = Iuint16, stype = uint16, next command
    STRING_convert      ' 85
    SCENE_FX_command      ' 86
    RTC_correction      ' 87
    Copy_DMX_indexed16      ' 88
    SAVE_DMXout_to_indexed_scene      ' 89 Scene number, channel match word, next command
    IF_TIMELINE_player      ' 90 Inportadr, Timeline nummer, next command
    SET_DMXout_changeflags      ' 91 Changeflags content (16bit)
    NTP_receive_to_RTC      ' 92
    MATH      ' 93
    MOVE_OBJECT      ' 94 INTERN command only
    IF_OBJECT ' 95
    CALL_OBJECT ' 96

End Enum

' TX / RX status of serial ports and socket connections
Public Enum TX_STATUS
    ''' <summary>
    ''' waitSTX is 0, so an unassigned status variable starts at this state.
    ''' </summary>
    waitSTX = 0
    waitLEN8 = 1
    waitLEN16low = 2
    waitLEN16high = 3
    waitTOadr = 4
    waitFROMadr = 5
    waitDATA = 6
    waitETX = 7
End Enum

' timer actions
Public Enum TIMER_ACTION
    ''' <summary>
    ''' NoAction is 0 and is the value of an unassigned TIMER_ACTION.
    ''' </summary>
    NoAction = 0
    TimerSet = 1
    TimerReset = 2
End Enum


Public Enum _COMM_THREAD_CONTROL
    ' device to connect
    STOP_EXIT
    ONLINE
    BREAK
End Enum

''' <summary>
''' The UShort base lets values up to &amp;HFFFF fit. NOTHNG uses that maximum.
''' </summary>
Public Enum ObjectNr As UShort
    SCENE = &H0
    ''' <summary>
    ''' ALLOFF and DONOTHING are the last two numbers below PROGRAM at &amp;H1000.
    ''' </summary>
    ALLOFF = &HFFE
    DONOTHING = &HFFF
    PROGRAM = &H1000
    DMXOUT = &H2000
    ''' <summary>
    ''' Several members share a value (DMXOUT/DMXOUT1, DMXIN/DMXIN1, PORTS/INPORT,
    ''' BUFFERS/CHARBUFFER, VALUE_BYTE/VALUE_CHAR, TIMER/TIMER1 and the other first-object
    ''' names). ToString on such a value may return either name, so compare numerically.
    ''' </summary>
    DMXOUT1 = &H2000
    ''' <summary>
    ''' DMXOUT1 to DMXOUT4 are &amp;H400 (1024) apart, for example DMXOUT3 = &amp;H2000 + 2 *
    ''' &amp;H400 = &amp;H2800.
    ''' </summary>
    DMXOUT2 = &H2400
    DMXOUT3 = &H2800
    DMXOUT4 = &H2C00
    DMXIN = &H3000
    DMXIN1 = &H3000
    DMXIN2 = &H3400
    DMXIN3 = &H3800
    DMXIN4 = &H3C00
    TIMELINE = &H4000
    Timelines = &H4000
    ''' <summary>
    ''' &amp;H4000 + &amp;HFFD = &amp;H4FFD. PLAY, STOP and RESET take the top three numbers
    ''' just below SEQUENCE at &amp;H5000.
    ''' </summary>
    TIMELINE_PLAY = (TIMELINE + &HFFD)
    TIMELINE_STOP = (TIMELINE + &HFFE)
    TIMELINE_RESET = (TIMELINE + &HFFF)
    SEQUENCE = &H5000
    DMXsequences1 = &H5000
    TRIGGER = &H6000
    TRIGGER1 = &H6000
    OUTPORT = &H7000
    PORTout1 = &H7000
    PORTS = &H8000
    INPORT = &H8000
    PORTin1 = &H8000
    InportRAM1 = &H8000
    INPORT_AD = &H8200
    BUSPORT = &H8800
    BUSPORT_AD = &H8A00
    TIMER = &H9000
    TIMER1 = &H9000
    BUFFERS = &HA000
    CHARBUFFER = &HA000
    CharBufferA = &HA000
    LASTRECEIVED = &HAD00
    RTCTIME = &HAE00
    DMXMASTER = &HAE10
    SETUP = &HAE80
    TASKS = &HAEB0
    COM1BUFFER = &HAF00
    COM2BUFFER = &HAF10
    USBBUFFER = &HAF60
    RS485BUFFER = &HAF70
    LANBUFFER = &HAF80
    IRBUFFER = &HAFF0
    LCDPAGE = &HB000
    LCDsendDrive1 = &HB000
    TEXTPAGE = &HB800
    DATATABLE = &HC000
    VALUE_BYTE = &HF000
    VALUE_WORD = &HF001
    VALUE_INT = &HF002
    VALUE_CHAR = &HF000
    VALUE_ARRAY = &HF010
    VALUE_FLOAT = &HF020
    TIMEFORMAT = &HF0C0
    UNDOTEXT = &HFFFD
    EMPTY = &HFFFE
    NOTHNG = &HFFFF

End Enum

'*********************************************************************************************************************
' used for fading
Structure _FADING
    ''' <summary>
    ''' Without a modifier this structure is Friend, and its Dim fields are Public. A new
    ''' instance holds zero in all three fields.
    ''' </summary>
    Dim VALUE_FINAL As Integer
    Dim VALUE_CURRENT As Integer
    Dim VALUE_ADD As Integer
End Structure
