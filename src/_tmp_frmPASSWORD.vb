' temporary placeholder so the rest builds; replaced by the real form
Public Class frmPASSWORD
Inherits Form
Public Enum MODE
ENTER_PASSWORT
NEW_PASSWORD
End Enum
Public frmMODE As MODE
Public isOPEN As Boolean
End Class
