' Talks to the controller over the shared MyCOMM channel, addressed to MyBUSADDRESS, covering four
' areas: network settings, text export and import of those settings, connection details, and the
' element list stored in memory pages. Network members copy values between the NETWORK_SETUP
' object and fixed-layout byte commands, and use the NW_COMMON_UPtoDATE and NW_SOCKET_UPtoDATE
' flags to skip device reads that are not needed. Element members read or write 4-byte records on
' pages that count down from a smart-connect page chosen by Version. When OfflineMode is set, most
' members return OK without sending anything.
Partial Public Class ClsDMXface


#Region "Network"
    Function SAVE_NETWORK_SETUP() As COMM_ERRORS
        ' In offline mode nothing is sent, and the up-to-date flag is left unchanged.
        If OfflineMode = True Then Return COMM_ERRORS.OK
        Dim MyComstring As String = Chr(&H6B) & Chr(&H1)
        Dim MyRXstring As String = ""
        Dim IParray() As Byte = Nothing
        ' CHECK_IP_STRING fills IParray, and the same array is reused for gateway and subnet. The
        ' finished command is the 2-byte header followed by 12 address bytes (IP, gateway, subnet,
        ' 4 each), 14 characters in total.
        If CHECK_IP_STRING(NETWORK_SETUP.NW_IPADRESS, IParray) = False Then Return COMM_ERRORS.INVALID_ARGS
        For n As Integer = 0 To 3
            MyComstring = MyComstring & Chr(IParray(n))
        Next
        If CHECK_IP_STRING(NETWORK_SETUP.NW_GATEWAY, IParray) = False Then Return COMM_ERRORS.INVALID_ARGS
        For n As Integer = 0 To 3
            MyComstring = MyComstring & Chr(IParray(n))
        Next
        If CHECK_IP_STRING(NETWORK_SETUP.NW_SUBNET, IParray) = False Then Return COMM_ERRORS.INVALID_ARGS
        For n As Integer = 0 To 3
            MyComstring = MyComstring & Chr(IParray(n))
        Next
        Dim RET As COMM_ERRORS = MyCOMM.SEND(MyComstring, MyRXstring, 200, MyBUSADDRESS)
        ' The flag is set only after the device accepts the data, so
        ' CreateSetupStringFromNetworkSetup then trusts the cached values.
        If RET = COMM_ERRORS.OK Then NETWORK_SETUP.NW_COMMON_UPtoDATE = True
        Return RET
    End Function

    Function GET_NETWORK_STATUS() As COMM_ERRORS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        Dim MyComstring As String = Chr(&H6B) & Chr(&H2)
        Dim MyRXstring As String = ""
        Dim RET As COMM_ERRORS = MyCOMM.SEND(MyComstring, MyRXstring, 200, MyBUSADDRESS)
        If RET <> COMM_ERRORS.OK Then Return RET
        ' Reply layout is one global status byte, then eight 6-byte socket records: 4 IP bytes, a
        ' status byte at +4, and a byte at +5 that is not read. Socket 7 starts at 43 and its
        ' status is at 47. A reply shorter than 51 leaves every field unchanged and still returns
        ' OK.
        If MyRXstring.Length >= 51 Then
            NETWORK_SETUP.NW_GSTATUS = Asc(MyRXstring.Chars(0))
            Dim rxindex As Integer = 1
            For n As Integer = 0 To 7
                NETWORK_SETUP.NW_SOCKET_IP(n) = GET_IP_FROM_STRING(MyRXstring, rxindex)
                NETWORK_SETUP.NW_SOCKET_STATUS(n) = Asc(MyRXstring.Chars(rxindex + 4))
                rxindex = rxindex + 6
            Next
        End If
        Return COMM_ERRORS.OK
    End Function

    Function LOAD_NETWORK_SOCKET(ByVal SOCKET_NR As Integer) As COMM_ERRORS
        ' Sockets are numbered 0 to 7. The range check runs before the offline check, so a bad
        ' number is rejected even when offline.
        If SOCKET_NR < 0 Or SOCKET_NR > 7 Then Return COMM_ERRORS.INVALID_ARGS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        Dim MyComstring As String = Chr(&H6B) & Chr(&H3) & Chr(SOCKET_NR)
        Dim MyRXstring As String = ""
        Dim RET As COMM_ERRORS = MyCOMM.SEND(MyComstring, MyRXstring, 200, MyBUSADDRESS)
        If RET <> COMM_ERRORS.OK Then Return RET
        ' The 18-byte reply uses the same offsets that SAVE_NETWORK_SOCKET writes: mode at 0, data
        ' destination at 1, IP at 4 to 7, and port at 12 to 13.
        If MyRXstring.Length = 18 Then
            NETWORK_SETUP.NW_SOCKET_MODE(SOCKET_NR) = Asc(MyRXstring.Chars(0))
            NETWORK_SETUP.NW_SOCKET_DATADEST(SOCKET_NR) = Asc(MyRXstring.Chars(1))
            NETWORK_SETUP.NW_SOCKET_IP(SOCKET_NR) = GET_IP_FROM_STRING(MyRXstring, 4)
            ' The port is big-endian. For example, bytes 0x1F and 0x90 give 31 << 8 + 144 = 8080.
            NETWORK_SETUP.NW_SOCKET_PORT(SOCKET_NR) = (Asc(MyRXstring.Chars(12)) << 8) + Asc(MyRXstring.Chars(13))
        End If
        NETWORK_SETUP.NW_SOCKET_UPtoDATE(SOCKET_NR) = True
        Return COMM_ERRORS.OK
    End Function


    Function SAVE_NETWORK_SOCKET(ByVal SOCKET_NR As Integer) As COMM_ERRORS
        If SOCKET_NR < 0 Or SOCKET_NR > 7 Then Return COMM_ERRORS.INVALID_ARGS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        ' Payload after the 3-byte header is 16 bytes: mode, destination, two zero bytes, 4 IP
        ' bytes, four zero bytes, port high and low, and two zero bytes. This keeps the same
        ' offsets as the reply parsed by LOAD_NETWORK_SOCKET.
        Dim MyComstring As String = Chr(&H6B) & Chr(&H4) & Chr(SOCKET_NR)
        Dim MyRXstring As String = ""
        MyComstring = MyComstring & Chr(NETWORK_SETUP.NW_SOCKET_MODE(SOCKET_NR))
        MyComstring = MyComstring & Chr(NETWORK_SETUP.NW_SOCKET_DATADEST(SOCKET_NR))
        MyComstring = MyComstring & Chr(0)
        MyComstring = MyComstring & Chr(0)
        Dim IParray() As Byte = Nothing
        If CHECK_IP_STRING(NETWORK_SETUP.NW_SOCKET_IP(SOCKET_NR), IParray) = False Then Return COMM_ERRORS.INVALID_ARGS
        For n As Integer = 0 To 3
            MyComstring = MyComstring & Chr(IParray(n))
        Next
        MyComstring = MyComstring & Chr(0)
        MyComstring = MyComstring & Chr(0)
        MyComstring = MyComstring & Chr(0)
        MyComstring = MyComstring & Chr(0)
        ' The port is split big-endian. For example, 8080 becomes 8080 >> 8 = 31 and 8080 And 255
        ' = 144.
        MyComstring = MyComstring & Chr(CInt(NETWORK_SETUP.NW_SOCKET_PORT(SOCKET_NR) >> 8))
        MyComstring = MyComstring & Chr(CInt(NETWORK_SETUP.NW_SOCKET_PORT(SOCKET_NR) And 255))
        MyComstring = MyComstring & Chr(0)
        MyComstring = MyComstring & Chr(0)
        Dim RET As COMM_ERRORS = MyCOMM.SEND(MyComstring, MyRXstring, 200, MyBUSADDRESS)
        If RET = COMM_ERRORS.OK Then NETWORK_SETUP.NW_SOCKET_UPtoDATE(SOCKET_NR) = True
        Return RET
    End Function

    ''' <summary>
    ''' Builds the comma-separated export text, reading from the device only the parts whose
    ''' up-to-date flag is False. The first failing read ends the method and leaves SETUPstring
    ''' unchanged.
    ''' </summary>
    Function CreateSetupStringFromNetworkSetup(ByRef SETUPstring As String) As COMM_ERRORS
        ' load data from box if not available
        Dim RET As COMM_ERRORS = COMM_ERRORS.OK
        If NETWORK_SETUP.NW_COMMON_UPtoDATE = False Then
            RET = LOAD_NETWORK_SETUP()
            If RET <> COMM_ERRORS.OK Then Return RET
        End If
        ' The header has 12 fields ("NWS: CONTROLLER", IP, gateway, subnet and eight zeros), and
        ' each socket adds 13. With sockets 0 to 6 this gives 12 + 7 × 13 = 103 fields, which is
        ' the count CreateNetworkSetupFromSetupString checks for.
        Dim TXstring As String = "NWS: CONTROLLER,"
        TXstring = TXstring & NETWORK_SETUP.NW_IPADRESS & ","
        TXstring = TXstring & NETWORK_SETUP.NW_GATEWAY & ","
        TXstring = TXstring & NETWORK_SETUP.NW_SUBNET & ","
        TXstring = TXstring & "0,0,0,0,0,0,0,0"
        ' Only sockets 0 to 6 are exported, so socket 7 never appears in the text.
        For SCK_index As Integer = 0 To 6
            If NETWORK_SETUP.NW_SOCKET_UPtoDATE(SCK_index) = False Then
                RET = LOAD_NETWORK_SOCKET(SCK_index)
                If RET <> COMM_ERRORS.OK Then Return RET
            End If
            TXstring = TXstring & ","
            TXstring = TXstring & "SOCK" & CStr(SCK_index) & ","
            TXstring = TXstring & CStr(NETWORK_SETUP.NW_SOCKET_MODE(SCK_index)) & ","
            TXstring = TXstring & CStr(NETWORK_SETUP.NW_SOCKET_DATADEST(SCK_index)) & ","
            TXstring = TXstring & NETWORK_SETUP.NW_SOCKET_IP(SCK_index) & ","
            TXstring = TXstring & CStr(NETWORK_SETUP.NW_SOCKET_PORT(SCK_index)) & ","
            TXstring = TXstring & "0,0,0,0,0,0,0,0"
        Next
        SETUPstring = TXstring
        Return RET
    End Function

    ''' <summary>
    ''' Parses setup text into DESTsetup. A string with exactly 103 fields takes the fixed layout
    ''' written by CreateSetupStringFromNetworkSetup. Any other string is read as keyword-led
    ''' groups.
    ''' </summary>
    Function CreateNetworkSetupFromSetupString(ByVal indata As String, ByRef DESTsetup As ClsNETWORK_SETUP) As COMM_ERRORS
        Dim MyStringArray As String() = indata.Split(","c)
        If MyStringArray.Count = 103 Then
            ' The fixed-layout branch starts from a fresh, initialized object, so values missing
            ' from the text keep their INITIALIZE defaults. Socket 7 is one such value.
            DESTsetup = New ClsNETWORK_SETUP
            DESTsetup.INITIALIZE()
            With DESTsetup
                .NW_IPADRESS = MyStringArray(1)
                .NW_GATEWAY = MyStringArray(2)
                .NW_SUBNET = MyStringArray(3)
                For sockNR As Integer = 0 To 6
                    ' Socket data starts after the 12 header fields. The bound Length - 5 keeps n
                    ' + 4, the port field, inside the array. The first matching "SOCKn" token
                    ' wins.
                    For n As Integer = 12 To MyStringArray.Length - 5
                        If MyStringArray(n) = "SOCK" & CStr(sockNR) Then
                            .NW_SOCKET_MODE(sockNR) = Val(MyStringArray(n + 1))
                            .NW_SOCKET_DATADEST(sockNR) = Val(MyStringArray(n + 2))
                            .NW_SOCKET_IP(sockNR) = MyStringArray(n + 3)
                            .NW_SOCKET_PORT(sockNR) = MyStringArray(n + 4)
                            Exit For
                        End If
                    Next
                Next
            End With
            Return COMM_ERRORS.OK
        Else
            ' MAKE SURE COMMON DATA IS LOADED....
            Dim RET As COMM_ERRORS = LOAD_NETWORK_SETUP()
            If RET <> COMM_ERRORS.OK Then Return RET


            If MyStringArray.Count < 5 Then Return COMM_ERRORS.Invalid_Parameter
            ' Removes the "NWS:" prefix from the first field, so "NWS: CONTROLLER" matches the
            ' CONTROLLER case below.
            MyStringArray(0) = Replace(MyStringArray(0), "NWS:", "").Trim
            Try
                Dim index As Integer = 0
                ' Keywords are matched after Trim and ToUpper, so case does not matter. Each
                ' keyword consumes its own field count. Any other token, such as the zero padding,
                ' advances by one. DESTsetup is changed in place, so fields the text does not
                ' mention keep their earlier values.
                While MyStringArray.Length > index
                    Select Case MyStringArray(index).Trim.ToUpper
                        Case "CONTROLLER"
                            DESTsetup.NW_IPADRESS = MyStringArray(index + 1)
                            DESTsetup.NW_GATEWAY = MyStringArray(index + 2)
                            DESTsetup.NW_SUBNET = MyStringArray(index + 3)
                            index = index + 4

                        Case "SOCK0", "SOCK1", "SOCK2", "SOCK3", "SOCK4", "SOCK5", "SOCK6"
                            ' The socket index comes from ToInteger applied to the keyword token
                            ' itself.
                            Dim SCKnr As Integer = ToInteger(MyStringArray(index), 0, Integer.MaxValue, 0, True)
                            DESTsetup.NW_SOCKET_MODE(SCKnr) = Val(MyStringArray(index + 1))
                            DESTsetup.NW_SOCKET_DATADEST(SCKnr) = Val(MyStringArray(index + 2))
                            DESTsetup.NW_SOCKET_IP(SCKnr) = MyStringArray(index + 3)
                            DESTsetup.NW_SOCKET_PORT(SCKnr) = MyStringArray(index + 4)
                            index = index + 5

                        Case Else
                            index = index + 1
                    End Select
                End While
            Catch
                Return COMM_ERRORS.Invalid_Parameter
            End Try
        End If
        Return COMM_ERRORS.OK
    End Function


