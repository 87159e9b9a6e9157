' Hosts a Windows Media Player control that loads a chosen file and forwards its play-state and
' position changes to the timeline editor referenced in DMXfaceLIB. The form publishes itself in
' DMXfaceLIB.RefToMEDIA_PLAYER when the control gains focus and clears it on closing. The public
' PLAYER_ methods pause, play, stop or seek the control.
Imports WMPLib


Public Class FrmMEDIA_PLAYER

    Private Sub cmdOPENMEDIA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOPENMEDIA.Click
        If DlgFILEOPEN.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim filename$ = DlgFILEOPEN.FileName
            WinMedia.URL = filename
        End If
        ' Runs whether or not a file was chosen, so the control is left stopped instead of
        ' starting the new URL by itself.
        WinMedia.Ctlcontrols.stop()
    End Sub

    Private Sub WinMedia_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinMedia.Enter
        ' The reference stays empty until the control has been entered at least once.
        DMXfaceLIB.RefToMEDIA_PLAYER = Me
    End Sub

    Private Sub FrmMEDIA_PLAYER_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DMXfaceLIB.RefToMEDIA_PLAYER = Nothing

    End Sub


    Private Sub WinMedia_PositionChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PositionChangeEvent) Handles WinMedia.PositionChange

        If Not IsNothing(DMXfaceLIB.RefToTIMELINEeditor) Then
            DMXfaceLIB.RefToTIMELINEeditor.PLAYER_CHANGE_POSITION(e.newPosition)

        End If

    End Sub

    Private Sub WinMedia_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles WinMedia.PlayStateChange


        If Not IsNothing(DMXfaceLIB.RefToTIMELINEeditor) Then

            ' States follow WMPPlayState: 1 (stopped) resets, 2 (paused) and 4 (scan forward)
            ' stop, 3 (playing) starts; any other state is ignored.
            Select Case e.newState

                Case 1
                    DMXfaceLIB.RefToTIMELINEeditor.PLAYER_RESET(False)
                    Exit Sub
                Case 2
                    DMXfaceLIB.RefToTIMELINEeditor.PLAYER_STOP(False)
                    Exit Sub

                Case 3
                    DMXfaceLIB.RefToTIMELINEeditor.PLAYER_START(False)
                    Exit Sub

                Case 4
                    DMXfaceLIB.RefToTIMELINEeditor.PLAYER_STOP(False)
                    Exit Sub

            End Select

        End If

    End Sub

    Public Sub PLAYER_STOP()
        WinMedia.Ctlcontrols.pause()
    End Sub
    Public Sub PLAYER_START()
        WinMedia.Ctlcontrols.play()
    End Sub
    Public Sub PLAYER_RESET()
        WinMedia.Ctlcontrols.stop()
    End Sub

    Public Sub PLAYER_CHANGE_POSITION(ByVal newTIME As Double)
        WinMedia.Ctlcontrols.currentPosition = newTIME
    End Sub

    Private Sub FrmMEDIA_PLAYER_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Keeps fixed margins, so a form 600 pixels high gives a player 557 high and buttons at y
        ' 525.
        WinMedia.Height = Me.Height - 43
        WinMedia.Width = Me.Width - 18
        cmdOPENMEDIA.Location = New System.Drawing.Point(cmdOPENMEDIA.Location.X, Me.Height - 75)
        cmdFULLSCREEN.Location = New System.Drawing.Point(cmdFULLSCREEN.Location.X, Me.Height - 75)
    End Sub

    Private Sub cmdFULLSCREEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFULLSCREEN.Click
        ' Any click made while the media is not playing does nothing.
        If WinMedia.playState = WMPPlayState.wmppsPlaying Then WinMedia.fullScreen = True
    End Sub
End Class
