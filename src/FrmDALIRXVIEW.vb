''' <summary>
''' Polls DMXFACEconsole.DMXface.GET_DALIlastRX on a timer while started and appends each accepted
''' response to the text box as a timestamped line of address and data codes. The Start/Stop button
''' toggles the timer, and closing the form turns it off.
''' </summary>
Public Class FrmDALIRXVIEW
    Dim oldresp As String = ""
    Private Sub CmdSTART_Click(sender As System.Object, e As System.EventArgs) Handles cmdSTART.Click
        If cmdSTART.Text = "Start" Then
            Timer1.Enabled = True
            cmdSTART.Text = "Stop"
        Else
            Timer1.Enabled = False
            cmdSTART.Text = "Start"
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim resp As String = ""
        Call DMXFACEconsole.DMXface.GET_DALIlastRX(resp)
        ' Only a response of exactly three characters whose third character is nonzero is shown,
        ' so empty or other-length results are dropped.
        If Len(resp) = 3 Then
            If Not Asc(resp.Chars(2)) = 0 Then
                TXTOUT(resp)
            End If
        End If

    End Sub
    Private Sub TXTOUT(ByVal Text As String)
        ' Mid keeps the first ten characters of the time of day, e.g. "14:03:27.1", and Asc prints
        ' the first and second characters as numeric codes.
        txt.Text = txt.Text & Mid(Now.TimeOfDay.ToString, 1, 10) & " ADR:" & Asc(Text.Chars(0)) & "  DATA:" & Asc(Text.Chars(1))
        txt.Text = txt.Text & vbNewLine

    End Sub

    Private Sub CmdCLR_Click(sender As System.Object, e As System.EventArgs) Handles cmdCLR.Click
        txt.Text = ""
    End Sub

    Private Sub FrmDALIRXVIEW_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub FrmDALIRXVIEW_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer here keeps ticks from polling once the form is closing.
        Timer1.Enabled = False
    End Sub
End Class
