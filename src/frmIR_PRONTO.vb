' Converts a pasted hex code sequence into a byte string of timing values and passes it on through
' the DATACONVERTED event, together with the caller's INDEX. Each hex word is scaled by the
' carrier period, and values too large to fit are coded as 0xF0 plus a coarse count.
#Region " U S I N G "

Imports System
Imports System.ComponentModel.Design
Imports System.Resources
Imports Microsoft.VisualBasic

#End Region

Public Class frmIR_PRONTO

    Dim DATA() As String
    Dim DATAint() As Integer

    Public Event DATACONVERTED(ByVal INDEX As Integer, ByVal retDATA As String)

    Dim DATAout As String
    Public INDEX As Integer

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim x As Integer
        Dim cycletime As Double
        Dim FREQ As Double
        Dim BASETIME As Double
        Dim TIME As Double
        Dim VALUE As Integer
        Dim BREAK As Integer

        txtPRONTO.Text = txtPRONTO.Text.Trim

        If txtPRONTO.Text = "" Then
            Exit Sub
        End If

        ' Space, then semicolon, then comma are tried as separators. A list is accepted only if it
        ' has at least 6 fields.
        DATA = txtPRONTO.Text.Split(" ")
        If DATA.Length < 6 Then
            DATA = txtPRONTO.Text.Split(";")
        End If
        If DATA.Length < 6 Then
            DATA = txtPRONTO.Text.Split(",")
        End If

        If DATA.Length < 6 Then
            MsgBox("Connot convert data")
            Exit Sub
        End If

        ReDim DATAint(DATA.Length)

        For x = 0 To DATA.Length - 1
            ' Each field is read as hex, so "006D" gives 109.
            DATAint(x) = Val("&H" & DATA(x))
        Next x

        ' check first value
        If DATAint(0) <> 0 Then
            MsgBox("Invalid data format")
            Exit Sub
        End If

        ' For a word of 109 this gives about 38029, and FREQ about 2.63e-5. With BASETIME at about
        ' 4.27e-5, TIME comes to about 0.616.
        cycletime = 1000000 / (DATAint(1) * 0.241246)
        FREQ = 1 / cycletime

        BASETIME = 64 / (1.5 * 1000000) 'MHz * timerPRE = us / reg(BASER)= counter/value

        TIME = FREQ / BASETIME

        ' The sum of words 2 and 3 is doubled to give the number of timing values.
        BREAK = (DATAint(2) + DATAint(3)) * 2

        DATAout = Chr(&H1) & Chr(BREAK)  ' Case Port - allways Port1 m8a final ignoriert

        Try


            ' Values are read from word 4 onward. A short list goes out of range there and is
            ' caught below. For example, 100 gives 62, while 400 gives 247, which is too large, so
            ' it becomes SEC 1 and is coded as 0xF1.
            For x = 1 To BREAK - 1
                VALUE = Math.Round(DATAint(x + 3) * TIME, 0)
                If VALUE >= &HF0 Then
                    Dim SEC As Integer = Math.Round(DATAint(x + 3) * FREQ * 100, 0)
                    If SEC > &HF Then SEC = &HF
                    VALUE = SEC Or &HF0
                End If
                DATAout &= Chr(VALUE)
            Next

            DATAout &= vbNullChar

        Catch

            MsgBox("Problem to convert data")
            Exit Sub

        End Try

        RaiseEvent DATACONVERTED(INDEX, DATAout)

    End Sub

    Private Sub cmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click

        Me.Dispose()

    End Sub
End Class