#End Region

#Region "Set and get COM and adress"


    Function GET_CONNECTIONasString() As String


        If OfflineMode = True Then Return "Offline Mode!"
        If IsNothing(MyCOMM) Then Return ""
        Dim LinkType As String
        If MyCOMM.DEVICEtype = DEVICE_TYPES.USB Then
            LinkType = "local USB"
        Else
            LinkType = "Network:" & MyCOMM.IPADDRESS
        End If

        If MyCOMM.PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_BUSADDRESS Then
            LinkType = LinkType & " - RS485"
            LinkType = LinkType & " Busadress:" & CStr(MyBUSADDRESS)
            LinkType = LinkType & " Baud:" & CStr(MyCOMM.ComBAUDRATE)
        End If
        Return SETUP.DMXfaceName & " at " & LinkType
    End Function

    ''' <summary>
    ''' Passes raw command text straight to the channel using the current bus address. In offline
    ''' mode RXdata is cleared so callers never see a stale reply.
    ''' </summary>
    Function SAY(ByRef TXdata As String, ByRef RXdata As String, ByVal TIMEout As Integer) As COMM_ERRORS
        If OfflineMode = True Then
            RXdata = ""
            Return COMM_ERRORS.OK
        End If
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Return MyCOMM.SEND(TXdata, RXdata, TIMEout, MyBUSADDRESS)
    End Function

    Function SET_BusAddress(ByVal newADRESS As Integer) As COMM_ERRORS
        If OfflineMode = True Then
            SETUP.BUSaddress = newADRESS
            Return COMM_ERRORS.OK
        End If
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim MyRXstring As String = ""
        ' The command goes to the old address. MyBUSADDRESS changes only after the device accepts,
        ' so later commands reach the device at its new address. In offline mode only
        ' SETUP.BUSaddress changes and MyBUSADDRESS is left as it was.
        Dim RET As COMM_ERRORS = MyCOMM.SEND(Chr(&H4A) & Chr(&H1) & Chr(newADRESS), MyRXstring, 500, MyBUSADDRESS)
        If RET = COMM_ERRORS.OK Then
            MyBUSADDRESS = newADRESS
            SETUP.BUSaddress = newADRESS
            Return COMM_ERRORS.OK
        End If
        Return RET
    End Function

