' temporary placeholder so the rest builds; replaced by the real form
Public Class frmDATAtranslationSHOW
Inherits Form
Sub SHOW_OBJECTS(l As Object)
End Sub
End Class
