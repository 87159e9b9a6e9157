Public Class frmDATAtranslationSHOW
    ' show selected objects: the channels of a datatable with their value and the text the table
    ' gives them, read from the DMXface while the window is open
    Private lbNAME() As Label
    Private txtVALUE() As TextBox
    Private txtTEXT() As TextBox
    Private OBJNR() As UShort
    Const offset As Integer = 24

    Public Sub SHOW_OBJECTS(ByVal LIST As ListBox)
        Dim currentY As Integer = dlbNAME.Location.Y
        ReDim lbNAME(LIST.Items.Count - 1)
        ReDim txtVALUE(LIST.Items.Count - 1)
        ReDim txtTEXT(LIST.Items.Count - 1)
        ReDim OBJNR(LIST.Items.Count - 1)

        For i As Integer = 0 To LIST.Items.Count - 1
            ' The list holds the object texts, as FrmDATAtranslation shows them.
            Dim ITEM As String = LIST.Items(i).ToString
            OBJNR(i) = TEXTtoOBJECT(ITEM, Nothing, "", Nothing, "", False)
            lbNAME(i) = New Label
            CopyLABEL(dlbNAME, lbNAME(i), dlbNAME.Parent, i.ToString, ITEM)
            lbNAME(i).Location = New Point(dlbNAME.Location.X, currentY)
            txtVALUE(i) = New TextBox
            CopyTEXTBOX(dtxtVALUE, txtVALUE(i), dtxtVALUE.Parent, i.ToString, "")
            txtVALUE(i).Location = New Point(dtxtVALUE.Location.X, currentY)
            txtTEXT(i) = New TextBox
            CopyTEXTBOX(dtxtTEXT, txtTEXT(i), dtxtTEXT.Parent, i.ToString, "")
            txtTEXT(i).Location = New Point(dtxtTEXT.Location.X, currentY)
            currentY += offset
        Next
        READ_VALUES()
        Timer1.Enabled = True
    End Sub

    Private Sub READ_VALUES()
        Dim VALUE As Integer
        Dim TEXT As String
        For i As Integer = 0 To OBJNR.Length - 1
            ' 65535 is no object; a failed read leaves the last value shown.
            If OBJNR(i) <> 65535 Then
                VALUE = 0
                TEXT = ""
                If DMXFACEconsole.DMXface.GET_OBJECTwithTableConversion(OBJNR(i), VALUE, TEXT) = COMM_ERRORS.OK Then
                    txtVALUE(i).Text = VALUE.ToString
                    txtTEXT(i).Text = TEXT
                End If
            End If
        Next
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        READ_VALUES()
    End Sub

    Private Sub FrmDATAtranslationSHOW_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
        Timer1.Enabled = False
        Dispose()
    End Sub
End Class
