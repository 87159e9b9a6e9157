' Stand-in for the DMX controller hardware on the LAN: the TCP server the program connects to
' (frames STX len payload ETX or SOH lenLo lenHi payload ETX, with or without the bus address pair
' [TO][FROM] in the payload) and the UDP discovery / configuration listener on port 50001.
' Every request frame gets exactly one reply frame, computed by DeviceState.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace DeviceStandIn
    Public Class DeviceServer
        Public ReadOnly State As New DeviceState
        ''' <summary>TCP port actually listened on (the free port picked when Start got 0).</summary>
        Public Property Port As Integer
        Public Property UdpPort As Integer = -1
        Public Property LogToConsole As Boolean = False
        ''' <summary>One line per request and reply, for tests and for finding wrong answers.</summary>
        Public ReadOnly Log As New List(Of String)

        Private LISTENER As TcpListener
        Private UDP As UdpClient
        Private RUNNING As Boolean
        Private ReadOnly CLIENTS As New List(Of TcpClient)

        ''' <summary>
        ''' Listens on 127.0.0.1:tcpPort (0 picks a free port, see Port) and, unless udpPort is
        ''' negative, answers discovery on 127.0.0.1:udpPort.
        ''' </summary>
        Public Sub Start(ByVal tcpPort As Integer, Optional ByVal udpPort As Integer = -1)
            RUNNING = True
            LISTENER = New TcpListener(IPAddress.Loopback, tcpPort)
            LISTENER.Start()
            Port = CType(LISTENER.LocalEndpoint, IPEndPoint).Port
            State.TcpPort = Port
            Dim t As New Thread(AddressOf ACCEPT_LOOP) With {.IsBackground = True}
            t.Start()
            If udpPort >= 0 Then
                UDP = New UdpClient(New IPEndPoint(IPAddress.Loopback, udpPort))
                UdpPort = CType(UDP.Client.LocalEndPoint, IPEndPoint).Port
                Dim u As New Thread(AddressOf UDP_LOOP) With {.IsBackground = True}
                u.Start()
            End If
        End Sub

        Public Sub [Stop]()
            RUNNING = False
            Try : LISTENER.Stop() : Catch : End Try
            Try : If UDP IsNot Nothing Then UDP.Close()
            Catch : End Try
            SyncLock CLIENTS
                For Each c As TcpClient In CLIENTS
                    Try : c.Close() : Catch : End Try
                Next
                CLIENTS.Clear()
            End SyncLock
        End Sub

        Private Sub WRITE_LOG(ByVal line As String)
            line = Now.ToString("HH:mm:ss.fff") & " " & line
            SyncLock Log
                Log.Add(line)
            End SyncLock
            If LogToConsole Then Console.WriteLine(line)
        End Sub

        Public Shared Function HEXDUMP(ByVal data As IList(Of Byte), Optional ByVal max As Integer = 48) As String
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To Math.Min(data.Count, max) - 1
                If i > 0 Then sb.Append(" ")
                sb.Append(data(i).ToString("X2"))
            Next
            If data.Count > max Then sb.Append(" ... (" & data.Count & " bytes)")
            Return sb.ToString
        End Function

        Private Sub ACCEPT_LOOP()
            While RUNNING
                Dim c As TcpClient
                Try
                    c = LISTENER.AcceptTcpClient()
                    c.NoDelay = True
                Catch
                    Exit While
                End Try
                SyncLock CLIENTS
                    CLIENTS.Add(c)
                End SyncLock
                Dim t As New Thread(AddressOf CLIENT_LOOP) With {.IsBackground = True}
                t.Start(c)
            End While
        End Sub

        ''' <summary>
        ''' Reads frames from one connection. The connection's framing (plain or bus address) is
        ''' taken from its first frame that names this device's address (or 255) before a host
        ''' address &amp;HE0..&amp;HF0; the raw bus scan frame is answered in either case.
        ''' </summary>
        Private Sub CLIENT_LOOP(ByVal o As Object)
            Dim c As TcpClient = CType(o, TcpClient)
            Dim conn As New DeviceState.Connection
            Dim buf As New List(Of Byte)
            Dim rx(4095) As Byte
            WRITE_LOG("connect " & c.Client.RemoteEndPoint.ToString)
            Try
                Dim s As NetworkStream = c.GetStream
                Do
                    Dim n As Integer = s.Read(rx, 0, rx.Length)
                    If n <= 0 Then Exit Do
                    For i As Integer = 0 To n - 1 : buf.Add(rx(i)) : Next
                    Do
                        ' Bytes before a frame start are dropped.
                        While buf.Count > 0 AndAlso buf(0) <> 1 AndAlso buf(0) <> 2
                            buf.RemoveAt(0)
                        End While
                        If buf.Count < 3 Then Exit Do
                        Dim hdr As Integer, ln As Integer
                        If buf(0) = 2 Then
                            hdr = 2 : ln = buf(1)
                        Else
                            hdr = 3 : ln = buf(1) + (CInt(buf(2)) << 8)
                        End If
                        If buf.Count < hdr + ln + 1 Then Exit Do
                        Dim payload As Byte() = buf.GetRange(hdr, ln).ToArray
                        Dim etx As Byte = buf(hdr + ln)
                        buf.RemoveRange(0, hdr + ln + 1)
                        If etx <> 3 Then
                            WRITE_LOG("frame without ETX dropped: " & HEXDUMP(payload))
                            Continue Do
                        End If
                        Dim reply As Byte() = HANDLE_FRAME(conn, payload)
                        If reply IsNot Nothing Then
                            ' Long replies go out in pieces: the program's 2048-byte receive buffer
                            ' otherwise stalls a loopback reply of more than about 530 bytes for 200 ms.
                            For p As Integer = 0 To reply.Length - 1 Step 256
                                If p > 0 Then Thread.Sleep(1)
                                s.Write(reply, p, Math.Min(256, reply.Length - p))
                            Next
                        End If
                    Loop
                Loop
            Catch ex As Exception
                If RUNNING Then WRITE_LOG("connection error: " & ex.Message)
            End Try
            SyncLock CLIENTS
                CLIENTS.Remove(c)
            End SyncLock
            Try : c.Close() : Catch : End Try
            WRITE_LOG("disconnect")
        End Sub

        Private Function HANDLE_FRAME(ByVal conn As DeviceState.Connection, ByVal payload As Byte()) As Byte()
            Dim myAdr As Integer = State.BusAddress
            ' Raw quick bus scan (COMM_CHANNEL.SCANBUS): 02 03 FF hostadr NAK 03.
            If payload.Length = 3 AndAlso payload(0) = &HFF AndAlso payload(1) >= &HE0 AndAlso payload(1) <= &HF0 AndAlso payload(2) = &H15 Then
                Dim name As Byte() = State.NameForScan()
                Dim r As New List(Of Byte) From {payload(1), CByte(myAdr)}
                r.AddRange(name)
                WRITE_LOG("bus scan -> address " & myAdr)
                Return FRAME(r)
            End If
            Dim isBus As Boolean
            If conn.Framing = 0 Then
                isBus = payload.Length >= 3 AndAlso payload(1) >= &HE0 AndAlso payload(1) <= &HF0 AndAlso (payload(0) = myAdr Or payload(0) = 255)
                conn.Framing = If(isBus, 2, 1)
            Else
                isBus = (conn.Framing = 2)
            End If
            Dim req As Byte() = payload
            Dim host As Byte = 0
            If isBus Then
                If payload.Length < 2 Then Return Nothing
                host = payload(1)
                ' Frames for another bus address, or broadcasts, get no answer on a bus.
                If payload(0) <> myAdr Then
                    WRITE_LOG("bus frame for address " & payload(0) & " ignored: " & HEXDUMP(payload))
                    Return Nothing
                End If
                req = payload.Skip(2).ToArray
            End If
            Dim ans As Byte()
            Try
                ans = State.HANDLE(conn, req)
            Catch ex As Exception
                WRITE_LOG("ERROR handling " & HEXDUMP(req) & ": " & ex.Message)
                ans = New Byte() {&HFF, 0}
            End Try
            If ans.Length = 0 Then ans = New Byte() {0}
            WRITE_LOG(If(isBus, "[bus " & myAdr & "] ", "") & "RX " & HEXDUMP(req) & "  ->  TX " & HEXDUMP(ans) & If(State.LastNote <> "", "  (" & State.LastNote & ")", ""))
            Dim outp As New List(Of Byte)
            If isBus Then outp.Add(host) : outp.Add(CByte(myAdr))
            outp.AddRange(ans)
            Return FRAME(outp)
        End Function

        Private Shared Function FRAME(ByVal payload As List(Of Byte)) As Byte()
            Dim f As New List(Of Byte)
            If payload.Count <= 255 Then
                f.Add(2) : f.Add(CByte(payload.Count))
            Else
                f.Add(1) : f.Add(CByte(payload.Count And 255)) : f.Add(CByte(payload.Count >> 8))
            End If
            f.AddRange(payload)
            f.Add(3)
            Return f.ToArray
        End Function

        ''' <summary>
        ''' Discovery: "MA" + six FF + CR LF + "PW ..." is a search and gets the node's fields back
        ''' to the sender; "SET_IP:" + MAC + IP + gateway + subnet + port + CR LF addressed to this
        ''' MAC is taken as the new network configuration (no answer).
        ''' </summary>
        Private Sub UDP_LOOP()
            While RUNNING
                Dim from As New IPEndPoint(IPAddress.Any, 0)
                Dim data As Byte()
                Try
                    data = UDP.Receive(from)
                Catch
                    If Not RUNNING Then Exit While
                    Continue While
                End Try
                Try
                    Dim reply As Byte() = State.HANDLE_UDP(data)
                    WRITE_LOG("UDP from " & from.ToString & ": " & HEXDUMP(data, 24) & If(reply IsNot Nothing, "  -> search answered", "") & If(State.LastNote <> "", "  (" & State.LastNote & ")", ""))
                    If reply IsNot Nothing Then UDP.Send(reply, reply.Length, from)
                Catch ex As Exception
                    WRITE_LOG("UDP error: " & ex.Message)
                End Try
            End While
        End Sub
    End Class
End Namespace
