' Stand-in for the outside fader control SPaL_FADERcontrol.FADERobject, which can't be had here.
' Written from its callers: a vertical fader that draws its track and knob at Value, and changes
' Value (raising ValueChanged) when it is clicked or dragged.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Namespace SPaL_FADERcontrol
    Public Class FADERobject
        Inherits UserControl

        Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Private _value As Integer
        Private _min As Integer = 0
        Private _max As Integer = 255
        Private Const KNOB_HEIGHT As Integer = 16

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Minimum As Integer
            Get
                Return _min
            End Get
            Set(value As Integer)
                _min = value
                If _value < _min Then _value = _min
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _max
            End Get
            Set(value As Integer)
                _max = value
                If _value > _max Then _value = _max
                Invalidate()
            End Set
        End Property

        ''' <summary>Refuses a value outside Minimum..Maximum with an ArgumentOutOfRangeException.</summary>
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                If value < _min OrElse value > _max Then Throw New ArgumentOutOfRangeException("Value")
                If value = _value Then Return
                _value = value
                Invalidate()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub SET_VALUE_NOEVENT(ByVal newValue As Integer)
            _value = Math.Max(_min, Math.Min(_max, newValue))
            Invalidate()
        End Sub

        Private Function TrackTop() As Integer
            Return KNOB_HEIGHT \ 2
        End Function

        Private Function TrackLength() As Integer
            Return Math.Max(1, Height - KNOB_HEIGHT)
        End Function

        Private Function ValueToY(ByVal v As Integer) As Integer
            If _max = _min Then Return TrackTop()
            Return TrackTop() + CInt((_max - v) * TrackLength() / (_max - _min))
        End Function

        Private Function YToValue(ByVal y As Integer) As Integer
            Dim pos As Double = (y - TrackTop()) / TrackLength()
            pos = Math.Max(0, Math.Min(1, pos))
            Return _max - CInt(Math.Round(pos * (_max - _min)))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim cx As Integer = Width \ 2
            e.Graphics.FillRectangle(Brushes.DimGray, cx - 2, TrackTop(), 4, TrackLength())
            Dim ky As Integer = ValueToY(_value)
            Dim knob As New Rectangle(2, ky - KNOB_HEIGHT \ 2, Math.Max(4, Width - 4), KNOB_HEIGHT)
            e.Graphics.FillRectangle(Brushes.Silver, knob)
            e.Graphics.DrawRectangle(Pens.DimGray, knob)
            e.Graphics.DrawLine(Pens.Black, knob.Left, ky, knob.Right, ky)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Value = YToValue(e.Y)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Value = YToValue(e.Y)
            MyBase.OnMouseMove(e)
        End Sub

        ' Released (after its Click handlers ran): draws itself anew, as the control does.
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Invalidate()
        End Sub
    End Class
End Namespace
