' temporary placeholder so the rest builds; replaced by the real form
Public Class FrmDISPLAY
Inherits Form
Sub REFRESH_LCDPAGE(i As Integer)
End Sub
End Class
