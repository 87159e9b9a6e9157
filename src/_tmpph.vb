Public Class frmPASSWORD
Inherits Form
Public Enum MODE
ENTER_PASSWORT
NEW_PASSWORD
End Enum
Public frmMODE As MODE
Public isOPEN As Boolean
End Class
Public Class frmDATAtranslationSHOW
Inherits Form
Sub SHOW_OBJECTS(l As Object)
End Sub
End Class
Public Class FrmDISPLAY
Inherits Form
Sub REFRESH_LCDPAGE(i As Integer)
End Sub
End Class
Public Class frmDMXpatch
Inherits Form
Sub SHOWFaders()
End Sub
Sub EXTERNAL_SAVE()
End Sub
End Class
