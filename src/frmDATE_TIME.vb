' Shows and sets a device's real-time clock. A timer polls the clock through GET_RTCtime and
' unpacks the RTC_DATESTRING characters into the date, time, weekday and summertime controls.
' Entering any of those controls stops the timer, so polling cannot overwrite an edit.
' INPUTtoRTCdata then checks the fields, packs them back into RTC_DATESTRING, sends them with
' SET_RTCtime and restarts polling. The PC-time button fills the fields from the local clock
' before making the same write.
Option Explicit On
Public Class frmDATE_TIME
   ''' <summary>
   ''' Starts polling at once, so the fields fill on the first tick.
   ''' </summary>
   Private Sub FrmDATE_TIME_Load(sender As Object, e As EventArgs) Handles Me.Load
      tmrREQUEST.Enabled = True
      GET_TIME()
   End Sub
   Private Sub CmdCLEAR_Click(sender As Object, e As EventArgs)
      GET_TIME()
   End Sub
   Private Sub GET_TIME()
   End Sub
   ''' <summary>
   ''' Stops the timer before disposing, so no further tick runs against the form.
   ''' </summary>
   Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
      tmrREQUEST.Enabled = False
      Me.Dispose()
   End Sub
   Private Sub TmrREQUEST_Tick(sender As Object, e As EventArgs) Handles tmrREQUEST.Tick
      ' The length check guarantees that characters 0 to 6 exist. Character 0 holds seconds, 1
      ' minutes, 2 hours, 3 weekday, 4 day, 5 month and 6 year, and each is shown through
      ' BYTEtoHEX8.
      If (DMXFACEconsole.DMXface.GET_RTCtime() = COMM_ERRORS.OK And DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Length > 7) Then
         Dim st As String = ""
         st = BYTEtoHEX8(CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(4))))
         st = st & "."
         st = st & BYTEtoHEX8(CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(5))))
         st = st & "."
         st = st & BYTEtoHEX8(CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(6))))
         txtDATE.Text = st
         st = BYTEtoHEX8(CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(2))))
         st = st & ":"
         st = st & BYTEtoHEX8(CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(1))))
         st = st & ":"
         st = st & BYTEtoHEX8(CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(0))))
         txtTIME.Text = st
         ' A weekday of 1 to 7 selects combo item 0 to 6, so 3 shows item 2; any other value
         ' blanks the day.
         Dim x As Integer = Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(3))
         If (x <= 0 Or x > 7) Then
            cmbDAY.Text = ""
         Else
            x = x - 1
            cmbDAY.Text = CStr(cmbDAY.Items.Item(x))
         End If
         ' The optional ninth character carries flags. Bit 0 is the summertime setting, and bit 7
         ' (value 128) reports whether summertime is in force, which is shown only for versions
         ' above 5.03.
         If (DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Length = 9) Then
            Dim szx As Byte = CByte(Asc(DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING.Chars(8)))
            If (szx And 1) <> 0 Then chkSUMMERTIME.Checked = True Else chkSUMMERTIME.Checked = False
            If (DMXFACEconsole.DMXface.Version > 5.03F) Then
               If (szx And 128) <> 0 Then
                  lbSUMMER.Text = "Current time is summertime"
               Else
                  lbSUMMER.Text = "Current time is wintertime"
               End If
            Else
               lbSUMMER.Text = ""
            End If

         End If
      Else
         txtDATE.Text = "No data"
         txtTIME.Text = ""
         cmbDAY.Text = ""
         chkSUMMERTIME.Checked = False
      End If
   End Sub
   Private Sub TxtDATE_Enter(sender As Object, e As EventArgs) Handles txtDATE.Enter
      tmrREQUEST.Enabled = False
   End Sub
   Private Sub TxtTIME_Enter(sender As Object, e As EventArgs) Handles txtTIME.Enter
      tmrREQUEST.Enabled = False
   End Sub
   Private Sub CmbDAY_Enter(sender As Object, e As EventArgs) Handles cmbDAY.Enter
      tmrREQUEST.Enabled = False
   End Sub
   Private Sub ChkSUMMERTIME_Enter(sender As Object, e As EventArgs) Handles chkSUMMERTIME.Enter
      tmrREQUEST.Enabled = False
   End Sub
   Private Sub CmdPCtime_Click(sender As Object, e As EventArgs) Handles cmdPCtime.Click
      ' Waits until the second changes, so the copied time starts at a fresh second rather than
      ' partway through one.
      Dim s As Integer = Now.Second
      Do
      Loop Until s <> Now.Second
      txtDATE.Text = Format(DateTime.Now, "dd.MM.yy")
      txtTIME.Text = Format(DateTime.Now, "HH:mm:ss")
      ' DayOfWeek.ToString yields English names such as "Monday", which the uppercase Select in
      ' INPUTtoRTCdata matches.
      cmbDAY.Text = (Now()).DayOfWeek.ToString
      INPUTtoRTCdata()
   End Sub
   Private Sub INPUTtoRTCdata()
      Dim dt() As String
      Dim i As Integer
      Dim dd() As Integer
      ' Colons, dots and commas all count as separators, and ReDim Preserve pads or cuts the parts
      ' to exactly three, so indexes 0 to 2 always exist.
      dt = Replace(Replace(txtDATE.Text.ToUpper.Trim, ":", ","), ".", ",").Split(","c)
      ReDim Preserve dt(2)
      ReDim dd(2)
      For i = 0 To 2
         dd(i) = ToInteger(dt(i), 0, Int32.MaxValue, 0, True)
      Next
      ' Out-of-range parts fall back to the PC's current values; for example, "5.13.24" keeps day
      ' 5 and year 24 but takes the month from Now, and any year above 79 becomes the current
      ' two-digit year.
      If (dd(0) < 1 Or dd(0) > 31) Then dd(0) = Now.Day
      If (dd(1) < 1 Or dd(1) > 12) Then dd(1) = Now.Month
      If (dd(2) < 0 Or dd(2) > 79) Then dd(2) = Now.Year Mod 100
      Dim tt() As String
      Dim z As Integer
      Dim ZZ() As Integer
      tt = Replace(Replace(txtTIME.Text.ToUpper.Trim, ":", ","), ".", ",").Split(","c)
      ReDim Preserve tt(2)
      ReDim ZZ(2)
      For z = 0 To 2
         ZZ(z) = ToInteger(tt(z), 0, Int32.MaxValue, 0, True)
      Next
      If (ZZ(0) < 0 Or ZZ(0) > 23) Then ZZ(0) = Now.Hour
      If (ZZ(1) < 0 Or ZZ(1) > 59) Then ZZ(1) = Now.Minute
      If (ZZ(2) < 0 Or ZZ(2) > 59) Then ZZ(2) = Now.Second
      Dim BB(8) As Byte
      ' Each decimal value is reread as hex, which gives packed BCD: 23 becomes "&H23" and is
      ' stored as byte 35 (0x23). Because every value is below 100, the result fits in a byte.
      BB(0) = CByte(Val("&H" & ZZ(2)))
      BB(1) = CByte(Val("&H" & ZZ(1)))
      BB(2) = CByte(Val("&H" & ZZ(0)))
      Dim DAY As String = cmbDAY.Text.ToUpper.Trim
      ' An unknown or empty day name defaults to 1, the same as Monday.
      Select Case DAY
         Case "MONDAY" : BB(3) = 1
         Case "TUESDAY" : BB(3) = 2
         Case "WEDNESDAY" : BB(3) = 3
         Case "THURSDAY" : BB(3) = 4
         Case "FRIDAY" : BB(3) = 5
         Case "SATURDAY" : BB(3) = 6
         Case "SUNDAY" : BB(3) = 7
         Case Else : BB(3) = 1
      End Select
      BB(4) = CByte(Val("&H" & dd(0)))
      BB(5) = CByte(Val("&H" & dd(1)))
      BB(6) = CByte(Val("&H" & dd(2)))
      BB(7) = 0
      If chkSUMMERTIME.Checked Then BB(8) = 1 Else BB(8) = 0
      ' The nine bytes become characters in order, seconds first, matching the layout the timer
      ' reads.
      DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING = ""
      For i = 0 To BB.Length - 1
         DMXFACEconsole.DMXface.SETUP.RTC_DATESTRING &= Chr(BB(i))
      Next
      DMXFACEconsole.DMXface.SET_RTCtime()
      ' Restarts the polling that focusing a field had stopped.
      tmrREQUEST.Enabled = True
   End Sub
   Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
      INPUTtoRTCdata()
   End Sub
   ''' <summary>
   ''' Stops the timer, so it cannot tick while the form closes.
   ''' </summary>
   Private Sub FrmDATE_TIME_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
      tmrREQUEST.Enabled = False
   End Sub
End Class
