' Declares the form's enums: a private scene action (load, save, link) and a public close choice
' (trigger, program, all).
Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Private Enum AKTIONEN
        LOAD_SCENE = 0
        SAVE_SCENE = 1
        LINK_SCENE = 2
    End Enum

    Public Enum CLOSEoption
        CLOSE_TRIGGERonly = 0
        CLOSE_PROGRAMonly = 1
        CLOSE_ALL = 2
    End Enum

#End Region
End Class
