Public Class frmPASSWORD

    Public Enum MODE
        ENTER_PASSWORT      ' unit answered "V" with "PASSWD": send its password
        NEW_PASSWORD        ' set a new password on the unit, empty removes it
    End Enum

    Public frmMODE As MODE = MODE.ENTER_PASSWORT
    ''' <summary>
    ''' True from Load until the form closes; the main timer drops its reference once it is False.
    ''' </summary>
    Public isOPEN As Boolean = False

    Private Sub FrmPASSWORD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        isOPEN = True
        lbINFO.Text = ""
        If frmMODE = MODE.NEW_PASSWORD Then
            ' Opened from the menu without a location: place it at the mouse.
            Me.Location = New Point(MousePosition.X, MousePosition.Y)
            Me.Text = "Set / remove password"
            lbLABEL.Text = "New password (empty = no password)"
        Else
            Me.Text = "Password required"
            lbLABEL.Text = "The DMXface is locked, enter its password"
            txtPASSWORD.UseSystemPasswordChar = True
        End If
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim RET As COMM_ERRORS
        If frmMODE = MODE.NEW_PASSWORD Then
            RET = DMXFACEconsole.DMXface.SAVE_PASSWORD(txtPASSWORD.Text)
        Else
            RET = DMXFACEconsole.DMXface.SEND_PASSWORD(txtPASSWORD.Text)
        End If
        Select Case RET
            Case COMM_ERRORS.OK
                ' Entered: the unit is unlocked, the main timer's next "V" gets the identification
                ' and loads the data. New: the password is set (or removed).
                Close()
            Case COMM_ERRORS.PASSWORD_REQUIRED
                lbINFO.Text = "Wrong password, the DMXface stays locked"
                txtPASSWORD.SelectAll()
                txtPASSWORD.Focus()
            Case Else
                lbINFO.Text = "Communication error: " & RET.ToString
        End Select
    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
        Close()
    End Sub

    Private Sub FrmPASSWORD_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        isOPEN = False
    End Sub

End Class
