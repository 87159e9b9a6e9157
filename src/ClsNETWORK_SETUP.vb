''' <summary>
''' Stores shared network settings plus parallel per-socket arrays indexed by socket number. The
''' arrays stay Nothing until INITIALIZE sizes each one to eight sockets, 0 to 7. Only socket 0 gets
''' explicit values: TCP client mode, the main data destination and port 5000. The other sockets
''' keep each type's zero value.
''' </summary>
Public Class ClsNETWORK_SETUP
    ' common data for network
    Public NW_IPADRESS As String
    Public NW_GATEWAY As String
    Public NW_SUBNET As String
    Public NW_MACADR As String
    Public NW_COMMON_UPtoDATE As Boolean
    ' individual data for a socket 
    Public NW_SOCKET_MODE() As NW_SOCKET_MODES
    Public NW_SOCKET_DATADEST() As NW_DATADESTS
    Public NW_SOCKET_PORT() As Integer
    Public NW_SOCKET_IP() As String
    Public NW_SOCKET_UPtoDATE() As Boolean

    ' GLOBAL NETWORK status
    Public NW_GSTATUS As Integer
    ' INDIVIDUAL SOCKET status
    Public NW_SOCKET_STATUS() As Integer

    Public Sub INITIALIZE()
        NW_COMMON_UPtoDATE = False
        NW_SOCKET_STATUS = New Integer(7) {}
        NW_SOCKET_IP = New String(7) {}
        NW_SOCKET_UPtoDATE = New Boolean(7) {}
        NW_GSTATUS = 0
        NW_SOCKET_MODE = New NW_SOCKET_MODES(7) {}
        NW_SOCKET_MODE(0) = NW_SOCKET_MODES.SOCKET_MODE_TCPCLIENT
        NW_SOCKET_DATADEST = New NW_DATADESTS(7) {}
        NW_SOCKET_DATADEST(0) = NW_DATADESTS.SOCKET_DEST_MAIN
        NW_SOCKET_PORT = New Integer(7) {}
        NW_SOCKET_PORT(0) = 5000
    End Sub

End Class
