' Stand-in for the DMX controller hardware: its memory (objects, texts, 128-byte pages, settings)
' and its live state (DMX out and in, outports, inports, master, flags, clock, timeline player),
' and the answer to each request, computed from that state. Written from what the program's
' ClsDMXface* readers send and expect (firmware 5.6 protocol).
Namespace DeviceStandIn
    Public Class DeviceState

        ''' <summary>Per TCP connection: framing (0 unknown, 1 plain, 2 bus address) and password unlock.</summary>
        Public Class Connection
            Public Framing As Integer = 0
            Public Unlocked As Boolean = False
        End Class

        Public Const SCENES As Integer = 180
        Public Const CHANNELS As Integer = 544
        Public Const TEXT_SLOTS As Integer = 58 * 32

        Public Property Ident As String = "DMXfaceXP Ver:5.6 RTC SP2MF R2X RS232 LANMOD XRGB Sz:180 Ch:544 Pg:56 Tg:80 Seq:48 Out:8  In:8"
        Public Property Version As String = "5.60"
        ''' <summary>Device password; empty means none. It is only ever checked, never passed.</summary>
        Public Property Password As String = ""
        Public Property BusAddress As Integer = 1
        Public Property Name As String = "DMXface stand-in"
        Public Property Serial As String = "SI00000001"
        Public Property TcpPort As Integer = 5000
        Public Property LastNote As String = ""

        ' network
        Public NetIP As Byte() = {127, 0, 0, 1}
        Public NetGateway As Byte() = {0, 0, 0, 0}
        Public NetSubnet As Byte() = {255, 0, 0, 0}
        Public ReadOnly Mac As Byte() = {&H0, &H8, &HDC, &H53, &H49, &H1}
        Public ReadOnly Sockets(7)() As Byte

        ' memory
        Public ReadOnly Objects As New Dictionary(Of Integer, Byte())
        Public ReadOnly Texts(TEXT_SLOTS * 32 - 1) As Byte
        Public ReadOnly OtherTexts As New Dictionary(Of Integer, Byte())
        Public ReadOnly Pages As New Dictionary(Of Integer, Byte())
        Public ReadOnly Settings As New Dictionary(Of String, Byte())
        Public ReadOnly Programs As New Dictionary(Of Integer, Byte())
        Public ReadOnly Triggers As New Dictionary(Of Integer, Byte())
        Public ReadOnly CharBuffers(31)() As Byte

        ' live state
        Public ReadOnly DmxOut(CHANNELS + 31) As Byte
        Public ReadOnly DmxIn(511) As Byte
        Public Outports As Integer
        Public Inports As Integer
        Public ReadOnly InportAnalog(23) As Byte
        Public ReadOnly BusAnalog(31) As Byte
        Public ReadOnly IrCode(7) As Byte            ' last IR code received
        Public IrNew As Boolean                      ' an IR code came since the capture reset "I" 01
        Public ReadOnly DaliRx(1) As Byte            ' last DALI frame received: address, byte
        Public DaliNew As Boolean                    ' a DALI frame came since "2" 02 last read it
        Public BusPorts As Integer
        Public Master As Byte = 255
        Public TimerBlock As Boolean
        Public ReadMode As Boolean
        Public ErrInnerLoop As Boolean
        Public ErrFlashWrite As Boolean
        Public FlashWrites As Integer
        Public LastSceneTrig As Integer
        Public LastSceneTmr As Integer
        Public LastScenePg As Integer
        Public ClockOffset As TimeSpan = TimeSpan.Zero
        Public ClockFlags As Byte() = {0, 0}
        Public TimelineRunning As Integer            ' 0 stopped, else timeline index + 1
        Public TimelineSelected As Integer
        Public TimelineBase As Integer               ' 1/20 s at TimelineStart
        Public TimelineStart As DateTime
        Public IrCapturing As Boolean               ' "i" 01 arms the IR sequence capture; the next "ir" line ends it
        Public IrCaptured As Byte() = {}            ' times of the captured signal, ticks of 42.68 us (240 + n: n x 10 ms gap)

        Private ReadOnly LOCKER As New Object

        Public Sub New()
            Settings("H") = {1, 0}
            Settings("p") = New Byte(15) {}
            Settings("t") = {0}
            Settings("r") = {1, 0, 0, 0}
            Settings("l") = {255, 254, 255}
            Settings("w0") = {0, 4, 1, 0, 0, 0}
            Settings("w1") = {0, 4, 0, 0, 0, 0}
            Settings("2") = {0, 0}
            Settings("24") = {0, 0, 0}
            Settings("3") = New Byte(11) {}
            For i As Integer = 0 To 7
                Sockets(i) = New Byte(17) {}
                Sockets(i)(4) = 0 : Sockets(i)(12) = 0
            Next
            For i As Integer = 0 To CharBuffers.Length - 1
                CharBuffers(i) = New Byte(32) {}
            Next
        End Sub

        ' ------------------------------------------------------------------ helpers
        Private Shared Function B(ByVal s As String) As Byte()
            Dim r(s.Length - 1) As Byte
            For i As Integer = 0 To s.Length - 1 : r(i) = CByte(AscW(s(i)) And 255) : Next
            Return r
        End Function

        Private Shared Function Cat(ParamArray parts As Byte()()) As Byte()
            Dim l As New List(Of Byte)
            For Each p As Byte() In parts
                If p IsNot Nothing Then l.AddRange(p)
            Next
            Return l.ToArray
        End Function

        Private Shared Function Part(ByVal a As Byte(), ByVal start As Integer, Optional ByVal len As Integer = -1) As Byte()
            If start >= a.Length Then Return New Byte() {}
            If len < 0 OrElse start + len > a.Length Then len = a.Length - start
            Dim r(len - 1) As Byte
            Array.Copy(a, start, r, 0, len)
            Return r
        End Function

        Private Shared Function Fixed(ByVal a As Byte(), ByVal len As Integer, Optional ByVal fill As Byte = 0) As Byte()
            Dim r(len - 1) As Byte
            For i As Integer = 0 To len - 1
                r(i) = If(i < a.Length, a(i), fill)
            Next
            Return r
        End Function

        ''' <summary>Two-byte command reflect that firmware from 5.04 on appends (the program strips it).</summary>
        Private Shared Function Reflect(ByVal req As Byte()) As Byte()
            Return {CByte(req(0) Or &H80), If(req.Length > 1, req(1), CByte(0))}
        End Function

        Public Function NameForScan() As Byte()
            SyncLock LOCKER
                Return B(Name.Replace(Chr(3), " "))
            End SyncLock
        End Function

        ' ------------------------------------------------------------------ texts
        ''' <summary>
        ''' Linear text memory of 58 pages of 32 texts (text page objects &amp;HB800 + n alias slots
        ''' 32n .. 32n + 31); each object range has its own block of slots.
        ''' </summary>
        Public Shared Function TextSlot(ByVal obj As Integer) As Integer
            Select Case obj
                Case &H0 To &HFF : Return obj                                  ' scenes
                Case &H1000 To &H13FF : Return 256 + ((obj - &H1000) >> 4)        ' programs, 16 numbers each
                Case &H2000 To &H223F : Return 320 + (obj - &H2000)            ' DMX channels
                Case &H4000 To &H401F : Return 896 + (obj - &H4000)            ' timelines
                Case &H5000 To &H503F : Return 928 + (obj - &H5000)            ' sequences
                Case &H6000 To &H607F : Return 992 + (obj - &H6000)            ' triggers
                Case &H7000 To &H701F : Return 1120 + (obj - &H7000)           ' outports
                Case &H8000 To &H801F : Return 1152 + (obj - &H8000)           ' inports
                Case &H8800 To &H881F : Return 1184 + (obj - &H8800)           ' bus ports
                Case &H9000 To &H901F : Return 1216 + (obj - &H9000)           ' timers
                Case &HA000 To &HA01F : Return 1248 + (obj - &HA000)           ' char buffers
                Case &HB000 To &HB03F : Return 1280 + (obj - &HB000)           ' LCD pages
                Case &HC000 To &HC01F : Return 1344 + (obj - &HC000)           ' data tables
            End Select
            Return -1
        End Function

        Private Function NextTextObject(ByVal obj As Integer) As Integer
            If obj >= &H1000 AndAlso obj <= &H1FFF Then Return obj + 16
            Return obj + 1
        End Function

        Public Function GetText(ByVal obj As Integer) As Byte()
            Dim s As Integer = TextSlot(obj)
            If s >= 0 Then Return Part(Texts, s * 32, 32)
            If OtherTexts.ContainsKey(obj) Then Return OtherTexts(obj)
            Return New Byte(31) {}
        End Function

        Private Sub SetText(ByVal obj As Integer, ByVal t As Byte())
            Dim s As Integer = TextSlot(obj)
            t = Fixed(t, 32)
            If s >= 0 Then
                Array.Copy(t, 0, Texts, s * 32, 32)
            Else
                OtherTexts(obj) = t
            End If
        End Sub

        ' ------------------------------------------------------------------ object memory
        ''' <summary>Record size of object types that sit back to back (a longer write runs on into the next).</summary>
        Private Shared Function RecordSize(ByVal obj As Integer) As Integer
            If obj >= &HC000 AndAlso obj <= &HC0FF Then Return 128   ' data tables
            If obj >= &H4000 AndAlso obj <= &H40FF Then Return 1024  ' timelines
            Return 0
        End Function

        Private Shared Function DefaultObject(ByVal obj As Integer) As Byte()
            Select Case obj
                Case &H0 To &HFFD
                    ' an empty scene: no channels, all call objects / timer time empty, 1 run
                    Dim s(237) As Byte
                    For i As Integer = 18 To 29 : s(i) = 255 : Next
                    For i As Integer = 38 To 77 : s(i) = 255 : Next
                    s(37) = 1
                    Return s
                Case &H5000 To &H5FFF : Return New Byte(2) {}
                Case &HC000 To &HC0FF
                    Dim t(127) As Byte
                    For i As Integer = 0 To 127 : t(i) = 255 : Next
                    Return t
                Case &H4000 To &H40FF
                    ' an empty timeline: every entry at time FFFF calling nothing (as ClsTIMELINE.Initialize)
                    Dim t(1023) As Byte
                    For i As Integer = 0 To 1023 Step 4 : t(i) = 255 : t(i + 1) = 255 : Next
                    Return t
            End Select
            Return New Byte() {}
        End Function

        ''' <summary>The text of the first stored data table that lists obj and has an entry for value v (layout as CLSTABLE: objects from 46, five 10-byte entries from 78).</summary>
        Private Function TABLE_TEXT(ByVal obj As Integer, ByVal v As Integer) As Byte()
            For t As Integer = &HC000 To &HC01F
                If Not Objects.ContainsKey(t) Then Continue For
                Dim tb As Byte() = Objects(t)
                If tb.Length < 128 Then Continue For
                Dim listed As Boolean = False
                For o As Integer = 46 To 76 Step 2
                    Dim n As Integer = (CInt(tb(o)) << 8) + tb(o + 1)
                    Select Case tb(o)                      ' DMX outputs in letter form: D, E, F count from 1
                        Case AscW("D"c) : n = &H2000 + tb(o + 1) - 1
                        Case AscW("E"c) : n = &H2000 + tb(o + 1) + 254
                        Case AscW("F"c) : n = &H2000 + tb(o + 1) + 509
                    End Select
                    If n = obj Then listed = True
                Next
                If Not listed Then Continue For
                For e As Integer = 78 To 118 Step 10
                    If tb(e) <> 255 AndAlso (CInt(tb(e)) << 8) + tb(e + 1) = v Then
                        Dim n As Integer = Array.IndexOf(tb, CByte(0), e + 2, 8)
                        Return Part(tb, e + 2, If(n < 0, 8, n - e - 2))
                    End If
                Next
            Next
            Return {}
        End Function

        Public Function GetObject(ByVal obj As Integer) As Byte()
            If Objects.ContainsKey(obj) Then Return Objects(obj)
            Return DefaultObject(obj)
        End Function

        Private Sub WriteObject(ByVal obj As Integer, ByVal data As Byte())
            Dim rs As Integer = RecordSize(obj)
            If rs = 0 Then
                Objects(obj) = data
                Return
            End If
            Dim pos As Integer = 0
            Do
                Dim rec As Byte() = CType(GetObject(obj).Clone, Byte())
                Dim n As Integer = Math.Min(rs, data.Length - pos)
                Array.Copy(data, pos, rec, 0, n)
                Objects(obj) = rec
                pos += rs
                obj += 1
            Loop While pos < data.Length
        End Sub

        ' ------------------------------------------------------------------ request handling
        ''' <summary>Answers one request payload (without framing and bus addresses).</summary>
        Public Function HANDLE(ByVal conn As Connection, ByVal req As Byte()) As Byte()
            SyncLock LOCKER
                LastNote = ""
                If req.Length = 0 Then Return {0}
                ' password: everything but "g" 00 is refused until the password was given
                If Password <> "" AndAlso Not conn.Unlocked AndAlso Not (req(0) = AscW("g"c) AndAlso req.Length >= 2 AndAlso req(1) = 0) Then
                    LastNote = "locked"
                    Return B("PASSWD")
                End If
                Return DISPATCH(conn, req)
            End SyncLock
        End Function

        Private Function Arg(ByVal req As Byte(), ByVal i As Integer) As Integer
            If i < req.Length Then Return req(i)
            Return 0
        End Function

        Private Function DISPATCH(ByVal conn As Connection, ByVal req As Byte()) As Byte()
            Dim sub1 As Integer = Arg(req, 1)
            Select Case ChrW(req(0))
                Case "g"c                                   ' password
                    Dim pw As String = System.Text.Encoding.GetEncoding(1252).GetString(Part(req, 2))
                    If sub1 = 0 Then
                        If pw = Password Then conn.Unlocked = True : Return B("OK")
                        Return B("PASSWD")
                    ElseIf sub1 = 1 Then
                        Password = pw
                        conn.Unlocked = True
                        Return B("OK")
                    End If
                    Return Reflect(req)

                Case "V"c : Return Cat(B(Ident), Reflect(req))
                Case "M"c
                    If sub1 = 1 Then Name = System.Text.Encoding.GetEncoding(1252).GetString(Part(req, 2)).TrimEnd(ChrW(0)) : Return Reflect(req)
                    Return Cat(B(Name), Reflect(req))
                Case "N"c
                    If sub1 = 0 Then Return Cat(B(Serial), Reflect(req))
                    If sub1 = 1 Then Serial = System.Text.Encoding.GetEncoding(1252).GetString(Part(req, 2)).TrimEnd(ChrW(0))
                    Return Reflect(req)
                Case "J"c
                    If sub1 = 1 Then BusAddress = Arg(req, 2) : Return Reflect(req)
                    Return {CByte(BusAddress), 0}

                ' ---- settings: "<cmd> 00" reads, "<cmd> 01" + data writes
                Case "H"c, "t"c, "l"c, "3"c
                    Dim key As String = ChrW(req(0))
                    If sub1 = 1 Then Settings(key) = Part(req, 2) : Return Reflect(req)
                    If key = "3" Then Return Cat(Settings(key), Reflect(req))
                    Return Settings(key)
                Case "p"c, "r"c                             ' read back with the reflect: 16 + 2, 4 + 2
                    Dim key As String = ChrW(req(0))
                    If sub1 = 1 Then Settings(key) = Part(req, 2) : Return Reflect(req)
                    Return Cat(Settings(key), Reflect(req))
                Case "w"c                                   ' serial ports: 00/01 port 1, 10/11 port 2, 02/12 last received
                    Dim key As String = "w" & (sub1 >> 4)
                    Select Case sub1 And 15
                        Case 0 : Return Cat(Fixed(Settings(key), 6), Reflect(req))
                        Case 1 : Settings(key) = Part(req, 2) : Return Reflect(req)
                        Case Else : Return Cat({0}, Reflect(req))
                    End Select
                Case ChrW(24)                               ' active send
                    If sub1 = 1 Then Settings("24") = Part(req, 2) : Return Reflect(req)
                    Return Settings("24")
                Case "2"c                                   ' DALI setup / last DALI received
                    If sub1 = 1 Then Settings("2") = Part(req, 2) : Return Reflect(req)
                    If sub1 = 0 Then Return Settings("2")
                    If sub1 = 2 Then
                        Dim r As Byte() = Cat(DaliRx, {CByte(If(DaliNew, 1, 0))}, Reflect(req))
                        DaliNew = False
                        Return r
                    End If
                    Return Reflect(req)

                ' ---- network
                Case "k"c
                    Select Case sub1
                        Case 0 : Return Cat(NetIP, NetGateway, NetSubnet, Mac)
                        Case 1
                            Dim d As Byte() = Fixed(Part(req, 2), 12)
                            NetIP = Part(d, 0, 4) : NetGateway = Part(d, 4, 4) : NetSubnet = Part(d, 8, 4)
                            Return Reflect(req)
                        Case 2
                            Dim r As New List(Of Byte) From {1}
                            For i As Integer = 0 To 7
                                r.AddRange(Part(Sockets(i), 4, 4)) : r.Add(0) : r.Add(0)
                            Next
                            Return Cat(r.ToArray, Reflect(req))
                        Case 3 : Return Sockets(Arg(req, 2) And 7)
                        Case 4 : Sockets(Arg(req, 2) And 7) = Fixed(Part(req, 3), 18) : Return Reflect(req)
                    End Select
                    Return Reflect(req)

                ' ---- objects
                Case "("c : Return READ_OBJECT(req)
                Case ")"c : Return WRITE_OBJECT(req)
                Case "F"c                                   ' 128-byte page, 1 or 2 byte page number
                    Dim pg As Integer = If(req.Length >= 3, (CInt(req(1)) << 8) + req(2), sub1)
                    Return Cat(GetPage(pg), Reflect(req))
                Case "E"c
                    Dim two As Boolean = (req.Length - 3) Mod 128 = 0 AndAlso (req.Length - 2) Mod 128 <> 0
                    Dim pg As Integer = If(two, (CInt(req(1)) << 8) + req(2), sub1)
                    Pages(pg) = Fixed(Part(req, If(two, 3, 2)), 128)
                    Return Reflect(req)
                Case "Y"c : Programs(sub1) = Fixed(Part(req, 2), 48) : Return Reflect(req)
                Case "W"c : Return Cat(If(Programs.ContainsKey(sub1), Programs(sub1), New Byte(47) {}), Reflect(req))
                Case "A"c : Triggers(sub1) = Fixed(Part(req, 2), 64) : Return Reflect(req)
                Case "T"c : Return Cat(GetTrigger(sub1), Reflect(req))
                Case "c"c : Return SCENE_CONTROL(sub1)

                ' ---- live state
                Case "Q"c
                    Dim start As Integer = If(req.Length >= 3, sub1 + (CInt(req(2)) << 8), sub1)
                    Return Cat(Fixed(Part(DmxOut, start, 16), 16), STATUS_BLOCK())
                Case "C"c : Return STATUS_BLOCK()
                Case ChrW(20) : Return PORTS_BLOCK(sub1)
                Case "D"c : Return Cat(Part(DmxIn, 0, 512), Reflect(req))   ' one DMX input universe
                Case ChrW(23)                               ' DMX in block: 17 00 countLo 00 countHi
                    Dim cnt As Integer = Arg(req, 2) + (Arg(req, 4) << 8)
                    Return Cat(Fixed(Part(DmxIn, 0, Math.Min(cnt, 512)), cnt), Reflect(req))
                Case "U"c
                    Select Case sub1
                        Case 0                              ' read channels: start(1-based) hi lo, count hi lo
                            Dim st As Integer = (Arg(req, 2) << 8) + Arg(req, 3)
                            Dim cnt As Integer = (Arg(req, 4) << 8) + Arg(req, 5)
                            Return Cat({CByte(st >> 8), CByte(st And 255)}, Fixed(Part(DmxOut, Math.Max(st - 1, 0), cnt), cnt), Reflect(req))
                        Case 1                              ' DMX out value through its data table: 1-based hi lo
                            Dim ch As Integer = (Arg(req, 2) << 8) + Arg(req, 3) - 1
                            Dim v As Byte = If(ch >= 0 AndAlso ch < DmxOut.Length, DmxOut(ch), CByte(0))
                            Return Cat({req(0), CByte(sub1), v}, TABLE_TEXT(&H2000 + ch, v), {0})
                        Case 2                              ' set channels: (hi lo value) * n, 1-based
                            For i As Integer = 2 To req.Length - 3 Step 3
                                SET_DMX((CInt(req(i)) << 8) + req(i + 1) - 1, req(i + 2))
                            Next
                    End Select
                    Return Reflect(req)
                Case "K"c                                   ' set channels: (channel value) * n, 0-based
                    For i As Integer = 1 To req.Length - 2 Step 2
                        SET_DMX(req(i), req(i + 1))
                    Next
                    Return Reflect(req)
                Case "P"c : CALL_OLD(sub1) : Return Reflect(req)
                Case ChrW(22) : CALL_TRIGGER(sub1) : Return Reflect(req)
                Case " "c
                    If sub1 = 0 Then
                        CALL_SCENE(Arg(req, 2) - 1, Arg(req, 3))
                    ElseIf sub1 = 10 Then
                        Master = CByte(Arg(req, 2))
                    End If
                    Return Reflect(req)
                Case "u"c                                   ' outports by mask: on/off, mask lo, mask hi
                    Dim m As Integer = Arg(req, 2) + (Arg(req, 3) << 8)
                    If (sub1 And 1) = 1 Then Outports = Outports Or m Else Outports = Outports And Not m
                    Return Reflect(req)
                Case "v"c                                   ' outport by index
                    If sub1 < 24 Then
                        If (Arg(req, 2) And 1) = 1 Then Outports = Outports Or (1 << sub1) Else Outports = Outports And Not (1 << sub1)
                    End If
                    Return Reflect(req)
                Case "O"c : Return OLD_OBJECT(req)
                Case "X"c : ReadMode = (sub1 = 1) : Return Reflect(req)
                Case "B"c : TimerBlock = True : Return Reflect(req)
                Case "R"c : TimerBlock = False : Return Reflect(req)
                Case "1"c : ErrInnerLoop = False : Return Reflect(req)
                Case "4"c : ErrFlashWrite = False : Return Reflect(req)
                Case "s"c : Return {&H0, &H0, &H1, CByte((FlashWrites >> 16) And 255), CByte((FlashWrites >> 8) And 255), CByte(FlashWrites And 255)}
                Case "b"c                                   ' timers: 8 x time hi lo (FFFF stopped), 8 next calls, 8 audio
                    Dim r As New List(Of Byte)
                    For i As Integer = 0 To 7 : r.Add(255) : r.Add(255) : Next
                    For i As Integer = 0 To 15 : r.Add(0) : Next
                    Return Cat(r.ToArray, Reflect(req))
                Case "a"c
                    If sub1 = 3 Then Return Cat(InportAnalog, BusAnalog)
                    Return Part(InportAnalog, 0, 8)
                Case "Z"c
                    If sub1 = AscW("S"c) Then
                        SET_CLOCK(Part(req, 2))
                        Return Reflect(req)
                    End If
                    Return Cat(GET_CLOCK(), Reflect(req))
                Case "I"c                                   ' last IR code: status (128 when new) + 8 bytes; "I" 01 resets
                    If sub1 = 0 Then Return Cat({CByte(If(IrNew, 128, 0))}, IrCode, Reflect(req))
                    If sub1 = 1 Then IrNew = False
                    Return Reflect(req)
                Case "i"c                                   ' IR sequence capture: 01 arm, 02 status (16 busy), 03 times
                    If sub1 = 1 Then IrCapturing = True
                    If sub1 = 2 Then Return {CByte(If(IrCapturing, &H10, 0))}
                    If sub1 = 3 Then Return Cat({1, CByte(IrCaptured.Length)}, IrCaptured, Reflect(req))
                    Return Reflect(req)
                Case "m"c : Return Reflect(req)
                Case ChrW(27)                               ' short read of a char buffer (index + 225)
                    If sub1 >= 225 AndAlso sub1 - 225 < CharBuffers.Length Then
                        Dim cb As Byte() = CharBuffers(sub1 - 225)
                        Dim n As Integer = Array.IndexOf(cb, CByte(0))
                        If n < 0 Then n = cb.Length
                        Return Cat({CByte(n), 0}, Part(cb, 0, n))
                    End If
                    If sub1 >= 1 AndAlso sub1 <= 24 + BusAnalog.Length Then   ' analog port value through its data table
                        Dim v As Byte = If(sub1 <= 24, InportAnalog(sub1 - 1), BusAnalog(sub1 - 25))
                        Return Cat({req(0), v}, TABLE_TEXT(If(sub1 <= 24, &H8200 + sub1 - 1, &H8A00 + sub1 - 25), v), {0})
                    End If
                    Return {0, 0}
            End Select
            LastNote = "UNKNOWN COMMAND"
            Return Reflect(req)
        End Function

        ' ------------------------------------------------------------------ objects "(" / ")"
        Private Function READ_OBJECT(ByVal req As Byte()) As Byte()
            Dim kind As Integer = Arg(req, 1)
            Dim obj As Integer = (Arg(req, 2) << 8) + Arg(req, 3)
            Dim count As Integer = 1
            If req.Length >= 6 Then count = Math.Max(1, (CInt(req(4)) << 8) + req(5))
            Dim head As Byte() = Part(req, 0, 4)
            Select Case kind
                Case &HA0                                   ' object data
                    If RecordSize(obj) > 0 Then
                        Dim l As New List(Of Byte)(head)
                        For i As Integer = 0 To count - 1 : l.AddRange(GetObject(obj + i)) : Next
                        Return l.ToArray
                    End If
                    Return Cat(head, GetObject(obj))
                Case &HA1                                   ' object texts, count x 32
                    Dim l As New List(Of Byte)(head)
                    For i As Integer = 0 To count - 1
                        l.AddRange(GetText(obj))
                        obj = NextTextObject(obj)
                    Next
                    Return l.ToArray
                Case Else                                   ' live objects
                    If obj >= &HB800 AndAlso obj < &HB800 + 58 Then Return Cat(head, Part(Texts, (obj - &HB800) * 1024, 1024))
                    If obj >= &HA000 AndAlso obj < &HA000 + CharBuffers.Length Then Return Cat(head, CharBuffers(obj - &HA000))
                    If obj = &HAE10 Then Return Cat(head, {Master})
                    If obj >= &H2000 AndAlso obj < &H2000 + CHANNELS Then Return Cat(head, {DmxOut(obj - &H2000)})
                    If obj >= &H4FFD AndAlso obj <= &H4FFF Then Return Cat(head, TIMELINE_STATUS())
                    LastNote = "unknown live object"
                    Return head
            End Select
        End Function

        Private Function WRITE_OBJECT(ByVal req As Byte()) As Byte()
            Dim kind As Integer = Arg(req, 1)
            Dim obj As Integer = (Arg(req, 2) << 8) + Arg(req, 3)
            Dim data As Byte() = Part(req, 4)
            Select Case kind
                Case &HA0 : WriteObject(obj, data) : FlashWrites += 1
                Case &HA1
                    For i As Integer = 0 To data.Length - 1 Step 32
                        SetText(obj, Part(data, i, 32))
                        obj = NextTextObject(obj)
                    Next
                    FlashWrites += 1
                Case Else
                    If data.Length = 0 Then
                        CALL_OBJECT(obj)
                    ElseIf obj >= &HB800 AndAlso obj < &HB800 + 58 Then
                        Array.Copy(Fixed(data, 1024), 0, Texts, (obj - &HB800) * 1024, 1024)
                    ElseIf obj >= &HA000 AndAlso obj < &HA000 + CharBuffers.Length Then
                        CharBuffers(obj - &HA000) = Fixed(data, 33)
                    ElseIf obj = &HAE10 Then
                        Master = data(0)
                    ElseIf obj >= &H2000 AndAlso obj < &H2000 + CHANNELS Then
                        SET_DMX(obj - &H2000, data(0))
                    ElseIf obj = &H4FFD Then
                        TimelineBase = (CInt(data(0)) << 8) + Arg(data, 1)
                        TimelineStart = Now
                    Else
                        LastNote = "unknown live object"
                    End If
            End Select
            Return Reflect(req)
        End Function

        Private Function GetPage(ByVal pg As Integer) As Byte()
            If Pages.ContainsKey(pg) Then Return Pages(pg)
            Dim p(127) As Byte
            For i As Integer = 0 To 127 : p(i) = 255 : Next
            Return p
        End Function

        Private Function GetTrigger(ByVal idx As Integer) As Byte()
            If Triggers.ContainsKey(idx) Then Return Triggers(idx)
            Return New Byte(63) {}
        End Function

        ''' <summary>9-byte scene control records from scene idx on, taken from the stored scenes.</summary>
        Private Function SCENE_CONTROL(ByVal idx As Integer) As Byte()
            Dim r As New List(Of Byte)
            Dim i As Integer = idx
            Do
                Dim s As Byte() = Fixed(GetObject(i), 78)
                Dim fade As Integer = (CInt(s(0)) << 8) + s(1)
                Dim fb As Integer = If(fade <= 100, fade, Math.Min(255, fade \ 10 + 90))
                r.Add(CByte(fb))
                r.Add(0) : r.Add(0)
                r.Add(s(28)) : r.Add(s(29))
                r.Add(OBJECT_TO_CALLOLD((CInt(s(38)) << 8) + s(39)))
                r.Add(s(31)) : r.Add(s(33)) : r.Add(s(34))
                i += 1
            Loop While i < SCENES AndAlso r.Count + 9 <= 252
            Return r.ToArray
        End Function

        ''' <summary>Object number to the old one-byte call number (0 all off, 1..198 scenes, 199.. programs, 255 nothing).</summary>
        Private Shared Function OBJECT_TO_CALLOLD(ByVal obj As Integer) As Byte
            If obj = &HFFE Then Return 0
            If obj = &HFFFF Then Return 0
            If obj = &HFFF Then Return 255
            If (obj And &HF000) = 0 Then Return CByte(Math.Min((obj And 255) + 1, 255))
            If (obj And &HF000) = &H1000 Then
                Dim nr As Integer = (obj And &HFF0) >> 4
                If nr < 31 Then Return CByte(nr + 224)
                If nr < 56 Then Return CByte(nr - 31 + 199)
            End If
            Return 255
        End Function

        ' ------------------------------------------------------------------ live behaviour
        Private Sub SET_DMX(ByVal idx As Integer, ByVal value As Integer)
            If idx >= 0 AndAlso idx < CHANNELS Then DmxOut(idx) = CByte(value And 255)
        End Sub

        ''' <summary>Old call numbers ("P" n): 0 all off, 1..198 scenes, 199..254 programs.</summary>
        Private Sub CALL_OLD(ByVal n As Integer)
            Select Case n
                Case 0 : CALL_OBJECT(&HFFE)
                Case 1 To 198 : CALL_OBJECT(n - 1)
                Case 199 To 223 : CALL_OBJECT(&H1000 + ((n - 199 + 31) << 4))
                Case 224 To 254 : CALL_OBJECT(&H1000 + ((n - 224) << 4))
            End Select
        End Sub

        Private Sub CALL_OBJECT(ByVal obj As Integer)
            Select Case obj
                Case &HFFE                                  ' all off
                    Array.Clear(DmxOut, 0, DmxOut.Length)
                    Outports = 0
                    TimelineRunning = 0
                    LastSceneTrig = 0 : LastSceneTmr = 0 : LastScenePg = 0
                Case 0 To &HFFD : CALL_SCENE(obj, 255)
                Case &H1000 To &H1FFF : LastScenePg = OBJECT_TO_CALLOLD(obj)
                Case &H4000 To &H4007                       ' start timeline
                    TimelineSelected = obj - &H4000
                    TimelineRunning = TimelineSelected + 1
                    TimelineStart = Now
                Case &H4FFE                                 ' stop
                    TimelineBase = TIMELINE_TIME()
                    TimelineRunning = 0
                Case &H4FFF                                 ' reset
                    TimelineBase = 0 : TimelineStart = Now
                Case &H6000 To &H6FFF : CALL_TRIGGER(obj - &H6000)
                Case Else : LastNote = "call of object " & Hex(obj) & " has no effect here"
            End Select
        End Sub

        ''' <summary>Sets the flagged channels of a stored scene (scaled by submaster) and its outports.</summary>
        Private Sub CALL_SCENE(ByVal idx As Integer, ByVal submaster As Integer)
            If idx < 0 OrElse idx > &HFFD Then Return
            Dim s As Byte() = GetObject(idx)
            For ch As Integer = 0 To Math.Min(s.Length - 238, CHANNELS) - 1
                If (s(110 + (ch >> 3)) And (1 << (ch And 7))) <> 0 Then
                    Dim v As Integer = s(238 + ch)
                    If submaster < 255 Then
                        v = (v * submaster) >> 8
                        If v > 0 Then v += 1
                    End If
                    DmxOut(ch) = CByte(v)
                End If
            Next
            ' outport masks / values: port 1 at bytes 8/9 (outputs 0-7), 2 at 6/7, 3 at 4/5
            Dim m As Integer = s(8) + (CInt(s(6)) << 8) + (CInt(s(4)) << 16)
            Dim v2 As Integer = s(9) + (CInt(s(7)) << 8) + (CInt(s(5)) << 16)
            Outports = (Outports And Not m) Or (v2 And m)
            LastSceneTrig = Math.Min(idx + 1, 255)
        End Sub

        Private Sub CALL_TRIGGER(ByVal idx As Integer)
            Dim t As Byte() = GetTrigger(idx)
            For i As Integer = 2 To 5
                If t(i) <> 0 AndAlso t(i) <> 255 Then CALL_OLD(t(i))
            Next
        End Sub

        ''' <summary>"O" + type + number + op: the old single object requests.</summary>
        Private Function OLD_OBJECT(ByVal req As Byte()) As Byte()
            Dim typ As Char = ChrW(Arg(req, 1))
            Dim nr As Integer = Arg(req, 2)
            Select Case typ
                Case "D"c : Return {DmxOut(Math.Max(nr - 1, 0)), 0}
                Case "I"c : Return {CByte(If((Inports >> Math.Max(nr - 1, 0) And 1) = 1, 1, 0)), If(nr >= 1 AndAlso nr <= 24, InportAnalog(nr - 1), CByte(0))}
                Case "O"c : Return {CByte(If((Outports >> Math.Max(nr - 1, 0) And 1) = 1, 1, 0)), 0}
                Case "o"c
                    If nr >= 1 AndAlso nr <= 24 Then
                        If Arg(req, 3) <> 0 Then Outports = Outports Or (1 << (nr - 1)) Else Outports = Outports And Not (1 << (nr - 1))
                    End If
            End Select
            Return Reflect(req)
        End Function

        ''' <summary>
        ''' 14 bytes: last scene, inputs 0-7, outputs 0-7, timer status, flags, read mode, last
        ''' timer scene, last program scene, inputs 16-23, inputs 8-15, outputs 8-15, master, 0, 0.
        ''' </summary>
        Private Function STATUS_BLOCK() As Byte()
            Dim f As Integer = If(TimerBlock, 1, 0) Or If(ErrFlashWrite, &H40, 0) Or If(ErrInnerLoop, &H80, 0)
            Return {CByte(LastSceneTrig And 255), CByte(Inports And 255), CByte(Outports And 255), 0, CByte(f),
                    CByte(If(ReadMode, 1, 0)), CByte(LastSceneTmr And 255), CByte(LastScenePg And 255),
                    CByte((Inports >> 16) And 255), CByte((Inports >> 8) And 255), CByte((Outports >> 8) And 255), Master, 0, 0}
        End Function

        ''' <summary>Chr(20) n: outputs, bus ports, inputs, analog values, then n channel values from 32.</summary>
        Private Function PORTS_BLOCK(ByVal n As Integer) As Byte()
            Dim r(31 + n) As Byte
            r(1) = CByte((Outports >> 16) And 255) : r(2) = CByte((Outports >> 8) And 255) : r(3) = CByte(Outports And 255)
            r(9) = CByte((BusPorts >> 24) And 255) : r(10) = CByte((BusPorts >> 16) And 255) : r(11) = CByte((BusPorts >> 8) And 255) : r(12) = CByte(BusPorts And 255)
            r(13) = CByte((Inports >> 16) And 255) : r(14) = CByte((Inports >> 8) And 255) : r(15) = CByte(Inports And 255)
            For i As Integer = 0 To 7 : r(16 + i) = InportAnalog(i) : Next
            Dim busIdx As Integer() = {0, 1, 8, 9, 16, 17, 24, 25}
            For i As Integer = 0 To 7 : r(24 + i) = BusAnalog(busIdx(i)) : Next
            Array.Copy(DmxOut, 0, r, 32, n)
            Return r
        End Function

        ' ------------------------------------------------------------------ inputs typed at the console
        Public Const INPUT_USAGE As String = "usage: dmx CH(1-512) V | in N(1-24) on|off | analog N(1-24) V | ir HEX HEX .. (1-8 bytes) | dali ADR V   (values 0-255)"

        ''' <summary>Sets one input of the device from a console line (see INPUT_USAGE); False, and nothing changed, for any other line.</summary>
        Public Function Input(ByVal line As String) As Boolean
            Dim w As String() = line.ToLowerInvariant.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If w.Length = 0 Then Return False
            SyncLock LOCKER
                If w(0) = "ir" Then
                    If w.Length < 2 OrElse w.Length > 9 Then Return False
                    Dim code(7) As Byte
                    For i As Integer = 1 To w.Length - 1
                        If Not Byte.TryParse(w(i), Globalization.NumberStyles.HexNumber, Nothing, code(i - 1)) Then Return False
                    Next
                    code.CopyTo(IrCode, 0) : IrNew = True
                    ' an armed sequence capture takes the same bytes as the signal's times, and ends
                    If IrCapturing Then IrCaptured = Part(code, 0, w.Length - 1) : IrCapturing = False
                    Return True
                End If
                Dim n, v As Integer
                If w.Length <> 3 OrElse Not Integer.TryParse(w(1), n) Then Return False
                If w(0) = "in" Then
                    v = Array.IndexOf({"off", "on"}, w(2))
                ElseIf Not Integer.TryParse(w(2), v) Then
                    Return False
                End If
                If v < 0 OrElse v > 255 Then Return False
                Select Case w(0)
                    Case "dmx"
                        If n < 1 OrElse n > DmxIn.Length Then Return False
                        DmxIn(n - 1) = CByte(v)
                    Case "in"
                        If n < 1 OrElse n > 24 Then Return False
                        Inports = If(v = 1, Inports Or (1 << (n - 1)), Inports And Not (1 << (n - 1)))
                    Case "analog"
                        If n < 1 OrElse n > InportAnalog.Length Then Return False
                        InportAnalog(n - 1) = CByte(v)
                    Case "dali"
                        If n < 0 OrElse n > 255 Then Return False
                        DaliRx(0) = CByte(n) : DaliRx(1) = CByte(v) : DaliNew = True
                    Case Else : Return False
                End Select
                Return True
            End SyncLock
        End Function

        ' ------------------------------------------------------------------ clock and timeline
        Private Shared Function BCD(ByVal v As Integer) As Byte
            Return CByte(((v \ 10) << 4) + (v Mod 10))
        End Function
        Private Shared Function UNBCD(ByVal b As Byte) As Integer
            Return (b >> 4) * 10 + (b And 15)
        End Function

        Private Function GET_CLOCK() As Byte()
            Dim t As DateTime = Now + ClockOffset
            Dim wd As Integer = t.DayOfWeek : If wd = 0 Then wd = 7
            Return {BCD(t.Second), BCD(t.Minute), BCD(t.Hour), CByte(wd), BCD(t.Day), BCD(t.Month), BCD(t.Year Mod 100), ClockFlags(0), ClockFlags(1)}
        End Function

        Private Sub SET_CLOCK(ByVal d As Byte())
            If d.Length < 7 Then Return
            Try
                Dim t As New DateTime(2000 + UNBCD(d(6)), UNBCD(d(5)), UNBCD(d(4)), UNBCD(d(2)), UNBCD(d(1)), UNBCD(d(0)))
                ClockOffset = t - Now
                If d.Length >= 9 Then ClockFlags = {d(7), d(8)}
            Catch
                LastNote = "invalid clock data"
            End Try
        End Sub

        Private Function TIMELINE_TIME() As Integer
            If TimelineRunning = 0 Then Return TimelineBase
            Return TimelineBase + CInt((Now - TimelineStart).TotalMilliseconds \ 50)
        End Function

        ''' <summary>Time hi lo (1/20 s), last line reached hi lo (FFFF none), status (0 stopped, else timeline + 1).</summary>
        Private Function TIMELINE_STATUS() As Byte()
            Dim t As Integer = TIMELINE_TIME()
            Dim line As Integer = &HFFFF
            Dim tl As Byte() = GetObject(&H4000 + TimelineSelected)
            For i As Integer = 0 To tl.Length \ 4 - 1
                Dim et As Integer = (CInt(tl(i * 4)) << 8) + tl(i * 4 + 1)
                If (et = 0 AndAlso tl(i * 4 + 2) = 0 AndAlso i > 0) OrElse et > t Then Exit For
                line = i
            Next
            Return {CByte((t >> 8) And 255), CByte(t And 255), CByte(line >> 8), CByte(line And 255), CByte(TimelineRunning)}
        End Function

        ' ------------------------------------------------------------------ UDP discovery
        Public Function HANDLE_UDP(ByVal data As Byte()) As Byte()
            SyncLock LOCKER
                LastNote = ""
                Dim s As String = System.Text.Encoding.GetEncoding(1252).GetString(data)
                If s.StartsWith("MA") AndAlso data.Length >= 10 Then
                    Dim all As Boolean = True
                    For i As Integer = 2 To 7
                        If data(i) <> &HFF Then all = False
                    Next
                    If all Then Return SEARCH_REPLY()
                    LastNote = "module configuration, not for this node"
                    Return Nothing
                End If
                If s.StartsWith("SET_IP:") AndAlso data.Length >= 27 Then
                    For i As Integer = 0 To 5
                        If data(7 + i) <> Mac(i) Then LastNote = "SET_IP for another MAC" : Return Nothing
                    Next
                    NetIP = Part(data, 13, 4) : NetGateway = Part(data, 17, 4) : NetSubnet = Part(data, 21, 4)
                    TcpPort = (CInt(data(25)) << 8) + data(26)
                    LastNote = "new configuration " & IP_TEXT(NetIP) & ":" & TcpPort & " gw " & IP_TEXT(NetGateway) & " mask " & IP_TEXT(NetSubnet)
                    Return Nothing
                End If
                LastNote = "not understood"
                Return Nothing
            End SyncLock
        End Function

        Public Shared Function IP_TEXT(ByVal ip As Byte()) As String
            Return ip(0) & "." & ip(1) & "." & ip(2) & "." & ip(3)
        End Function

        Private Function SEARCH_REPLY() As Byte()
            Dim macText As String = String.Join(":", Mac.Select(Function(x) x.ToString("X2")))
            Dim lines As String =
                "MC" & macText & vbCrLf &
                "VR" & Version & vbCrLf &
                "MN" & "DMXFACE " & Name & vbCrLf &
                "ST" & "READY" & vbCrLf &
                "IM0" & vbCrLf & "OP1" & vbCrLf & "DD0" & vbCrLf & "CP0" & vbCrLf &
                "LI" & IP_TEXT(NetIP) & vbCrLf &
                "SM" & IP_TEXT(NetSubnet) & vbCrLf &
                "GW" & IP_TEXT(NetGateway) & vbCrLf &
                "DS0.0.0.0" & vbCrLf &
                "LP" & TcpPort & vbCrLf &
                "RP0" & vbCrLf & "RH0.0.0.0" & vbCrLf &
                "BR12" & vbCrLf & "DB1" & vbCrLf & "PR0" & vbCrLf & "SB0" & vbCrLf & "FL0" & vbCrLf
            Dim head As Byte() = Cat(B("MA"), Mac, {13, 10})
            Return Cat(head, B(lines))
        End Function
    End Class
End Namespace
