Partial Class FrmTRIGGERnew
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents pnlTRIGGERNAME As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtTRGname As System.Windows.Forms.TextBox
    Friend WithEvents pnlMAIN As System.Windows.Forms.Panel
    Friend WithEvents grpOVERIEW As System.Windows.Forms.GroupBox
    Friend WithEvents lstOVERVIEW As System.Windows.Forms.ListBox
    Friend WithEvents chkINPORTon As System.Windows.Forms.CheckBox
    Friend WithEvents txtIRCODE As System.Windows.Forms.TextBox
    Friend WithEvents txtDALIadr As System.Windows.Forms.TextBox
    Friend WithEvents txtDALIbyte As System.Windows.Forms.TextBox
    Friend WithEvents rbDATENHÖHER As System.Windows.Forms.RadioButton
    Friend WithEvents rbDATAGLEICH As System.Windows.Forms.RadioButton
    Friend WithEvents cmdRXVIEW As System.Windows.Forms.Button
    Friend WithEvents chkTIMERenabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkIRrepitition As System.Windows.Forms.CheckBox
    Friend WithEvents chkINPORToff As System.Windows.Forms.CheckBox
    Friend WithEvents chkSERIALPORT2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSERIALPORT1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkWILDCARD As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOCKET2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdHEXMODEonoff As System.Windows.Forms.Button
    Friend WithEvents chkLONGER_RX As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPASTE As System.Windows.Forms.Button
    Friend WithEvents cmdCOPY As System.Windows.Forms.Button
    Friend WithEvents pnlCALLS As System.Windows.Forms.GroupBox
    Friend WithEvents txtCALL4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCALL3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCALL2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCALL1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdTEST As System.Windows.Forms.Button
    Friend WithEvents cmdCLEARszenes As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkSOCKET6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOCKET5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOCKET4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOCKET3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOCKET7 As System.Windows.Forms.CheckBox
    Friend WithEvents lstTRIGGER As System.Windows.Forms.ListBox
End Class
