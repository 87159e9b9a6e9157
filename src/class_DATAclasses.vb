''' <summary>
''' Holds one scene's editable data: per-channel DMX values and flags, four 8-bit output port
''' mask/value pairs, object references for calls and timers, and timer settings; every mutating
''' method sets HasChanged.
''' </summary>
Public Class ClsSCENE
    Public HasChanged As Boolean
    Public MyIndex As Integer
    Public TEXT As String 'SCENES only!!
    ''' <summary>
    ''' Field positions in the current stored scene layout; names ending in 16 sit one position
    ''' before their byte-sized neighbours, and gaps show multi-byte fields.
    ''' </summary>
    Enum DataPos
        FADE16 = 0
        OUT4_MASK = 2
        OUT4_VALUE = 3
        OUT3_MASK = 4
        OUT3_VALUE = 5
        OUT2_MASK = 6
        OUT2_VALUE = 7
        OUT1_MASK = 8
        OUT1_VALUE = 9
        DMXfirst = 10
        DMXlast = 12
        DMX_DEST = 14
        DMX_reserved = 15
        SEQUENCE16 = 18
        ADD_CALLS = 20
        TIMER_TIME = 28
        TIMER_NR16 = 30
        TIMER_NR = 31 'TIMER-Nr - obsolete
        TIMER_ACTION16 = 32
        TIMER_ACTION = 33 'TIMER-Action - obsolete
        TIMER_AUDIO = 34
        TIMER_CTRL = 35
        TIMER_RUNS16 = 36
        TIMER_RUNS = 37
        TIMER_CALLS = 38
        RESERVED = 78 'used for OLD settings!!!!
        DMXflag = 110
        DMX = 238
    End Enum
    ''' <summary>
    ''' Positions in the older layout; several members share a value (DMX, FADE and BIG_CHECKBYTE
    ''' are all 0), so converting a number back to a name here is ambiguous.
    ''' </summary>
    Enum DataPosOld
        DMX = 0 '....212 = DMX-width
        FADE = 0
        OUT1_MASK = 1
        OUT1_VALUE = 2
        TIMER_TIME = 3
        TIMER_CALL = 5 'obsolete - replaced by TIMER_CALLS !!
        TIMER_NR = 6
        TIMER_ACTION = 7
        TIMER_AUDIO = 8
        SEQUENCE = 9 'not used anymore
        OUT2_MASK = 10
        OUT2_VALUE = 11
        BIG = 12          'BIG-checkbyte merged with previous byte !!!!!!!!!
        DMXfirst = 13
        DMXlast = 15
        RESERVED = 17
        RESERVED_LEN = 8
        TIMER_CTRL = 25
        TIMER_RUNS = 26
        TIMER_CALLS = 27
        TIMER_CALLS_LEN = 20
        LENGTH = 47 'SYS_SCENE-width
        BIG_CHECKBYTE = 0
        DMX225_FLAGS = 16
        DMX225_VALUES = 64
    End Enum
    Public NRofCHANNELS As Integer
    ''' <summary>
    ''' Indexed from 0 while channel numbers elsewhere in this class are 1-based; sized by
    ''' Initialize to NRofCHANNELS.
    ''' </summary>
    Public CHANNELvalue() As Integer
    ''' <summary>
    ''' A channel takes part in the scene only when its flag is greater than 0; SetDMX_FirstLast and
    ''' REPLACE_OBJECT test it that way.
    ''' </summary>
    Public CHANNELflag() As Integer
    Public FADEtime As Integer
    ''' <summary>
    ''' Each OUTPORTn pair uses only bits 0..7; a set mask bit marks a port the scene drives, and
    ''' the value bit is the state it drives it to.
    ''' </summary>
    Public OUTPORT4_mask As UInt32
    Public OUTPORT4_value As UInt32
    Public OUTPORT3_mask As UInt32
    Public OUTPORT3_value As UInt32
    Public OUTPORT2_mask As UInt32
    Public OUTPORT2_value As UInt32
    Public OUTPORT1_mask As UInt32
    Public OUTPORT1_value As UInt32
    Public DMXfirstCHANNEL As Integer
    Public DMXlastCHANNEL As Integer
    Public DMX_DEST As Byte
    Public DMX_reserved As Byte
    Public SEQUENCE_OBJECT As UInt16
    Public ADD_CALL1 As UInt16
    Public ADD_CALL2 As UInt16
    Public ADD_CALL3 As UInt16
    Public ADD_CALL4 As UInt16
    Public TIMERholdtime As Integer
    Public TIMERnumber As Integer
    Public TIMERaction As Integer
    Public TIMER_CTRL As Integer
    Public TIMER_RUNS As Integer
    Public TIMER_CALL_OBJECTS() As UInt16 'Object = (ObjectNr << 7) + Subnr
    Public TIMER_CALLS_LEN As Integer
    Public AUDIOtrigger As Integer
    Public BIG_SCENE_FLAGS As Integer
    Public RESERVED() As Integer
    ''' <summary>
    ''' Must run before Clear, CLEAR_CALLS or SetDMX_FirstLast, because they index the arrays
    ''' allocated here; a negative Index keeps the existing MyIndex.
    ''' </summary>
    Public Sub Initialize(ByVal CHANNELS As Integer, Optional ByVal Index As Integer = -1)
        HasChanged = True
        If Index >= 0 Then MyIndex = Index
        ' The timer-call array length is fixed here; CLEAR_CALLS reuses it when the array is
        ' missing.
        TIMER_CALLS_LEN = 20 '2..20  !!!!!!!!!!!!
        NRofCHANNELS = CHANNELS
        ReDim CHANNELvalue(CHANNELS - 1)
        ReDim CHANNELflag(CHANNELS - 1)
        ReDim TIMER_CALL_OBJECTS(TIMER_CALLS_LEN - 1)
        DMXfaceLIB.INITIALIZE_OBJECTS(TIMER_CALL_OBJECTS, ObjectNr.NOTHNG)
        TEXT = ""
        FADEtime = 0
        OUTPORT1_mask = 0
        OUTPORT1_value = 0
        OUTPORT2_mask = 0
        OUTPORT2_value = 0
        OUTPORT3_mask = 0
        OUTPORT3_value = 0
        OUTPORT4_mask = 0
        OUTPORT4_value = 0
        ' 65535 is the marker the class uses for no hold time, matching the value used for empty
        ' object references.
        TIMERholdtime = 65535
        TIMERaction = 0
        TIMERnumber = 0
        AUDIOtrigger = 0
        BIG_SCENE_FLAGS = 0
        ReDim RESERVED(7)
        SEQUENCE_OBJECT = 65535 'NOTHING
        ADD_CALL1 = 65535 'NOTHING
        ADD_CALL2 = 65535 'NOTHING
        ADD_CALL3 = 65535 'NOTHING
        ADD_CALL4 = 65535 'NOTHING
        TIMER_CTRL = 0
        ' TIMER_RUNS starts at 1, not 0, in Initialize, Clear and CLEAR_TIMER alike.
        TIMER_RUNS = 1
        DMXfirstCHANNEL = 0
        DMXlastCHANNEL = 0
        DMX_DEST = 0
        DMX_reserved = 0
    End Sub
    ''' <summary>
    ''' Resets content in place without reallocating channel arrays; TEXT, MyIndex, DMXfirstCHANNEL,
    ''' DMXlastCHANNEL, DMX_DEST and DMX_reserved are left as they are.
    ''' </summary>
    Public Sub Clear()
        HasChanged = True
        Dim CH As Integer
        ' Loops over NRofCHANNELS rather than the array length, so both must agree, which
        ' Initialize guarantees.
        For CH = 0 To NRofCHANNELS - 1
            CHANNELvalue(CH) = 0
            CHANNELflag(CH) = 0
        Next
        OUTPORT1_mask = 0
        OUTPORT1_value = 0
        OUTPORT2_value = 0
        OUTPORT2_mask = 0
        OUTPORT3_value = 0
        OUTPORT3_mask = 0
        OUTPORT4_value = 0
        OUTPORT4_mask = 0
        FADEtime = 0
        TIMERholdtime = 65535 'NOTHING
        TIMERaction = 0
        TIMERnumber = 0
        AUDIOtrigger = 0
        BIG_SCENE_FLAGS = 0
        ReDim RESERVED(7)
        SEQUENCE_OBJECT = 65535 'NOTHING
        ADD_CALL1 = 65535 'NOTHING
        ADD_CALL2 = 65535 'NOTHING
        ADD_CALL3 = 65535 'NOTHING
        ADD_CALL4 = 65535 'NOTHING
        TIMER_CTRL = 0
        TIMER_RUNS = 1
        CLEAR_CALLS()
    End Sub
    ''' <summary>
    ''' Allocates the call array if it was never created, then fills every slot with the library's
    ''' empty object value.
    ''' </summary>
    Public Sub CLEAR_CALLS()
        HasChanged = True
        If IsNothing(TIMER_CALL_OBJECTS) Then _
            ReDim TIMER_CALL_OBJECTS(TIMER_CALLS_LEN - 1)
        DMXfaceLIB.INITIALIZE_OBJECTS(TIMER_CALL_OBJECTS, ObjectNr.NOTHNG)
    End Sub
    ''' <summary>
    ''' Resets only the timer fields and timer calls, leaving channels, ports and additional calls
    ''' untouched.
    ''' </summary>
    Public Sub CLEAR_TIMER()
        HasChanged = True
        TIMERholdtime = 65535
        TIMERaction = 0
        TIMERnumber = 0
        AUDIOtrigger = 0
        TIMER_CTRL = 0
        TIMER_RUNS = 1
        CLEAR_CALLS()
    End Sub
    ''' <summary>
    ''' Scans every flagged channel to record the 1-based numbers of the first and last used
    ''' channels, 0 meaning none; flags at indexes 3 and 9 give first 4 and last 10.
    ''' </summary>
    Public Sub SetDMX_FirstLast(Optional ByVal IsProEdition As Boolean = True)
        Dim ch As Integer
        DMXfirstCHANNEL = 0
        DMXlastCHANNEL = 0
        For ch = 0 To CHANNELvalue.Length - 1
            If CHANNELflag(ch) > 0 Then
                DMXlastCHANNEL = ch + 1
                If DMXfirstCHANNEL = 0 Then _
                    DMXfirstCHANNEL = ch + 1
            End If
        Next
        ' In the pro edition the big-scene flag is only raised here, when the last channel exceeds
        ' 224, and never lowered; outside it the flag is always forced to 0.
        If IsProEdition Then
            If DMXlastCHANNEL > 224 Then _
                    BIG_SCENE_FLAGS = 1
        Else
            BIG_SCENE_FLAGS = 0
        End If
    End Sub
    ''' <summary>
    ''' PortIndex 0..31 selects one of four 8-bit port groups; indexes outside that range are
    ''' ignored.
    ''' </summary>
    Public Sub SetOUTPORTdata(ByVal PortIndex As Integer, ByVal Value As Integer, ByVal Mask As Integer)
        Dim BITMASK As Integer 'UInt32
        Dim BITmaskINVERTED As Integer
        If PortIndex < 0 Or PortIndex > 31 Then Exit Sub
        Select Case PortIndex
            Case 0 To 7
                ' Index 5 gives bit value 32 in port group 1; index 10 gives 1 << 2 = 4 in group
                ' 2.
                BITMASK = 1 << PortIndex
                BITmaskINVERTED = Not BITMASK 'move this BIT to "OFF"
                'clear bit
                OUTPORT1_value = OUTPORT1_value And BITmaskINVERTED
                OUTPORT1_mask = OUTPORT1_mask And BITmaskINVERTED
                ' Mask and Value are tested as nonzero, so callers may pass the weighted bit that
                ' GetOUTPORTdata returns; a zero Mask leaves the port with no data whatever Value
                ' is.
                If Mask Then
                    OUTPORT1_mask += BITMASK 'set BIT again (or "ON") 
                    If Value Then
                        OUTPORT1_value += BITMASK 'set BIT "ON"
                    End If
                End If
            Case 8 To 15
                BITMASK = 1 << (PortIndex - 8)
                BITmaskINVERTED = Not BITMASK 'move this BIT to "OFF"
                'clear bit
                OUTPORT2_value = OUTPORT2_value And BITmaskINVERTED
                OUTPORT2_mask = OUTPORT2_mask And BITmaskINVERTED
                If Mask Then
                    OUTPORT2_mask += BITMASK 'set BIT again (or "ON") 
                    If Value Then
                        OUTPORT2_value += BITMASK 'set BIT "ON"
                    End If
                End If
            Case 16 To 23
                BITMASK = 1 << (PortIndex - 16)
                BITmaskINVERTED = Not BITMASK 'move this BIT to "OFF"
                'clear bit
                OUTPORT3_value = OUTPORT3_value And BITmaskINVERTED
                OUTPORT3_mask = OUTPORT3_mask And BITmaskINVERTED
                If Mask Then
                    OUTPORT3_mask += BITMASK 'set BIT again (or "ON") 
                    If Value Then
                        OUTPORT3_value += BITMASK 'set BIT "ON"
                    End If
                End If
            Case 24 To 31
                BITMASK = 1 << (PortIndex - 24)
                BITmaskINVERTED = Not BITMASK 'move this BIT to "OFF"
                'clear bit
                OUTPORT4_value = OUTPORT4_value And BITmaskINVERTED
                OUTPORT4_mask = OUTPORT4_mask And BITmaskINVERTED
                If Mask Then
                    OUTPORT4_mask += BITMASK 'set BIT again (or "ON") 
                    If Value Then
                        OUTPORT4_value += BITMASK 'set BIT "ON"
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Returns the bit's weight rather than 0 or 1: port 10 gives 4 if set, else 0; an index
    ''' outside 0..31 returns 0 with a mask of 0.
    ''' </summary>
    Public Function GetOUTPORTdata(ByVal PORTINDEX As Integer, ByRef OutportMask As Integer) As Integer
        'returns OUTPORTdata (True/False at Bitindex=1....31) 
        'OutportMASK: True/False at Bitindex=if-PORT-has-an-OUTPORTdata
        Dim RET As Integer = 0
        Dim BITindex As Integer = 0
        OutportMask = 0
        Select Case PORTINDEX
            Case 0 To 7
                ' The power operator produces a Double that is converted back to Integer for the
                ' mask test.
                BITindex = 2 ^ PORTINDEX
                OutportMask = OUTPORT1_mask And BITindex
                RET = OUTPORT1_value And BITindex
            Case 8 To 15
                BITindex = 2 ^ (PORTINDEX - 8)
                OutportMask = OUTPORT2_mask And BITindex
                RET = OUTPORT2_value And BITindex
            Case 16 To 23
                BITindex = 2 ^ (PORTINDEX - 16)
                OutportMask = OUTPORT3_mask And BITindex
                RET = OUTPORT3_value And BITindex
            Case 24 To 31
                BITindex = 2 ^ (PORTINDEX - 24)
                OutportMask = OUTPORT4_mask And BITindex
                RET = OUTPORT4_value And BITindex
        End Select
        Return RET
    End Function
    ''' <summary>
    ''' Rewrites every reference to OldObject in this scene to NewObject, and moves port, DMX
    ''' channel and timer data when both objects are of the same kind; returns True if anything
    ''' changed.
    ''' </summary>
    Public Function REPLACE_OBJECT(ByVal OldObject As UInt16, ByVal NewObject As UInt16) As Boolean
        REPLACE_OBJECT = False
        ' All four additional calls are checked independently, so duplicate references are each
        ' replaced.
        If ADD_CALL1 = OldObject Then ADD_CALL1 = NewObject : REPLACE_OBJECT = True
        If ADD_CALL2 = OldObject Then ADD_CALL2 = NewObject : REPLACE_OBJECT = True
        If ADD_CALL3 = OldObject Then ADD_CALL3 = NewObject : REPLACE_OBJECT = True
        If ADD_CALL4 = OldObject Then ADD_CALL4 = NewObject : REPLACE_OBJECT = True
        Dim TC_Nr As Integer
        For TC_Nr = 0 To TIMER_CALL_OBJECTS.Length - 1
            If TIMER_CALL_OBJECTS(TC_Nr) = OldObject Then TIMER_CALL_OBJECTS(TC_Nr) = NewObject : REPLACE_OBJECT = True
        Next
        If SEQUENCE_OBJECT = OldObject Then SEQUENCE_OBJECT = NewObject : REPLACE_OBJECT = True
        If DMXfaceLIB.TYPEofOBJECT(OldObject) = ObjectNr.OUTPORT And DMXfaceLIB.TYPEofOBJECT(NewObject) = ObjectNr.OUTPORT Then
            Dim oldPort, newPort As Integer
            ' Subtracting the port type's base gives the relative port number; only numbers 0..23,
            ' the first three port groups, are moved.
            oldPort = CUShort(OldObject - &H7000)
            newPort = CUShort(NewObject - &H7000)
            If oldPort < 24 And oldPort >= 0 And newPort < 24 And newPort >= 0 Then
                'sceneOBJECT set new OUTPORT data
                Dim sceneValue, sceneMask, newMask As Integer
                sceneValue = GetOUTPORTdata(oldPort, sceneMask) 'get old port OUTPORTdata
                ' Only the mask result is needed here; it tells whether the target port already
                ' carries data.
                GetOUTPORTdata(newPort, newMask) 'get new port OUTPORTmask (0 if Port has no OUTPORTdata)
                ' Data is moved when either port has data, so an empty old port still clears the
                ' target port's data.
                If sceneMask Or newMask Then
                    'move data
                    SetOUTPORTdata(newPort, sceneValue, sceneMask) 'set new port OUTPORTdata
                    SetOUTPORTdata(oldPort, 0, 0) 'clear OUTPORTdata of Old port
                    REPLACE_OBJECT = True
                End If
            End If
        End If
        If DMXfaceLIB.TYPEofOBJECT(OldObject) = ObjectNr.DMXOUT And DMXfaceLIB.TYPEofOBJECT(NewObject) = ObjectNr.DMXOUT Then
            Dim oldChannel, newChannel As Integer
            ' Relative channel indexes are 0-based positions in the channel arrays, after
            ' subtracting the DMX output base.
            oldChannel = CUShort(OldObject - &H2000)
            newChannel = CUShort(NewObject - &H2000)
            If oldChannel < CHANNELvalue.Length And newChannel < CHANNELvalue.Length Then
                ' Copies value and flag to the new channel and zeroes the old one; DMXlastCHANNEL
                ' is only raised, so a move to a higher channel extends the range while
                ' DMXfirstCHANNEL is not recalculated.
                If CHANNELflag(newChannel) > 0 Or CHANNELflag(oldChannel) > 0 Then
                    'replace DMXOUT
                    CHANNELvalue(newChannel) = CHANNELvalue(oldChannel)
                    CHANNELflag(newChannel) = CHANNELflag(oldChannel)
                    CHANNELvalue(oldChannel) = 0 'clear OLD dmx
                    CHANNELflag(oldChannel) = 0
                    REPLACE_OBJECT = True
                    If DMXlastCHANNEL <= newChannel Then _
                        DMXlastCHANNEL = newChannel + 1
                End If
            End If
        End If
        'TIMERs
        If DMXfaceLIB.TYPEofOBJECT(OldObject) = ObjectNr.TIMER And DMXfaceLIB.TYPEofOBJECT(NewObject) = ObjectNr.TIMER Then
            Dim TT_oldNR As UInt16 'relative TT nr
            TT_oldNR = CUShort(OldObject - &H9000)
            ' TIMERnumber and TIMERaction are bit sets indexed by relative timer number; the move
            ' happens only if the old timer's bit is set.
            If DMXfaceLIB.BitGet(TIMERnumber, TT_oldNR) Then
                Dim TT_newNR As UInt16 'relative new TT nr
                TT_newNR = CUShort(NewObject - &H9000)
                TIMERnumber = DMXfaceLIB.BitSet(TIMERnumber, TT_oldNR, 0)
                TIMERnumber = DMXfaceLIB.BitSet(TIMERnumber, TT_newNR, 1)
                ' The old action bit is copied to the new position before it is cleared, so the
                ' read sees the original value.
                TIMERaction = DMXfaceLIB.BitSet(TIMERaction, TT_newNR, DMXfaceLIB.BitGet(TIMERaction, TT_oldNR))
                TIMERaction = DMXfaceLIB.BitSet(TIMERaction, TT_oldNR, 0)
                ' Results are masked to 16 bits, matching the 16-bit timer fields.
                TIMERnumber = TIMERnumber And &HFFFF
                TIMERaction = TIMERaction And &HFFFF
                REPLACE_OBJECT = True
            End If
        End If
        If REPLACE_OBJECT Then HasChanged = True
    End Function
