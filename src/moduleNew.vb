' Holds a software version number, a sized list of bus devices, a holder for startup connection
' settings and a UDP socket class that broadcasts a device search and reports the replies.
' UDP_BROADCAST_SEARCH binds a socket to a local port the system chooses and starts an
' asynchronous receive loop. It then sends the search message to port 50001 of the broadcast
' address in the settings. Each datagram that arrives is raised through DataArrival, and the
' receive is posted again until Close disposes the shared socket.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module _REVISION
    Public SWversion As Single = 5.6
End Module


Public Structure _BUS_DEVICES_AVAILABLE
    Public COUNT As Integer
    Public BUSADDRESS() As Integer
    Public DEVICENAME() As String
    Public PRODUCT_CODE() As Integer
    ''' <summary>
    ''' Negative counts are clamped to zero, and ReDim to an upper bound of -1 then gives empty
    ''' arrays, so COUNT always matches the array lengths. For example, DEVICES = 3 gives indices 0
    ''' to 2 in all three arrays.
    ''' </summary>
    Public Sub INITIALIZE(DEVICES)
        If DEVICES < 0 Then DEVICES = 0
        COUNT = DEVICES
        ReDim BUSADDRESS(DEVICES - 1)
        ReDim DEVICENAME(DEVICES - 1)
        ReDim PRODUCT_CODE(DEVICES - 1)
    End Sub
End Structure

Public Class STARTupCONNECTION
    Private _CONNtype As String
    Public Property CONNtype() As String
        Set(ByVal value As String)
            _CONNtype = value
        End Set
        Get
            Return _CONNtype
        End Get
    End Property

    Private _LocalUSBdevice As Boolean
    Public Property LocalUSBdevice() As Boolean
        Set(ByVal value As Boolean)
            _LocalUSBdevice = value
        End Set
        Get
            Return _LocalUSBdevice
        End Get
    End Property

    Private _IPaddress As String
    Public Property IPaddress() As String
        Set(ByVal value As String)
            _IPaddress = value
        End Set
        Get
            Return _IPaddress
        End Get
    End Property

    Private _PORT As String
    Public Property PORT() As String
        Set(ByVal value As String)
            _PORT = value
        End Set
        Get
            Return _PORT
        End Get
    End Property


    Private _BUSaddress As Integer
    Public Property BUSaddress() As Integer
        Set(ByVal value As Integer)
            _BUSaddress = value
        End Set
        Get
            Return _BUSaddress
        End Get
    End Property


    Private _ToSHOW As String
    Public Property ToSHOW() As String
        Set(ByVal value As String)
            _ToSHOW = value
        End Set
        Get
            Return _ToSHOW
        End Get
    End Property

    Private _SERIAL As String
    Public Property SERIAL() As String
        Set(ByVal value As String)
            _SERIAL = value
        End Set
        Get
            Return _SERIAL
        End Get
    End Property

    Private _Valid As Boolean
    Public Property Valid() As Boolean
        Set(ByVal value As Boolean)
            _Valid = value
        End Set
        Get
            Return _Valid
        End Get
    End Property

    Private _COMMchannel As COMM_CHANNEL
    Public Property COMMchannel() As COMM_CHANNEL
        Set(ByVal value As COMM_CHANNEL)
            _COMMchannel = value
        End Set
        Get
            Return _COMMchannel
        End Get
    End Property

    ''' <summary>
    ''' Returns every setting to an empty or default value and drops the channel reference, so one
    ''' instance can be reused for a new connection attempt.
    ''' </summary>
    Public Sub INITIALIZE()
        COMMchannel = Nothing
        CONNtype = ""
        LocalUSBdevice = False
        IPaddress = ""
        PORT = ""
        BUSaddress = 0
        ToSHOW = ""
        SERIAL = ""
        Valid = False
    End Sub

End Class

Class ClsSckUDP
    Public Event DataArrival(ByVal len As Integer, ByVal dat As Byte())
    ''' <summary>
    ''' These codes are joined in this order, one per line, into the body of the built-in search
    ''' message.
    ''' </summary>
    Private COMMANDS() As String = {"MC", "VR", "MN", "UN", "ST", "IM", "OP", "DD", "CP", "PO", "DG", "KA", "KI", "KE", "RI", "LI", "SM", "GW", "DS", "PI", "PP", "DX", "DP", "DI", "DW", "DH", "LP", "RP", "RH", "BR", "DB", "PR", "SB", "FL", "IT", "PT", "PS", "PD", "TE", "SS", "NP", "SP"}

    ''' <summary>
    ''' Shared by the search, the receive callbacks and Close; each call to UDP_BROADCAST_SEARCH
    ''' replaces it with a new socket.
    ''' </summary>
    Dim sck As Socket

    Dim _isBroadcast As Boolean
    Public Property IsBroadcast() As Boolean
        Get
            Return _isBroadcast
        End Get
        Set(ByVal Value As Boolean)
            _isBroadcast = Value
        End Set
    End Property

    Public Sub UDP_BROADCAST_SEARCH(Optional ByVal SendData As String = "")
        Dim wEP As EndPoint
        Dim wRemoteEP As IPEndPoint
        Try
            Dim bData() As Byte
            Dim aryLocalAddr As IPAddress() = Dns.GetHostEntry(Dns.GetHostName()).AddressList

            For Each addr As IPAddress In aryLocalAddr
                If addr.AddressFamily = AddressFamily.InterNetwork Then
                End If
            Next

            wEP = New IPEndPoint(IPAddress.Any, 0)

            sck = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            sck.EnableBroadcast = True
            ' Port 0 lets the system pick a free local port, and replies to the broadcast come
            ' back to that port.
            sck.Bind(wEP)

            wRemoteEP = New IPEndPoint(IPAddress.Parse(My.Settings.UDP_BROADCAST_ADDRESS), 0)
            ' The receive is posted before the send, so it is already waiting when replies come
            ' in. Port 0 here is only a starting value; EndReceiveFrom overwrites it with each
            ' sender's address.
            ReceiveFrom(wRemoteEP)

            If SendData = "" Then
                bData = SeachMsgBytes()
            Else
                ' The ANSI code page of Chr/Asc is used here, whereas the built-in search
                ' message is pure ASCII.
                bData = Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(SendData)
            End If

            wRemoteEP = New IPEndPoint(IPAddress.Parse(My.Settings.UDP_BROADCAST_ADDRESS), 50001)
            sck.BeginSendTo(bData, 0, bData.Length, SocketFlags.None, wRemoteEP, New AsyncCallback(AddressOf SendToCallback), sck)

        Catch ex As Exception
            ' Any failure during setup or send is only shown in a message box and is not retried.
            MsgBox("UDP_BIND:" & ex.Message)
        End Try
    End Sub

    Private Class StateObject
        Friend wSck As Socket = Nothing
        Friend RemoteEP As IPEndPoint
        ''' <summary>
        ''' A datagram longer than this buffer fails the receive and goes to the general catch in
        ''' ReceiveFromCallback.
        ''' </summary>
        Friend Const bufSize As Integer = 2048
        Friend buf(bufSize - 1) As Byte
    End Class

    Private Sub ReceiveFrom(ByVal remoteEP As IPEndPoint)
        Try
            Dim state As New StateObject
            state.wSck = sck
            state.RemoteEP = remoteEP
            sck.BeginReceiveFrom(state.buf, 0, StateObject.bufSize, 0, _
                                 remoteEP, AddressOf ReceiveFromCallback, state)

        Catch ex As Exception
            MsgBox("UDP RECEIVE:" & ex.Message)
        End Try

    End Sub

    Private Sub ReceiveFromCallback(ByVal ar As IAsyncResult)
        If Not ar.IsCompleted Then Return
        Dim state As StateObject = CType(ar.AsyncState, StateObject)
        sck = state.wSck

        Dim nLen As Integer = 0
        Dim RcvData() As Byte
        Try
            ' Fills state.RemoteEP with the sender of this datagram.
            nLen = sck.EndReceiveFrom(ar, state.RemoteEP)
            If nLen > 0 Then
                ' The copy has the exact length, so handlers get data that the next receive into
                ' state.buf cannot overwrite.
                ReDim RcvData(nLen - 1)
                Array.ConstrainedCopy(state.buf, 0, RcvData, 0, nLen)
                RaiseEvent DataArrival(nLen, RcvData)
            End If

            ' The same state and buffer are reused to keep the loop going.
            sck.BeginReceiveFrom(state.buf, 0, StateObject.bufSize, 0, _
                                 state.RemoteEP, AddressOf ReceiveFromCallback, state)
        Catch ex As ObjectDisposedException
            ' The socket was closed (END_INTERFACE): its receive loop ends here.
        Catch ex As Exception
            ' After any other error, a fresh receive with a new state object restarts the loop, so
            ' one bad datagram does not stop further replies.
            Dim remoteEP As IPEndPoint
            remoteEP = New IPEndPoint(IPAddress.Parse(My.Settings.UDP_BROADCAST_ADDRESS), 0)
            ReceiveFrom(remoteEP)
        End Try
    End Sub

    ''' <summary>
    ''' The message is a 10-byte prefix for the all-FF address, then "PW " and each command, every
    ''' line ending in CR LF, all in ASCII. With the 42 commands this gives 10 + 5 + 42 × 4 = 183
    ''' bytes.
    ''' </summary>
    Private Function SeachMsgBytes() As Byte()
        Dim index As Int16 = 0
        Dim strs As String = ""

        While index <= COMMANDS.Length - 1
            strs += (COMMANDS(index) + ControlChars.Cr + ControlChars.Lf)
            index += 1
        End While

        strs = "PW " + ControlChars.Cr + ControlChars.Lf + strs
        Dim strBytes() As Byte = ASCIIEncoding.ASCII.GetBytes(strs)
        Dim msgBytes(10 + strBytes.Length - 1) As Byte
        Array.ConstrainedCopy(Prefix_MA("FF:FF:FF:FF:FF:FF"), 0, msgBytes, 0, 10)
        Array.ConstrainedCopy(strBytes, 0, msgBytes, 10, strBytes.Length)
        Return msgBytes
    End Function

    ''' <summary>
    ''' Builds a 10-byte header: two fixed bytes, six address bytes and CR LF. Each of the six
    ''' colon-separated parts is read as hex, so "0A" gives 10; a part that is not hex makes CInt
    ''' throw. Any count of parts other than six falls back to all 0xFF.
    ''' </summary>
    Private Function Prefix_MA(ByVal mac As String) As Byte()
        Dim buf(9) As Byte
        buf(0) = &H4D
        buf(1) = &H41
        Dim macArr() As String
        macArr = Split(mac, ":")
        If macArr.Length = 6 Then
            Dim i As Int16
            For i = 0 To 5
                buf(2 + i) = CInt("&H" & macArr(i))
            Next
        Else
            Dim i As Int16
            For i = 0 To 5
                buf(2 + i) = &HFF
            Next
        End If
        buf(8) = Asc(ControlChars.Cr)
        buf(9) = Asc(ControlChars.Lf)
        Return buf
    End Function

    Private Sub SendToCallback(ByVal ar As IAsyncResult)

        If Not ar.IsCompleted() Then Return
        ' The socket comes from the async state, and this local hides the shared field.
        Dim sck As Socket = CType(ar.AsyncState, Socket)
        Try
            ' A failed send is ignored here, and no retry is made.
            sck.EndSendTo(ar)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closing makes the pending receive end with ObjectDisposedException, which ends the loop.
    ''' </summary>
    Public Sub Close()
        If Not IsNothing(sck) Then
            sck.Close()
        End If
    End Sub
End Class
