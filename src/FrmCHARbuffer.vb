''' <summary>
''' Builds one row of controls per device character buffer, polls the buffers on a timer, and lets
''' the user edit them and write them back. On load, the designer template controls are copied once
''' per buffer index. Each copy is named with its index, which the shared handlers use to find the
''' row. Timer1 reads the buffers into the text boxes, and Timer2 hides the reload label shortly
''' after each read. Typing in a box delays the next read, and Set writes a box back.
''' </summary>
Public Class FrmCHARbuffer
    Dim lbNUMMER(15) As Label
    Dim lbLEN(15) As Label
    Dim cmdSET(15) As Button
    Dim txtBUFFER(15) As TextBox
    Dim chkFULL(15) As CheckBox

    Private Sub FrmCHARbuffer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim grp As Integer = 25
        For I As Integer = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
            '--1
            lbNUMMER(I) = New Label
            ' The object number is offset by the row index, so row 0 passes 40960 and row 3 passes
            ' 40963.
            CopyLABEL(dNUMMER, lbNUMMER(I), Me, CStr(I), OBJECTtoTEXT(I + 40960, False, "", False))
            ' Rows are 25 pixels apart, so row 2 sits 50 pixels below the template.
            lbNUMMER(I).Location = New Point(dNUMMER.Location.X, (dNUMMER.Location.Y + I * grp))
            '--2
            lbLEN(I) = New Label
            CopyLABEL(dlbLEN, lbLEN(I), Me, CStr(I), "Bytes:0")
            lbLEN(I).Location = New Point(dlbLEN.Location.X, (dlbLEN.Location.Y + I * grp))
            '
            If DMXFACEconsole.DMXface.Version >= 5.31F Then
                '--cmdSET
                cmdSET(I) = New Button
                ' Set buttons are created only when Version is at least 5.31. Below that, cmdSET
                ' stays empty and no row can be written back.
                CopyBUTTON(dcmdSET, cmdSET(I), Me, CStr(I), "Set")
                cmdSET(I).Location = New Point(dcmdSET.Location.X, (dcmdSET.Location.Y + I * grp))
                ' DcmdSET_Click turns the sender's Name into the row index, so the fourth argument
                ' here must stay the index string.
                AddHandler cmdSET(I).Click, AddressOf DcmdSET_Click
            End If
            '--3
            txtBUFFER(I) = New TextBox
            CopyTEXTBOX(dtxtBUFFER, txtBUFFER(I), Me, CStr(I), "")
            txtBUFFER(I).AutoSize = False
            ' Height of grp - 2 leaves a 2 pixel gap between rows.
            txtBUFFER(I).Height = (grp - 2)
            txtBUFFER(I).Font = New Font("Courier New", 13, FontStyle.Bold)
            txtBUFFER(I).Location = New Point(dtxtBUFFER.Location.X, (dtxtBUFFER.Location.Y + I * grp))
            AddHandler txtBUFFER(I).Enter, AddressOf DtxtBUFFER_Enter
            AddHandler txtBUFFER(I).KeyDown, AddressOf DtxtBUFFER_KeyDown
        Next
        'lbRELOAD
        lbRELOAD.Location = New Point(lbRELOAD.Location.X, ((DMXFACEconsole.DMXface.CHARbuffer.Count + 1) * 25))
        ' The label and check box sit one row below the last buffer. With 8 buffers they land at y
        ' = 225, inside a form height of 250.
        chkSHOWall.Location = New Point(chkSHOWall.Location.X, ((DMXFACEconsole.DMXface.CHARbuffer.Count + 1) * 25))
        'Me-Resize
        Me.Height = ((DMXFACEconsole.DMXface.CHARbuffer.Count + 2) * 25)
        'Timer1
        Timer1.Interval = 10
        ' The first read runs after 10 ms; each tick then sets the interval back to 1000.
        Timer1.Enabled = True
        'cmdSET
        dcmdSET.Visible = False
    End Sub
    Public Sub REFRESH_OBJECT_TEXTS()
        Try
            ' Array slots past the buffer count are Nothing. The exception this raises is
            ' swallowed, which ends the loop.
            For I As Integer = 0 To lbNUMMER.Count - 1
                lbNUMMER(I).Text = OBJECTtoTEXT(I + 40960, False, "", False)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        lbRELOAD.Visible = True
        ' Offline there is no channel; the simulated buffers are shown as they are.
        If DMXFACEconsole.DMXface.OfflineMode OrElse DMXFACEconsole.DMXface.MyCOMM.CONN_STATUS = G_STATUS.OPEN Then
            Dim g_style As TEXTofDATAFormat
            For I As Integer = 0 To DMXFACEconsole.DMXface.CHARbuffer.Count - 1
                ' Only rows whose read returns OK are updated; the other rows keep their previous
                ' text.
                If DMXFACEconsole.DMXface.GET_CHARBUFFER(I, chkSHOWall.Checked) = COMM_ERRORS.OK Then
                    lbLEN(I).Text = "Bytes:" & DMXFACEconsole.DMXface.CHARbuffer(I).DATA.Length
                    g_style = TEXTofDATAFormat.MIXED
                    If chkSHOWall.Checked = True Then g_style = TEXTofDATAFormat.HEX
                    txtBUFFER(I).Text = TEXTofDATA(DMXFACEconsole.DMXface.CHARbuffer(I).DATA, g_style)
                End If
            Next
            ' The reload label is shown only for about 200 ms after each read.
            Timer2.Interval = 200
            Timer2.Enabled = True
        End If
        ' The 3000 ms delay set while editing covers only one tick before reads return to every
        ' second.
        Timer1.Interval = 1000
    End Sub

    Private Sub FrmCHARbuffer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub

    Private Sub DcmdSET_Click(sender As System.Object, e As System.EventArgs) Handles dcmdSET.Click
        ' The Name string is converted to an Integer here.
        Dim ID As Integer = sender.name
        Dim data_ As String = DATAofTEXT(txtBUFFER(ID).Text)
        DMXFACEconsole.DMXface.SET_CHARBUFFER(ID, data_)
        'Timer 
        Timer1.Enabled = False
        Timer1.Interval = 1000
        ' Disabling and re-enabling the timer restarts its countdown, so the next read comes a
        ' full second after the write.
        Timer1.Enabled = True
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        lbRELOAD.Visible = False
        Timer2.Enabled = False
    End Sub
    'Text Buffer Enter - Stop Timer
    Private Sub DtxtBUFFER_Enter(sender As Object, e As EventArgs) Handles dtxtBUFFER.Enter
        ' Entering a box delays the next read to 3 seconds, so the refresh does not overwrite text
        ' being edited.
        Timer1.Enabled = False
        Timer1.Interval = 3000
        Timer1.Enabled = True
    End Sub
    Private Sub DtxtBUFFER_KeyDown(sender As Object, e As KeyEventArgs) Handles dtxtBUFFER.KeyDown
        ' Each key press restarts the 3 second delay.
        Timer1.Enabled = False
        Timer1.Interval = 3000
        Timer1.Enabled = True
    End Sub

    Private Sub ChkSHOWall_Click(sender As Object, e As EventArgs) Handles chkSHOWall.Click
        'Font
        Dim n_font As Font
        If chkSHOWall.Checked = True Then
            n_font = New Font("Courier New", 10, FontStyle.Bold)
        Else
            n_font = New Font("Courier New", 13, FontStyle.Bold)
        End If
        '
        For Y As Integer = 0 To txtBUFFER.Count - 1
            ' Rows beyond the buffer count were never created, so they are skipped.
            If IsNothing(txtBUFFER(Y)) = False Then txtBUFFER(Y).Font = n_font
        Next
    End Sub
End Class
