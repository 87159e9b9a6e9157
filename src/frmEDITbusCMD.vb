''' <summary>
''' Edits one bus-command entry of the shared sequence table, chosen by SEQ_IDX, which the caller
''' sets before the form loads because Load reads that entry at once to fill the boxes. OK checks
''' the address and the scene or program number, then builds three words: address, call command and
''' parameter. It either leaves a matching entry as it is or clears and rewrites it. BUS_CMD_OK
''' reports the index and whether the stored entry changed, and an empty parameter box clears the
''' entry.
''' </summary>
Public Class frmEDITbusCMD
    Public SEQ_IDX As Integer = -1
    Public Event BUS_CMD_OK(ByVal SEQ_IDX As Integer, ByVal HasChanged As Boolean)
    Const CMD_CALL As Integer = 1
    Private Const CALLCMD As String = "Call at destination"
    Private Sub FrmEDITbusCMD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbADR.Items.Clear()
        Dim ADR As Integer
        ' Lists addresses 0 to 16; the extra "All devices" item is turned into the broadcast
        ' address 255 when OK is pressed.
        For ADR = 0 To 16
            cmbADR.Items.Add("Bus Adr: " & ADR.ToString)
        Next ADR
        cmbADR.Items.Add("All devices")

        cmbCOMMAND.Text = CALLCMD
        cmbCOMMAND.Items.Clear()
        cmbCOMMAND.Items.Add(CALLCMD)

        cmbPAR1.Items.Clear()
        cmbPAR1.Items.Add("Enter scene number e.g. 'S25'")
        cmbPAR1.Items.Add("Enter program number e.g. 'P10'")

        SHOWBUSCMD()
    End Sub
    Private Sub SHOWBUSCMD()
        cmbADR.Text = ""
        cmbPAR1.Text = ""
        cmbCOMMAND.Text = ""

        With DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX)
            ' Word 0 holds the address, word 1 the command and word 2 the scene or program number;
            ' with fewer than three words the boxes stay empty.
            If .Data.Length >= 3 Then
                If .Data(0) = 255 Then
                    cmbADR.Text = "All devices"
                Else
                    cmbADR.Text = "Bus Adr: " & .Data(0).ToString
                End If
                Dim cmd As Byte = CByte(.Data(1))
                cmbCOMMAND.Text = CALLCMD
                cmbPAR1.Text = OBJECTtoTEXT(.Data(2), True, "", False)
            End If
        End With
    End Sub

    Private Sub CmdCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles cmdCANCEL.Click
        MyBase.Dispose()
    End Sub

    Private Sub CmdCLEAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCLEAR.Click
        cmbADR.Text = ""
        cmbCOMMAND.Text = "CALL"
        cmbPAR1.Text = ""
    End Sub
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim ADR As Integer = -1
        Dim PAR1 As UShort = UShort.MaxValue
        If cmbPAR1.Text = "" Then
            DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).CLEAR()
            RaiseEvent BUS_CMD_OK(SEQ_IDX, True)
        Else
            ADR = ToInteger(cmbADR.Text, 0, Integer.MaxValue, 0, True)
            ' Any address text containing "all", in any case, replaces the parsed number with 255.
            If InStr(cmbADR.Text.Trim.ToUpper, "ALL") Then ADR = 255 'FOR BROADCAST
            Select Case ADR
                ' The own address is tested first, so it is refused even when it lies inside 0 to
                ' LASTBUSaddress.
                Case DMXFACEconsole.DMXface.MyBUSADDRESS
                    MsgBox("You can not select your own adress")
                    Exit Sub
                Case 0 To DMXFACEconsole.LASTBUSaddress, 255
                    'RIGHT ADDRES
                Case Else
                    MsgBox("Illegal Bus Adress", vbCritical)
                    Exit Sub
            End Select
            PAR1 = CType(TEXTtoOBJECT(cmbPAR1.Text, Nothing, "", ALLOW_SCENE_PROG, "S", False), UShort)
            ' The parsed value is written back to the box before the check below, which treats
            ' UShort.MaxValue as an invalid number.
            cmbPAR1.Text = OBJECTtoTEXT(PAR1, True, "", False)
            If PAR1 = UShort.MaxValue Then
                MsgBox("Illegal Scene / Program number", vbCritical)
                Exit Sub
            End If
            Dim BUS_CMD(0 To 2) As UShort
            BUS_CMD(0) = CUShort(ADR)
            BUS_CMD(1) = CMD_CALL
            BUS_CMD(2) = PAR1
            ' An identical bus-command entry is left untouched and reported with HasChanged False.
            If DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.BUS_COMMAND AndAlso
                Compare_Array(BUS_CMD, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data) Then
                RaiseEvent BUS_CMD_OK(SEQ_IDX, False)
            Else
                DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).CLEAR()
                DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).SequenceType = SEQtype.BUS_COMMAND
                Copy_Array(BUS_CMD, DMXFACEconsole.DMXface.SEQUENCE(SEQ_IDX).Data)
                RaiseEvent BUS_CMD_OK(SEQ_IDX, True)
            End If
        End If
    End Sub

End Class
