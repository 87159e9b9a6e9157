''' <summary>
''' Lets the user pick the DMXface connection the console will use, and can rewrite the network
''' settings of a found device. A scan takes the USB and LAN channels from DMXfaceconsole.COMM and
''' lists them in the tree. Timer1 then adds LAN entries over three ticks, colouring red any whose
''' first three dotted parts match none of this PC's IPv4 addresses, and at the end appends the
''' offline-edit entries. Each node's Name is a prefix plus a number ("IDX", "ADR", "OFL"), which
''' the mouse-selection handler uses to open a channel, scan its bus, choose an offline model, or,
''' in configuration mode, load the channel into the configure group. CurrentConfigMode decides
''' which group and option buttons show and which command string the send button builds and sends by
''' UDP. Closing the form only hides it; if nothing was chosen, it falls back to the saved
''' connection.
''' </summary>
Public Class FrmCONNECTION
    ''' <summary>
    ''' CLOSED shows the open group. SELECT_NODE shows the configure group while waiting for a node,
    ''' and SHOW_COMM_CHANNEL_DATA also uses it as the "nothing detected yet" marker. The remaining
    ''' values name the detected or chosen device setup and decide which command string the send
    ''' button builds.
    ''' </summary>
    Enum CONFIG_MODE
        CLOSED
        SELECT_NODE
        MODE_NOT_FOUND
        DMXFACE
        MODBUS_9600
        LCD_LAN_CLIENT
        RS485_SERVER
    End Enum


    ''' <summary>
    ''' Raised after a channel, bus address or offline model has been taken over, just before the
    ''' form hides.
    ''' </summary>
    Public Event NEWconnectionSELECTED()
    ''' <summary>
    ''' This PC's IPv4 addresses as text, filled on load. CHECK_IP compares device addresses against
    ''' them.
    ''' </summary>
    Dim IP_ADR_DIESES_GERÄT() As String
    ''' <summary>
    ''' Ticks Timer1 still has to run after a scan. When it reaches zero, the offline entries are
    ''' appended and the timer stops.
    ''' </summary>
    Dim TIMERruns As Integer
    ''' <summary>
    ''' Number of channels the timer has already handled. Each tick resumes from here, so a channel
    ''' is only coloured once per scan.
    ''' </summary>
    Dim CONNdisplayed As Integer
    ''' <summary>
    ''' Captured in Shown so that the open and configure groups are both placed at the same spot
    ''' when swapped.
    ''' </summary>
    Dim GroupLocation As Point
    ''' <summary>
    ''' Pixels added to the right edge of the visible group to give the form width.
    ''' </summary>
    Dim GroupToFormEnd As Integer = 25
    Dim txtINFO As TextBox
    ''' <summary>
    ''' Cleared at each scan. FormClosing only loads the last saved connection while this is still
    ''' False.
    ''' </summary>
    Dim Selection_DONE As Boolean = False
    Dim OFFLINElist() As DMXfaceTYPES
    ''' <summary>
    ''' Set by the timer when any LAN channel fails CHECK_IP. It drives the visibility of the hint
    ''' label Lb_IPINFO.
    ''' </summary>
    Dim NON_REACHABLE_IPS As Boolean = False
    Dim IP_CONFIG_MODE As Boolean = False
    ''' <summary>
    ''' Parsed from the channel's WizVERSION, or 0 when parsing throws. Values below 5.55 hide the
    ''' send button for DMXface controllers.
    ''' </summary>
    Dim RevisionOfController As Single
    ''' <summary>
    ''' Channel index loaded into the configure group; cmdSEND_DATA reads its MAC and old IP from
    ''' it.
    ''' </summary>
    Dim SelectedCommChannel As Integer
    Dim CurrentConfigMode As CONFIG_MODE = CONFIG_MODE.CLOSED
    ''' <summary>
    ''' Index 0 is used only for DMXFACE mode. In the module modes, indices 1 to 3 label rbOPTION0
    ''' to rbOPTION2, matching the radio handler's mapping to MODBUS_9600, LCD_LAN_CLIENT and
    ''' RS485_SERVER.
    ''' </summary>
    Dim CONFIG_OPTION_TEXTS() As String = {"DMXface configuration with optional Gateway address", "MODBUS 9600 Baud configuration for LAN-LCD module ", "LCD Display client configuration for LAN-LCD module", "RS485 Server configuration for NET-IO, NET-DMX or LAN-LCD module"}

    Private Sub FrmCONNECTION_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the open group is visible at start, and the form is sized to its right edge plus
        ' the margin.
        GrpConfigure.Visible = False
        Me.Width = GroupToFormEnd + GrpOpen.Location.X + GrpOpen.Width
        EIGENE_IP_LESEN()
    End Sub

    Private Sub CmdSCAN_Click(sender As Object, e As EventArgs) Handles cmdSCAN.Click
        ' Configuration mode is closed first so the scan result appears in the open group rather
        ' than behind the configure group.
        SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
        SCAN_CONNECTIONS()
    End Sub

    Private Sub EIGENE_IP_LESEN()
        ' Resets to an empty array so that a reload does not keep old entries. Each IPv4 address
        ' then grows it by one.
        ReDim IP_ADR_DIESES_GERÄT(-1)
        Dim hostname As String = System.Net.Dns.GetHostName()
        Dim ips() As System.Net.IPAddress = System.Net.Dns.GetHostEntry(hostname).AddressList
        For Each ip As System.Net.IPAddress In ips
            If (ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork) Then
                ' Count is still the old length here, so the new last slot is at index Count - 1
                ' after the ReDim.
                ReDim Preserve IP_ADR_DIESES_GERÄT(IP_ADR_DIESES_GERÄT.Count)
                IP_ADR_DIESES_GERÄT(IP_ADR_DIESES_GERÄT.Count - 1) = ip.ToString
            End If
        Next ' ip

        ' With no IPv4 address, CHECK_IP will return False for every device, so every LAN entry
        ' will be shown red.
        If IP_ADR_DIESES_GERÄT.Length = 0 Then
            lbOWN_IP.Text = "No IP address readable:"
            Return
        End If

        lbOWN_IP.Text = "IP this device:" & vbCrLf
        For i = 0 To IP_ADR_DIESES_GERÄT.Count - 1
            lbOWN_IP.Text += IP_ADR_DIESES_GERÄT(i) & vbCrLf
        Next
    End Sub

    Public Function CHECK_IP(ByVal IP_ADR As String) As Boolean
        For i = 0 To IP_ADR_DIESES_GERÄT.Count - 1
            Dim PC_Ip() = IP_ADR_DIESES_GERÄT(i).Split(".")
            Dim DST_Ip() = IP_ADR.Split(".")
            If PC_Ip.Count = 4 And DST_Ip.Count = 4 Then
                If PC_Ip(0) = DST_Ip(0) And PC_Ip(1) = DST_Ip(1) And PC_Ip(2) = DST_Ip(2) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Public Sub SCAN_CONNECTIONS()
        ' Resetting both flags here means the hint label and the closing fallback reflect only the
        ' current scan.
        Selection_DONE = False
        NON_REACHABLE_IPS = False
        lbINFO.Text = "Scanning"
        ' The console timer is stopped and every channel closed before the channel list is
        ' rebuilt. FormClosing restarts the timer.
        DMXfaceconsole.EndTIMER()
        DMXfaceconsole.COMM.CLOSE_ALL()
        tvCONNECTIONS.Nodes.Clear()
        Dim IDX As Integer
        'We close all connections and wait to receive nothing for 20ms!
        DMXfaceconsole.DMXface.LCD_SEND_SHUTUP(20)
        DMXfaceconsole.DMXface.LCD_SEND_SHUTUP(20)
        IDX = DMXfaceconsole.COMM.GET_DEVICES(CONNECTION_TYPE.GET_USBandLAN)
        If DMXfaceconsole.COMM.CountALL > 0 Then
            For IDX = 0 To DMXfaceconsole.COMM.CountALL - 1
                ' The node Name "IDX" plus the channel index is the only link from a tree entry
                ' back to its COMM channel.
                tvCONNECTIONS.Nodes.Add(DMXfaceconsole.COMM.CHANNEL(IDX).GenPORTNAME(False)).Name = "IDX" & IDX.ToString
            Next
        End If

        ' Three ticks give channels that are added to COMM after GET_DEVICES returns a chance to
        ' be listed. CONNdisplayed restarts at 0, so the first tick walks the whole list.
        TIMERruns = 3
        CONNdisplayed = 0
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim NewNode As TreeNode
        ' The count is read once per tick so that CONNdisplayed advances to exactly the channels
        ' handled in this pass.
        Dim CountNow As Integer = DMXfaceconsole.COMM.CountALL
        For i = CONNdisplayed To CountNow - 1
            ' Only LAN ports get a node here. Other device types are passed over but still counted
            ' in CONNdisplayed.
            Select Case DMXfaceconsole.COMM.CHANNEL(i).DEVICEtype
                Case DEVICE_TYPES.LAN_PORT
                    NewNode = tvCONNECTIONS.Nodes.Add(DMXfaceconsole.COMM.CHANNEL(i).GenPORTNAME(False))
                    NewNode.Name = "IDX" & i.ToString
                    If CHECK_IP(DMXfaceconsole.COMM.CHANNEL(i).IPADDRESS) Then
                        NewNode.ForeColor = System.Drawing.Color.Black
                    Else
                        NewNode.ForeColor = System.Drawing.Color.Red
                        NON_REACHABLE_IPS = True
                    End If
            End Select
        Next
        CONNdisplayed = CountNow

        TIMERruns -= 1
        ' On the third tick the timer stops, reports the result, and appends the header and the
        ' four offline models in blue.
        If TIMERruns = 0 Then
            Timer1.Enabled = False
            If DMXfaceconsole.COMM.CountALL = 0 Then
                lbINFO.Text = "No devices found"
            Else
                lbINFO.Text = "Devices found by network search"
            End If
            NewNode = tvCONNECTIONS.Nodes.Add("Devices for offline editing:")
            ' "NONE" starts with no prefix the selection handler knows, so clicking the header
            ' does nothing.
            NewNode.Name = "NONE"
            NewNode.ForeColor = Color.Blue

            NewNode = tvCONNECTIONS.Nodes.Add("OFFLINE EDIT: " & DMXfaceTYPES.DMXfaceXH.ToString())
            ' The handler takes the number from this name (1 to 4) and stores it as DMXfaceModell.
            NewNode.Name = "OFL1"
            NewNode.ForeColor = Color.Blue

            NewNode = tvCONNECTIONS.Nodes.Add("OFFLINE EDIT: " & DMXfaceTYPES.DMXfaceXHpro.ToString())
            NewNode.Name = "OFL2"
            NewNode.ForeColor = Color.Blue

            NewNode = tvCONNECTIONS.Nodes.Add("OFFLINE EDIT: " & DMXfaceTYPES.DMXfaceXP.ToString())
            NewNode.Name = "OFL3"
            NewNode.ForeColor = Color.Blue

            NewNode = tvCONNECTIONS.Nodes.Add("OFFLINE EDIT: " & DMXfaceTYPES.DMXfaceXPpro.ToString())
            NewNode.Name = "OFL4"
            NewNode.ForeColor = Color.Blue
        End If


        ' Updated every tick, so the hint appears as soon as the first unreachable address is
        ' listed.
        Lb_IPINFO.Visible = NON_REACHABLE_IPS
    End Sub

    Private Sub TvCONNECTIONS_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvCONNECTIONS.AfterSelect
        Dim _IDX As Integer
        ' Only mouse selections are acted on. Any other action, such as a keyboard or programmatic
        ' selection, clears the selection and returns without connecting.
        Select Case e.Action.ToString().ToUpper()
            Case "BYMOUSE"
            Case Else
                tvCONNECTIONS.SelectedNode = Nothing
                Return
        End Select

        ' Reads the number from the node name: "IDX3" gives channel 3, "ADR12" gives bus address
        ' 12, and "OFL2" gives offline model 2.
        _IDX = e.Node.Name.ToInteger(0, Integer.MaxValue, 0, True)
        Select Case Mid(e.Node.Name, 1, 3)
            Case "IDX"
                ' A USB DMXface connects at once, whatever the configuration mode, because the
                ' configure group only deals with network settings.
                If InStr(e.Node.Text.ToUpper, "USB:DMXFACE") Then
                    SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
                    ' The channel is opened with the default protocol and bus address 0, and its
                    ' connection data is saved as the last connection before the console attaches
                    ' to it.
                    DMXfaceconsole.COMM.CHANNEL(_IDX).PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT
                    DMXfaceconsole.COMM.CHANNEL(_IDX).DevOPEN()
                    DMXfaceconsole.COMM.CHANNEL(_IDX).READconnectionDATA(DMXfaceconsole.CONNdata)
                    DMXfaceconsole.CONNdata.COMMchannel = DMXfaceconsole.COMM.CHANNEL(_IDX)
                    DMXfaceconsole.CONNdata.BUSaddress = 0
                    DMXfaceconsole.COMM.SAVEconnection(DMXfaceconsole.CONNdata, DMXfaceconsole.DATAPATH & "\lastCONNECTION.txt")

                    'Attacch to config class
                    DMXfaceconsole.AttachDMXface()
                    RaiseEvent NEWconnectionSELECTED()
                    Selection_DONE = True
                    Me.Hide()
                    System.Windows.Forms.Application.DoEvents()
                ElseIf InStr(e.Node.Text.ToUpper, "LAN:DMXFACE") Or InStr(e.Node.Text, "IP Adress: ") Then
                    If CurrentConfigMode = CONFIG_MODE.CLOSED Then
                        DMXfaceconsole.COMM.CHANNEL(_IDX).PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT
                        DMXfaceconsole.COMM.CHANNEL(_IDX).DevOPEN()
                        DMXfaceconsole.COMM.CHANNEL(_IDX).READconnectionDATA(DMXfaceconsole.CONNdata)
                        DMXfaceconsole.CONNdata.COMMchannel = DMXfaceconsole.COMM.CHANNEL(_IDX)
                        DMXfaceconsole.CONNdata.BUSaddress = 0
                        DMXfaceconsole.COMM.SAVEconnection(DMXfaceconsole.CONNdata, DMXfaceconsole.DATAPATH & "\lastCONNECTION.txt")

                        'Attacch to config class
                        DMXfaceconsole.AttachDMXface()
                        RaiseEvent NEWconnectionSELECTED()
                        Selection_DONE = True
                        Me.Hide()
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        SHOW_COMM_CHANNEL_DATA(_IDX)
                    End If

                Else
                    ' Any other channel is treated as a bus gateway. Clicking it in closed mode
                    ' lists the devices on its bus as "ADR" child nodes.
                    If CurrentConfigMode = CONFIG_MODE.CLOSED Then

                        SCAN_BUS(e.Node, _IDX)
                    Else
                        SHOW_COMM_CHANNEL_DATA(_IDX)
                    End If
                End If
                Return
            ' A bus device sits under its gateway node, so the channel index comes from the
            ' parent's name and the bus address from this node's name.
            Case "ADR"
                SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
                Dim PORTIDX = e.Node.Parent.Name.ToInteger(0, Integer.MaxValue, 0, True)
                ' The bus-address protocol is used here, unlike the ECP_DEFAULT of the direct
                ' connections, so that later traffic reaches the chosen bus address.
                DMXfaceconsole.COMM.CHANNEL(PORTIDX).PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_BUSADDRESS
                DMXfaceconsole.COMM.CHANNEL(PORTIDX).DevOPEN()
                DMXfaceconsole.COMM.CHANNEL(PORTIDX).READconnectionDATA(DMXfaceconsole.CONNdata)
                DMXfaceconsole.CONNdata.COMMchannel = DMXfaceconsole.COMM.CHANNEL(PORTIDX)
                DMXfaceconsole.CONNdata.BUSaddress = _IDX
                DMXfaceconsole.COMM.SAVEconnection(DMXfaceconsole.CONNdata, DMXfaceconsole.DATAPATH & "\lastCONNECTION.txt")

                'Attacch to config class
                DMXfaceconsole.AttachDMXface()
                RaiseEvent NEWconnectionSELECTED()
                Me.Hide()
                System.Windows.Forms.Application.DoEvents()
            ' Offline editing runs with no channel at all. MyCOMM is cleared and the model number
            ' comes from the node name.
            Case "OFL"
                SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
                DMXfaceconsole.DMXface.OfflineMode = True
                DMXfaceconsole.DMXface.MyCOMM = Nothing
                DMXfaceconsole.DMXface.DMXfaceModell = _IDX
                RaiseEvent NEWconnectionSELECTED()
                Selection_DONE = True
                Me.Hide()
                System.Windows.Forms.Application.DoEvents()
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds PARENTnode's children from a bus scan of channel IDX. All channels are closed first
    ''' and again at the end, so no port stays open after the scan. An open error or a scan error
    ''' adds a single text node without an "ADR" name, which the selection handler ignores. BusCount
    ''' first holds the open status and then serves as the loop index.
    ''' </summary>
    Private Sub SCAN_BUS(ByVal PARENTnode As TreeNode, ByVal IDX As Integer)
        Dim BusCount As Integer
        Dim BUS_DEVICES_AVAILABLE As New _BUS_DEVICES_AVAILABLE
        PARENTnode.Nodes.Clear()
        DMXfaceconsole.COMM.CLOSE_ALL()
        ' The open result is compared with COMM_ERRORS.OK, so anything else stops the scan here.
        BusCount = DMXfaceconsole.COMM.CHANNEL(IDX).DevOPEN()
        DMXfaceconsole.COMM.CHANNEL(IDX).ThWAIT_COMPLETE()
        If BusCount <> COMM_ERRORS.OK Then
            PARENTnode.Nodes.Add("Error:" & DMXfaceconsole.COMM.CHANNEL(IDX).STATUStoTEXT(BusCount))
            Return
        End If

        Dim myERROR As COMM_ERRORS = DMXfaceconsole.COMM.CHANNEL(IDX).SCANBUS(20, BUS_DEVICES_AVAILABLE)
        If myERROR <> COMM_ERRORS.OK Then
            PARENTnode.Nodes.Add(DMXfaceconsole.COMM.CHANNEL(IDX).STATUStoTEXT(myERROR))
        Else
            For BusCount = 0 To BUS_DEVICES_AVAILABLE.COUNT - 1
                With BUS_DEVICES_AVAILABLE
                    ' Each node is named "ADR" plus the device's bus address, so a click hands
                    ' that address to CONNdata.BUSaddress.
                    PARENTnode.Nodes.Add("Bus Adress:" & .BUSADDRESS(BusCount) & "  " & .DEVICENAME(BusCount)).Name = "ADR" & .BUSADDRESS(BusCount)
                End With
            Next
        End If
        PARENTnode.Expand()
        DMXfaceconsole.COMM.CLOSE_ALL()
    End Sub
    ''' <summary>
    ''' The form is never destroyed: the close is always cancelled and the form hidden, so the same
    ''' instance, with its tree, is reused next time.
    ''' </summary>
    Private Sub FrmCONNECTION_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        ' If no entry was chosen, the saved connection is restored. If it is not valid, channel 0
        ' is used with no further check.
        If Not Selection_DONE Then
            'Then we did not select yet... when closing, look for the last selected or use the first interface
            'We use the LAST SAVED connection!
            DMXfaceconsole.COMM.LOADconnection(DMXfaceconsole.CONNdata, DMXfaceconsole.DATAPATH & DMXfaceconsole.CONN_FILE_NAME)
            If DMXfaceconsole.CONNdata.Valid Then
                DMXfaceconsole.COMM.SETUPconnection(DMXfaceconsole.CONNdata)
                DMXfaceconsole.DMXface.MyBUSADDRESS = DMXfaceconsole.CONNdata.BUSaddress
                DMXfaceconsole.DMXface.MyCOMM = DMXfaceconsole.CONNdata.COMMchannel
            Else
                DMXfaceconsole.CONNdata.COMMchannel = DMXfaceconsole.COMM.CHANNEL(0)
                DMXfaceconsole.DMXface.MyCOMM = DMXfaceconsole.COMM.CHANNEL(0)
            End If
        End If


        ' The attach and the timer restart run on every close, undoing the timer stop done by
        ' SCAN_CONNECTIONS.
        DMXfaceconsole.AttachDMXface()
        DMXfaceconsole.StartTIMER()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Registers IP and Port with COMM and opens the channel. On an open error it shows the status
    ''' text and adds no node. CInt throws on a non-numeric port, and the caller's Try turns that
    ''' into the format message.
    ''' </summary>
    Private Sub AddIPtoNodeList(ByVal IP As String, ByVal Port As String)
        Dim IDX As Integer
        Dim myERROR As Integer
        IDX = DMXfaceconsole.COMM.AddIPADDRESS(IP, CInt(Port))
        myERROR = DMXfaceconsole.COMM.CHANNEL(IDX).DevOPEN()
        'We close all connections and wait to receive nothing for 20ms!
        DMXfaceconsole.DMXface.LCD_SEND_SHUTUP(20)
        DMXfaceconsole.DMXface.LCD_SEND_SHUTUP(20)
        If myERROR <> COMM_ERRORS.OK Then
            MsgBox("Connect:" & DMXfaceconsole.COMM.CHANNEL(IDX).STATUStoTEXT(myERROR))
            Return
        End If

        Dim MyNODE As TreeNode
        ' The "IP Adress: " prefix is what makes the selection handler treat this node as a direct
        ' LAN connection.
        MyNODE = tvCONNECTIONS.Nodes.Add("IP Adress: " & IP & " Port:" & Port)
        MyNODE.Name = "IDX" & IDX.ToString

        ' The bus is scanned under the new node straight away, so devices behind the added address
        ' appear without a second click.
        SCAN_BUS(MyNODE, IDX)

    End Sub

    Private Sub BtnOFFLINEINFO_Click(sender As Object, e As EventArgs) Handles BtnOFFLINEINFO.Click

        SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
        ' The text box is created on first use and laid over the tree at the same position and
        ' size, so the two are toggled instead of both shown.
        If IsNothing(txtINFO) Then
            txtINFO = New TextBox
            txtINFO.Location = tvCONNECTIONS.Location
            txtINFO.Size = tvCONNECTIONS.Size
            txtINFO.Font = New Font("Arial", 9)
            txtINFO.Parent = Me
            txtINFO.Multiline = True
            txtINFO.Visible = False
        End If

        If txtINFO.Visible Then
            txtINFO.Visible = False
            tvCONNECTIONS.Visible = True
            BtnOFFLINEINFO.Text = "Read  offline editing  infos"
        Else
            txtINFO.Visible = True
            tvCONNECTIONS.Visible = False
            BtnOFFLINEINFO.Text = "Close info"
        End If
        ' The text is rewritten on every click, including the click that hides the box.
        txtINFO.Text = "DMXface offline editing" & vbCrLf
        txtINFO.Text += "Sie können eine der vier DMXface Typen unten auswählen, um ihre Setups offline zu laden, editieren oder erstellen." & vbCrLf
        txtINFO.Text += "Alle Daten können bearbeitet und in eine neue Setup Datei gespeichert werden." & vbCrLf & vbCrLf
        txtINFO.Text += "Funktionell werden DMX, Fading, Timer, Timeline und Trigger für INPORTS, sowie OUTPORT Ausgaben simuliert." & vbCrLf & vbCrLf
        txtINFO.Text += "Ausführung von Programmen und Tasks sowie die Datenkonvertierung von Tabellen sind nicht möglich, die Daten können aber bearbeitet werden." & vbCrLf & vbCrLf
        txtINFO.Text += "Zum Simulieren von Eingängen, klicken Sie einfach mit der Maus auf einen der INPORT Anzeigen rechts unten." & vbCrLf & vbCrLf
        txtINFO.Text += "Speichern Sie beim offline Arbeiten ihr Setup vor dem Schließen der Console, oder der Auswahl eines anderen Controllers, da diese sonst verloren gehen!"

    End Sub

    Private Sub cmdSENDCONFIG_Click(sender As Object, e As EventArgs) Handles cmdSENDCONFIG.Click

        ' The button toggles between waiting for a device to configure and the normal open view.
        If CurrentConfigMode = CONFIG_MODE.CLOSED Then
            SET_CONFIGURATION_MODE(CONFIG_MODE.SELECT_NODE)
        Else
            SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
        End If
    End Sub

    ''' <summary>
    ''' Stores NewMode and adjusts the controls to it. CLOSED and SELECT_NODE swap the groups at
    ''' GroupLocation and set the form width to the visible group's right edge plus GroupToFormEnd;
    ''' for example, X 12 and width 400 give 437. The other modes only change fields inside the
    ''' configure group. Callers choose the checked option afterwards.
    ''' </summary>
    Public Sub SET_CONFIGURATION_MODE(ByVal NewMode As CONFIG_MODE)
        CurrentConfigMode = NewMode
        Select Case CurrentConfigMode
            Case CONFIG_MODE.CLOSED
                cmdSENDCONFIG.BackgroundImage = Nothing
                cmdSCAN.BackgroundImage = My.Resources.Button_Grün
                lbINFO.Text = "Available devices, click to connect"
                GrpConfigure.Visible = False
                GrpOpen.Visible = True
                GrpOpen.Location = GroupLocation
                Me.Width = GrpOpen.Location.X + GrpOpen.Width + GroupToFormEnd
            ' All three options are shown unchecked, so the user has to pick a mode through the
            ' radio handler before sending is accepted.
            Case CONFIG_MODE.MODE_NOT_FOUND
                lbDevInfo.Text = "RS485 Network module, opertation mode not defined"
                rbOPTION0.Visible = True
                rbOPTION0.Text = CONFIG_OPTION_TEXTS(1)
                rbOPTION0.Checked = False
                rbOPTION1.Visible = True
                rbOPTION1.Text = CONFIG_OPTION_TEXTS(2)
                rbOPTION1.Checked = False
                rbOPTION2.Visible = True
                rbOPTION2.Text = CONFIG_OPTION_TEXTS(3)
                rbOPTION2.Checked = False

            Case CONFIG_MODE.SELECT_NODE
                cmdSENDCONFIG.BackgroundImage = My.Resources.Button_Grün
                cmdSCAN.BackgroundImage = Nothing
                lbINFO.Text = "Select device to reconfigure"
                lbDevInfo.Text = lbINFO.Text

                GrpConfigure.Visible = True
                GrpOpen.Visible = False
                GrpConfigure.Location = GroupLocation
                Me.Width = GrpConfigure.Location.X + GrpConfigure.Width + GroupToFormEnd
            Case CONFIG_MODE.DMXFACE
                ' For DMXface the port field is disabled and only option 0 is offered, because the
                ' binary SET_IP frame is used for this mode.
                txtPORT.Enabled = False
                txtGATEWAY.Visible = True
                lbGATEWAY.Visible = True
                lbGATEWAY.Text = "Gateway IP"
                rbOPTION0.Visible = True
                rbOPTION0.Text = CONFIG_OPTION_TEXTS(0)
                rbOPTION0.Checked = True
                rbOPTION1.Visible = False
                rbOPTION2.Visible = False
            Case CONFIG_MODE.MODBUS_9600
                txtPORT.Enabled = True
                txtGATEWAY.Visible = False
                lbGATEWAY.Visible = False
                rbOPTION0.Visible = True
                rbOPTION0.Text = CONFIG_OPTION_TEXTS(1)

                rbOPTION1.Visible = True
                rbOPTION1.Text = CONFIG_OPTION_TEXTS(2)

                rbOPTION2.Visible = True
                rbOPTION2.Text = CONFIG_OPTION_TEXTS(3)

            Case CONFIG_MODE.LCD_LAN_CLIENT
                txtPORT.Enabled = True
                txtGATEWAY.Visible = True
                lbGATEWAY.Visible = True
                lbGATEWAY.Text = "IP of DMXface, connected to the LCD"
                rbOPTION0.Visible = True
                rbOPTION0.Text = CONFIG_OPTION_TEXTS(1)

                rbOPTION1.Visible = True
                rbOPTION1.Text = CONFIG_OPTION_TEXTS(2)

                rbOPTION2.Visible = True
                rbOPTION2.Text = CONFIG_OPTION_TEXTS(3)
            Case CONFIG_MODE.RS485_SERVER
                txtPORT.Enabled = True
                txtGATEWAY.Visible = False
                lbGATEWAY.Visible = False
                rbOPTION0.Visible = True
                rbOPTION0.Text = CONFIG_OPTION_TEXTS(1)

                rbOPTION1.Visible = True
                rbOPTION1.Text = CONFIG_OPTION_TEXTS(2)

                rbOPTION2.Visible = True
                rbOPTION2.Text = CONFIG_OPTION_TEXTS(3)

        End Select

    End Sub

    Private Sub CmdAddNonListedIp_Click(sender As Object, e As EventArgs) Handles CmdAddNonListedIp.Click

        SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
        Dim IPIN = "0.0.0.0:5000"

        If My.Settings.lastIPADR <> "" Then

            IPIN = My.Settings.lastIPADR & ":" & My.Settings.lastPORT
        End If
        Dim NewIP As String = InputBox("Enter IP:Port to connect non listed device", "Add connection to list", IPIN)
        NewIP = NewIP.Trim()
        If NewIP <> "" Then
            Try
                Dim IPINPUT() As String = NewIP.Split(":")
                If IPINPUT.Count = 2 Then
                    AddIPtoNodeList(IPINPUT(0).Trim(), IPINPUT(1).Trim())
                ElseIf IPINPUT.Count = 1 Then
                    AddIPtoNodeList(IPINPUT(0).Trim(), "5000")
                End If
            Catch ex As Exception
                MsgBox("Non valid input format, enter as IP:PORT e.g. 10.0.0.100:5000")
                Return
            End Try
        End If



    End Sub


    Private Sub FrmCONNECTION_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        GroupLocation = GrpOpen.Location
    End Sub


    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
    End Sub


    ''' <summary>
    ''' Loads channel ChannelIDX into the configure group and picks a mode from it. The mode is
    ''' first set directly to SELECT_NODE without touching the controls, as a marker. A name
    ''' containing "DMXFACE" wins; otherwise 9600 baud means MODBUS_9600, and 115200 baud with
    ''' operation mode 0 or 1 means LCD client or RS485 server. If nothing matched, the marker is
    ''' still there and MODE_NOT_FOUND is applied. A second pass then fills the texts for the mode.
    ''' </summary>
    Public Sub SHOW_COMM_CHANNEL_DATA(ByVal ChannelIDX As Integer)
        SelectedCommChannel = ChannelIDX
        CurrentConfigMode = CONFIG_MODE.SELECT_NODE
        With DMXfaceconsole.COMM.CHANNEL(ChannelIDX)
            txtIP_ADDRESS.Text = .IPADDRESS
            txtSUBNET.Text = .WizSUBNET
            txtPORT.Text = .PORT
            cmdSEND_DATA.Visible = True
            Try
                RevisionOfController = .WizVERSION.ToSingle(False)
            Catch ex As Exception
                ' A version that cannot be parsed becomes 0, which falls below 5.55, so the send
                ' button is hidden for such a DMXface.
                RevisionOfController = 0
            End Try

            If InStr(.DEVICEname.ToUpper, "DMXFACE") Then
                SET_CONFIGURATION_MODE(CONFIG_MODE.DMXFACE)
            ElseIf .ComBAUDRATE = 9600 Then
                SET_CONFIGURATION_MODE(CONFIG_MODE.MODBUS_9600)
            ElseIf .ComBAUDRATE = 115200 Then
                If .WizOPERATIONMODE = 0 Then SET_CONFIGURATION_MODE(CONFIG_MODE.LCD_LAN_CLIENT)
                If .WizOPERATIONMODE = 1 Then SET_CONFIGURATION_MODE(CONFIG_MODE.RS485_SERVER)
            End If


        End With
        If CurrentConfigMode = CONFIG_MODE.SELECT_NODE Then
            SET_CONFIGURATION_MODE(CONFIG_MODE.MODE_NOT_FOUND)
        End If

        With DMXfaceconsole.COMM.CHANNEL(ChannelIDX)
            Select Case CurrentConfigMode
                Case CONFIG_MODE.DMXFACE
                    lbDevInfo.Text = "DMXface Controller '" + .WizLAN_STATUS + "'  Ver." + .WizVERSION
                    txtGATEWAY.Text = .WizGATEWAY
                    ' For example, a parsed 5.5 is below 5.55, so the warning is appended and
                    ' sending is blocked, while 5.6 keeps the button visible.
                    If RevisionOfController < 5.55F Then
                        lbDevInfo.Text += ", cannot change IP!! (requires Firmwareversion 5.55 or higher)"
                        cmdSEND_DATA.Visible = False
                    End If
                Case CONFIG_MODE.MODBUS_9600
                    rbOPTION0.Checked = True
                    lbDevInfo.Text = "LAN-LCD / NETio module with MODBUS 9600 baud configuration"
                Case CONFIG_MODE.LCD_LAN_CLIENT
                    rbOPTION1.Checked = True
                    lbDevInfo.Text = "LAN-LCD / NETio module with LCD client configuration"
                    ' In client mode the gateway field holds the remote host address that the
                    ' module connects to, not a gateway.
                    txtGATEWAY.Text = .WizREMOTEHOSTIP


                Case CONFIG_MODE.RS485_SERVER
                    rbOPTION2.Checked = True
                    lbDevInfo.Text = "LAN-LCD / NETio / NETdmx module with RS485 server configuration"
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Validates the fields, fills blanks with defaults, builds the command string for
    ''' CurrentConfigMode, and sends it by UDP. Any failed check shows a message and returns before
    ''' anything is sent.
    ''' </summary>
    Private Sub cmdSEND_DATA_Click(sender As Object, e As EventArgs) Handles cmdSEND_DATA.Click

        Dim myIP = txtIP_ADDRESS.Text.Trim
        If Not System.Net.IPAddress.TryParse(myIP, Nothing) Then
            MsgBox("Invalid IP address", MsgBoxStyle.Critical)
            Return
        End If
        ' The ping runs only when the address changed, so keeping the device's own IP is not
        ' rejected because the device answers. A reply within 300 ms blocks the change.
        If myIP <> DMXfaceconsole.COMM.CHANNEL(SelectedCommChannel).IPADDRESS Then
            If My.Computer.Network.Ping(txtIP_ADDRESS.Text, 300) Then
                MsgBox("IP address entered is not available for use! (Ping response successful)", MsgBoxStyle.Critical)
                Return
            End If
        End If


        If txtGATEWAY.Text = "" Then txtGATEWAY.Text = "0.0.0.0"
        If Not System.Net.IPAddress.TryParse(txtGATEWAY.Text, Nothing) Then
            MsgBox("Invalid Gateway address", MsgBoxStyle.Critical)
            Return
        End If
        If txtSUBNET.Text = "" Then txtSUBNET.Text = "255.255.255.0"
        If Not System.Net.IPAddress.TryParse(txtSUBNET.Text, Nothing) Then
            MsgBox("Invalid Subnet Mask", MsgBoxStyle.Critical)
            Return
        End If
        If txtPORT.Text = "" Then txtPORT.Text = "5000"

        ' The port is then range-checked against 0 to 65535.
        Dim myPORT = txtPORT.Text.ToInteger(0, Integer.MaxValue, 0, True)
        If myPORT < 0 Or myPORT > 65535 Then
            MsgBox("Invalid Port number", MsgBoxStyle.Critical)
            Return
        End If


        Dim mySTRING_TO_SEND As String = ""
        Dim CH = DMXfaceconsole.COMM.CHANNEL(SelectedCommChannel)
        Select Case CurrentConfigMode
            ' A binary frame: "SET_IP:", 6 MAC bytes, then 4 bytes each of IP, gateway and subnet,
            ' then the port as high byte and low byte, then CR LF. Each length check stops a
            ' malformed part from shifting the fields that follow.
            Case CONFIG_MODE.DMXFACE
                mySTRING_TO_SEND = "SET_IP:"
                Dim osd = DMXfaceLIB.StringToBinary(CH.WizMACaddress, ":", True)
                If osd.Length <> 6 Then
                    MsgBox("MAC Address Error")
                    Return
                End If
                mySTRING_TO_SEND += osd
                osd = DMXfaceLIB.StringToBinary(myIP, ".", False)
                If osd.Length <> 4 Then
                    MsgBox("IP Address Error")
                    Return
                End If
                mySTRING_TO_SEND += osd
                osd = DMXfaceLIB.StringToBinary(txtGATEWAY.Text, ".", False)
                If osd.Length <> 4 Then
                    MsgBox("Gateway Address Error")
                    Return
                End If
                mySTRING_TO_SEND += osd
                osd = DMXfaceLIB.StringToBinary(txtSUBNET.Text, ".", False)
                If osd.Length <> 4 Then
                    MsgBox("SUBNET Mask Error")
                    Return
                End If
                mySTRING_TO_SEND += osd
                ' Port 5000 is &H1388, so this appends Chr(&H13) followed by Chr(&H88).
                mySTRING_TO_SEND += Chr(myPORT >> 8)
                mySTRING_TO_SEND += Chr(myPORT And &HFF)
                mySTRING_TO_SEND += vbCr
                mySTRING_TO_SEND += vbLf
            Case CONFIG_MODE.MODBUS_9600
                ' The module modes send one text setting per CR LF line. They differ in OP, in CP
                ' versus the RH/RP/RI lines, and in BR and PT. In client mode, RH takes the
                ' gateway field and RP reuses the local port.
                mySTRING_TO_SEND &= "MA" & DMXfaceLIB.StringToBinary(CH.WizMACaddress, ":", True) & vbCrLf
                mySTRING_TO_SEND &= "PW " & vbCrLf
                mySTRING_TO_SEND &= "IM0" & vbCrLf
                mySTRING_TO_SEND &= "LI" & myIP & vbCrLf
                mySTRING_TO_SEND &= "SM" & txtSUBNET.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "GW0.0.0.0" & vbCrLf
                mySTRING_TO_SEND &= "DS0.0.0.0" & vbCrLf
                mySTRING_TO_SEND &= "LP" & txtPORT.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "OP1" & vbCrLf
                mySTRING_TO_SEND &= "CP0" & vbCrLf
                mySTRING_TO_SEND &= "DD0" & vbCrLf
                mySTRING_TO_SEND &= "DG1" & vbCrLf
                mySTRING_TO_SEND &= "BR6" & vbCrLf
                mySTRING_TO_SEND &= "DB1" & vbCrLf
                mySTRING_TO_SEND &= "PR0" & vbCrLf
                mySTRING_TO_SEND &= "SB0" & vbCrLf
                mySTRING_TO_SEND &= "FL0" & vbCrLf
                mySTRING_TO_SEND &= "PT3" & vbCrLf
                mySTRING_TO_SEND &= "PS0" & vbCrLf
                mySTRING_TO_SEND &= "PD00" & vbCrLf
                mySTRING_TO_SEND &= "IT60" & vbCrLf
                mySTRING_TO_SEND &= "TE0" & vbCrLf
                mySTRING_TO_SEND &= "SP " & vbCrLf
                mySTRING_TO_SEND &= "KA0" & vbCrLf

            Case CONFIG_MODE.LCD_LAN_CLIENT
                mySTRING_TO_SEND &= "MA" & DMXfaceLIB.StringToBinary(CH.WizMACaddress, ":", True) & vbCrLf
                mySTRING_TO_SEND &= "PW " & vbCrLf
                mySTRING_TO_SEND &= "IM0" & vbCrLf
                mySTRING_TO_SEND &= "LI" & myIP & vbCrLf
                mySTRING_TO_SEND &= "SM" & txtSUBNET.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "GW0.0.0.0" & vbCrLf
                mySTRING_TO_SEND &= "DS0.0.0.0" & vbCrLf
                mySTRING_TO_SEND &= "LP" & txtPORT.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "OP0" & vbCrLf
                mySTRING_TO_SEND &= "RH" & txtGATEWAY.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "RP" & txtPORT.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "RI1000" & vbCrLf
                mySTRING_TO_SEND &= "DD0" & vbCrLf
                mySTRING_TO_SEND &= "DG1" & vbCrLf
                mySTRING_TO_SEND &= "BR12" & vbCrLf
                mySTRING_TO_SEND &= "DB1" & vbCrLf
                mySTRING_TO_SEND &= "PR0" & vbCrLf
                mySTRING_TO_SEND &= "SB0" & vbCrLf
                mySTRING_TO_SEND &= "FL0" & vbCrLf
                mySTRING_TO_SEND &= "PT1" & vbCrLf
                mySTRING_TO_SEND &= "PS0" & vbCrLf
                mySTRING_TO_SEND &= "PD00" & vbCrLf
                mySTRING_TO_SEND &= "IT60" & vbCrLf
                mySTRING_TO_SEND &= "TE0" & vbCrLf
                mySTRING_TO_SEND &= "SP " & vbCrLf
                mySTRING_TO_SEND &= "KA0" & vbCrLf
            Case CONFIG_MODE.RS485_SERVER
                mySTRING_TO_SEND &= "MA" & DMXfaceLIB.StringToBinary(CH.WizMACaddress, ":", True) & vbCrLf
                mySTRING_TO_SEND &= "PW " & vbCrLf
                mySTRING_TO_SEND &= "IM0" & vbCrLf
                mySTRING_TO_SEND &= "LI" & myIP & vbCrLf
                mySTRING_TO_SEND &= "SM" & txtSUBNET.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "GW0.0.0.0" & vbCrLf
                mySTRING_TO_SEND &= "DS0.0.0.0" & vbCrLf
                mySTRING_TO_SEND &= "LP" & txtPORT.Text.Trim & vbCrLf
                mySTRING_TO_SEND &= "OP1" & vbCrLf
                mySTRING_TO_SEND &= "CP0" & vbCrLf
                mySTRING_TO_SEND &= "DD0" & vbCrLf
                mySTRING_TO_SEND &= "DG1" & vbCrLf
                mySTRING_TO_SEND &= "BR12" & vbCrLf
                mySTRING_TO_SEND &= "DB1" & vbCrLf
                mySTRING_TO_SEND &= "PR0" & vbCrLf
                mySTRING_TO_SEND &= "SB0" & vbCrLf
                mySTRING_TO_SEND &= "FL0" & vbCrLf
                mySTRING_TO_SEND &= "PT1" & vbCrLf
                mySTRING_TO_SEND &= "PS0" & vbCrLf
                mySTRING_TO_SEND &= "PD00" & vbCrLf
                mySTRING_TO_SEND &= "IT60" & vbCrLf
                mySTRING_TO_SEND &= "TE0" & vbCrLf
                mySTRING_TO_SEND &= "SP " & vbCrLf
                mySTRING_TO_SEND &= "KA0" & vbCrLf
            ' This covers CLOSED, SELECT_NODE and MODE_NOT_FOUND, for which no command string is
            ' defined.
            Case Else
                MsgBox("Select a configuration mode before!", MsgBoxStyle.Information)
                Return
        End Select


        lbDevInfo.Text = "Write data to device"
        ' The string goes out as a UDP command through COMM. tmrCLOSE_Configuration then gives the
        ' device time before the view is closed and rescanned.
        DMXfaceconsole.COMM.UDP_SEND_COMMAND(mySTRING_TO_SEND)
        tmrCLOSE_Configuration.Enabled = True

    End Sub

    Private Sub tmrCLOSE_Configuration_Tick(sender As Object, e As EventArgs) Handles tmrCLOSE_Configuration.Tick
        ' The timer is disabled first so it acts once per send.
        tmrCLOSE_Configuration.Enabled = False
        SET_CONFIGURATION_MODE(CONFIG_MODE.CLOSED)
        ' The rescan lists the device again, so a changed IP shows up with its new address.
        SCAN_CONNECTIONS()
    End Sub

    ''' <summary>
    ''' Shared Click handler for all three option buttons. In DMXFACE mode option 0 is forced back
    ''' on and nothing else changes. Otherwise all three are cleared and only the clicked one is set
    ''' again, so exactly one stays checked.
    ''' </summary>
    Private Sub rbOPTION0_CheckedChanged(sender As Object, e As EventArgs) Handles rbOPTION0.Click, rbOPTION1.Click, rbOPTION2.Click
        If CurrentConfigMode = CONFIG_MODE.DMXFACE Then
            rbOPTION0.Checked = True
            Return
        End If
        rbOPTION0.Checked = False
        rbOPTION1.Checked = False
        rbOPTION2.Checked = False

        ' The number in the sender's name picks the mode: rbOPTION0 gives MODBUS_9600, rbOPTION1
        ' gives LCD_LAN_CLIENT and rbOPTION2 gives RS485_SERVER. This also takes the form out of
        ' MODE_NOT_FOUND, so sending becomes possible.
        Select Case DMXfaceLIB.ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
            Case 0
                rbOPTION0.Checked = True
                SET_CONFIGURATION_MODE(CONFIG_MODE.MODBUS_9600)
            Case 1
                rbOPTION1.Checked = True
                SET_CONFIGURATION_MODE(CONFIG_MODE.LCD_LAN_CLIENT)
            Case 2
                rbOPTION2.Checked = True
                SET_CONFIGURATION_MODE(CONFIG_MODE.RS485_SERVER)
        End Select
    End Sub
End Class
