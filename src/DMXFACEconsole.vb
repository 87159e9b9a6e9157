' Opens the device connection at startup and holds the state shared by the rest of the program.
' INIT_COMMUNICATION builds the data folder, the interface object, the connection record and the
' device object, then loads the saved connection and uses it, or falls back to the first channel.
' SetupDMXface and AttachDMXface later rebuild the device object or point it at the current
' connection record. StartTIMER and EndTIMER control the polling thread through two shared fields:
' COMM_THREAD_CTRL carries the request and COMM_THREAD_STATUS the thread's answer. DBG_WRITE
' gathers timed debug lines in memory.
#Region " U S I N G "

Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Xml.Serialization

#End Region

Module DMXFACEconsole

    '===========================
    '
    '             INIT
    '
    '===========================
#Region " U S E D    P A T H S "

    ''' <summary>
    ''' The saved connection file is read from this folder, which INIT_COMMUNICATION creates if it
    ''' is missing.
    ''' </summary>
    Public DATAPATH As String = Application.StartupPath & "\DATEN"

#End Region


    Public CONN_FILE_NAME As String = "\lastCONNECTION.txt"

#Region " G L O B A L    V A R I A B L E S"

#Region "DEBUG"
    Private DBG_MODE As Boolean = False
    Private DBG_OLDtime As Integer
    Private DBG_DATA As String
#End Region

#Region "COMMUNICATION"
    Public COMM As INTERFACES
    Public CONNdata As STARTupCONNECTION
    Public DMXface As ClsDMXface
    ''' <summary>
    ''' The main code writes the request to the polling thread here, and the thread reports back in
    ''' COMM_THREAD_STATUS; EndTIMER waits for the two to match.
    ''' </summary>
    Public COMM_THREAD_CTRL As _COMM_THREAD_CONTROL
    Public COMM_THREAD_STATUS As _COMM_THREAD_CONTROL
#End Region

#End Region

#Region " D Y N A M I C   V A R I A B L E S"

#Region "COMMUNICATION"
    Public SLEEPmode As Boolean = False
    Public LINKSCENES() As Integer
    Public LASTBUSaddress = 10
#End Region

#End Region

#Region " I N I T   C O M M U N I C A T I O N"

    Public Sub INIT_COMMUNICATION()

        If Not Directory.Exists(DATAPATH) Then
            Directory.CreateDirectory(DATAPATH)
        End If

        COMM = New INTERFACES
        CONNdata = New STARTupCONNECTION
        CONNdata.INITIALIZE()
        ' A default channel is set before the saved connection is loaded, so the record has a
        ' channel even if the file cannot be read.
        CONNdata.COMMchannel = COMM.CHANNEL(0)  ' vorgabe

        DMXface = New ClsDMXface
        DMXface.INITIALIZE()

        COMM.LOADconnection(CONNdata, DATAPATH & CONN_FILE_NAME)

        If CONNdata.Valid Then
            COMM.SETUPconnection(CONNdata)
            DMXface.MyBUSADDRESS = CONNdata.BUSaddress
            DMXface.MyCOMM = CONNdata.COMMchannel

            ' The last IP address and port are stored in the user settings only for LAN
            ' connections.
            If CONNdata.COMMchannel.DEVICEtype = DEVICE_TYPES.LAN_PORT Then
                My.Settings.lastIPADR = CONNdata.IPaddress
                My.Settings.lastPORT = CONNdata.PORT
            End If

        Else

            ' With no valid saved connection, the record and the device both fall back to the
            ' first channel.
            CONNdata.COMMchannel = COMM.CHANNEL(0)  ' vorgabe 
            DMXface.MyCOMM = COMM.CHANNEL(0) ' vorgabe

        End If
    End Sub

    ''' <summary>
    ''' An existing device object is kept unless CLEAR is True, and then BUSADRESS is ignored. The
    ''' function returns OK in every case.
    ''' </summary>
    Public Function SetupDMXface(ByVal BUSADRESS As Integer, Optional ByVal CLEAR As Boolean = False) As COMM_ERRORS
        If CLEAR Then
            DMXface = Nothing
        End If
        If IsNothing(DMXface) Then
            DMXface = New ClsDMXface
            DMXface.INITIALIZE()
            DMXface.MyBUSADDRESS = BUSADRESS
            DMXface.MyCOMM = CONNdata.COMMchannel
        End If
        Return COMM_ERRORS.OK
    End Function  'SetupDMXface 

    ''' <summary>
    ''' Takes the bus address and channel from the current connection record again and leaves
    ''' offline mode.
    ''' </summary>
    Public Sub AttachDMXface()
        If Not IsNothing(DMXface) Then
            DMXface.MyBUSADDRESS = CONNdata.BUSaddress
            DMXface.MyCOMM = CONNdata.COMMchannel
            DMXface.OfflineMode = False
        End If
    End Sub  'AttachDMXface

    Public Sub EndTIMER()

        Dim ZEIT As Double

        COMM_THREAD_CTRL = _COMM_THREAD_CONTROL.STOP_EXIT
        ' Ticks divided by 10000 gives milliseconds, so this sets a deadline 500 ms from now.
        ZEIT = Now.Ticks / 10000.0 + 500

        ' DoEvents keeps the UI responsive while the thread confirms the stop. At the deadline the
        ' status is forced to STOP_EXIT, so later checks see the thread as stopped.
        While COMM_THREAD_STATUS <> _COMM_THREAD_CONTROL.STOP_EXIT
            If Now.Ticks / 10000.0 > ZEIT Then
                DBG_WRITE("endTIMER: Notausstieg nach 500ms")
                COMM_THREAD_STATUS = _COMM_THREAD_CONTROL.STOP_EXIT
                Exit Sub
            End If
            Application.DoEvents()
        End While

    End Sub  ' endTIMER

    Public Sub StartTIMER()

        COMM_THREAD_CTRL = _COMM_THREAD_CONTROL.ONLINE
        ' Polling runs from the main form's timer, which is enabled only after the control field
        ' says ONLINE.
        My.Forms.FrmDMXFACE.tmrABFRAGEN.Enabled = True

    End Sub  ' startTIMER

#End Region

#Region " D E B U G "
    Public Sub DBG_WRITE(ByVal DATEN As String)

        Dim BUFFER As String
        Dim AKTzeit As Integer

        AKTzeit = Now.TimeOfDay.TotalMilliseconds
        ' The time since the previous call in milliseconds is worked out and the timestamp updated
        ' even when debug mode is off. For example, calls at 1000 ms and 1250 ms give the line
        ' "250<Tab>:text".
        BUFFER = (AKTzeit - DBG_OLDtime).ToString & Chr(9) & ":" & DATEN
        DBG_OLDtime = AKTzeit

        If DBG_MODE = False Then Exit Sub

        DBG_DATA = DBG_DATA & BUFFER & vbNewLine
        ' Only the first 32000 characters are kept, so the oldest lines stay and any new text past
        ' that point is dropped.
        If DBG_DATA.Length > 32000 Then
            DBG_DATA = Mid(DBG_DATA, 1, 32000)
        End If

    End Sub
#End Region

End Module
