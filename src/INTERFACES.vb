''' <summary>
''' Keeps a table of eleven COMM_CHANNEL slots and fills it with discovered devices. USB adapters
''' are listed through the FTD2XX driver, and network devices are added from UDP broadcast replies.
''' USB_COUNT and NET_COUNT are shared by every method, and their sum CountALL is both the number of
''' discovered devices and the index of the next free slot, so found devices occupy slots 0 to
''' CountALL-1. GET_DEVICES resets the table, fills USB slots synchronously and then broadcasts;
''' replies arrive later in RECEIVEUDP, each taking the next slot. LOADconnection and SAVEconnection
''' move a STARTupCONNECTION to and from a line-based text file, and SETUPconnection uses that data
''' to re-enumerate, match a slot and open it.
''' </summary>
Public Class INTERFACES
    ''' <summary>
    ''' Declared with upper bound 10, so it holds eleven slots, and every capacity check compares
    ''' CountALL against this length.
    ''' </summary>
    Public CHANNEL(10) As COMM_CHANNEL
    Dim WithEvents SCKUDP As ClsSckUDP
    Public Sub New()
        ' Runs before the socket exists. On the first call every slot is Nothing, so each gets a
        ' new COMM_CHANNEL and later code can index any slot without a null check.
        INITIALIZE_DEVICES()
        SCKUDP = New ClsSckUDP
    End Sub
    '
    '
    '*********************************************************************************************************************
    '*** INTERFACE INITIALIZE ********************************************************************************************
    '*********************************************************************************************************************
    '
    '
    Private Sub INITIALIZE_DEVICES()
        ' Zeroing both counters makes CountALL 0, so the next discovery starts writing at slot 0.
        USB_COUNT = 0
        NET_COUNT = 0
        '##########################################################################################################################
        Dim i As Integer
        ' Existing channels are closed and reinitialized in place rather than replaced, so
        ' references already handed out, such as refCONNDATA.COMMchannel, still point at the same
        ' objects.
        For i = 0 To CHANNEL.Count - 1
            If Not IsNothing(CHANNEL(i)) Then
                CHANNEL(i).DevCLOSE()
                CHANNEL(i).INITIALIZE()
            Else : CHANNEL(i) = New COMM_CHANNEL
            End If
        Next
    End Sub
    '
    '
    '*********************************************************************************************************************
    '*** SUCHEN DER ANGESCHLOSSENEN DMXface ADAPTER AM USB-BUS ***********************************************************
    '*********************************************************************************************************************
    '
    '
    Private USB_COUNT As Integer, NET_COUNT As Integer
    ''' <summary>
    ''' Flag values for FT_ListDevices; one list flag is combined with Or with one open-by flag to
    ''' choose what the call returns.
    ''' </summary>
    Private Const FT_OPEN_BY_SERIAL_NUMBER As Integer = 1
    Private Const FT_OPEN_BY_DESCRIPTION   As Integer = 2
    Private Const FT_LIST_NUMBER_ONLY      As Integer = &H80000000
    Private Const FT_LIST_BY_INDEX         As Integer = &H40000000
    ''' <summary>
    ''' Two declarations alias the same FT_ListDevices export with different argument shapes: this
    ''' one writes the device count into a ByRef integer, and the next takes an index and fills a
    ''' preallocated string buffer.
    ''' </summary>
    Private Declare Function FT_GetNumberOfDevices Lib "FTD2XX.DLL" _
                             Alias "FT_ListDevices"                 _
                            (ByRef lngNumberOfDevices As Integer,   _
                             ByVal pvArg2 As String,                _
                             ByVal lngFlags As Integer)             _
                             As Integer

    Private Declare Function FT_GetDeviceString Lib "FTD2XX.DLL"    _
                             Alias "FT_ListDevices"                 _
                            ( ByVal lngDeviceIndex As Integer,      _
                              ByVal lpszDeviceString As String,     _
                              ByVal lngFlags As Integer)            _
                             As Integer

    Private Declare Function FT_GetDeviceInfo Lib "FTD2XX.DLL"    _
                              Alias "FT_GetDeviceInfo"             _
                             ( ByVal lngHandle As Integer,      _
                               ByRef lngFT_Type As Integer, _
                               ByRef lngID As Integer, _
                               ByVal pucSerialNumber As String, _
                               ByVal pucDescription As String, _
                               ByRef pvDummy As Byte) _
                             As Integer
                             
    ''' <summary>
    ''' Always reports OK; driver errors and exceptions are swallowed, so callers learn what was
    ''' found only from CountUSB, CountNET and CountALL.
    ''' </summary>
    Public Function GET_DEVICES(Optional ByVal CONNECTION_TYPE As CONNECTION_TYPE = CONNECTION_TYPE.GET_USBandLAN) As COMM_ERRORS
        INITIALIZE_DEVICES()
        '
        Dim DEVICE_STRING As String
        Dim NUMBER_OF_DEVICES As Integer
        USB_COUNT = 0
        NET_COUNT = 0
        '##############################################
        Dim i As Integer = 0
        If CONNECTION_TYPE = VelvaLin.CONNECTION_TYPE.GET_USB Or CONNECTION_TYPE = VelvaLin.CONNECTION_TYPE.GET_USBandLAN Then
            Try
                ' A return of 0 means the driver call succeeded; any other value skips USB
                ' enumeration entirely.
                If FT_GetNumberOfDevices(NUMBER_OF_DEVICES, vbNullChar, FT_LIST_NUMBER_ONLY) = 0 Then
                    If NUMBER_OF_DEVICES > 0 Then
                        For i = 0 To NUMBER_OF_DEVICES - 1
                            ' The ByVal String is marshalled as a writable buffer, so it must be
                            ' pre-sized; the driver writes null-terminated text into these 64
                            ' characters.
                            DEVICE_STRING = Space(64)
                            If FT_GetDeviceString(i, DEVICE_STRING, FT_LIST_BY_INDEX Or FT_OPEN_BY_DESCRIPTION) = 0 Then
                                DEVICE_STRING = Replace(Trim(DEVICE_STRING), vbNullChar, "")
                                ' Devices with an empty description are skipped, so driver index
                                ' and slot can differ: if device 0 is blank and device 1 is named,
                                ' slot 0 gets UsbINDEX 1.
                                If DEVICE_STRING = "" Then Continue For
                                ' When the table is full the user is told, and the function
                                ' returns at once, which also skips the LAN broadcast below.
                                If CountALL >= CHANNEL.Length Then
                                    MsgBox("Es können nicht alle Geräte angezeigt werden, zuviele Verbindungen!")
                                    Return COMM_ERRORS.OK
                                End If
                                ' CountALL is the next free slot here because USB_COUNT is only
                                ' incremented after the slot is filled.
                                CHANNEL(CountALL).DEVICEname = DEVICE_STRING
                                '
                                DEVICE_STRING = Space(16)
                                ' The return value is ignored; if the serial query fails, the 16
                                ' spaces trim to an empty serial number.
                                Call FT_GetDeviceString(i, DEVICE_STRING, FT_LIST_BY_INDEX Or FT_OPEN_BY_SERIAL_NUMBER)
                                CHANNEL(CountALL).SERIALnumber = Replace(Trim(DEVICE_STRING), vbNullChar, "")
                                '
                                CHANNEL(CountALL).DEVICEtype = DEVICE_TYPES.USB
                                '
                                CHANNEL(CountALL).UsbINDEX = i
                                ' The slot now counts as used, which moves CountALL on to the next
                                ' slot.
                                USB_COUNT = USB_COUNT + 1
                                '
                            End If
                        Next
                    End If
                End If
            Catch
            End Try
        End If
        '######################################################################################################################
        If CONNECTION_TYPE = VelvaLin.CONNECTION_TYPE.GET_LAN Or CONNECTION_TYPE = VelvaLin.CONNECTION_TYPE.GET_USBandLAN Then
            ' Only sends the broadcast; replies are handled later by RECEIVEUDP, so when this
            ' function returns the counters may still include USB devices only.
            Try : SCKUDP.UDP_BROADCAST_SEARCH("")
            Catch
            End Try
        End If
        Return COMM_ERRORS.OK
    End Function
    '
    '##################################################################################################################
    Public Sub UDP_SEND_COMMAND(ByVal SendData As String)
        ' Any reply to this text also arrives through DataArrival and is parsed by RECEIVEUDP as a
        ' device record, taking a new slot.
        SCKUDP.UDP_BROADCAST_SEARCH(SendData)
    End Sub
    '
    '
    '*********************************************************************************************************************
    '*** UNTERPROGRAMME DIE DIE INTERFACES OEFFNEN UND SCHLIESSEN ********************************************************
    '*********************************************************************************************************************
    '
    '
    Public Sub END_INTERFACE()
        ' The socket is closed first so no DataArrival can fill slots during teardown; afterwards
        ' SCKUDP is Nothing and the LAN search in GET_DEVICES fails inside its Try.
        Try : SCKUDP.Close() : Catch : End Try
        SCKUDP = Nothing
        Call CLOSE_ALL()
        '##########################################################################################################################
        Dim i As Integer
        For i = 0 To CHANNEL.Length - 1
            If Not IsNothing(CHANNEL(i)) Then
                CHANNEL(i) = Nothing
            End If
        Next
    End Sub
    '
    '
    '
    Public Function SAVEconnection(ByRef CONNECTIONdata As STARTupCONNECTION, ByVal Filename As String) As Integer
        Try
            Dim STREAM As IO.StreamWriter = New IO.StreamWriter(Filename)
            ' Each field is written as an eight-character key followed by its value, which is the
            ' prefix LOADconnection dispatches on.
            STREAM.WriteLine("CONNTYP:" + CONNECTIONdata.CONNtype)
            ' The bare DMXFACE line appears only for a local USB device; its presence alone sets
            ' LocalUSBdevice on load.
            If CONNECTIONdata.LocalUSBdevice Then STREAM.WriteLine("DMXFACE")
            STREAM.WriteLine("BUS_ADR:" + CONNECTIONdata.BUSaddress.ToString)
            STREAM.WriteLine("IP__ADR:" + CONNECTIONdata.IPaddress)
            STREAM.WriteLine("PORTADR:" + CONNECTIONdata.PORT)
            STREAM.WriteLine("SERIALN:" + CONNECTIONdata.SERIAL)
            STREAM.Close()
            Return 0
        Catch
            Return -1
        End Try
    End Function
    '
    '
    Public Function LOADconnection(ByRef CONNECTIONdata As STARTupCONNECTION, ByVal FILEname As String) As Integer
        Dim LINE As String = ""
        ' Fields start from their initialized values, so any key missing from the file keeps its
        ' default.
        CONNECTIONdata.INITIALIZE()
        Try
            Dim STREAM As IO.StreamReader = New IO.StreamReader(FILEname)
            Do Until STREAM.EndOfStream
                LINE = STREAM.ReadLine
                ' The first eight characters are uppercased and compared. DMXFACE has seven
                ' characters, so it matches only when the line is exactly that word with nothing
                ' after it.
                Select Case Mid$(LINE, 1, 8).ToUpper
                    Case "CONNTYP:"
                        CONNECTIONdata.CONNtype = Mid$(LINE, 9).Trim
                    Case "DMXFACE"
                        CONNECTIONdata.LocalUSBdevice = True
                    Case "BUS_ADR:"
                        ' Val reads the leading number and ignores the rest, so "BUS_ADR: 12abc"
                        ' gives 12 and text without digits gives 0.
                        CONNECTIONdata.BUSaddress = CInt(Val(Mid$(LINE, 9)))
                    Case "IP__ADR:"
                        CONNECTIONdata.IPaddress = Mid$(LINE, 9).Trim
                    Case "PORTADR:"
                        CONNECTIONdata.PORT = Mid$(LINE, 9).Trim
                    Case "SERIALN:"
                        CONNECTIONdata.SERIAL = Mid$(LINE, 9).Trim
                End Select
            Loop
            STREAM.Close()
            ' Valid is set only after the whole file has been read without an exception; unknown
            ' lines are ignored, not rejected.
            CONNECTIONdata.Valid = True
            Return 0
        Catch
            Return -1
        End Try
    End Function
    '
    '
    Public Function SETUPconnection(ByRef refCONNDATA As STARTupCONNECTION) As Integer
        Dim DEVICE_FOUND As Boolean = False
        INITIALIZE_DEVICES()
        ' Set before any check, so even on failure the caller receives slot 0 as a non-null
        ' channel.
        refCONNDATA.COMMchannel = CHANNEL(0)
        If refCONNDATA.Valid = False Then Return -1
        Dim HANDLE_INDEX As Integer
        Dim DEVICE_TYPE As DEVICE_TYPES
        Select Case refCONNDATA.CONNtype
            ' Several spellings select a network port; any other value, including an empty one, is
            ' treated as USB.
            Case "LAN-SERVER", "LAN-PORT", "SERVER", "NETWORK-RS485", "2", "LAN_PORT" : DEVICE_TYPE = DEVICE_TYPES.LAN_PORT
            Case Else : DEVICE_TYPE = DEVICE_TYPES.USB
        End Select
        If DEVICE_TYPE = DEVICE_TYPES.LAN_PORT Then
            ' CInt raises an exception if PORT is not numeric, and nothing in this function
            ' catches it.
            Call AddIPADDRESS(refCONNDATA.IPaddress, CInt(refCONNDATA.PORT))
        Else
            ' Lists only USB devices, so no broadcast is sent and no network reply can be matched
            ' here.
            GET_DEVICES(VelvaLin.CONNECTION_TYPE.GET_USB)
        End If
        If (CountALL = 0) Then Return -1
        For HANDLE_INDEX = 0 To CountALL - 1
            'use local Valid DMXface data 
            If refCONNDATA.LocalUSBdevice Then
                If refCONNDATA.SERIAL = CHANNEL(HANDLE_INDEX).SERIALnumber Then
                    CHANNEL(HANDLE_INDEX).PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT
                    refCONNDATA.COMMchannel = CHANNEL(HANDLE_INDEX)
                    DEVICE_FOUND = True
                    Exit For
                End If
            Else 'use parameter from saved DMXface data file
                If (DEVICE_TYPE = CHANNEL(HANDLE_INDEX).DEVICEtype) Then
                    If (refCONNDATA.IPaddress = CHANNEL(HANDLE_INDEX).IPADDRESS) Then
                        If (refCONNDATA.PORT = CHANNEL(HANDLE_INDEX).PORT) Then
                            If refCONNDATA.SERIAL = CHANNEL(HANDLE_INDEX).SERIALnumber Then
                                ' Saved-file matches use the bus-address protocol, while the local
                                ' USB match above uses the default protocol.
                                CHANNEL(HANDLE_INDEX).PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_BUSADDRESS
                                refCONNDATA.COMMchannel = CHANNEL(HANDLE_INDEX)
                                DEVICE_FOUND = True
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Exit For leaves HANDLE_INDEX on the matched slot, which is why it can be used after the
        ' loop.
        If DEVICE_FOUND Then
            ' If opening fails, -1 is returned, but refCONNDATA.COMMchannel has already been set
            ' to the matched channel.
            If CHANNEL(HANDLE_INDEX).DevOPEN = COMM_ERRORS.OK Then
                Return HANDLE_INDEX
            Else : Return -1
            End If
        Else : Return -1
        End If
    End Function
    ''' <summary>
    ''' Closes devices but keeps the channel objects and counters, so the table contents survive.
    ''' </summary>
    Public Function CLOSE_ALL() As COMM_ERRORS
        Dim i As Integer
        For i = 0 To CHANNEL.Count - 1
            If Not IsNothing(CHANNEL(i)) Then CHANNEL(i).DevCLOSE()
        Next
        Return COMM_ERRORS.OK
    End Function
    '
    '
    '*********************************************************************************************************************
    '*** ENDE DER DMXface INTERFACE PROGRAMMIERUNG ***********************************************************************
    '*********************************************************************************************************************
    '

    '************************************************************************************************************
    '** GET NUMBER OF DMXface ADAPTERS
    '************************************************************************************************************
    '
    Public ReadOnly Property CountALL() As Integer
        Get
            ' Because USB slots are filled first and network slots follow, this sum is also the
            ' index of the next empty slot.
            Return USB_COUNT + NET_COUNT
        End Get
    End Property
    '
    '
    Public ReadOnly Property CountUSB() As Integer
        Get
            Return USB_COUNT
        End Get
    End Property
    '
    '
    Public ReadOnly Property CountNET() As Integer
        Get
            Return NET_COUNT
        End Get
    End Property
    '
    '
    Public Function AddIPADDRESS(ByVal IPaddress As String, ByVal PORT As Integer) As Integer
        Dim i As Integer
        ' Scans all eleven slots, not just the filled ones, and matches on IP address only. The
        ' port is not compared, so an existing slot is returned without adding anything.
        For i = 0 To CHANNEL.Count - 1
            If (CHANNEL(i).IPADDRESS = IPaddress) Then
                Return i
            End If
            '
        Next
        ' The new entry goes into the next free slot, replacing whatever object was there.
        CHANNEL(CountALL) = New COMM_CHANNEL
        CHANNEL(CountALL).IPADDRESS = IPaddress
        CHANNEL(CountALL).PORT = PORT
        CHANNEL(CountALL).DEVICEtype = DEVICE_TYPES.LAN_PORT
        NET_COUNT += 1
        ' After the increment, CountALL-1 is the slot just filled: with 2 USB devices and no
        ' network devices, slot 2 is written and 2 is returned.
        Return CountALL - 1
    End Function
    '
    '*************************************************************************************************************
    '*** RECEIVE UDP QUERRYS AND APPLY DEVICE INFORMATIONS IN CHANNELS
    '*************************************************************************************************************
    '
    '
    Private Sub RECEIVEUDP(ByVal len As Integer, ByVal dat() As Byte) Handles SCKUDP.DataArrival
        '#######################################################################################################
        If len < 10 Then Exit Sub
        ' A reply that arrives when the table is full is dropped after a message box.
        If CountALL >= CHANNEL.Length Then
            MsgBox("Es können nicht alle Verbindungen angezeigt werden, zuviele Verbindungen")
            Exit Sub
        End If
        ' The first 10 bytes of the datagram are skipped; for len 30, dat2 gets upper bound 19,
        ' and 20 bytes are copied from offset 10.
        Dim dat2(len - 1 - 10) As Byte
        Array.ConstrainedCopy(dat, 10, dat2, 0, len - 10)
        Dim STRING_RECEIVE As String = System.Text.Encoding.ASCII.GetString(dat2)

        ' Each pass consumes one record of two letters, a value and CrLf; two or fewer remaining
        ' characters cannot form another record.
        Do Until STRING_RECEIVE.Length <= 2
            '
