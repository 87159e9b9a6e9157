' temporary placeholder so the rest builds; replaced by the real form
Public Class frmDMXpatch
Inherits Form
Sub SHOWFaders()
End Sub
Sub EXTERNAL_SAVE()
End Sub
End Class
