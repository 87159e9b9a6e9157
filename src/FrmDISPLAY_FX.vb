''' <summary>
''' Lets the user edit a four-hex-digit effect code for a given row and column. setDATA parses the
''' code and stores the row and column, and the form's Load handler then shows it in the controls,
''' so setDATA has to run before the form is shown. On OK, the controls are re-encoded into a hex
''' string, the BUTTON_OK event returns that string with the same row and column, and the form is
''' disposed.
''' </summary>
Public Class FrmDISPLAY_FX

#Region " own events "

    Public Event BUTTON_OK(ByVal FX_WORD As String, ByVal ROW As Integer, ByVal COL As Integer)

#End Region

    Private FX_WORD As Integer = 0
    Private rROW As Integer = -1
    Private rCOL As Integer = -1

    Private Const FLAG_LEFT As Integer = 16
    Private Const FLAG_RIGHT As Integer = 32
    Private Const FLAG_TOP As Integer = 64
    Private Const FLAG_BOTTOM As Integer = 128

#Region " data setting / properties "

    ''' <summary>
    ''' Parses the string as hexadecimal. A null, blank or unparsable string, or one too large for
    ''' an Integer, leaves FX_WORD at 0.
    ''' </summary>
    Public Sub setDATA(ByVal FX_STRING As String, ByVal ROW As Integer, ByVal COL As Integer)
        rROW = ROW
        rCOL = COL
        FX_WORD = 0
        If Not IsNothing(FX_STRING) Then
            FX_STRING = FX_STRING.ToUpper.Trim
            If FX_STRING <> "" Then
                Try
                    FX_WORD = CInt(Convert.ToUInt32(FX_STRING, 16))
                Catch
                    FX_WORD = 0
                End Try
            End If
        End If
    End Sub


    Private Sub FrmDISPLAY_FX_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        SHOW_DATA()
    End Sub

#End Region

#Region " buttons "

    ''' <summary>
    ''' Zero decodes to 0 for area and colour, with every gradient box cleared and "decrease"
    ''' selected.
    ''' </summary>
    Private Sub cmdRESETFX_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdRESETFX.Click
        FX_WORD = 0
        SHOW_DATA()
    End Sub

#End Region

#Region " switches "

    ''' <summary>
    ''' Each click sets the other radio button to the opposite state, so exactly one stays checked.
    ''' </summary>
    Private Sub rbDECREASEcolor_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rbDECREASEcolor.Click
        rbINCREASEcolor.Checked = Not rbDECREASEcolor.Checked
    End Sub

    Private Sub rbINCREASEcolor_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rbINCREASEcolor.Click
        rbDECREASEcolor.Checked = Not rbINCREASEcolor.Checked
    End Sub

#End Region

#Region " OK "

    ''' <summary>
    ''' The low byte holds colour percent 0–100, plus 128 for "increase". The high byte holds
    ''' area/10 plus the gradient flags. Example: colour 50 with increase gives 178 (&amp;HB2), and
    ''' area 70 with left gives 7 Or 16 = &amp;H17, so the result is &amp;H17B2, or "17B2".
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdOK.Click
        FX_WORD = 0
        Dim iVALUE As Integer = CInt(Math.Max(0, Math.Min(100, Val(txtCOLOR.Text))))
        If iVALUE < 0 Then iVALUE = 0
        If iVALUE > 100 Then iVALUE = 100
        If rbINCREASEcolor.Checked Then iVALUE = iVALUE Or FLAG_BOTTOM
        FX_WORD = iVALUE
        iVALUE = CInt(Math.Max(0, Math.Min(100, Val(txtAREA.Text))))
        If iVALUE < 0 Then iVALUE = 0
        If iVALUE > 100 Then iVALUE = 100
        ' CInt rounds halves to even, so 45 becomes 4 and 55 becomes 6.
        iVALUE = CInt(iVALUE / 10)
        If chkGRADIENTleft.Checked Then iVALUE = iVALUE Or FLAG_LEFT
        If chkGRADIENTright.Checked Then iVALUE = iVALUE Or FLAG_RIGHT
        If chkGRADIENTtop.Checked Then iVALUE = iVALUE Or FLAG_TOP
        If chkGRADIENTbottom.Checked Then iVALUE = iVALUE Or FLAG_BOTTOM
        FX_WORD += iVALUE << 8
        Dim FX_STRING As String = ""
        ' An all-zero word is returned as an empty string rather than "0000".
        If FX_WORD > 0 Then FX_STRING = Hex(FX_WORD).PadLeft(4, "0"c)
        RaiseEvent BUTTON_OK(FX_STRING, rROW, rCOL)
        MyBase.Dispose()
    End Sub

#End Region

#Region " show FX "

    Private AREA As Integer
    Private FLAGS As Integer
    Private COLORPROZ As Integer
    Private COLORDEC As Boolean

    ''' <summary>
    ''' Decoding caps the area nibble at 10 (shown as 100) and the 7-bit colour at 100. Bit 7 of the
    ''' low byte selects "increase".
    ''' </summary>
    Private Sub SHOW_DATA()
        AREA = FX_WORD >> 8 And &HF
        If AREA > 10 Then AREA = 10
        AREA *= 10
        FLAGS = FX_WORD >> 8 And &HF0
        COLORPROZ = FX_WORD And &H7F
        If COLORPROZ > 100 Then COLORPROZ = 100
        COLORDEC = True
        If (FX_WORD And FLAG_BOTTOM) <> 0 Then COLORDEC = False
        txtAREA.Text = AREA.ToString
        txtCOLOR.Text = COLORPROZ.ToString
        chkGRADIENTleft.Checked = (FLAGS And FLAG_LEFT) <> 0
        chkGRADIENTright.Checked = (FLAGS And FLAG_RIGHT) <> 0
        chkGRADIENTtop.Checked = (FLAGS And FLAG_TOP) <> 0
        chkGRADIENTbottom.Checked = (FLAGS And FLAG_BOTTOM) <> 0
        rbDECREASEcolor.Checked = COLORDEC
        rbINCREASEcolor.Checked = Not COLORDEC
    End Sub

#End Region


End Class
