' temporary placeholders so the rest builds while the real members are written (lcd); removed as they land
Partial Public Class ClsDMXface
Sub LCD_SEND_SHUTUP(ms As Integer)
End Sub
Function LOAD_LCDpage(i As Integer) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function SAVE_LCDPAGE(i As Integer) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Sub COPY_LCDPAGE(a As Integer, b As Integer)
End Sub
Sub COPY_TIMELINE(a As Integer, b As Integer)
End Sub
Function LOAD_LCDPAGE_TEXTS() As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function LOAD_TIMELINE_TEXTS() As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function SAVE_TIMELINE_TEXTS() As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function SAVE_LCDPAGE_TEXT(i As Integer, s As String) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function SAVE_TIMELINE_TEXT(i As Integer, s As String) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function CreateSetupStringFromLcdPage(p As Object, b As Boolean) As String
Return ""
End Function
Function CreateSetupStringFromTimeline(p As Object, b As Boolean) As String
Return ""
End Function
Function CreateLcdPagefromSetupString(ByRef s As String, ByRef i As Integer, p As Object, ByRef t As String) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Function CreateTimelineFromSetupString(ByRef s As String, ByRef i As Integer, p As Object, ByRef t As String) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
Sub TIMELINE_START(i As Integer)
End Sub
Sub TIMELINE_STOP()
End Sub
Sub TIMELINE_RESET()
End Sub
Sub TIMELINE_SETTIME(i As Integer)
End Sub
Function TIMELINE_GETTIME(ByRef a As Integer, ByRef b As Integer, ByRef c As Integer) As COMM_ERRORS
Return COMM_ERRORS.OK
End Function
End Class
