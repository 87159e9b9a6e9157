' Wraps one connection to a device reached either through an FTD2XX USB handle or a TCP socket,
' and exchanges framed messages with it. Callers set the configuration properties, then call SEND
' (directly or through SCANBUS, CHECKserialCODE or CheckBUSadress), which opens the device on
' demand with DevOPEN, builds the outgoing frame with FRAMEtoTXDATA, writes it with DevSEND and
' parses the reply with RECEIVEtoFRAME from the text DevRECEIVE appends to RECEIVEdata.
' CONN_STATUS is the shared state: CLOSED makes the next request open the device, CLOSED_ERR makes
' requests fail at once until DevOPEN or DevCLOSE changes it, and CONNECTING, set while the LAN
' connect runs on a background thread, makes the open, send, receive and close paths spin in
' ThWAIT_COMPLETE first. Results are both returned and stored in DevRETURNCODE, with exception
' text kept for STATUStoTEXT.
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class COMM_CHANNEL
  ''' <summary>
  ''' Framing selected by PROTOCOLL: BINARY sends and receives raw text, the two ECP values wrap
  ''' data in an STX or SOH length frame closed by ETX, and ECP_BUSADDRESS also carries a
  ''' destination and a source byte after the length, counted in it.
  ''' </summary>
  Public Enum _PROTOCOL
    BINARY = 0
    ECP_DEFAULT = 1
    ECP_BUSADDRESS = 2
  End Enum

  ''' <summary>
  ''' Selects the transport branch in DevOPEN, DevSEND, DevRECEIVE and DevCLOSE; only USB and
  ''' LAN_PORT are handled there, any other value ends with Invalid__DEVICE_TYPE.
  ''' </summary>
  Private _DEVICEtype As DEVICE_TYPES
  Public Property DEVICEtype As DEVICE_TYPES
    Get
      Return _DEVICEtype
    End Get
    Set(value As DEVICE_TYPES)
      _DEVICEtype = value
    End Set
  End Property


  ''' <summary>
  ''' Read by every send and receive path; DevOPEN writes CONNECTING before the LAN thread starts,
  ''' and that thread replaces it with OPEN or CLOSED_ERR.
  ''' </summary>
  Private _CONN_STATUS As G_STATUS
  Public Property CONN_STATUS As G_STATUS
    Get
      Return _CONN_STATUS
    End Get
    Set(value As G_STATUS)
      _CONN_STATUS = value
    End Set
  End Property

  ''' <summary>
  ''' Last result of a device operation; most methods both store and return it, and SEND and SCANBUS
  ''' hand it back unchanged while CONN_STATUS is CLOSED_ERR.
  ''' </summary>
  Private _DevRETURNCODE As COMM_ERRORS
  Public Property DevRETURNCODE As COMM_ERRORS
    Get
      Return _DevRETURNCODE
    End Get
    Set(value As COMM_ERRORS)
      _DevRETURNCODE = value
    End Set
  End Property

  Private _DEVICEname As String
  Public Property DEVICEname As String
    Get
      Return _DEVICEname
    End Get
    Set(value As String)
      _DEVICEname = value
    End Set
  End Property

  ''' <summary>
  ''' When not empty, DevOPEN opens the USB device by this serial number instead of by UsbINDEX.
  ''' </summary>
  Private _SERIALnumber As String
  Public Property SERIALnumber As String
    Get
      Return _SERIALnumber
    End Get
    Set(value As String)
      _SERIALnumber = value
    End Set
  End Property


  ''' <summary>
  ''' Host passed to BeginConnect together with PORT for LAN_PORT; PORT stays -1 until set.
  ''' </summary>
  Private _IPADDRESS As String
  Public Property IPADDRESS As String
    Get
      Return _IPADDRESS
    End Get
    Set(value As String)
      _IPADDRESS = value
    End Set
  End Property

  ''' <summary>
  ''' Accumulating receive buffer: DevRECEIVE appends newly arrived text here, and RECEIVEtoFRAME
  ''' consumes it by index and cuts it after each complete frame, so bytes of a following frame stay
  ''' for the next call.
  ''' </summary>
  Private _RECEIVEdata As String
  Public Property RECEIVEdata As String
    Get
      Return _RECEIVEdata
    End Get
    Set(value As String)
      _RECEIVEdata = value
    End Set
  End Property

  Private _PORT As Integer
  Public Property PORT As Integer
    Get
      Return _PORT
    End Get
    Set(value As Integer)
      _PORT = value
    End Set
  End Property

  Private _PROTOCOLL As _PROTOCOL
  Public Property PROTOCOLL As _PROTOCOL
    Get
      Return _PROTOCOLL
    End Get
    Set(value As _PROTOCOL)
      _PROTOCOLL = value
    End Set
  End Property

  ''' <summary>
  ''' When True, outgoing frames get an extra outer SOH frame, and replies are first unwrapped as
  ''' ECP_DEFAULT before the inner frame is parsed with PROTOCOLL.
  ''' </summary>
  Private _DMXface_GATEWAY As Boolean
  Public Property DMXface_GATEWAY As Boolean
    Get
      Return _DMXface_GATEWAY
    End Get
    Set(value As Boolean)
      _DMXface_GATEWAY = value
    End Set
  End Property


  ''' <summary>
  ''' The Wiz fields are held and reset here; of them only WizLAN_STATUS is read in this class, by
  ''' GenPORTNAME.
  ''' </summary>
  Private _WizMACaddress As String
  Public Property WizMACaddress As String
    Get
      Return _WizMACaddress
    End Get
    Set(value As String)
      _WizMACaddress = value
    End Set
  End Property

  Private _WizVERSION As String
  Public Property WizVERSION As String
    Get
      Return _WizVERSION
    End Get
    Set(value As String)
      _WizVERSION = value
    End Set
  End Property

  Private _WizIPMODE As Integer
  Public Property WizIPMODE As Integer
    Get
      Return _WizIPMODE
    End Get
    Set(value As Integer)
      _WizIPMODE = value
    End Set
  End Property

  Private _WizOPERATIONMODE As Integer
  Public Property WizOPERATIONMODE As Integer
    Get
      Return _WizOPERATIONMODE
    End Get
    Set(value As Integer)
      _WizOPERATIONMODE = value
    End Set
  End Property

  Private _WizDDNSFLAG As Integer
  Public Property WizDDNSFLAG As Integer
    Get
      Return _WizDDNSFLAG
    End Get
    Set(value As Integer)
      _WizDDNSFLAG = value
    End Set
  End Property

  Private _WizPWDENABLE As Integer
  Public Property WizPWDENABLE As Integer
    Get
      Return _WizPWDENABLE
    End Get
    Set(value As Integer)
      _WizPWDENABLE = value
    End Set
  End Property

  Private _WizSUBNET As String
  Public Property WizSUBNET As String
    Get
      Return _WizSUBNET
    End Get
    Set(value As String)
      _WizSUBNET = value
    End Set
  End Property

  Private _WizGATEWAY As String
  Public Property WizGATEWAY As String
    Get
      Return _WizGATEWAY
    End Get
    Set(value As String)
      _WizGATEWAY = value
    End Set
  End Property

  Private _WizDNSSERVER As String
  Public Property WizDNSSERVER As String
    Get
      Return _WizDNSSERVER
    End Get
    Set(value As String)
      _WizDNSSERVER = value
    End Set
  End Property

  Private _WizLAN_STATUS As String
  Public Property WizLAN_STATUS As String
    Get
      Return _WizLAN_STATUS
    End Get
    Set(value As String)
      _WizLAN_STATUS = value
    End Set
  End Property

  Private _WizREMOTEHOSTPORT As String
  Public Property WizREMOTEHOSTPORT As String
    Get
      Return _WizREMOTEHOSTPORT
    End Get
    Set(value As String)
      _WizREMOTEHOSTPORT = value
    End Set
  End Property

  Private _WizREMOTEHOSTIP As String
  Public Property WizREMOTEHOSTIP As String
    Get
      Return _WizREMOTEHOSTIP
    End Get
    Set(value As String)
      _WizREMOTEHOSTIP = value
    End Set
  End Property

  Private _WizPWDCONNECTION As String
  Public Property WizPWDCONNECTION As String
    Get
      Return _WizPWDCONNECTION
    End Get
    Set(value As String)
      _WizPWDCONNECTION = value
    End Set
  End Property


  ''' <summary>
  ''' Passed to FT_SetBaudRate as the numeric rate; ChkPARAMETER accepts only the FT_BAUD constants.
  ''' </summary>
  Private _ComBAUDRATE As Integer
  Public Property ComBAUDRATE As Integer
    Get
      Return _ComBAUDRATE
    End Get
    Set(value As Integer)
      _ComBAUDRATE = value
    End Set
  End Property

  Private _ComDATABITS As Integer
  Public Property ComDATABITS As Integer
    Get
      Return _ComDATABITS
    End Get
    Set(value As Integer)
      _ComDATABITS = value
    End Set
  End Property

  Private _ComPARITY As Integer
  Public Property ComPARITY As Integer
    Get
      Return _ComPARITY
    End Get
    Set(value As Integer)
      _ComPARITY = value
    End Set
  End Property

  Private _ComSTOPBITS As Integer
  Public Property ComSTOPBITS As Integer
    Get
      Return _ComSTOPBITS
    End Get
    Set(value As Integer)
      _ComSTOPBITS = value
    End Set
  End Property


  ''' <summary>
  ''' DevOPEN does not read this; it always configures FT_FLOW_NONE.
  ''' </summary>
  Private _ComFLOWCONTROL As Integer
  Public Property ComFLOWCONTROL As Integer
    Get
      Return _ComFLOWCONTROL
    End Get
    Set(value As Integer)
      _ComFLOWCONTROL = value
    End Set
  End Property

  ''' <summary>
  ''' Device index for FT_OpenByIndex, used only while SERIALnumber is empty.
  ''' </summary>
  Private _UsbINDEX As Integer
  Public Property UsbINDEX As Integer
    Get
      Return _UsbINDEX
    End Get
    Set(value As Integer)
      _UsbINDEX = value
    End Set
  End Property

  ''' <summary>
  ''' Source address put into ECP_BUSADDRESS frames and the destination replies must carry;
  ''' FRAMEtoTXDATA accepts only &amp;HE0 to &amp;HF0, and the default 224 equals &amp;HE0.
  ''' </summary>
  Private _BUSADRESS_HOST As Integer
  Public Property BUSADRESS_HOST As Integer
    Get
      Return _BUSADRESS_HOST
    End Get
    Set(value As Integer)
      _BUSADRESS_HOST = value
    End Set
  End Property

  ''' <summary>
  ''' Lower bound in milliseconds that SEND applies to every caller's timeout; 0 leaves timeouts as
  ''' given.
  ''' </summary>
  Private _MinimumTIMEOUT As Integer
  Public Property MinimumTIMEOUT As Integer
    Get
      Return _MinimumTIMEOUT
    End Get
    Set(value As Integer)
      _MinimumTIMEOUT = value
    End Set
  End Property

  ''' <summary>
  ''' -1 means no open USB handle; DevCLOSE calls FT_Close only when it is 0 or more.
  ''' </summary>
  Private usbHANDLE As Integer 'Handle des usb Ports
  ''' <summary>
  ''' Exception text of the most recent COMM_ERRORS.OTHERerror, returned by STATUStoTEXT.
  ''' </summary>
  Private OTHERerror As String = ""
  ''' <summary>
  ''' Created on the connect thread by ThOPEN_LANPORT and released by DevCLOSE; DevRECEIVE reads
  ''' Available from the client, and DevSEND and DevRECEIVE use STREAM.
  ''' </summary>
  Private myCLIENT As TcpClient
  Private STREAM As NetworkStream
  Private TCPIPADR As IPAddress
  Private TCPPORT As Integer
  Private TCPEP As IPEndPoint

  Public Sub New()
    Call INITIALIZE()
  End Sub

  ''' <summary>
  ''' Resets configuration and state to defaults by overwriting fields only; it does not call
  ''' DevCLOSE, yet sets usbHANDLE to -1 and CONN_STATUS to CLOSED.
  ''' </summary>
  Public Sub INITIALIZE()
    DEVICEtype = DEVICE_TYPES.NOT_SET
    CONN_STATUS = G_STATUS.CLOSED
    BUSADRESS_HOST = 224
    PORT = -1
    SERIALnumber = ""
    RECEIVEdata = ""
    DEVICEname = ""
    DevRETURNCODE = COMM_ERRORS.OK
    usbHANDLE = -1
    UsbINDEX = -1
    WizMACaddress = ""
    WizVERSION = ""
    WizLAN_STATUS = ""
    WizIPMODE = -1
    WizOPERATIONMODE = -1
    WizDDNSFLAG = -1
    WizPWDENABLE = -1
    IPADDRESS = ""
    WizSUBNET = ""
    WizGATEWAY = ""
    WizDNSSERVER = ""
    WizREMOTEHOSTPORT = ""
    WizREMOTEHOSTIP = ""
    WizPWDCONNECTION = ""
    ' Serial defaults are 115200 baud, 8 data bits, one stop bit and no parity, all inside the set
    ' ChkPARAMETER accepts.
    ComBAUDRATE = FT_BAUD_115200
    ComSTOPBITS = FT_STOP_BITS_1
    ComDATABITS = 8
    ComPARITY = Parity.None
    ComFLOWCONTROL = -1
    PROTOCOLL = _PROTOCOL.ECP_DEFAULT
    DMXface_GATEWAY = False
    MinimumTIMEOUT = 0
  End Sub

  ''' <summary>
  ''' Resets CONNECTIONdata, then copies this channel's identity into it with a reference to this
  ''' object; LocalUSBdevice is True exactly when PROTOCOLL is ECP_DEFAULT, whatever DEVICEtype is,
  ''' and the result is always OK.
  ''' </summary>
  Public Function READconnectionDATA(ByRef CONNECTIONdata As STARTupCONNECTION) As COMM_ERRORS
    Call CONNECTIONdata.INITIALIZE()
    CONNECTIONdata.COMMchannel = Me
    CONNECTIONdata.CONNtype = DEVICEtype.ToString
    CONNECTIONdata.PORT = CStr(PORT)
    CONNECTIONdata.IPaddress = IPADDRESS
    CONNECTIONdata.LocalUSBdevice = False
    If PROTOCOLL = _PROTOCOL.ECP_DEFAULT Then CONNECTIONdata.LocalUSBdevice = True
    CONNECTIONdata.SERIAL = SERIALnumber
    CONNECTIONdata.Valid = True
    READconnectionDATA = COMM_ERRORS.OK
  End Function

  ''' <summary>
  ''' Broadcasts one scan frame and collects reply frames arriving within toADDRESS*20+50 ms,
  ''' filling BUSdevices with one entry per reply, at most toADDRESS+1. It uses its own lenient
  ''' parser rather than RECEIVEtoFRAME: it skips bytes until STX or SOH, reads past the length
  ''' field without using it and takes every byte up to the next ETX as the device's data. The
  ''' device is opened first if CONN_STATUS is CLOSED.
  ''' </summary>
  Public Function SCANBUS(ByVal toADDRESS As Integer, ByRef BUSdevices As _BUS_DEVICES_AVAILABLE) As COMM_ERRORS
    Call ThWAIT_COMPLETE()
    ' Reset to zero entries first, so every early exit leaves an empty result.
    Call BUSdevices.INITIALIZE(0)
    If CONN_STATUS = G_STATUS.CLOSED_ERR Then
      SCANBUS = DevRETURNCODE
      Exit Function
    End If

    If CONN_STATUS = G_STATUS.CLOSED Then
      Call DevOPEN()
      Call ThWAIT_COMPLETE()
      If Not DevRETURNCODE = COMM_ERRORS.OK Then
        SCANBUS = DevRETURNCODE
        Exit Function
      End If
    End If

    Dim DATA As DATAFRAME
    Dim frame As COMM_ERRORS
    Dim anzBUSdevices As Integer = -1
    ' Indexed by reply number 0..toADDRESS; anzBUSdevices stays the index of the current reply
    ' while its bytes are parsed.
    Dim BUSdatabuf(toADDRESS) As String
    Dim BUSFromADR(toADDRESS) As String
    Dim rxBUF As String = ""      'Buffer für die empfangenen Daten
    Dim RXLeN As Integer = 0      'Datenzähler
    Dim RXTState As TX_STATUS = TX_STATUS.waitSTX
    RECEIVEdata = ""

    '***********Quick_ScanBus schicken
    frame = DevSEND(Chr(2) & Chr(3) & Chr(&HFF) & Chr(BUSADRESS_HOST) & Chr(&H15) & Chr(3))
    ' A failed write closes the device and marks CLOSED_ERR, so later requests fail at once until
    ' DevOPEN or DevCLOSE is called.
    If Not frame = COMM_ERRORS.OK Then
      DevRETURNCODE = frame
      DevCLOSE()
      CONN_STATUS = G_STATUS.CLOSED_ERR
      SCANBUS = frame
      Exit Function
    End If

    ' Budget in ms, e.g. toADDRESS 10 gives 10*20+50 = 250. It is counted down by 10 whenever more
    ' than 10 ms have passed since the last step, whatever the actual elapsed time beyond that.
    Dim TIMEOUT As Integer = toADDRESS * 20 + 50   'max
    Dim S, DIFFZEIT As Double
    S = Now.TimeOfDay.TotalMilliseconds

    Do While TIMEOUT > 0
      DIFFZEIT = Now.TimeOfDay.TotalMilliseconds - S
      ' The negative branch also moves the reference on when TimeOfDay wraps at midnight and the
      ' difference turns large and negative.
      If DIFFZEIT > 10 Or DIFFZEIT < -10 Then
        S = Now.TimeOfDay.TotalMilliseconds
        TIMEOUT -= 10
        If TIMEOUT < 0 Then TIMEOUT = 0
      End If

      ' Cleared before each read so only the newly arrived bytes are appended to rxBUF.
      RECEIVEdata = ""
      frame = DevRECEIVE()  'versucht event. empfangene Bytes zu lesen
      If Not frame = COMM_ERRORS.OK Then
        DevRETURNCODE = frame
        SCANBUS = frame
        Exit Function
      End If
      rxBUF &= RECEIVEdata

      Do While rxBUF.Length > 0   'solange alle Bytes aus rxBuf abarbeiten bis kein Byte mehr vorhanden ist
        Select Case RXTState
          Case TX_STATUS.waitSTX
            ' A reply starts with STX (8-bit length next) or SOH (16-bit little-endian length
            ' next); once toADDRESS+1 replies are counted, further start bytes are dropped like
            ' any other stray byte.
            If rxBUF.Chars(0) = Chr(2) AndAlso anzBUSdevices < toADDRESS Then      '<STX>
              anzBUSdevices += 1
              rxBUF = Mid(rxBUF, 2)
              RXTState = TX_STATUS.waitLEN8
            ElseIf rxBUF.Chars(0) = Chr(1) AndAlso anzBUSdevices < toADDRESS Then '<SOH>
              anzBUSdevices += 1
              rxBUF = Mid(rxBUF, 2)
              RXTState = TX_STATUS.waitLEN16low
            Else
              rxBUF = Mid(rxBUF, 2)
            End If
          Case TX_STATUS.waitLEN16low
            RXLeN = Asc(rxBUF.Chars(0))
            RXTState = TX_STATUS.waitLEN16high
            rxBUF = Mid(rxBUF, 2)
          Case TX_STATUS.waitLEN16high
            RXLeN += Asc(rxBUF.Chars(0)) * 256
            RXTState = TX_STATUS.waitTOadr
            rxBUF = Mid(rxBUF, 2)
          Case TX_STATUS.waitLEN8
            RXLeN = Asc(rxBUF.Chars(0))
            RXTState = TX_STATUS.waitTOadr
            rxBUF = Mid(rxBUF, 2)
          ' The destination byte is skipped; only the sender's address is kept.
          Case TX_STATUS.waitTOadr
            RXTState = TX_STATUS.waitFROMadr
            rxBUF = Mid(rxBUF, 2)
          Case TX_STATUS.waitFROMadr
            ' Stored as the character code number in a string slot and turned back into an Integer
            ' with CInt below.
            BUSFromADR(anzBUSdevices) = Asc(rxBUF.Chars(0))
            rxBUF = Mid(rxBUF, 2)
            RXTState = TX_STATUS.waitDATA
          Case TX_STATUS.waitDATA
            ' ETX ends the reply but stays in rxBUF, and waitSTX then drops it as a non-start
            ' byte; any data byte equal to Chr(3) ends the reply at that point.
            If rxBUF.Chars(0) = Chr(3) Then
              RXTState = TX_STATUS.waitSTX
            Else
              BUSdatabuf(anzBUSdevices) &= Mid(rxBUF, 1, 1)
              rxBUF = Mid(rxBUF, 2)
            End If
        End Select

      Loop
    Loop
    TIMEOUT = 0

    ' Turns the last index into a count, so -1 (no reply) becomes 0 and BUSdevices keeps zero
    ' entries.
    anzBUSdevices += 1
    Dim i As Integer = 0
    If anzBUSdevices > 0 Then
      Call BUSdevices.INITIALIZE(anzBUSdevices)
      Dim MODELcode As String = ""
      Dim MODELDEFerror As Boolean
      For i = 0 To anzBUSdevices - 1
        BUSdevices.BUSADDRESS(i) = CInt(BUSFromADR(i))
        MODELDEFerror = False
        If BUSdatabuf(i) Is Nothing Then BUSdatabuf(i) = ""
        ' When the second-to-last data byte has code &H95, the last byte becomes the product code
        ' and both are cut from the name; otherwise the whole data is the name with product code
        ' 0. Example: "ABC" & Chr(&H95) & Chr(7) gives name "ABC" and code 7.
        If BUSdatabuf(i).Length >= 2 Then
          Dim STRINGend As String = Mid(BUSdatabuf(i), BUSdatabuf(i).Length - 1, 1)
          MODELcode = Mid(BUSdatabuf(i), BUSdatabuf(i).Length, 1)
          If Asc(STRINGend) = &H95 Then MODELDEFerror = True
        End If
        If MODELDEFerror Then
          BUSdevices.DEVICENAME(i) = Mid(BUSdatabuf(i), 1, BUSdatabuf(i).Length - 2)
          BUSdevices.PRODUCT_CODE(i) = Asc(MODELcode)
        Else
          BUSdevices.DEVICENAME(i) = BUSdatabuf(i)
          BUSdevices.PRODUCT_CODE(i) = 0
        End If
        ' NUL characters and surrounding spaces are removed from every name.
        BUSdevices.DEVICENAME(i) = Replace(BUSdevices.DEVICENAME(i), Chr(&H0), "").Trim
      Next
    End If

    ' Reaching this point reports OK even when no device answered; the caller sees that as zero
    ' entries.
    DevRETURNCODE = COMM_ERRORS.OK
    SCANBUS = COMM_ERRORS.OK

  End Function

  ''' <summary>
  ''' Converts COde from hex pairs to characters, prefixes "N" and Chr(2), and sends it to bus
  ''' address 255 with a 250 ms reply timeout. Input shorter than two characters yields empty data
  ''' and INVALID_ARGS.
  ''' </summary>
  Public Function CHECKserialCODE(ByVal COde As String, ByRef RESPONSE As String) As COMM_ERRORS
    '      "N" & Code_Pruefsumme=0 -> ENT0
    Dim DATEN As String
    DATEN = STRINGofHEX(COde, 2)
    If Not DATEN = "" Then
      DATEN = "N" + Chr(2) + DATEN
      CHECKserialCODE = SEND(DATEN, RESPONSE, 250, 255)
    Else
      CHECKserialCODE = COMM_ERRORS.INVALID_ARGS
    End If
  End Function

  ''' <summary>
  ''' Consumes HEXSTRING LENofHEX characters at a time, reading each group with Val as a hex number
  ''' and appending the character of that code; a trailing group shorter than LENofHEX is dropped.
  ''' Example: "4142" with LENofHEX 2 gives Chr(&amp;H41) &amp; Chr(&amp;H42), that is "AB".
  ''' </summary>
  Private Function STRINGofHEX(ByVal HEXSTRING As String, ByVal LENofHEX As Integer) As String
    Dim ZWkey As String = ""
    Do While Len(HEXSTRING) >= LENofHEX
      ZWkey &= Chr(Val("&H" & Mid(HEXSTRING, 1, LENofHEX)))
      HEXSTRING = Mid(HEXSTRING, LENofHEX + 1)
    Loop
    STRINGofHEX = ZWkey
  End Function

  ''' <summary>
  ''' Discards pending input before a new request: it reads once, and if anything arrived waits 5 ms
  ''' and reads again to catch bytes still on their way, then empties RECEIVEdata. The result of the
  ''' last read is returned.
  ''' </summary>
  Public Function CLEAR_RX_BUFFER() As COMM_ERRORS
    RECEIVEdata = ""
    Dim frame As COMM_ERRORS
    frame = DevRECEIVE()
    If Not RECEIVEdata = "" Then
      System.Threading.Thread.Sleep(5)
      frame = DevRECEIVE()
      RECEIVEdata = ""
    End If
    CLEAR_RX_BUFFER = frame
  End Function

  ''' <summary>
  ''' Waits up to Timeout ms for one frame without sending and without checking the destination bus
  ''' address, returning a COMM_ERRORS code. It neither opens the device nor clears pending input,
  ''' so text already left in RECEIVEdata is parsed first; Timeout 0 returns OK with an empty RESP.
  ''' </summary>
  Public Function RECEIVEonly(ByRef RESP As String, ByVal Timeout As Integer)
    Dim FRAME As New DATAFRAME
    Dim h As COMM_ERRORS
    h = RECEIVEtoFRAME(FRAME, Timeout, False)
    RESP = FRAME.DATA
    Return h
  End Function

  ''' <summary>
  ''' One request and reply: raises Timeout to MinimumTIMEOUT, fails at once on CLOSED_ERR, opens
  ''' the device when CLOSED, clears stale input, frames DATEN for toBUSADDRESS by PROTOCOLL and
  ''' DMXface_GATEWAY, writes it and waits for the reply, whose payload goes to RESP. RESP is
  ''' assigned only on success; with an effective timeout of 0 nothing is awaited and RESP becomes
  ''' empty.
  ''' </summary>
  Public Function SEND(ByVal DATEN As String, ByRef RESP As String, ByVal Timeout As Integer, Optional ByVal toBUSADDRESS As Integer = 0) As COMM_ERRORS
    If Timeout < MinimumTIMEOUT Then Timeout = MinimumTIMEOUT
    Call ThWAIT_COMPLETE()
    If CONN_STATUS = G_STATUS.CLOSED_ERR Then
      SEND = DevRETURNCODE
      Exit Function
    Else
      If CONN_STATUS = G_STATUS.CLOSED Then
        Call DevOPEN()
        ' For LAN, DevOPEN returns at once while a thread connects, so this wait is what makes
        ' DevRETURNCODE hold the connect result.
        Call ThWAIT_COMPLETE()
        If Not DevRETURNCODE = COMM_ERRORS.OK Then
          CONN_STATUS = G_STATUS.CLOSED_ERR
          SEND = DevRETURNCODE
          Exit Function
        End If
      End If
    End If
    Dim h As COMM_ERRORS
    ' A failed clear does not stop the request; h is overwritten next.
    h = CLEAR_RX_BUFFER()
    Dim FRAME As New DATAFRAME
    FRAME.DATA = DATEN
    ' The addresses end up in the frame only under ECP_BUSADDRESS.
    FRAME.TO_ADR = toBUSADDRESS
    FRAME.FROM_ADR = BUSADRESS_HOST
    h = FRAMEtoTXDATA(FRAME)  ' nach Protokoll setzen
    If Not h = COMM_ERRORS.OK Then
      DevRETURNCODE = h
      SEND = h
      Exit Function
    End If

    h = DevSEND(FRAME.DATA)
    If Not h = COMM_ERRORS.OK Then
      DevRETURNCODE = h
      SEND = h
      Exit Function
    End If
    FRAME.DATA = ""
    ' With the address check on, reply frames for other hosts on the bus are skipped.
    h = RECEIVEtoFRAME(FRAME, Timeout, True)
    If Not h = COMM_ERRORS.OK Then
      DevRETURNCODE = h
      SEND = h
      Exit Function
    End If
    RESP = FRAME.DATA
    SEND = COMM_ERRORS.OK
  End Function


  ''' <summary>
  ''' Wraps TXDATA.DATA in place. Under ECP_BUSADDRESS it checks and prepends the destination and
  ''' host address bytes; under both ECP protocols it then adds STX, an 8-bit length and ETX for up
  ''' to 255 characters, or SOH, a 16-bit little-endian length and ETX for longer data. Example:
  ''' data "AB", TO_ADR 5, FROM_ADR &amp;HE0 gives Chr(2) &amp; Chr(4) &amp; Chr(5) &amp;
  ''' Chr(&amp;HE0) &amp; "AB" &amp; Chr(3).
  ''' </summary>
  Private Function FRAMEtoTXDATA(ByRef TXDATA As DATAFRAME) As COMM_ERRORS
    If Not PROTOCOLL = _PROTOCOL.BINARY Then
      If PROTOCOLL = _PROTOCOL.ECP_BUSADDRESS Then
        If TXDATA.FROM_ADR > &HF0 Or TXDATA.FROM_ADR < &HE0 Then
          DevRETURNCODE = COMM_ERRORS.Invalid_Host_Bus_Address
          Return COMM_ERRORS.Invalid_Host_Bus_Address
        End If
        If TXDATA.TO_ADR < 0 Or TXDATA.TO_ADR > &HFF Then
          DevRETURNCODE = COMM_ERRORS.Invalid_Destination_BUS_Address
          Return COMM_ERRORS.Invalid_Destination_BUS_Address
        End If
        TXDATA.DATA = Chr(TXDATA.TO_ADR) & Chr(TXDATA.FROM_ADR) & TXDATA.DATA
      End If


      If TXDATA.DATA.Length <= 255 Then
        TXDATA.DATA = Chr(2) & Chr(TXDATA.DATA.Length) & TXDATA.DATA & Chr(3)
      Else
        ' Example: 300 characters give length bytes Chr(44) then Chr(1), since 300 = 1*256 + 44.
        TXDATA.DATA = Chr(1) & Chr(TXDATA.DATA.Length And 255) & Chr((TXDATA.DATA.Length >> 8) And 255) _
                      & TXDATA.DATA & Chr(3)
      End If
    End If

    ' The gateway wrapper goes on top of whatever the inner protocol produced, as an SOH frame
    ' whose length covers the two leading bytes plus the inner frame.
    If DMXface_GATEWAY Then
      TXDATA.DATA = Chr(26) & Chr(12) & TXDATA.DATA
      TXDATA.DATA = Chr(1) & Chr(TXDATA.DATA.Length And 255) & Chr((TXDATA.DATA.Length >> 8)) & TXDATA.DATA & Chr(3)
    End If
    FRAMEtoTXDATA = COMM_ERRORS.OK
  End Function

  ''' <summary>
  ''' Parses one frame from RECEIVEdata, polling DevRECEIVE for more bytes until TIMEOUT ms are
  ''' counted down. Index i walks RECEIVEdata; after a complete frame the part through ETX is cut
  ''' off so following bytes remain. Under BINARY every character arriving before the timeout
  ''' becomes data and the call returns OK at timeout; under the ECP protocols a timeout means an
  ''' incomplete frame and returns RECEIVE_TIMOUT_FRAME_ERROR.
  ''' </summary>
  Private Function RECEIVEtoFRAME(ByRef RXDATA As DATAFRAME, ByVal TIMEOUT As Integer, Optional ByVal CHECKbusADDRESS As Boolean = True) As COMM_ERRORS
    Dim rxBUF As String       'Buffer für die empfangenen Daten
    Dim RXLeN As Integer      'Datenzähler
    Dim RXTState As TX_STATUS 'Status im Empfangsprozess
    Dim S, DIFFZEIT As Double
    Dim FRAMEPROTOCOLL As _PROTOCOL
    Dim h As COMM_ERRORS
    Dim i As Integer
    Dim AutodetectionMODE As Boolean
    RXDATA.DATA = ""
    RXDATA.FROM_ADR = 0
    RXDATA.TO_ADR = 0

    ' TIMEOUT 0 means no reply is awaited; the frame stays empty.
    If TIMEOUT = 0 Then Return COMM_ERRORS.OK

    FRAMEPROTOCOLL = PROTOCOLL
    ' With the gateway the outer frame is unaddressed, so it is parsed as ECP_DEFAULT first and
    ' PROTOCOLL applies only to the inner frame.
    If DMXface_GATEWAY Then FRAMEPROTOCOLL = _PROTOCOL.ECP_DEFAULT
    RXTState = TX_STATUS.waitSTX
    RXLeN = 0
    S = Now.TimeOfDay.TotalMilliseconds
    i = 0
    AutodetectionMODE = False

    Do While TIMEOUT > 0
      DIFFZEIT = Now.TimeOfDay.TotalMilliseconds - S
      If DIFFZEIT > 10 Or DIFFZEIT < -10 Then
        S = Now.TimeOfDay.TotalMilliseconds
        TIMEOUT -= 10
        If TIMEOUT < 0 Then TIMEOUT = 0
      End If
      h = COMM_ERRORS.OK
      ' In autodetection mode the inner frame is parsed from the outer payload already placed in
      ' RECEIVEdata, so no device bytes are read.
      If Not AutodetectionMODE Then
        h = DevRECEIVE()  'versucht event. empfangene Bytes zu lesen
      End If
      If Not h = COMM_ERRORS.OK Then
        DevRETURNCODE = h
        Return h
      End If

      ' One character is handled per loop pass; when none is left, the loop keeps polling until
      ' bytes arrive or the budget runs out.
      If RECEIVEdata.Length > i Then
        If FRAMEPROTOCOLL = _PROTOCOL.BINARY Then
          RXDATA.DATA = RXDATA.DATA & RECEIVEdata.Chars(i)
          i += 1
        Else
          Select Case RXTState
            Case TX_STATUS.waitSTX
              Select Case RECEIVEdata.Chars(i)
                Case Chr(1)
                  RXTState = TX_STATUS.waitLEN16low
                  i += 1
                Case Chr(2)
                  RXTState = TX_STATUS.waitLEN8
                  i += 1
                ' No stray bytes are skipped before the start byte: anything else empties
                ' RECEIVEdata and aborts the frame.
                Case Else
                  RECEIVEdata = ""
                  Return COMM_ERRORS.Non_Expected_Data_Received
              End Select
            Case TX_STATUS.waitLEN8
              RXLeN = Asc(RECEIVEdata.Chars(i))
              If FRAMEPROTOCOLL = _PROTOCOL.ECP_DEFAULT Then
                RXTState = TX_STATUS.waitDATA
              Else
                RXTState = TX_STATUS.waitTOadr
              End If
              i += 1
            Case TX_STATUS.waitLEN16low
              RXLeN = Asc(RECEIVEdata.Chars(i))
              RXTState = TX_STATUS.waitLEN16high
              i += 1
            Case TX_STATUS.waitLEN16high
              RXLeN += Asc(RECEIVEdata.Chars(i)) * 256
              ' Frames declaring more than 1040 bytes are rejected before any data is read.
              If RXLeN > 1040 Then
                Return COMM_ERRORS.Frame_to_Long
              End If
              If FRAMEPROTOCOLL = _PROTOCOL.ECP_DEFAULT Then
                RXTState = TX_STATUS.waitDATA
              Else
                RXTState = TX_STATUS.waitTOadr
              End If
              i += 1
            Case TX_STATUS.waitTOadr
              ' Address bytes count toward the declared length, so each is subtracted to leave
              ' only the data length.
              RXDATA.TO_ADR = Asc(RECEIVEdata.Chars(i))
              RXTState = TX_STATUS.waitFROMadr
              i += 1
              RXLeN -= 1
            Case TX_STATUS.waitFROMadr
              RXDATA.FROM_ADR = Asc(RECEIVEdata.Chars(i))
              RXTState = TX_STATUS.waitDATA
              i += 1
              RXLeN -= 1
            Case TX_STATUS.waitDATA
              ' A zero-length frame moves to waitETX without consuming the current character,
              ' which is examined as ETX on the next pass.
              If RXLeN <= 0 Then
                RXTState = TX_STATUS.waitETX
              Else
                RXDATA.DATA = RXDATA.DATA & RECEIVEdata.Chars(i)
                ' Example: an STX frame of length 2 with data "OK" reaches waitETX after the
                ' second data character and then needs Chr(3).
                If RXDATA.DATA.Length >= RXLeN Then
                  RXTState = TX_STATUS.waitETX
                End If
                i += 1
              End If
            Case TX_STATUS.waitETX
              If RECEIVEdata.Chars(i) = Chr(3) Then
                ' Drops everything through the ETX at index i (Mid is 1-based, so i+2 is the
                ' character after it) and restarts at index 0 for any following frame.
                RECEIVEdata = Mid(RECEIVEdata, i + 2)
                i = 0
                If CHECKbusADDRESS Then
                  If FRAMEPROTOCOLL = _PROTOCOL.ECP_BUSADDRESS Then
                    ' A frame for another destination is discarded, and parsing continues with the
                    ' next frame within the same budget.
                    If Not RXDATA.TO_ADR = BUSADRESS_HOST Then
                      RXTState = TX_STATUS.waitSTX
                      RXDATA.DATA = ""
                      Exit Select
                    End If
                  End If
                End If
                If DMXface_GATEWAY Then
                  ' The first completed frame is the outer gateway frame: its payload becomes the
                  ' new input, parsing restarts with PROTOCOLL and a fresh 200 ms budget, and the
                  ' second completed frame is the result.
                  If Not AutodetectionMODE Then
                    AutodetectionMODE = True
                    RECEIVEdata = RXDATA.DATA
                    RXDATA.DATA = ""
                    FRAMEPROTOCOLL = PROTOCOLL
                    RXTState = TX_STATUS.waitSTX
                    TIMEOUT = 200
                  Else
                    Return COMM_ERRORS.OK
                  End If

                Else
                  Return COMM_ERRORS.OK
                End If
              Else
                RECEIVEdata = ""
                Return COMM_ERRORS.INVALID_FRAME_ETX_CHARACTER
              End If
          End Select

        End If
      End If
    Loop
    ' At timeout under BINARY, RECEIVEdata keeps only the characters after those already taken
    ' into the frame.
    If PROTOCOLL = _PROTOCOL.BINARY Then
      RECEIVEdata = Mid(RECEIVEdata, i + 1)
      Return COMM_ERRORS.OK
    Else
      Return COMM_ERRORS.RECEIVE_TIMOUT_FRAME_ERROR
    End If
  End Function

  ''' <summary>
  ''' Writes DATA unchanged as one transfer: on USB the string goes to FT_Write and its status code
  ''' is returned, on LAN it is converted to bytes and written to STREAM. Fails with
  ''' Device_not_opened unless a connection is up.
  ''' </summary>
  Private Function DevSEND(ByVal DATA As String) As COMM_ERRORS
    Call ThWAIT_COMPLETE()
    ' CONNECTING cannot remain here, because ThWAIT_COMPLETE has just waited it out or turned it
    ' into CLOSED_ERR.
    If CONN_STATUS = G_STATUS.CLOSED Or CONN_STATUS = G_STATUS.CLOSED_ERR Then
      DevRETURNCODE = COMM_ERRORS.Device_not_opened
      Return COMM_ERRORS.Device_not_opened
    End If
    Dim BytesWritten As Integer
    Select Case DEVICEtype
      Case DEVICE_TYPES.USB
        Dim h As COMM_ERRORS
        h = FT_Write_String(usbHANDLE, DATA, Len(DATA), BytesWritten)
        DevRETURNCODE = h
        Return h
      Case DEVICE_TYPES.LAN_PORT
        Try
          ' DevRECEIVE decodes with the same ANSI code page as Chr/Asc, so both directions use one
          ' character mapping.
          Dim bytes As [Byte]() = Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(DATA)   'nach AscII wandeln
          STREAM.Write(bytes, 0, bytes.Length)
          DevRETURNCODE = COMM_ERRORS.OK
          Return COMM_ERRORS.OK
        Catch ex As Exception
          OTHERerror = ex.Message
          DevRETURNCODE = COMM_ERRORS.OTHERerror
          Return COMM_ERRORS.OTHERerror
        End Try

      ' Unlike the other branches this one leaves DevRETURNCODE as it was.
      Case Else
        Return COMM_ERRORS.Invalid__DEVICE_TYPE

    End Select

  End Function

  ''' <summary>
  ''' Non-blocking read: takes only what is already queued (FT_GetQueueStatus on USB, Available on
  ''' LAN), appends it to RECEIVEdata and returns OK even when nothing arrived. Callers poll it in
  ''' loops and clear RECEIVEdata themselves when they want only new bytes.
  ''' </summary>
  Private Function DevRECEIVE() As COMM_ERRORS
    Dim rxBUF As String = ""  'Buffer für die empfangenen Daten
    Dim BytesReceived As Integer
    Call ThWAIT_COMPLETE()

    If CONN_STATUS = G_STATUS.CLOSED Or CONN_STATUS = G_STATUS.CLOSED_ERR Then
      DevRETURNCODE = COMM_ERRORS.Port_not_opened
      Return COMM_ERRORS.Port_not_opened
    End If

    Select Case DEVICEtype
      Case DEVICE_TYPES.USB

        Dim dieANZahl As Integer
        Dim h As COMM_ERRORS
        h = FT_GetQueueStatus(usbHANDLE, dieANZahl)

        If dieANZahl > 0 Then
          ' Buffer sized from the queued count; only its first dieANZahl characters are appended
          ' below.
          rxBUF = Space(dieANZahl + 1)
          h = FT_Read_String(usbHANDLE, rxBUF, dieANZahl, BytesReceived)
        End If
        ' With nothing queued, h still holds the FT_GetQueueStatus result, so a failed status
        ' query is reported here too.
        If Not h = COMM_ERRORS.OK Then
          DevRETURNCODE = h
          Return h
        End If

        RECEIVEdata &= Mid(rxBUF, 1, dieANZahl)
        DevRETURNCODE = COMM_ERRORS.OK
        Return COMM_ERRORS.OK

      Case DEVICE_TYPES.LAN_PORT
        Try
          Dim anzahl As Integer
          ' Available counts bytes already received, so only that many are requested from STREAM.
          anzahl = myCLIENT.Available         ' Anzahl bereits empfangener Zeichen
          If Not anzahl = 0 Then
            Dim bytes(anzahl - 1) As Byte
            STREAM.Read(bytes, 0, anzahl)
            RECEIVEdata &= Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(bytes, 0, bytes.Length)
          End If
          DevRETURNCODE = COMM_ERRORS.OK
          Return COMM_ERRORS.OK
        Catch

          OTHERerror = Err.Description
          DevRETURNCODE = COMM_ERRORS.OTHERerror
          Return COMM_ERRORS.OTHERerror
        End Try

      Case Else
        DevRETURNCODE = COMM_ERRORS.Invalid__DEVICE_TYPE
        Return COMM_ERRORS.Invalid__DEVICE_TYPE

    End Select

  End Function

  ''' <summary>
  ''' Probes one bus address with an "M" &amp; Chr(0) request and a 100 ms timeout, returning the
  ''' reply text, "No name" for an empty reply, or "" on any error. Outside ECP_BUSADDRESS it
  ''' returns "" without sending, so "" means either case.
  ''' </summary>
  Public Function CheckBUSadress(ByVal BUSaddress As Integer) As String
    Dim ANS As String = ""
    Dim frame As COMM_ERRORS
    If Not PROTOCOLL = _PROTOCOL.ECP_BUSADDRESS Then
      CheckBUSadress = ""
      Exit Function
    End If
    frame = SEND("M" & Chr(0), ANS, 100, BUSaddress)
    If frame = COMM_ERRORS.OK Then
      If ANS = "" Then ANS = "No name"
      CheckBUSadress = ANS
    Else
      CheckBUSadress = ""
    End If

  End Function

  ''' <summary>
  ''' Opens the configured device, closing it first if it is OPEN. USB opens synchronously by
  ''' SERIALnumber, or by UsbINDEX when that is empty, then resets the device and sets baud rate,
  ''' flow control, data bits, stop bits and parity; a failure after opening closes the handle, sets
  ''' usbHANDLE to -1 and marks CLOSED_ERR. LAN only starts ThOPEN_LANPORT on a thread and returns
  ''' OK with CONN_STATUS CONNECTING; the outcome appears later in CONN_STATUS and DevRETURNCODE.
  ''' </summary>
  Public Function DevOPEN() As COMM_ERRORS
    Call ThWAIT_COMPLETE()
    If CONN_STATUS = G_STATUS.OPEN Then
      Call DevCLOSE()
    End If
    CONN_STATUS = G_STATUS.CONNECTING

    Select Case DEVICEtype
      Case DEVICE_TYPES.USB
        Dim myret As COMM_ERRORS
        Dim h As COMM_ERRORS
        myret = ChkPARAMETER()        ' Die Parameter prüfen
        If Not myret = COMM_ERRORS.OK Then
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = myret
          DevOPEN = myret
          Exit Function
        End If
        If Not SERIALnumber = "" Then
          myret = CType(FT_OpenBySerialNumber(SERIALnumber, FT_OPEN_BY_SERIAL_NUMBER, usbHANDLE), COMM_ERRORS)
        Else
          myret = CType(FT_OpenByIndex(UsbINDEX, usbHANDLE), COMM_ERRORS)
        End If
        If Not myret = COMM_ERRORS.OK Then
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = myret
          Return myret
        End If
        h = CType(FT_ResetDevice(usbHANDLE), COMM_ERRORS)
        If Not h = COMM_ERRORS.OK Then
          FT_Close(usbHANDLE)
          usbHANDLE = -1
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = h
          Return h
        End If
        h = CType(FT_SetBaudRate(usbHANDLE, ComBAUDRATE), COMM_ERRORS)
        If Not h = COMM_ERRORS.OK Then
          FT_Close(usbHANDLE)
          usbHANDLE = -1
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = h
          Return h
        End If
        h = CType(FT_SetFlowControl(usbHANDLE, FT_FLOW_NONE, 0, 0), COMM_ERRORS)
        If Not h = COMM_ERRORS.OK Then
          FT_Close(usbHANDLE)
          usbHANDLE = -1
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = h
          Return h

        End If
        ' ComSTOPBITS holds a StopBits value; only StopBits.Two maps to FT_STOP_BITS_2, every
        ' other accepted value sends FT_STOP_BITS_1.
        Dim FTstopBITS As Integer = FT_STOP_BITS_1
        If ComSTOPBITS = StopBits.Two Then FTstopBITS = FT_STOP_BITS_2
        ' ComPARITY passes straight through because the Parity values None to Space are 0 to 4,
        ' the same numbers as the FT_PARITY constants.
        h = CType(FT_SetDataCharacteristics(usbHANDLE, ComDATABITS, FTstopBITS, ComPARITY), COMM_ERRORS)
        If Not h = COMM_ERRORS.OK Then
          FT_Close(usbHANDLE)
          usbHANDLE = -1
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = h
          Return h
        End If

        CONN_STATUS = G_STATUS.OPEN
        DevRETURNCODE = COMM_ERRORS.OK
        Return COMM_ERRORS.OK

      Case DEVICE_TYPES.LAN_PORT
        Try
          CONN_STATUS = G_STATUS.CONNECTING
          Dim t1 As New Threading.Thread(AddressOf ThOPEN_LANPORT)
          t1.Start()
          Return COMM_ERRORS.OK
        Catch ex As Exception
          CONN_STATUS = G_STATUS.CLOSED_ERR
          DevRETURNCODE = COMM_ERRORS.OTHERerror
          OTHERerror = ex.Message
          Return COMM_ERRORS.OTHERerror
        End Try
      Case Else
        CONN_STATUS = G_STATUS.CLOSED_ERR
        DevRETURNCODE = COMM_ERRORS.Invalid__DEVICE_TYPE
        Return COMM_ERRORS.Invalid__DEVICE_TYPE

    End Select

  End Function

  ''' <summary>
  ''' Releases the USB handle or the TCP client and stream, ignoring errors while closing, and
  ''' leaves CONN_STATUS CLOSED in every branch, so the next SEND reopens the device; this is also
  ''' how CLOSED_ERR is cleared.
  ''' </summary>
  Public Function DevCLOSE() As COMM_ERRORS
    Call ThWAIT_COMPLETE()
    Select Case DEVICEtype
      Case DEVICE_TYPES.USB
        If usbHANDLE >= 0 Then
          Try
            FT_Close(usbHANDLE)
          Catch
          End Try
        End If
        usbHANDLE = -1
        CONN_STATUS = G_STATUS.CLOSED
        DevRETURNCODE = COMM_ERRORS.OK
        Return COMM_ERRORS.OK
      Case DEVICE_TYPES.LAN_PORT
        Try
          If Not IsNothing(myCLIENT) Then
            myCLIENT.Close()
            myCLIENT = Nothing
          End If
          If Not IsNothing(STREAM) Then
            STREAM.Close()
            STREAM = Nothing
          End If
        Catch ex As Exception
        End Try
        CONN_STATUS = G_STATUS.CLOSED
        DevRETURNCODE = COMM_ERRORS.OK
        Return COMM_ERRORS.OK

      Case Else
        CONN_STATUS = G_STATUS.CLOSED
        usbHANDLE = -1
        DevRETURNCODE = COMM_ERRORS.Invalid__DEVICE_TYPE
        Return COMM_ERRORS.Invalid__DEVICE_TYPE

    End Select
  End Function

  ''' <summary>
  ''' True for every status except CLOSED, CLOSED_ERR and CONNECTING.
  ''' </summary>
  Public ReadOnly Property DevISOPEN As Boolean
    Get
      If CONN_STATUS = G_STATUS.CLOSED Then
        Return False
      ElseIf CONN_STATUS = G_STATUS.CLOSED_ERR Then
        Return False
      ElseIf CONN_STATUS = G_STATUS.CONNECTING Then
        Return False
      End If
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Busy-waits while a LAN connect is pending, pumping the Windows Forms message loop with
  ''' DoEvents each pass so the UI keeps running, which also lets UI events run inside the calling
  ''' method. The bound counts passes, not time: after 16777215 passes it shows a message box and
  ''' forces CLOSED_ERR.
  ''' </summary>
  Public Sub ThWAIT_COMPLETE()
    Dim TIMEOUT As Integer = 0
    Do While CONN_STATUS = G_STATUS.CONNECTING
      TIMEOUT += 1
      If TIMEOUT > 16777215 Then
        MsgBox("THwaitCOMPLETE konnte nicht beendet werden")
        CONN_STATUS = G_STATUS.CLOSED_ERR
        Exit Sub
      End If
      System.Windows.Forms.Application.DoEvents()
    Loop
  End Sub

  ''' <summary>
  ''' Runs on the thread started by DevOPEN: discards any previous client and stream, creates a
  ''' TcpClient with Nagle disabled, 2048-byte buffers and a 1000 ms send timeout, and waits at most
  ''' 1000 ms for BeginConnect. It reports only through CONN_STATUS, DevRETURNCODE and OTHERerror,
  ''' which ThWAIT_COMPLETE on the calling thread waits for.
  ''' </summary>
  Private Sub ThOPEN_LANPORT()
    If Not IsNothing(myCLIENT) Then
      myCLIENT.Close()
      myCLIENT = Nothing
    End If
    If Not IsNothing(STREAM) Then
      STREAM.Close()
      STREAM = Nothing
    End If
    Try
      If IsNothing(myCLIENT) Then
        myCLIENT = New TcpClient
        myCLIENT.NoDelay = True
        myCLIENT.ReceiveBufferSize = 2048
        myCLIENT.SendBufferSize = 2048
        myCLIENT.SendTimeout = 1000
      End If
      ' If the connect does not finish within 1000 ms, the connection becomes CLOSED_ERR with a
      ' fixed message in OTHERerror.
      If Not myCLIENT.BeginConnect(IPADDRESS, PORT, Nothing, Nothing).AsyncWaitHandle.WaitOne(1000, False) Then
        DevRETURNCODE = COMM_ERRORS.OTHERerror
        OTHERerror = "Socket Connect nicht erfolgreich (1000msek)"
        CONN_STATUS = G_STATUS.CLOSED_ERR
        Exit Sub
      End If

      STREAM = myCLIENT.GetStream
      CONN_STATUS = G_STATUS.OPEN
      DevRETURNCODE = COMM_ERRORS.OK
      Exit Sub
    Catch
      DevRETURNCODE = COMM_ERRORS.OTHERerror
      OTHERerror = Err.Description
      CONN_STATUS = G_STATUS.CLOSED_ERR
      Exit Sub
    End Try

  End Sub

  ''' <summary>
  ''' Checks serial settings before a USB open: baud rate one of the FT_BAUD constants, stop bits
  ''' StopBits None, One or Two, data bits 7 or 8, parity one of the five Parity values; the first
  ''' failing check is returned. Other device types pass without checks.
  ''' </summary>
  Private Function ChkPARAMETER() As COMM_ERRORS
    If DEVICEtype = DEVICE_TYPES.USB Then
      Select Case ComBAUDRATE
        Case FT_BAUD_300, FT_BAUD_600, FT_BAUD_1200, FT_BAUD_2400, FT_BAUD_4800, FT_BAUD_9600, FT_BAUD_14400, FT_BAUD_19200, FT_BAUD_38400, FT_BAUD_57600, FT_BAUD_115200, FT_BAUD_230400, FT_BAUD_460800, FT_BAUD_921600
        Case Else
          ChkPARAMETER = COMM_ERRORS.Invalid_Baudrate
          Exit Function
      End Select
      Select Case ComSTOPBITS
        Case StopBits.None, StopBits.One, StopBits.Two
        Case Else
          ChkPARAMETER = COMM_ERRORS.Invalid_Stopbit_setting
          Exit Function
      End Select
      Select Case ComDATABITS
        Case FT_DATA_BITS_7, FT_DATA_BITS_8
        Case Else
          ChkPARAMETER = COMM_ERRORS.Invalid_Databit_setting
          Exit Function
      End Select
      Select Case ComPARITY
        Case Parity.None, Parity.Odd, Parity.Even, Parity.Mark, Parity.Space
        Case Else
          ChkPARAMETER = COMM_ERRORS.Invalid_Parity_setting
          Exit Function
      End Select

    End If

    ChkPARAMETER = COMM_ERRORS.OK
  End Function

  ''' <summary>
  ''' Builds a display label. The full form for LAN picks a label by case-insensitive substring
  ''' match on DEVICEname, tried in order, and returns "" when none matches; every non-LAN type gets
  ''' a USB label with name and serial. The short form is just IPADDRESS for LAN, otherwise "USB".
  ''' </summary>
  Public Function GenPORTNAME(Optional ByVal SHORTinfo As Boolean = False) As String
    If Not SHORTinfo Then
      Select Case DEVICEtype
        Case DEVICE_TYPES.LAN_PORT
          If InStr(DEVICEname.ToUpper, "DMXFACE") Then
            GenPORTNAME = "LAN:DMXface " & IPADDRESS & ":" & PORT & " (" & WizLAN_STATUS & ")"
            Exit Function
          End If
          If InStr(DEVICEname.ToUpper, "WIZ108") Then
            GenPORTNAME = "LAN:NET Modul " & IPADDRESS & ":" & PORT
            Exit Function
          End If
          If InStr(DEVICEname.ToUpper, "WIZ750") Then
            GenPORTNAME = "LAN:NET Modul " & IPADDRESS & ":" & PORT
            Exit Function
          End If
          GenPORTNAME = ""

        Case Else
          If InStr(DEVICEname.ToUpper, "RS485") Then
            GenPORTNAME = "USB:RS485 " & DEVICEname & " - " & SERIALnumber
            Exit Function
          Else
            GenPORTNAME = "USB:DMXface " & DEVICEname & " - " & SERIALnumber
          End If
      End Select
    Else
      Select Case DEVICEtype
        Case DEVICE_TYPES.LAN_PORT
          GenPORTNAME = IPADDRESS
        Case Else
          GenPORTNAME = "USB"

      End Select
    End If
  End Function

  ''' <summary>
  ''' Sets or clears DTR on a USB device; ignored when CLOSED and for LAN, and the FT result is
  ''' discarded.
  ''' </summary>
  Public WriteOnly Property DevSTATUS_DTR As Boolean
    Set(value As Boolean)
      If CONN_STATUS = G_STATUS.CLOSED Then Exit Property
      Select Case DEVICEtype
        Case DEVICE_TYPES.USB
          If value Then
            FT_SetDtr(usbHANDLE)
          Else
            FT_ClrDtr(usbHANDLE)
          End If

      End Select
    End Set
  End Property

  ''' <summary>
  ''' Sets or clears RTS on a USB device; ignored when CLOSED and for LAN, and the FT result is
  ''' discarded.
  ''' </summary>
  Public WriteOnly Property DevSTATUS_RTS As Boolean
    Set(value As Boolean)
      If CONN_STATUS = G_STATUS.CLOSED Then Exit Property
      Select Case DEVICEtype
        Case DEVICE_TYPES.USB
          If value Then
            FT_SetRts(usbHANDLE)
          Else
            FT_ClrRts(usbHANDLE)
          End If

      End Select
    End Set
  End Property

  ''' <summary>
  ''' Reads the modem status and tests the CTS bit &amp;H10; False when CLOSED or not USB.
  ''' </summary>
  Public ReadOnly Property DevSTATUS_CTS As Boolean
    Get
      If CONN_STATUS = G_STATUS.CLOSED Then
        Return False
      End If
      Dim STATUS As Integer
      Select Case DEVICEtype
        Case DEVICE_TYPES.USB
          FT_GetModemStatus(usbHANDLE, STATUS)
          If (STATUS And FT_MODEM_STATUS_CTS) Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Same as DevSTATUS_CTS but tests the DSR bit &amp;H20.
  ''' </summary>
  Public ReadOnly Property DevSTATUS_DSR As Boolean
    Get
      If CONN_STATUS = G_STATUS.CLOSED Then
        Return False
      End If
      Dim STATUS As Integer
      Select Case DEVICEtype
        Case DEVICE_TYPES.USB
          FT_GetModemStatus(usbHANDLE, STATUS)
          If (STATUS And FT_MODEM_STATUS_DSR) Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Same as DevSTATUS_CTS but tests the RI bit &amp;H40.
  ''' </summary>
  Public ReadOnly Property DevSTATUS_RI As Boolean
    Get
      If CONN_STATUS = G_STATUS.CLOSED Then
        Return False
      End If
      Dim STATUS As Integer
      Select Case DEVICEtype
        Case DEVICE_TYPES.USB
          FT_GetModemStatus(usbHANDLE, STATUS)
          If (STATUS And FT_MODEM_STATUS_RI) Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Same as DevSTATUS_CTS but tests the DCD bit &amp;H80.
  ''' </summary>
  Public ReadOnly Property DevSTATUS_DCD As Boolean
    Get
      If CONN_STATUS = G_STATUS.CLOSED Then
        Return False
      End If
      Dim STATUS As Integer
      Select Case DEVICEtype
        Case DEVICE_TYPES.USB
          FT_GetModemStatus(usbHANDLE, STATUS)
          If (STATUS And FT_MODEM_STATUS_DCD) Then
            Return True
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gives the stored exception text for OTHERerror, which keeps only the most recent such error,
  ''' and the enum member name for every other code.
  ''' </summary>
  Public Function STATUStoTEXT(ByVal STATUSCODE As COMM_ERRORS) As String
    If STATUSCODE = COMM_ERRORS.OTHERerror Then
      Return OTHERerror
    Else
      Return STATUSCODE.ToString
    End If
  End Function


  'USB FTD2XX Deklarationen
  Const FT_OPEN_BY_SERIAL_NUMBER = 1
  Const FT_OPEN_BY_DESCRIPTION = 2
  Const FT_LIST_NUMBER_ONLY = &H80000000
  Const FT_LIST_BY_INDEX = &H40000000

  ' Baud rate definitions
  Const FT_BAUD_300 = 300
  Const FT_BAUD_600 = 600
  Const FT_BAUD_1200 = 1200
  Const FT_BAUD_2400 = 2400
  Const FT_BAUD_4800 = 4800
  Const FT_BAUD_9600 = 9600
  Const FT_BAUD_14400 = 14400
  Const FT_BAUD_19200 = 19200
  Const FT_BAUD_38400 = 38400
  Const FT_BAUD_57600 = 57600
  Const FT_BAUD_115200 = 115200
  Const FT_BAUD_230400 = 230400
  Const FT_BAUD_460800 = 460800
  Const FT_BAUD_921600 = 921600

  ' Data bitsdefinitions
  Const FT_DATA_BITS_7 = 7
  Const FT_DATA_BITS_8 = 8

  ' Stop bits definitions
  Const FT_STOP_BITS_1 = 0
  ''' <summary>
  ''' These are FTD2XX codes, not StopBits values; DevOPEN maps ComSTOPBITS onto them.
  ''' </summary>
  Const FT_STOP_BITS_2 = 2

  ' Parity definitions
  Const FT_PARITY_NONE = 0
  Const FT_PARITY_ODD = 1
  Const FT_PARITY_EVEN = 2
  Const FT_PARITY_MARK = 3
  Const FT_PARITY_SPACE = 4

  ' Flow control definitions
  Const FT_FLOW_NONE = 0

  ' Modem status definitions
  Const FT_MODEM_STATUS_CTS = &H10
  Const FT_MODEM_STATUS_DSR = &H20
  Const FT_MODEM_STATUS_RI = &H40
  Const FT_MODEM_STATUS_DCD = &H80

  '-------------------------------------
  Private Declare Function FT_GetNumberOfDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByRef lngNumberOfDevices As Integer, ByVal pvArg2 As String, ByVal lngFlags As Integer) As Integer
  Private Declare Function FT_GetDeviceString Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByVal lngDeviceIndex As Integer, ByVal lpszDeviceString As String, ByVal lngFlags As Integer) As Integer
  Private Declare Function FT_GetDeviceInfo Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngFT_Type As Integer, ByRef lngID As Integer, ByVal pucSerialNumber As String, ByVal pucDescription As String, ByRef pvDummy As Byte) As Integer
  Private Declare Function FT_OpenByIndex Lib "FTD2XX.DLL" Alias "FT_Open" (ByVal intDeviceNumber As Integer, ByRef lngHandle As Integer) As Integer
  Private Declare Function FT_OpenBySerialNumber Lib "FTD2XX.DLL" Alias "FT_OpenEx" (ByVal SerialNumber As String, ByVal lngFlags As Integer, ByRef lngHandle As Integer) As Integer
  Private Declare Function FT_Close Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
  Private Declare Function FT_Read_String Lib "FTD2XX.DLL" Alias "FT_Read" (ByVal lngHandle As Integer, ByVal lpvBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesReturned As Integer) As Integer
  Private Declare Function FT_Write_String Lib "FTD2XX.DLL" Alias "FT_Write" (ByVal lngHandle As Integer, ByVal lpvBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As Integer
  Private Declare Function FT_Read_Bytes Lib "FTD2XX.DLL" Alias "FT_Read" (ByVal lngHandle As Integer, ByRef lpvBuffer As Byte, ByVal lngBufferSize As Integer, ByRef lngBytesReturned As Integer) As Integer
  Private Declare Function FT_Write_Bytes Lib "FTD2XX.DLL" Alias "FT_Write" (ByVal lngHandle As Integer, ByRef lpvBuffer As Byte, ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As Integer
  Private Declare Function FT_SetBaudRate Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngBaudRate As Integer) As Integer
  Private Declare Function FT_SetDataCharacteristics Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal byWordLength As Byte, ByVal byStopBits As Byte, ByVal byParity As Byte) As Integer
  Private Declare Function FT_SetFlowControl Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal intFlowControl As Integer, ByVal byXonChar As Byte, ByVal byXoffChar As Byte) As Integer
  Private Declare Function FT_ResetDevice Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
  Private Declare Function FT_SetDtr Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
  Private Declare Function FT_ClrDtr Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
  Private Declare Function FT_SetRts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
  Private Declare Function FT_ClrRts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
  Private Declare Function FT_GetModemStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngModemStatus As Integer) As Integer
  Private Declare Function FT_GetQueueStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngRxBytes As Integer) As Integer


End Class
