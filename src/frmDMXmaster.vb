''' <summary>
''' Shows a fader for the DMX master level and keeps it in step with DMXFACEconsole.DMXface. On
''' load, the fader is set from the device status without raising an event. Fader moves store the
''' value and set NEW_VALUE. Every 100 ms, the timer sends a pending value to the device, or else
''' adopts any device value that has changed, so changes made outside this form show on the fader.
''' </summary>
Public Class frmDMXmaster
  Dim DMX_MASTER_VALUE As Byte
  Dim NEW_VALUE As Boolean
  Dim FORM_SHOWN As Boolean = False

  Private Sub FdrDMXmaster_Load(sender As Object, e As EventArgs) Handles fdrDMXmaster.Load
    DMX_MASTER_VALUE = DMXFACEconsole.DMXface.STATUS.DMX_MASTER
    NEW_VALUE = False
    fdrDMXmaster.SET_VALUE_NOEVENT(CInt(DMX_MASTER_VALUE))   'NO EVENT
    Call SHOWvalue(DMX_MASTER_VALUE)
    Timer1.Interval = 100
    Timer1.Enabled = True
  End Sub

  Private Sub FrmDMXmaster_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    FORM_SHOWN = True
  End Sub

  Private Sub FdrDMXmaster_ValueChanged(Sender As Object, e As EventArgs) Handles fdrDMXmaster.ValueChanged
    If DMX_MASTER_VALUE <> fdrDMXmaster.Value Then
      ' Masking with 255 keeps the value within Byte range before CByte.
      DMX_MASTER_VALUE = CByte(fdrDMXmaster.Value And 255)
      NEW_VALUE = True
      Call SHOWvalue(DMX_MASTER_VALUE)
    End If
  End Sub

  Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
    ' A pending local change takes priority, and the device value is read only when nothing is
    ' waiting to be sent.
    If Not NEW_VALUE Then
      If DMX_MASTER_VALUE <> DMXFACEconsole.DMXface.STATUS.DMX_MASTER Then
        DMX_MASTER_VALUE = DMXFACEconsole.DMXface.STATUS.DMX_MASTER
        fdrDMXmaster.SET_VALUE_NOEVENT(DMXFACEconsole.DMXface.STATUS.DMX_MASTER)
        Call SHOWvalue(DMXFACEconsole.DMXface.STATUS.DMX_MASTER)
      End If
    Else
      Call DMXFACEconsole.DMXface.SET_DMXMASTER(DMX_MASTER_VALUE)
      NEW_VALUE = False
    End If
  End Sub

  Sub SHOWvalue(ByVal VALUE As Byte)
    ' Percent comes from the fader position, e.g. 128 / 255 * 100 = 50.196, which rounds to 50.2%.
    Dim PERCENT As Single = Math.Round(fdrDMXmaster.Value / 255 * 100, 1)
    If PERCENT < 100 Then
      lbDMXmaster.BackColor = Color.Red
      lbDMXmaster.ForeColor = Color.Black
    Else
      lbDMXmaster.BackColor = Color.Black
      lbDMXmaster.ForeColor = Color.White
    End If
    lbDMXmaster.Text = PERCENT.ToString & "%"
  End Sub

  Private Sub CmdHIDE_Click(sender As Object, e As EventArgs) Handles cmdHIDE.Click
    Timer1.Enabled = False
    ' Before the form is disposed, the master is set back to full, which the label would show as
    ' 100%.
    Call DMXFACEconsole.DMXface.SET_DMXMASTER(255)
    Me.Dispose()
  End Sub

  Private Sub FrmDMXmaster_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
    ' Only moves after the form is shown are saved, so initial placement does not overwrite the
    ' stored location.
    If FORM_SHOWN Then
      My.Forms.FrmDMXFACE.DMX_MASTER_LOCATION = Me.Location
    End If
  End Sub
End Class
