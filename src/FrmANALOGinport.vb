''' <summary>
''' Shows live analog readings for each input port and for every bus port that has text, one row per
''' port. On load, each row is cloned from the designer label and textbox templates and stacked
''' downward. A timer then polls the device and fills each row's textbox. The row's control name
''' encodes which port it reads. The window position is restored on load and saved whenever the
''' visible window moves.
''' </summary>
Public Class FrmANALOGinport
    Private lbNAME() As Label
    Private txtSTATE() As TextBox
    ''' <summary>
    ''' Used both as the pixel step between rows and as the name offset that separates bus-port rows
    ''' from input-port rows.
    ''' </summary>
    Const offset As Integer = 24
    Private currentY As Integer = 0
    Private Sub FrmANALOGPORT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Starts with empty arrays so each loop below grows both arrays by one and keeps label i
        ' paired with textbox i.
        ReDim lbNAME(-1)
        ReDim txtSTATE(-1)
        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_ANALOG_INPORT)
        currentY = dlbNAME.Location.Y

        For i = 0 To DMXFACEconsole.DMXface.INPORT.Count - 1
            ReDim Preserve lbNAME(lbNAME.Count)
            ReDim Preserve txtSTATE(txtSTATE.Count)
            lbNAME(lbNAME.Count - 1) = New Label
            With lbNAME(lbNAME.Count - 1)
                ' The label name is the input-port index, and the timer parses it back.
                CopyLABEL(dlbNAME, lbNAME(lbNAME.Count - 1), dlbNAME.Parent, i.ToString, OBJECTtoTEXT(i + 33280, False, "", False))
                .Location = New Point(dlbNAME.Location.X, currentY)
            End With
            txtSTATE(txtSTATE.Count - 1) = New TextBox
            With txtSTATE(txtSTATE.Count - 1)
                CopyTEXTBOX(dtxtSTATE, txtSTATE(txtSTATE.Count - 1), dtxtSTATE.Parent, i.ToString, "")
                .Location = New Point(dtxtSTATE.Location.X, currentY)
            End With
            currentY += offset
        Next

        For i = 0 To 31
            ' Bus ports with empty TEXT get no row.
            If DMXFACEconsole.DMXface.BUSPORT(i).TEXT <> "" Then
                ReDim Preserve lbNAME(lbNAME.Count)
                ReDim Preserve txtSTATE(txtSTATE.Count)
                lbNAME(lbNAME.Count - 1) = New Label
                With lbNAME(lbNAME.Count - 1)
                    ' For example, bus port 3 is named "27", and the timer subtracts 24 to get
                    ' index 3 back.
                    CopyLABEL(dlbNAME, lbNAME(lbNAME.Count - 1), dlbNAME.Parent, (i + offset).ToString, OBJECTtoTEXT(i + 35328, False, "", False))
                    .Location = New Point(dlbNAME.Location.X, currentY)
                End With
                txtSTATE(txtSTATE.Count - 1) = New TextBox
                With txtSTATE(txtSTATE.Count - 1)
                    CopyTEXTBOX(dtxtSTATE, txtSTATE(txtSTATE.Count - 1), dtxtSTATE.Parent, (i + offset).ToString, "")
                    .Location = New Point(dtxtSTATE.Location.X, currentY)
                End With
                currentY += offset
            End If
        Next
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim Nr As Integer = 0
        ' If the read fails, the textboxes keep their previous values.
        If DMXFACEconsole.DMXface.GET_INPORT_AD = COMM_ERRORS.OK Then
            For i = 0 To lbNAME.Count - 1
                Nr = ToInteger(lbNAME(i).Name, 0, Integer.MaxValue, 0, True)
                ' Names below 24 are taken as input ports, so this relies on there being no more
                ' than 24 of them.
                If Nr < offset Then
                    txtSTATE(i).Text = DMXFACEconsole.DMXface.INPORT(Nr).ANALOG.ToString
                Else
                    txtSTATE(i).Text = DMXFACEconsole.DMXface.BUSPORT(Nr - offset).ANALOG.ToString
                End If
            Next
        End If
    End Sub

    Private Sub FrmANALOGinport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub

    Private Sub FrmANALOGinport_LocationChanged(sender As Object, e As System.EventArgs) Handles MyBase.LocationChanged
        ' Moves made before the form is visible, such as the restore during load, are not saved.
        If Visible Then
            My.Settings.frmLOCATION_ANALOG_INPORT = Location
        End If
    End Sub

    Private Sub CmdCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles cmdCANCEL.Click
        ' The timer is stopped first so it does not tick against disposed controls.
        Timer1.Enabled = False
        Dispose()
    End Sub
End Class
