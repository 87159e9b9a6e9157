Public Class frmTEXTinput
    Const TIMEclose As Int32 = 15000

    Event INPUT_DONE(ByVal newTEXT As String, ByVal OBJNR As UInt16, ByVal Cancelled As Boolean) '     Apply new text to target

    Dim BUFF_OBJNR As Int32
    Dim LOCx, LOCy As Int32

    Public Sub New(ByVal FORMtext As String, ByVal TEXTlabel As String, ByVal OBJNR As UInt16, Optional ByVal TEXTdefault As String = "")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        BUFF_OBJNR = OBJNR
        LOCx = MousePosition.X
        LOCy = MousePosition.Y
        ' Only the vertical position is checked, against the primary screen: y 1000, height 110,
        ' area 1040 gives 1135 > 1040, so y = 1040 - 50 - 110 = 880.
        If LOCy + Me.Height + 25 > Screen.PrimaryScreen.WorkingArea.Height Then ' wenn kein Platz für Fenster unterhalb Orgin, nach oben ausrichten
            LOCy = Screen.PrimaryScreen.WorkingArea.Height - 50 - Me.Height
        Else
            LOCy += 25
        End If
        Me.Text = FORMtext
        lbLABEL.Text = TEXTlabel
        If TEXTdefault <> "" Then txtINPUT.Text = TEXTdefault
        Timer1.Interval = TIMEclose
        Timer1.Enabled = True           ' start timer close
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click    ' Button OK
        ' Raises the result but leaves the form open; the receiver must close it.
        RaiseEvent INPUT_DONE(txtINPUT.Text, BUFF_OBJNR, False)
    End Sub

    Private Sub CmdCLEAR_Click(sender As Object, e As EventArgs) Handles cmdCLEAR.Click
        txtINPUT.Text = ""
    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click    ' Button ESC, Menue Eingabe terminieren
        ' Closes without raising INPUT_DONE, so Cancelled is never True from this form.
        Dispose()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dispose()
    End Sub

    Private Sub FrmTEXTinput_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False              ' stop timer for close input window
    End Sub

    Private Sub FrmTEXTinput_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Any key restarts the 15 s idle countdown; KeyPreview lets the form see keys typed into
        ' the text box.
        Timer1.Enabled = False              ' stop timer close
        Timer1.Interval = TIMEclose
        Timer1.Enabled = True
        Select Case e.KeyCode
            Case 13     ' return
                RaiseEvent INPUT_DONE(txtINPUT.Text, BUFF_OBJNR, False)
            Case Keys.Escape
                Dispose()
        End Select
    End Sub

    Private Sub FrmTEXTinput_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Location = New Point(LOCx, LOCy)
        txtINPUT.Focus()
    End Sub

End Class
