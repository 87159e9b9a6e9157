' Implements a fader control on FADERobject that draws its Text vertically in yellow near its
' right edge, with font size and offset picked from the control height. VALUE_FORCED clamps a
' value to 0..255 and holds it as pending. The next paint writes it into the base Value and clears
' it. A text change forces a repaint.
Imports System.Windows.Forms
Imports System.Drawing
Public Class SPaLFADER
    Inherits SPaL_FADERcontrol.FADERobject

    Dim topTEXT As String
    Dim bottTEXT As String

    Sub New()
        BackColor = Color.Transparent
        topTEXT = ""
        bottTEXT = ""

    End Sub
    ''' <summary>
    ''' A value of -1 means no forced value is pending.
    ''' </summary>
    Private FORCE_VALUE As Integer = -1
    WriteOnly Property VALUE_FORCED()
        Set(ByVal Value)
            ' Clamping keeps the value in 0..255, e.g. 300 becomes 255 and -5 becomes 0.
            If Value < 0 Then Value = 0
            If Value > 255 Then Value = 255
            FORCE_VALUE = CInt(Value)
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' A pending value is applied once, then reset to -1 so later paints leave Value alone.
        If FORCE_VALUE >= 0 Then
            MyBase.Value = FORCE_VALUE
            FORCE_VALUE = -1
        End If
        Dim fdf As New StringFormat()
        fdf.FormatFlags = StringFormatFlags.DirectionVertical
        Dim y As Integer = Height
        Dim letterfont As Font
        Dim textoffset As Integer
        ' Height up to 250 uses 10pt with offset 18, below 300 uses 11pt with offset 22, otherwise
        ' 12pt with offset 26. For example, height 280 and width 60 place the text at x = 38.
        If y <= 250 Then
            letterfont = New Font("Arial", 10)

            textoffset = 18
        ElseIf y < 300 Then
            letterfont = New Font("Arial", 11)

            textoffset = 22

        Else

            letterfont = New Font("Arial", 12)

            textoffset = 26

        End If
        e.Graphics.DrawString(Text, letterfont, Brushes.Yellow, Width - textoffset, 20, fdf)
        letterfont.Dispose()
        fdf.Dispose()

        MyBase.OnPaint(e)


    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        Invalidate()
        MyBase.OnTextChanged(e)
    End Sub

End Class
