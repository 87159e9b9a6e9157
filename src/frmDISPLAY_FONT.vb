''' <summary>
''' A font picker dialog. The caller passes in the current font string and a target cell through
''' SETdata. When the form is shown, that font value is decoded into two checkboxes and a selection
''' in one of two lists. OK, or a double-click on either list, encodes the selection back into a
''' font value. It then raises FONT_SELECTED with the matching string and the stored column and row,
''' and disposes the form. The two lists share one index space: the internal list holds indexes 0 to
''' 9, and the external list holds 10 to 37, shifted down by 10.
''' </summary>
Public Class frmDISPLAY_FONT
    Public Event FONT_SELECTED(ByVal FONT_STRING As String, ByVal returnCOL As Integer, ByVal returnROW As Integer)

    ''' <summary>
    ''' Array position equals font index, where 0 means the object's default font.
    ''' </summary>
    Dim fntLIST() As String


    Private Sub FrmDISPLAY_FONT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Bound 37 gives 38 entries; the loops below split them at index 10.
        ReDim fntLIST(37)
        fntLIST(0) = "Use the object´s default font"

        fntLIST(1) = "Font 01 internal 08x16"
        fntLIST(2) = "Font 02 internal 16x32"
        fntLIST(3) = "Font 03 internal 24x48"
        fntLIST(4) = "Font 04 internal 32x64"
        fntLIST(5) = "Font 05 internal 08x32 (LCD Rev.3.80 or higher)"
        fntLIST(6) = "Font 06 internal 16x16 (LCD Rev.3.80 or higher)"
        fntLIST(7) = "Font 07 internal 16x48 (LCD Rev.3.80 or higher)"
        fntLIST(8) = "Font 08 internal 24x32 (LCD Rev.3.80 or higher)"
        fntLIST(9) = "Font 09 reserved       (LCD Rev.3.80 or higher)"

        fntLIST(10) = "Font 10 Arial 08x16"
        fntLIST(11) = "Font 11 Arial 12x24"
        fntLIST(12) = "Font 12 Arial 16x32"
        fntLIST(13) = "Font 13 Arial 24x48"
        fntLIST(14) = "Font 14 Arial 32x64"
        fntLIST(15) = "Font 15 Arial 36x72"
        fntLIST(16) = "Font 16 Arial 48x96"
        fntLIST(17) = "Font 17 Arial 64x128"
        fntLIST(18) = "Font 18 Arial 12x48"
        fntLIST(19) = "Font 19 Arial 24x24"

        fntLIST(20) = "Font 20 Roman 08x16"
        fntLIST(21) = "Font 21 Roman 12x24"
        fntLIST(22) = "Font 22 Roman 16x32"
        fntLIST(23) = "Font 23 Roman 24x48"
        fntLIST(24) = "Font 24 Roman 32x64"
        fntLIST(25) = "Font 25 Roman 36x72"
        fntLIST(26) = "Font 26 Roman 48x96"
        fntLIST(27) = "Font 27 Roman 64x128"
        fntLIST(28) = "Font 28 Roman 12x48"
        fntLIST(29) = "Font 29 Roman 24x24"

        fntLIST(30) = "Font 30 Special 08x16"
        fntLIST(31) = "Font 31 Special 16x32"
        fntLIST(32) = "Font 32 Special 24x48"
        fntLIST(33) = "Font 33 Special 32x64"
        fntLIST(34) = "Font 34 Special 08x32"
        fntLIST(35) = "Font 35 Special 16x16"
        fntLIST(36) = "Font 36 Special 16x48"
        fntLIST(37) = "Font 37 Special 24x32"

        lstFONTinternal.Items.Clear()
        lstFONTexternal.Items.Clear()
        For i As Integer = 0 To 9
            lstFONTinternal.Items.Add(fntLIST(i))
        Next
        For i As Integer = 10 To fntLIST.Count - 1
            lstFONTexternal.Items.Add(fntLIST(i))
        Next
    End Sub

    ''' <summary>
    ''' The column and row are not used here; they are only handed back unchanged through
    ''' FONT_SELECTED.
    ''' </summary>
    Private RETURNcol As Integer
    Private RETURNrow As Integer
    ''' <summary>
    ''' Holds the raw encoded value from SETdata until Shown rewrites it as a list index.
    ''' </summary>
    Private currentFONT As Integer

    ''' <summary>
    ''' Must run before the form is shown, because Shown reads currentFONT; if it is skipped, the
    ''' value stays 0 and the default font is selected.
    ''' </summary>
    Public Sub SETdata(ByVal CURRENTFONTstring As String, ByVal ROW As Integer, ByVal COL As Integer)
        RETURNcol = COL
        RETURNrow = ROW
        currentFONT = DMXfaceLIB.READ_FONT_FROM_STRING(CURRENTFONTstring, 0)
    End Sub


    Private Sub FrmDISPLAY_FONT_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'EVALUATE FONT
        If Not (currentFONT And 16) = 0 Then chkBOLD.Checked = True Else chkBOLD.Checked = False
        If Not (currentFONT And 32) = 0 Then chkTRANSPARENT.Checked = True Else chkTRANSPARENT.Checked = False
        ' Bits 0-3 and 6-7 together carry the index, bit 4 is bold and bit 5 is transparent. For
        ' example, raw 149 gives (149 And 15) = 5 plus (128 >> 2) = 32, so index 37, with bold
        ' set.
        currentFONT = (currentFONT And 15) + ((currentFONT And 192) >> 2)
        'CONVERT FONT TO INDEX(0-37)

        If currentFONT = 0 Then 'DEFAULT font
            chkBOLD.Enabled = False
            chkTRANSPARENT.Enabled = False
            lstFONTinternal.SelectedIndex = 0
            lstFONTexternal.SelectedIndex = -1
        Else
            chkBOLD.Enabled = True
            chkTRANSPARENT.Enabled = True
            If currentFONT < 10 Then 'internal fonts
                lstFONTinternal.SelectedIndex = currentFONT
            Else 'extended fonts
                currentFONT -= 10
                ' An index above 37 selects nothing in the external list.
                If currentFONT < lstFONTexternal.Items.Count Then lstFONTexternal.SelectedIndex = currentFONT
            End If
        End If
    End Sub
    Private Sub CmdOK_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_B.Click, cmdOK_A.Click
        'CONVERT INDEX 0-37 TO A FONT VALUE
        Dim fontVALUE As Integer = 0
        ' The internal list is checked first; if neither list has a selection, the value stays 0,
        ' the default font.
        If lstFONTinternal.SelectedIndex >= 0 Then
            fontVALUE += lstFONTinternal.SelectedIndex
        ElseIf lstFONTexternal.SelectedIndex >= 0 Then
            fontVALUE += lstFONTexternal.SelectedIndex + 10
        End If
        ' Inverse of the decoding in Shown: index 23 gives 7 + (16 << 2) = 71, and bold then adds
        ' 16 to make 87.
        fontVALUE = (fontVALUE And 15) + ((fontVALUE And 48) << 2)
        'EVALUATE CHECKBOXES
        If fontVALUE <> 0 AndAlso chkBOLD.Checked = True Then fontVALUE = fontVALUE Or 16
        ' Bold and transparent flags are applied only to a non-default font, which matches the
        ' checkboxes being disabled for index 0.
        If fontVALUE <> 0 AndAlso chkTRANSPARENT.Checked = True Then fontVALUE = fontVALUE Or 32
        RaiseEvent FONT_SELECTED(DMXfaceLIB.GET_FONT_STRING_FROM_VALUE(fontVALUE), RETURNcol, RETURNrow)
        ' Subscribers run before this line, because RaiseEvent calls handlers synchronously.
        MyBase.Dispose()
    End Sub

    Private Sub LstFONTinternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFONTinternal.Click
        ' Clearing the other list keeps at most one selection, which the OK handler relies on.
        lstFONTexternal.SelectedIndex = -1
        If lstFONTinternal.SelectedIndex = 0 Then
            chkBOLD.Enabled = False
            chkTRANSPARENT.Enabled = False
        Else
            chkBOLD.Enabled = True
            chkTRANSPARENT.Enabled = True
        End If
    End Sub

    Private Sub LstFONTinternal_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFONTinternal.DoubleClick
        lstFONTexternal.SelectedIndex = -1
        ' The OK handler ignores its arguments, so passing Nothing is enough.
        CmdOK_A_Click(Nothing, Nothing)
    End Sub

    Private Sub LstFONTexternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFONTexternal.Click
        lstFONTinternal.SelectedIndex = -1
        ' Every external entry is a non-default font, so both flags are always enabled here.
        chkBOLD.Enabled = True
        chkTRANSPARENT.Enabled = True
    End Sub

    Private Sub LstFONTexternal_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFONTexternal.DoubleClick
        lstFONTinternal.SelectedIndex = -1
        CmdOK_A_Click(Nothing, Nothing)
    End Sub

End Class
