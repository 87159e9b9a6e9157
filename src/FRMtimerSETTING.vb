''' <summary>
''' Displays the status of eight timers, read-only, in a table of rows. On load, each of four hidden
''' template controls is cloned into eight rows spaced OFFSET pixels apart, and Timer1 is started
''' last. On each tick it polls GET_TIMERstatus and refreshes every row's time, call and music state
''' from the returned string. The window position is restored from settings on load and saved on
''' each move once the form has been shown.
''' </summary>
Public Class FrmTIMERSETTING
    Private myresp As String = ""
    Private lbNAME(7) As Label
    Private lbTIME(7) As Label
    Private lbCALL(7) As Label
    Private chkMUSIC(7) As CheckBox
    ''' <summary>
    ''' Vertical pixel gap between rows: row i sits at the template's Y plus i*20, so row 3 is 60
    ''' pixels lower.
    ''' </summary>
    Const OFFSET As Integer = 20
    
    Private tmrTIME(7) As Integer
    Private tmrCALL(7) As Integer
    Private tmrMUSIC(7) As Integer
    ''' <summary>
    ''' Stays False until Shown fires, so LocationChanged does not write settings while Load is
    ''' still positioning the window.
    ''' </summary>
    Private isSHOWN As Boolean = False
    ''' <summary>
    ''' Character offsets of the three eight-entry blocks in the status string: two-character time
    ''' words from 0, call bytes from 16 and state bytes from 24, ending at 31, which is why the
    ''' tick requires at least 32 characters.
    ''' </summary>
    Private Const RX_POS_TIME As Integer = 0
    Private Const RX_POS_CALL As Integer = 16
    Private Const RX_POS_STATE As Integer = 24
    

    Private Sub FrmTIMERSETTING_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_TIMERS)

        ' The designer controls only supply size, font, colours and base position for the clones.
        dlbNAME.Visible = False
        dlbTIME.Visible = False
        dlbCALL.Visible = False
        dchkMUSIC.Visible = False

        For i As Integer = 0 To 7
            lbNAME(i) = New Label
            With lbNAME(i)
                .Parent = Me
                .Size = dlbNAME.Size
                .Font = dlbNAME.Font
                .Visible = True
                .Location = New Point(dlbNAME.Location.X, dlbNAME.Location.Y + (i * OFFSET))
                .BackColor = dlbNAME.BackColor
                .ForeColor = dlbNAME.ForeColor
                ' Row names come from object numbers &H9000 through &H9007.
                .Text = OBJECTtoTEXT(i + &H9000, False, "", False)
            End With

            lbTIME(i) = New Label
            With lbTIME(i)
                .Parent = Me
                .AutoSize = False
                .Size = dlbTIME.Size
                .Font = dlbTIME.Font
                .Visible = True
                .Location = New Point(dlbTIME.Location.X, dlbTIME.Location.Y + (i * OFFSET))
                .BackColor = dlbTIME.BackColor
                .ForeColor = dlbTIME.ForeColor
            End With

            lbCALL(i) = New Label
            With lbCALL(i)
                .Parent = Me
                .AutoSize = False
                .Size = dlbCALL.Size
                .Font = dlbCALL.Font
                .Visible = True
                .Location = New Point(dlbCALL.Location.X, dlbCALL.Location.Y + (i * OFFSET))
                .BackColor = dlbCALL.BackColor
                .ForeColor = dlbCALL.ForeColor
            End With

            chkMUSIC(i) = New CheckBox
            With chkMUSIC(i)
                .Parent = Me
                .AutoSize = False
                .Size = dchkMUSIC.Size
                .Font = dchkMUSIC.Font
                .Visible = True
                .Location = New Point(dchkMUSIC.Location.X, dchkMUSIC.Location.Y + (i * OFFSET))
                .BackColor = dchkMUSIC.BackColor
                .ForeColor = dchkMUSIC.ForeColor
            End With
        Next
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim respLog As String = ""
        Dim z As Integer = 0

        ' Only a zero result with a long enough string updates the rows; otherwise they keep their
        ' previous contents.
        If DMXFACEconsole.DMXface.GET_TIMERstatus(respLog) = 0 Then
            If respLog.Length >= 32 Then
                For z = 0 To 7
                    tmrTIME(z) = ToWord(respLog, z * 2)
                    tmrCALL(z) = Asc(respLog.Chars(RX_POS_CALL + z))
                    ' Only bit 0 of the state byte is used as the music flag.
                    tmrMUSIC(z) = Asc(respLog.Chars(RX_POS_STATE + z)) And &H1
                    ' Reset every tick so an orange marking from an earlier tick does not stick.
                    chkMUSIC(z).BackColor = System.Drawing.Color.RoyalBlue
                    ' A time of 65535 marks an unused timer, so the call is cleared and the
                    ' checkbox hidden.
                    If tmrTIME(z) = 65535 Then
                        lbTIME(z).Text = "--"
                        lbCALL(z).Text = ""
                        chkMUSIC(z).Visible = False
                    Else
                        ' The value counts 50 ms steps, so dividing by 20 gives seconds: 150 shows
                        ' as "7.5 Sec.".
                        lbTIME(z).Text = Math.Round(tmrTIME(z) / (1000 / 50), 1).ToString & " Sec."
                        If tmrMUSIC(z) > 0 Then
                            chkMUSIC(z).Visible = True
                            chkMUSIC(z).Checked = True
                            ' A time of exactly 1 with the music bit set is shown in orange as
                            ' waiting for a music trigger.
                            If tmrTIME(z) = 1 Then
                                chkMUSIC(z).Text = "wait music trig."
                                chkMUSIC(z).BackColor = System.Drawing.Color.Orange
                            Else
                                chkMUSIC(z).Text = "wait time"
                            End If
                        Else
                            chkMUSIC(z).Visible = True
                            chkMUSIC(z).Checked = False
                            chkMUSIC(z).Text = ""
                        End If
                        ' The raw call byte is mapped to an object number by CallOldToObject, with
                        ' ObjectNr.ALLOFF as its second argument, and then named by the same
                        ' OBJECTtoTEXT used for row names.
                        lbCALL(z).Text = OBJECTtoTEXT(CUShort(CallOldToObject(CByte(tmrCALL(z)), ObjectNr.ALLOFF)), False, "", False)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub FrmTIMERSETTING_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        isSHOWN = True
    End Sub

    Private Sub FrmTIMERSETTING_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        If isSHOWN Then
            My.Settings.frmLOCATION_TIMERS = Me.Location
        End If
    End Sub
End Class