End Class
''' <summary>
''' Plain holder for one port's label, digital and analog readings and whether it exists on the
''' hardware; INITIALIZE resets all but MyIndex.
''' </summary>
Public Class ClsPort
    Public MyIndex As Integer
    Public TEXT As String
    Public DIGITAL As Integer
    Public ANALOG As Integer
    Public ON_HARDWARE As Boolean
    Public Sub INITIALIZE(Optional ByVal Index As Integer = -1)
        If Index >= 0 Then MyIndex = Index
        TEXT = ""
        DIGITAL = 0
        ANALOG = 0
        ON_HARDWARE = False
    End Sub
End Class
''' <summary>
''' Stores a program as a fixed number of lines, each holding an opcode and its option bytes; the
''' constructor only records the sizes, so Initialize must run before CLEAR or any access to LINE.
''' </summary>
Public Class ClsPROGRAM
    Public HasChanged As Boolean
    Public MyIndex As Integer
    Public TEXT As String 'PROGRAMS only!!
    Public LINE() As ClsPGline
    Public PROGRAM_LINES As Integer
    Public PROGRAM_BYTES As Integer
    Public Const Default_FIRSTprogNR As Integer = 224 'Object-Nr for program-num=1
    Public Const Default_FIRSTprogNR2 As Integer = 199 'Object-Nr for program-num=1
    Public Sub New(ByVal ProgramLines As Integer, ByVal ProgramBytes As Integer)
        PROGRAM_LINES = ProgramLines
        PROGRAM_BYTES = ProgramBytes
    End Sub
    Public Sub Initialize(Optional ByVal INDEX As Integer = -1)
        'PROGRAM_LINES=1...8
        'PROGRAM_BYTES=2...4
        HasChanged = True
        If INDEX >= 0 Then _
            MyIndex = INDEX
        ' Each line gets a new ClsPGline sized by PROGRAM_BYTES, so a later change to
        ' PROGRAM_BYTES affects only lines created after it.
        ReDim LINE(PROGRAM_LINES - 1)
        Dim LINE_NR As Integer
        For LINE_NR = 0 To PROGRAM_LINES - 1
            LINE(LINE_NR) = New ClsPGline
            LINE(LINE_NR).Initialize(PROGRAM_BYTES)
        Next
        TEXT = ""
    End Sub
    ''' <summary>
    ''' Resets every existing line to EXIT_PROGRAM with zeroed options instead of reallocating, so
    ''' the line count and option sizes stay as they were.
    ''' </summary>
    Public Sub CLEAR()
        HasChanged = True
        'complete PROGRAM changed !!!!
        Dim LINE_NR As Integer
        For LINE_NR = 0 To LINE.Count - 1
            LINE(LINE_NR).OPcode = OPCODES.EXIT_PROGRAM
            LINE(LINE_NR).AndExit = 0
            LINE(LINE_NR).COMPILE_RESULT = ""
            Dim I As Integer
            For I = 0 To LINE(LINE_NR).OPoption.Count - 1
                LINE(LINE_NR).OPoption(I) = 0
            Next
        Next
    End Sub
    Public Class ClsPGline
        Public COMPILE_RESULT As String
        Public OPcode As OPCODES
        Public AndExit As Byte
        Public OPoption() As Byte
        Public Sub New()
        End Sub
        ''' <summary>
        ''' OPoption gets OPcodeSIZE minus one bytes: the default of 4 gives three option bytes,
        ''' indexed 0..2.
        ''' </summary>
        Public Sub Initialize(Optional ByVal OPcodeSIZE As Integer = 4)
            ReDim OPoption(OPcodeSIZE - 2)
            AndExit = 0
            OPcode = OPCODES.EXIT_PROGRAM
            COMPILE_RESULT = ""
        End Sub
    End Class
