' Stand-in for the DMX controller hardware: starts the device stand-in (DeviceServer) from the
' command line. Usage: mono Device.exe [tcpPort] [--password PW] [--udp PORT] [--busaddress N]
' Lines typed on standard input then set the device's inputs (DeviceState.Input).
Namespace DeviceStandIn
    Public Module Program
        Public Function Main(ByVal args As String()) As Integer
            Dim tcpPort As Integer = 5000
            Dim udpPort As Integer = 50001
            Dim server As New DeviceServer
            Dim i As Integer = 0
            While i < args.Length
                Select Case args(i).ToLowerInvariant
                    Case "--password" : i += 1 : server.State.Password = args(i)
                    Case "--udp" : i += 1 : udpPort = CInt(args(i))
                    Case "--busaddress" : i += 1 : server.State.BusAddress = CInt(args(i))
                    Case Else : tcpPort = CInt(args(i))
                End Select
                i += 1
            End While
            server.LogToConsole = True
            server.Start(tcpPort, udpPort)
            Console.WriteLine("Device stand-in listening on 127.0.0.1:" & server.Port & " (TCP), UDP discovery on 127.0.0.1:" & udpPort & ". Press Ctrl+C to stop.")
            Console.WriteLine(DeviceState.INPUT_USAGE)
            Dim line As String = Console.ReadLine
            While line IsNot Nothing
                If Not server.State.Input(line) Then Console.WriteLine(DeviceState.INPUT_USAGE)
                line = Console.ReadLine
            End While
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
            Return 0
        End Function
    End Module
End Namespace