#End Region


#Region "Elements, ELEMENT PAGES"
    ''' <summary>
    ''' From Version 5.04 on, if the second-to-last character is above 127, the last two characters
    ''' are removed. For example, "AB" &amp; Chr(200) &amp; Chr(5) becomes "AB". Strings shorter
    ''' than 2 are left alone.
    ''' </summary>
    Private Sub REMOVE_CMD_REFLECT(ByRef DATASTRING As String)
        If Version < 5.04F Then Exit Sub
        Dim LEN As Integer = DATASTRING.Length
        If LEN < 2 Then Exit Sub
        If Asc(DATASTRING.Chars(LEN - 2)) > 127 Then
            DATASTRING = Mid(DATASTRING, 1, LEN - 2)
        End If
    End Sub


    ''' <summary>
    ''' Reads element records page by page, counting down from the smart-connect page to BeginpROG.
    ''' Both ends depend on Version.
    ''' </summary>
    Function GetELEMENTSfromMEMORY(ByRef DATA_ARRAY As ClsDMXFace_CONTENT) As COMM_ERRORS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim MyRXstring As String = ""
        DATA_ARRAY.INITIALIZE()
        DATA_ARRAY.BUSADDRESS = MyBUSADDRESS
        Dim RET As COMM_ERRORS = GET_DMXfaceName(DATA_ARRAY.BUS_NAME)
        If RET <> COMM_ERRORS.OK Then Return RET
        ReDim DATA_ARRAY.ELEMENT(64)
        Dim index As Integer = 0
        Dim SMART_CONNECT_PAGE As Integer = SMART_CONNECT_PAGE_507
        Dim BeginpROG As Integer = 250
        If Version >= 5.08F Then
            SMART_CONNECT_PAGE = SMART_CONNECT_PAGE_508
            BeginpROG = 238
        End If
        For page As Integer = SMART_CONNECT_PAGE To BeginpROG Step -1
            MyRXstring = ""
            RET = MyCOMM.SEND(Chr(&H46) & Chr(page), MyRXstring, 150, MyBUSADDRESS)
            If RET <> COMM_ERRORS.OK Then Return RET
            ' Each page must return at least 128 characters, which is 32 records of 4 bytes. A
            ' short page aborts the whole read and leaves DATA_ARRAY partly filled and not marked
            ' available.
            If MyRXstring.Length < 128 Then Return COMM_ERRORS.Non_Expected_Data_Received
            Do While MyRXstring.Length > 3
                Select Case Asc(MyRXstring.Chars(0))
                    ' Only records whose type byte is 1 to 6 are kept. Other records, including
                    ' all-zero padding, are skipped, but the loop still moves 4 bytes forward.
                    Case 1 To 6
                        With DATA_ARRAY.ELEMENT(index)
                            .ELEM_TYPE = Asc(MyRXstring.Chars(0))
                            .ELEM_NR = Asc(MyRXstring.Chars(1))
                            .ELEM_DISP = Asc(MyRXstring.Chars(2))
                            index = index + 1
                        End With
                End Select
                MyRXstring = Mid(MyRXstring, 5)
            Loop
        Next
        ' If no record matched, index is 0 and ReDim to -1 gives an empty array rather than an
        ' error.
        ReDim Preserve DATA_ARRAY.ELEMENT(index - 1)
        DATA_ARRAY.IS_AVAILABLE = True
        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' Packs 32 four-byte records into each 128-byte page and writes the pages counting down from
    ''' the smart-connect page, the same order GetELEMENTSfromMEMORY reads them.
    ''' </summary>
    Function SaveELEMENTStoMEMORY(ByRef DATA_ARRAY As ClsDMXFace_CONTENT) As COMM_ERRORS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim seq As Integer = 0
        Dim MyRXstring As String = ""
        ' Count >> 5 is the upper bound, so this holds one more string than the number of full
        ' pages. For example, 40 elements give 40 >> 5 = 1, so two strings: elements 0 to 31 and
        ' 32 to 39. Exactly 32 elements also give two strings, and the second is written as a page
        ' of zeros.
        Dim MyComstrings(DATA_ARRAY.ELEMENT.Count >> 5) As String
        For seq = 0 To MyComstrings.Length - 1
            MyComstrings(seq) = ""
        Next
        Dim index As Integer = 0
        Dim PageNr As Integer = 0
        For index = 0 To DATA_ARRAY.ELEMENT.Count - 1
            PageNr = index >> 5
            With DATA_ARRAY.ELEMENT(index)
                ' The fourth byte of each record is always zero.
                MyComstrings(PageNr) = MyComstrings(PageNr) & Chr(.ELEM_TYPE) & Chr(.ELEM_NR) & Chr(.ELEM_DISP) & Chr(0)
            End With
        Next

        ' Smart Page Change 12.12.2016
        Dim SMART_CONNECT_PAGE As Integer = SMART_CONNECT_PAGE_507
        If Version >= 5.08F Then
            SMART_CONNECT_PAGE = SMART_CONNECT_PAGE_508
        End If

        For index = 0 To MyComstrings.Count - 1
            ' Short pages are padded with Chr(0) up to 128 bytes. The reader treats those zero
            ' records as empty because their type byte is 0.
            If MyComstrings(index).Length < 128 Then MyComstrings(index) = MyComstrings(index) & New String(Chr(0), 128 - MyComstrings(index).Length)
            Dim RET As COMM_ERRORS = MyCOMM.SEND(Chr(&H45) & Chr(SMART_CONNECT_PAGE - index) & MyComstrings(index), MyRXstring, 250, MyBUSADDRESS)
            If RET <> COMM_ERRORS.OK Then Return RET
        Next
        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' For Version below 5.5, exports two element pages as text lines of the form "MCM" +
    ''' INTtoHEX16(index) + ":" + hex data. A read error returns the error code as its number text
    ''' instead of file lines.
    ''' </summary>
    Function CreateFILESTRINGfromELEMENTPAGE() As String
        If Version >= 5.5F Then Return ""
        Dim MyRXstring As String = ""
        Dim TXstring As String = ""
        Dim page As Integer = SMART_CONNECT_PAGE_507
        If Version >= 5.08F Then page = SMART_CONNECT_PAGE_508
        For index As Integer = 0 To 1
            MyRXstring = ""
            Dim RET As COMM_ERRORS = LOAD_TEXTPAGE(page - index, MyRXstring)
            If RET <> COMM_ERRORS.OK Then Return CStr(RET)
            TXstring = TXstring & "MCM" & INTtoHEX16(index) & ":" & HEXofSTRING(MyRXstring, 2) & vbCrLf
        Next
        Return TXstring
    End Function

    ''' <summary>
    ''' Reads the page offset from characters 4 to 7 as hex and the page data from character 9
    ''' onward, skipping the colon. For example, "MCM0001:…" is written to the smart-connect page
    ''' minus 1. Offsets above 3 are rejected.
    ''' </summary>
    Function CreateELEMENTPAGEfromFILESTRING(ByRef FILEstring As String) As COMM_ERRORS
        If Version >= 5.5F Then Return COMM_ERRORS.OK
        Dim ACTindex As Integer = Val("&H" & Mid(FILEstring, 4, 4))
        If ACTindex > 3 Then Return COMM_ERRORS.INVALID_ARGS
        Dim TXstring As String = ""
        Dim page As Integer = SMART_CONNECT_PAGE_507
        If Version >= 5.08F Then page = SMART_CONNECT_PAGE_508
        HEXtoSTRING(Mid(FILEstring, 9), TXstring)
        ACTindex = page - ACTindex
        Return SAVE_TEXTPAGE(ACTindex, TXstring)

    End Function

    ''' <summary>
    ''' Reads the element list only when Version is below 5.55. The reply is a 32-character name
    ''' followed by 2-byte pairs: a type letter, then the element number.
    ''' </summary>
    Function GetUNITelements(ByRef DATA_ARRAY As ClsDMXFace_CONTENT) As COMM_ERRORS
        If Version >= 5.55F Then Return COMM_ERRORS.OK
        If OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim MyRXstring As String = ""
        DATA_ARRAY.INITIALIZE()
        DATA_ARRAY.BUSADDRESS = MyBUSADDRESS
        Dim RET As COMM_ERRORS = MyCOMM.SEND(Chr(79) & Chr(76), MyRXstring, 200, MyBUSADDRESS)
        If RET = COMM_ERRORS.OK Then
            REMOVE_CMD_REFLECT(MyRXstring)
            If MyRXstring.Length >= 32 Then
                ' The name takes the first 32 characters and the element pairs start right after
                ' it. A reply shorter than 32 returns Non_Expected_Data_Received.
                DATA_ARRAY.BUS_NAME = TrimAndRemoveCHR0(Mid(MyRXstring, 1, 32))
                MyRXstring = Mid(MyRXstring, 32 + 1)
                ' A single trailing byte is never parsed because the loop needs two. Integer
                ' division drops it, so 5 bytes size the array for 2 elements and 7 bytes for 3.
                Dim ElementsCount As Integer = MyRXstring.Length \ 2
                If ElementsCount = 0 Then
                    DATA_ARRAY.IS_AVAILABLE = True
                    Return COMM_ERRORS.OK
                End If
                ReDim DATA_ARRAY.ELEMENT(ElementsCount - 1)
                Dim index As Integer = 0
                While Len(MyRXstring) > 1
                    With DATA_ARRAY.ELEMENT(index)
                        ' For Q, R or any other letter, type and display keep their default
                        ' values. The pair is still counted and its number is still stored.
                        Select Case MyRXstring.Chars(0)
                            Case "S"c ' 83
                                .ELEM_TYPE = ElementsOld.SCENE
                                .ELEM_DISP = ElementDisplayOld.CALL_ELEMENT
                            Case "D"c ' 68
                                .ELEM_TYPE = ElementsOld.DMX_CHANNEL
                                .ELEM_DISP = ElementDisplayOld.FADER
                            Case "P"c ' 80
                                .ELEM_TYPE = ElementsOld.PROGRAM
                                .ELEM_DISP = ElementDisplayOld.CALL_ELEMENT
                            Case "O"c ' 79
                                .ELEM_TYPE = ElementsOld.OUTPORT
                                .ELEM_DISP = ElementDisplayOld.OFF_ON
                            Case "I"c ' 73
                                .ELEM_TYPE = ElementsOld.INPORT
                                .ELEM_DISP = ElementDisplayOld.DISPLAY_OFF_ON
                            Case "T"c ' 84
                                .ELEM_TYPE = ElementsOld.TRIGGER
                                .ELEM_DISP = ElementDisplayOld.CALL_ELEMENT
                            Case "Q"c ' 81
                            Case "R"c ' 82
                        End Select
                        .ELEM_NR = Asc(MyRXstring.Chars(1))
                        MyRXstring = Mid(MyRXstring, 3)
                        index = index + 1
                    End With
                End While
                DATA_ARRAY.IS_AVAILABLE = True
                Return COMM_ERRORS.OK
            Else
                Return COMM_ERRORS.Non_Expected_Data_Received
            End If
        End If
        Return RET
    End Function


#End Region

End Class