End Class
''' <summary>
''' Collects pending DMX channel/value pairs and converts them into one command string for sending;
''' in offline mode values go straight to the console's channel array instead.
''' </summary>
Public Class ClsDATASEND
    Private _IO_UPTODATE As Boolean
    Property IO_UPTODATE() As Boolean
        Get
            Return _IO_UPTODATE
        End Get
        Set(ByVal value As Boolean)
            _IO_UPTODATE = value
        End Set
    End Property
    Private _LastUSEDdmx As Integer
    Property LastUSEDdmx() As Integer
        Get
            Return _LastUSEDdmx
        End Get
        Set(ByVal value As Integer)
            _LastUSEDdmx = value
        End Set
    End Property
    Public DMXchannel() As Integer 'Int32
    Public DMXvalue() As Integer 'Int32
    Public Sub New()
        INITIALIZE()
    End Sub
    Public Sub INITIALIZE()
        IO_UPTODATE = False
        ' ReDim to -1 creates empty arrays rather than Nothing, so Length and Count can be read at
        ' once.
        ReDim DMXchannel(-1)
        ReDim DMXvalue(-1)
        LastUSEDdmx = 0
    End Sub
    ''' <summary>
    ''' Channel numbers come in 1-based and are stored 0-based; an already pending channel gets its
    ''' value overwritten, so each appears once and the last value wins.
    ''' </summary>
    Public Sub AddDMXOUT(ByRef destCHANNEL() As Integer, ByVal WERT As Integer)
        WERT = WERT And 255 'must be 8bit, only
        Dim ch As Integer = 0
        Dim found As Boolean
        Dim newnr As Integer
        Dim IX As Integer
        'want to send to offline-screen????
        For Each IX In destCHANNEL
            ' Only the loop variable is decremented, so the caller's array keeps its 1-based
            ' numbers despite being passed ByRef.
            IX -= 1 'converted to RealOutput
            If Not DMXFACEconsole.DMXface.OfflineMode Then
                found = False
                For ch = 0 To DMXchannel.Length - 1
                    If IX = DMXchannel(ch) Then
                        DMXvalue(ch) = WERT
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    ' The pending list grows by one element per new channel, keeping the channel
                    ' and value arrays the same length.
                    newnr = DMXchannel.Length
                    ReDim Preserve DMXchannel(newnr)
                    ReDim Preserve DMXvalue(newnr)
                    DMXchannel(newnr) = IX
                    DMXvalue(newnr) = WERT
                End If
            Else
                DMXFACEconsole.DMXface.DMX_Channels(IX).VALUE = WERT
            End If
        Next
    End Sub
    ''' <summary>
    ''' Single-channel form of AddDMXOUT with the same 1-based numbering, 8-bit value and
    ''' update-or-append rule.
    ''' </summary>
    Public Sub AddDMXOUTchannel(ByVal destCHANNEL As Integer, ByVal WERT As Integer)
        destCHANNEL -= 1 'converted to RealOutput
        WERT = WERT And 255 'must be 8bit, only
        Dim ch As Integer = 0
        If Not DMXFACEconsole.DMXface.OfflineMode Then
            Dim found As Boolean = False
            For ch = 0 To DMXchannel.Length - 1
                If destCHANNEL = DMXchannel(ch) Then
                    DMXvalue(ch) = WERT
                    found = True
                    Exit For
                End If
            Next
            If Not found Then
                Dim newnr As Integer = DMXchannel.Length
                ReDim Preserve DMXchannel(newnr)
                ReDim Preserve DMXvalue(newnr)
                DMXchannel(newnr) = destCHANNEL
                DMXvalue(newnr) = WERT
            End If
        Else
            DMXFACEconsole.DMXface.DMX_Channels(destCHANNEL).VALUE = WERT
        End If
    End Sub
    ''' <summary>
    ''' Returns False and leaves OUTSTRING unchanged when nothing is pending; otherwise builds the
    ''' command and empties the pending list, so each pair is sent once.
    ''' </summary>
    Public Function GetDMXsendDATA(ByRef OUTSTRING As String) As Boolean
        'called from TX-Timer  maybe from SEQUENCER only...
        If DMXchannel.Count = 0 Then
            GetDMXsendDATA = False
            Exit Function
        End If
        If Not DMXFACEconsole.DMXface.DMX_PRO_EDITION Then 'old DMXmini
            ' This format carries only the low byte of each 0-based channel, so channel indexes
            ' above 255 wrap.
            OUTSTRING = "K"
            Dim ch As Integer = 0
            For ch = 0 To DMXchannel.Count - 1
                OUTSTRING += Chr(DMXchannel(ch) And 255) & Chr(DMXvalue(ch))
            Next
        Else
            ' This format sends each channel as a 1-based 16-bit number, high byte first, then the
            ' value: index 299 becomes 300, sent as 1 and 44 followed by the value.
            OUTSTRING = "U" & Chr(&H2)
            Dim ch As Integer = 0
            Dim ck As Integer
            For ch = 0 To DMXchannel.Count - 1
                ck = DMXchannel(ch) + 1
                OUTSTRING += Chr(ck >> 8) & Chr(ck And 255) & Chr(DMXvalue(ch))
            Next
        End If
        ' The pending arrays are emptied only after the string is complete, so a later AddDMXOUT
        ' starts a new batch.
        ReDim DMXchannel(-1)
        ReDim DMXvalue(-1)
        GetDMXsendDATA = True
    End Function
End Class
