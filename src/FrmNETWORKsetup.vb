''' <summary>
''' Builds a seven-row socket editor at load time by cloning the designer's template controls (the
''' d-prefixed label, boxes, combos and button) into parallel arrays indexed 0 to 6, then fills the
''' rows and the address fields from DMXFACEconsole.DMXface.NETWORK_SETUP. Each row's clones share
''' the template handlers, which recover the row by reading the sender's Name as an integer. Editing
''' a row or address field turns its Apply button yellow; a successful save through
''' SAVE_NETWORK_SOCKET or SAVE_NETWORK_SETUP turns it green. A 1500 ms timer keeps polling link and
''' socket status while the form is open.
''' </summary>
Public Class FrmNETWORKsetup


    ''' <summary>
    ''' Parallel control arrays: index i in every array belongs to the same socket row, so all seven
    ''' loops below must fill the same index range.
    ''' </summary>
    Dim lbNUMMER() As Label = New Label(6) {}
    Dim txtPORT() As TextBox = New TextBox(6) {}
    Dim cmbPROTOKOLL() As ComboBox = New ComboBox(6) {}
    Dim cmbUSAGE() As ComboBox = New ComboBox(6) {}
    Dim txtSTATUS() As TextBox = New TextBox(6) {}
    Dim cmdAPPLY() As Button = New Button(6) {}
    Dim txtIPADR() As TextBox = New TextBox(6) {}


    Private Sub FrmNETWORKsetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' Vertical spacing in pixels between cloned rows; row 3, for example, sits 90 pixels below
        ' its template.
        Dim LineOffset As Integer = 30

        'CLONE SETUP lines from designer
        For i = 0 To 6
            lbNUMMER(i) = New Label
            With lbNUMMER(i)
                ' The index string passed here is what the handlers later read back from the
                ' sender's Name to find the row, while the label shows the one-based number, e.g.
                ' row 0 shows "1".
                CopyLABEL(dlbNUMMER, lbNUMMER(i), Me, i.ToString(), (i + 1).ToString())
                lbNUMMER(i).Location = New Point(dlbNUMMER.Location.X, dlbNUMMER.Location.Y + i * LineOffset)
            End With
        Next
        For i = 0 To 6
            txtPORT(i) = New TextBox()
            With txtPORT(i)
                CopyTEXTBOX(dtxtPORT, txtPORT(i), Me, i.ToString(), "")
                txtPORT(i).Location = New Point(dtxtPORT.Location.X, dtxtPORT.Location.Y + i * LineOffset)
                AddHandler .KeyDown, AddressOf DtxtPORT_KeyDown
            End With
        Next
        For i = 0 To 6
            txtSTATUS(i) = New TextBox()
            With txtSTATUS(i)
                CopyTEXTBOX(dtxtSTATUS, txtSTATUS(i), Me, i.ToString(), "")
                txtSTATUS(i).Location = New Point(dtxtSTATUS.Location.X, dtxtSTATUS.Location.Y + i * LineOffset)
            End With
        Next
        For i = 0 To 6
            txtIPADR(i) = New TextBox()
            With txtIPADR(i)
                CopyTEXTBOX(dtxtIPADR, txtIPADR(i), Me, i.ToString(), "")
                txtIPADR(i).Location = New Point(dtxtIPADR.Location.X, dtxtIPADR.Location.Y + i * LineOffset)
                AddHandler .KeyDown, AddressOf DtxtIPADR_KeyDown
            End With
        Next
        For i = 0 To 6
            cmbPROTOKOLL(i) = New ComboBox()
            With cmbPROTOKOLL(i)
                CopyCOMBOBOX(dcmbPROTOKOLL, cmbPROTOKOLL(i), Me, i.ToString(), "")
                cmbPROTOKOLL(i).Location = New Point(dcmbPROTOKOLL.Location.X, dcmbPROTOKOLL.Location.Y + i * LineOffset)
                ' The item order must match the NW_SOCKET_MODES values, because loading uses the
                ' mode value as an item index and Apply uses the selected index as the mode.
                cmbPROTOKOLL(i).Items.Clear()
                cmbPROTOKOLL(i).Items.Add("00 - SOCKET OFF")
                cmbPROTOKOLL(i).Items.Add("01 - TCP SERVER")
                cmbPROTOKOLL(i).Items.Add("02 - TCP CLIENT")
                cmbPROTOKOLL(i).Items.Add("03 - UDP SERVER")
                cmbPROTOKOLL(i).Items.Add("04 - UDP CLIENT")
                ' Broadcast is offered only from device version 5.22 on; older devices get five
                ' choices, so a stored mode of 5 has no item to show.
                If DMXFACEconsole.DMXface.Version >= 5.22F Then
                    cmbPROTOKOLL(i).Items.Add("05 - UDP BROADCAST")
                End If
                AddHandler .SelectedIndexChanged, AddressOf DcmbPROTOKOLL_SelectedIndexChanged
                AddHandler .Click, AddressOf DcmbPROTOKOLL_Click
            End With
        Next
        For i = 0 To 6
            cmbUSAGE(i) = New ComboBox()
            With cmbUSAGE(i)
                CopyCOMBOBOX(dcmbUSAGE, cmbUSAGE(i), Me, i.ToString(), "")
                cmbUSAGE(i).Location = New Point(dcmbUSAGE.Location.X, dcmbUSAGE.Location.Y + i * LineOffset)
                AddHandler .Click, AddressOf DcmbUSAGE_CLICK
            End With
        Next
        For i = 0 To 6
            cmdAPPLY(i) = New Button()
            With cmdAPPLY(i)
                CopyBUTTON(dcmdAPPLY, cmdAPPLY(i), Me, i.ToString(), "Apply")
                cmdAPPLY(i).Location = New Point(dcmdAPPLY.Location.X, dcmdAPPLY.Location.Y + i * LineOffset)
                AddHandler .Click, AddressOf DcmdAPPLY_Click
            End With
        Next

        ' Row 0's protocol and usage choices cannot be changed from this form; its port and IP can
        ' still be edited and applied.
        cmbPROTOKOLL(0).Enabled = False
        cmbUSAGE(0).Enabled = False


        ' Runs after all clones exist, since it writes into every array slot.
        LOAD_NETWORK_SETUP()

        Timer1.Interval = 1500
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads the global setup first and then each socket in turn; any nonzero result ends loading,
    ''' so a failure at socket 4 leaves rows 4 to 6 as freshly cloned.
    ''' </summary>
    Private Sub LOAD_NETWORK_SETUP()
        Dim i As Integer

        If DMXFACEconsole.DMXface.LOAD_NETWORK_SETUP() <> 0 Then Exit Sub

        txtIPADDRESS.Text = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_IPADRESS
        txtGATEWAY.Text = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_GATEWAY
        txtSUBNET.Text = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SUBNET
        lbMACadresse.Text = "MAC:" & DMXFACEconsole.DMXface.NETWORK_SETUP.NW_MACADR

        For i = 0 To 6

            If DMXFACEconsole.DMXface.LOAD_NETWORK_SOCKET(i) <> 0 Then Exit Sub


            ' Server and broadcast sockets listen on a local port and take no destination IP, so
            ' their IP box is disabled and emptied; client sockets keep an editable destination.
            Select Case DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_MODE(i)

                Case NW_SOCKET_MODES.SOCKET_MODE_TCPSERVER, NW_SOCKET_MODES.SOCKET_MODE_UDPSERVER, NW_SOCKET_MODES.SOCKET_MODE_UDPBROAD

                    ' The stored mode and data destination double as item indexes into the combos.
                    cmbPROTOKOLL(i).Text = cmbPROTOKOLL(i).Items(DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_MODE(i))

                    cmbUSAGE(i).Text = cmbUSAGE(i).Items(DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_DATADEST(i))

                    txtPORT(i).Text = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_PORT(i).ToString

                    txtIPADR(i).Enabled = False
                    txtIPADR(i).Text = ""

                Case NW_SOCKET_MODES.SOCKET_MODE_TCPCLIENT, NW_SOCKET_MODES.SOCKET_MODE_UDPCLIENT

                    cmbPROTOKOLL(i).Text = cmbPROTOKOLL(i).Items(DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_MODE(i))

                    cmbUSAGE(i).Text = cmbUSAGE(i).Items(DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_DATADEST(i))

                    txtPORT(i).Text = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_PORT(i).ToString

                    ' Any exception while showing the stored IP is swallowed, leaving the box
                    ' enabled with whatever text it had.
                    Try

                        txtIPADR(i).Enabled = True
                        txtIPADR(i).Text = DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_IP(i).ToString

                    Catch
                    End Try

                ' Covers SOCKET_MODE_OFF and any unlisted mode value: the row is shown as item 0
                ' with empty fields.
                Case Else
                    cmbPROTOKOLL(i).Text = cmbPROTOKOLL(i).Items(0)
                    cmbUSAGE(i).Text = ""
                    txtPORT(i).Text = ""
                    txtSTATUS(i).Text = ""

            End Select

        Next
    End Sub
    ''' <summary>
    ''' Refreshes the shared setup through GET_NETWORK_STATUS and paints it; a nonzero result leaves
    ''' the display unchanged for this tick.
    ''' </summary>
    Private Sub SHOW_STATUS()
        Dim i As Integer

        If DMXFACEconsole.DMXface.GET_NETWORK_STATUS() <> 0 Then Exit Sub

        ' Bit &H10 of the global status is treated as the physical link flag.
        If (DMXFACEconsole.DMXface.NETWORK_SETUP.NW_GSTATUS And &H10) <> 0 Then
            cmdNWLINK.BackColor = Color.Green
            lbNWGstatus.Text = "Network connected"
        Else
            cmdNWLINK.BackColor = Color.Red
            lbNWGstatus.Text = "Network disconnected"
        End If


        For i = 0 To 6

            Select Case DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_MODE(i)
                Case NW_SOCKET_MODES.SOCKET_MODE_OFF
                    txtSTATUS(i).Text = ""

                Case Else

                    ' Only the low nibble selects the text, e.g. a status of &H21 gives 1 and
                    ' shows "Connected to". Values 4 to 15 match no case and leave the previous
                    ' text.
                    Select Case DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_STATUS(i) And &HF
                        Case 0
                            ' A trigger-driven socket normally stays disconnected until a sequence
                            ' sends, so it gets a different idle message.
                            If DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_DATADEST(i) = NW_DATADESTS.SOCKET_DEST_TRIGGER Then
                                txtSTATUS(i).Text = "Connects at send of sequence"
                            Else
                                txtSTATUS(i).Text = "Not connected"
                            End If


                        Case 1
                            txtSTATUS(i).Text = "Connected to " + DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_IP(i)

                        Case 2
                            txtSTATUS(i).Text = "Listen"

                        Case 3
                            txtSTATUS(i).Text = "Timeout"

                    End Select


            End Select
        Next


    End Sub
    ''' <summary>
    ''' Polls only when not offline and the comm channel is open, so a closed connection just skips
    ''' ticks instead of producing errors.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not DMXFACEconsole.DMXface.OfflineMode Then

            If DMXFACEconsole.DMXface.MyCOMM.CONN_STATUS = G_STATUS.OPEN Then SHOW_STATUS()

        End If
    End Sub

    ''' <summary>
    ''' Also wired by AddHandler to every cloned Apply button; the row comes from the sender's Name.
    ''' </summary>
    Private Sub DcmdAPPLY_Click(sender As Object, e As EventArgs) Handles dcmdAPPLY.Click
        Dim SockNr As Integer
        Dim SockMODE As NW_SOCKET_MODES
        Dim SockPORT As Integer
        Dim SockIPADR As String = "0.0.0.0"
        Dim SockDATAUSED As Integer
        Dim SockIPBYTES() As Byte = Nothing
        Dim SockERR As COMM_ERRORS

        SockNr = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)

        ' GetINDEXfromCOMBO yields -1 when nothing valid is selected, which is checked just below.
        SockMODE = GetINDEXfromCOMBO(cmbPROTOKOLL(SockNr))

        SockPORT = ToInteger(txtPORT(SockNr).Text, 0, Integer.MaxValue, 0, True)

        SockDATAUSED = GetINDEXfromCOMBO(cmbUSAGE(SockNr))

        If SockMODE = -1 Then
            MsgBox("Invalid protocoll selection")
            Exit Sub
        End If

        ' Switching a socket off clears the row on screen and saves zero for port and data usage,
        ' so no usage or port validation is needed.
        If SockMODE = NW_SOCKET_MODES.SOCKET_MODE_OFF Then

            cmbUSAGE(SockNr).Text = ""
            txtPORT(SockNr).Text = ""
            txtIPADR(SockNr).Text = ""
            txtSTATUS(SockNr).Text = ""
            SockDATAUSED = 0
            SockPORT = 0
        Else

            ' Port text parses through ToInteger with a 0 default, so empty or non-numeric text
            ' becomes 0 and passes this range check.
            If SockPORT < 0 Or SockPORT > 65535 Then
                MsgBox("Invalid port selection")
                Exit Sub
            End If

            If SockDATAUSED = -1 Then
                MsgBox("Invalid selection of data usage")
                Exit Sub
            End If

            If SockMODE = NW_SOCKET_MODES.SOCKET_MODE_TCPCLIENT Or SockMODE = NW_SOCKET_MODES.SOCKET_MODE_UDPCLIENT Then
                ' SockIPBYTES is filled by the check but not used; only the original text is
                ' stored.
                If Not CHECK_IP_STRING(txtIPADR(SockNr).Text, SockIPBYTES) Then
                    MsgBox("Invalid destination IP address")
                    Exit Sub
                End If

                SockIPADR = txtIPADR(SockNr).Text

            Else
                txtIPADR(SockNr).Text = ""

            End If

        End If

        ' The values are written into the shared setup before saving, so they remain there even if
        ' the save fails.
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_MODE(SockNr) = SockMODE
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_PORT(SockNr) = SockPORT
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_DATADEST(SockNr) = SockDATAUSED
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SOCKET_IP(SockNr) = SockIPADR

        SockERR = DMXFACEconsole.DMXface.SAVE_NETWORK_SOCKET(SockNr)
        ' Green marks the row as saved; on failure the error name is shown and the button keeps
        ' its previous colour.
        Select Case SockERR

            Case COMM_ERRORS.OK
                cmdAPPLY(SockNr).BackgroundImage = My.Resources.Button_Grün


            Case Else

                MsgBox(SockERR.ToString)
                Exit Sub

        End Select

    End Sub
    ''' <summary>
    ''' All three addresses must pass CHECK_IP_STRING before anything is written; the byte output is
    ''' overwritten each time and only the pass or fail result matters.
    ''' </summary>
    Private Sub CmdAPPLYnetwork_Click(sender As Object, e As EventArgs) Handles cmdAPPLYnetwork.Click
        Dim IPBYTES() As Byte = Nothing
        Dim SaveERR As COMM_ERRORS

        If Not CHECK_IP_STRING(txtIPADDRESS.Text, IPBYTES) Then
            MsgBox("Invalid IP setting")
            Exit Sub
        End If
        If Not CHECK_IP_STRING(txtGATEWAY.Text, IPBYTES) Then
            MsgBox("Invalid gateway setting")
            Exit Sub
        End If
        If Not CHECK_IP_STRING(txtSUBNET.Text, IPBYTES) Then
            MsgBox("Invalid subnet setting")
            Exit Sub
        End If

        ' Only a live LAN connection using the default protocol can be cut by changing the
        ' device's IP, so the warning is limited to that case.
        If Not DMXFACEconsole.DMXface.OfflineMode AndAlso DMXFACEconsole.DMXface.MyCOMM.DEVICEtype = DEVICE_TYPES.LAN_PORT AndAlso DMXFACEconsole.DMXface.MyCOMM.PROTOCOLL = COMM_CHANNEL._PROTOCOL.ECP_DEFAULT Then
            MsgBox("The current connection will be terminated if you changed the IP address. Reconnect the controller by the communication menu after waiting 10 sec.", MsgBoxStyle.Information)
        End If

        ' The text is stored as entered, then sent to the device in one save.
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_IPADRESS = txtIPADDRESS.Text
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_GATEWAY = txtGATEWAY.Text
        DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SUBNET = txtSUBNET.Text

        SaveERR = DMXFACEconsole.DMXface.SAVE_NETWORK_SETUP()
        Select Case SaveERR

            Case COMM_ERRORS.OK
                cmdAPPLYnetwork.BackgroundImage = My.Resources.Button_Grün
            Case Else
                MsgBox(SaveERR.ToString)
                Exit Sub
        End Select


    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Enables the destination IP box only for client modes, matching the rule used when loading
    ''' and applying.
    ''' </summary>
    Private Sub DcmbPROTOKOLL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles dcmbPROTOKOLL.SelectedIndexChanged
        Dim nb As Integer

        nb = sender.name

        Select Case GetINDEXfromCOMBO(sender)

            Case NW_SOCKET_MODES.SOCKET_MODE_TCPCLIENT, NW_SOCKET_MODES.SOCKET_MODE_UDPCLIENT
                txtIPADR(nb).Enabled = True

            Case Else
                txtIPADR(nb).Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Yellow marks the row as changed but not yet applied; clicking the combo is enough to set it,
    ''' even without a real change.
    ''' </summary>
    Private Sub DcmbUSAGE_CLICK(sender As Object, e As EventArgs) Handles dcmbUSAGE.Click
        Dim NB As Integer
        NB = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        cmdAPPLY(NB).BackgroundImage = My.Resources.Button_Gelb

    End Sub

    Private Sub DtxtPORT_KeyDown(sender As Object, e As KeyEventArgs) Handles dtxtPORT.KeyDown
        Dim NB As Integer
        NB = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        cmdAPPLY(NB).BackgroundImage = My.Resources.Button_Gelb
    End Sub

    Private Sub DtxtIPADR_KeyDown(sender As Object, e As KeyEventArgs) Handles dtxtIPADR.KeyDown
        Dim NB As Integer
        NB = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        cmdAPPLY(NB).BackgroundImage = My.Resources.Button_Gelb
    End Sub

    Private Sub DcmbPROTOKOLL_Click(sender As Object, e As EventArgs) Handles dcmbPROTOKOLL.Click
        Dim NB As Integer
        NB = ToInteger(sender.name, 0, Integer.MaxValue, 0, True)
        cmdAPPLY(NB).BackgroundImage = My.Resources.Button_Gelb
    End Sub

    ''' <summary>
    ''' Shared by all three address boxes; it compares the three texts with the values last stored
    ''' in NETWORK_SETUP, e.g. retyping the same IP leaves the button as it was. It only turns the
    ''' button yellow and never back to green.
    ''' </summary>
    Private Sub TxtIPADDRESS_Leave(sender As Object, e As EventArgs) Handles txtSUBNET.Leave, txtIPADDRESS.Leave, txtGATEWAY.Leave


        If DMXFACEconsole.DMXface.NETWORK_SETUP.NW_IPADRESS <> txtIPADDRESS.Text Or DMXFACEconsole.DMXface.NETWORK_SETUP.NW_SUBNET <> txtSUBNET.Text Or DMXFACEconsole.DMXface.NETWORK_SETUP.NW_GATEWAY <> txtGATEWAY.Text Then
            cmdAPPLYnetwork.BackgroundImage = My.Resources.Button_Gelb
        End If

    End Sub
End Class