Lb1:
            If STRING_RECEIVE.Length > 0 AndAlso Asc(Mid$(STRING_RECEIVE, 1, 1)) = 10 Then
                STRING_RECEIVE = Mid$(STRING_RECEIVE, 2)
                Goto Lb1
            End If

            Dim INDX As Integer = InStr(STRING_RECEIVE, vbCrLf)
            If INDX = 0 Then Exit Do
            ' The length INDX-1 reaches two characters past the value and takes in the CrLf: for
            ' "LP5000" plus CrLf, INDX is 7 and Mid gives "5000" plus CrLf, which the following
            ' Replace calls remove.
            Dim Value As String = Trim(Mid$(STRING_RECEIVE, 3, INDX - 1))
            Value = Replace(Value, vbLf, "")
            Value = Replace(Value, vbCr, "")
            Value = Replace(Value, vbNullChar, "")
            ' Every record of one reply goes into the same slot, because CountALL does not move
            ' until the whole reply is parsed.
            Dim TEMP_CHANNEL As COMM_CHANNEL = CHANNEL(CountALL)
            Select Case Mid$(STRING_RECEIVE, 1, 2)
                Case "PW"
                    TEMP_CHANNEL.WizPWDCONNECTION = Value
                Case "MC"
                    TEMP_CHANNEL.WizMACaddress = Value
                Case "VR"
                    TEMP_CHANNEL.WizVERSION = Value
                Case "MN"
                    TEMP_CHANNEL.DEVICEname = Value
                Case "ST"
                    TEMP_CHANNEL.WizLAN_STATUS = Value
                Case "IM"
                    TEMP_CHANNEL.WizIPMODE = Value
                Case "OP"
                    TEMP_CHANNEL.WizOPERATIONMODE = Value
                Case "DD"
                    TEMP_CHANNEL.WizDDNSFLAG = Value
                Case "CP"
                    TEMP_CHANNEL.WizPWDENABLE = Value
                Case "LI"
                    TEMP_CHANNEL.IPADDRESS = Value
                Case "SM"
                    TEMP_CHANNEL.WizSUBNET = Value
                Case "GW"
                    TEMP_CHANNEL.WizGATEWAY = Value
                Case "DS"
                    TEMP_CHANNEL.WizDNSSERVER = Value
                Case "LP"
                    TEMP_CHANNEL.PORT = Value
                Case "RP"
                    ' CInt normalizes the number but raises an exception on text that is not
                    ' numeric, and the exception leaves this handler.
                    TEMP_CHANNEL.WizREMOTEHOSTPORT = CStr(CInt(Value))
                Case "RH"
                    TEMP_CHANNEL.WizREMOTEHOSTIP = Value
                Case "BR"
                    ' Values 5 to 13 are taken as codes for fixed baud rates, and any other number
                    ' as a literal rate: "12" becomes 115200, "2400" stays 2400.
                    Select Case CInt(Value)
                        Case 13 : TEMP_CHANNEL.ComBAUDRATE = 230400
                        Case 12 : TEMP_CHANNEL.ComBAUDRATE = 115200
                        Case 11 : TEMP_CHANNEL.ComBAUDRATE = 57600
                        Case 10 : TEMP_CHANNEL.ComBAUDRATE = 38400
                        Case 9 : TEMP_CHANNEL.ComBAUDRATE = 28800
                        Case 8 : TEMP_CHANNEL.ComBAUDRATE = 19200
                        Case 7 : TEMP_CHANNEL.ComBAUDRATE = 14400
                        Case 6 : TEMP_CHANNEL.ComBAUDRATE = 9600
                        Case 5 : TEMP_CHANNEL.ComBAUDRATE = 4800
                        Case Else : TEMP_CHANNEL.ComBAUDRATE = CInt(Value)
                    End Select
                Case "DB"
                    TEMP_CHANNEL.ComDATABITS = Value
                Case "PR"
                    TEMP_CHANNEL.ComPARITY = Value
                Case "SB"
                    TEMP_CHANNEL.ComSTOPBITS = Value
                Case "FL"
                    TEMP_CHANNEL.ComFLOWCONTROL = CStr(Value)
            End Select
            ' Keeps the string from the LF at INDX+1 onward, and the check at the top of the loop
            ' strips that LF.
            STRING_RECEIVE = Mid$(STRING_RECEIVE, INDX + 1)
        Loop
        '
        CHANNEL(CountALL).DEVICEtype = DEVICE_TYPES.LAN_PORT
        ' Each reply counts as one network device, even one with no CrLf record at all, and the
        ' increment makes the next reply fill the following slot.
        NET_COUNT += 1
    End Sub
End Class
