' Defines a label-based scene button and a vertical-text label. The button draws three things: the
' scene text in yellow at the top, its own Text right-aligned in the bottom-right corner, and a
' strip of up to nine status cells along the bottom edge. Eight cells show the timer bits and the
' ninth shows the send-sequence flag. Its background is managed in three modes: a fixed colour, a
' locked colour that blocks temporary colouring, and a temporary colour that a 500 ms timer turns
' back to COLORdefault. OnResize chooses fonts and the layout metrics that OnPaint uses, according
' to the control's height.
Imports System.Drawing
Imports System.Windows.Forms
Public Class SCENEbutton
    Inherits System.Windows.Forms.Label
    '========================================================
    Public Event CLICKED(ByVal sender As Object)
    ''' <summary>
    ''' Both events pass the button itself; MOUSE fires on hover and CLICKED on click.
    ''' </summary>
    Public Event MOUSE(ByVal sender As Object)
    Private myINDEX As Integer
    Private WithEvents MyTIMER As System.Windows.Forms.Timer
    Private COLORdefault As Color = Color.DarkSlateGray
    Private TIMERnumber As Integer
    Private TIMERaction As Integer
    Private SEQUENCEsend As Integer
    Private SCENE_TEXT As String
    Private SCENE_TEXT_FONT As Font
    Private NUMMER_FONT As Font
    Private NUMMER_EINRÜCKUNG As Integer
    Private AREA_PIXEL_UNTEN As Integer
    Private TIMER_REGISTER As Integer
    Private TIMER_FLAG As Boolean
    ''' <summary>
    ''' When True, SetTempColor is ignored; SetLockedColor sets this flag and SetFixColor clears it.
    ''' </summary>
    Private LOCK_TEMP_COLORING As Boolean ' kein timer wenn true

    ''' <summary>
    ''' The initial fonts and a 15-pixel number indent hold only until the first OnResize replaces
    ''' them. The timer is created disabled, and its interval is set in SetTempColor.
    ''' </summary>
    Public Sub New(ByVal INDEX As Integer)
        myINDEX = INDEX
        SCENE_TEXT_FONT = New Drawing.Font("Arial", 6.5)
        NUMMER_FONT = New Drawing.Font("Arial", 6.5, FontStyle.Bold)
        AREA_PIXEL_UNTEN = 10
        NUMMER_EINRÜCKUNG = 15
        '
        TIMER_REGISTER = 0
        TIMER_FLAG = False
        MyTIMER = New Timer
        MyTIMER.Enabled = False
    End Sub

    Public WriteOnly Property SetText As String
        Set(ByVal value As String)
            SCENE_TEXT = value
            ' Invalidate forces OnPaint to redraw with the new text.
            Me.Invalidate()
        End Set
    End Property

    Public Property SetDefaultColor As Color
        Set(ByVal value As Color)
            COLORdefault = value
        End Set
        Get
            Return COLORdefault
        End Get
    End Property

    ''' <summary>
    ''' A bit mask: bit n set makes status cell n coloured instead of black. SHOWtimerACTION's
    ''' matching bit chooses green or red.
    ''' </summary>
    Public Property SHOWtimerNUMBER As Integer
        Set(ByVal value As Integer)
            TIMERnumber = value
        End Set
        Get
            Return TIMERnumber
        End Get
    End Property

    Public Property SHOWtimerACTION As Integer
        Set(ByVal value As Integer)
            TIMERaction = value
        End Set
        Get
            Return TIMERaction
        End Get
    End Property

    Public Property SHOWsendSEQUENCE As Integer
        Set(ByVal value As Integer)
            SEQUENCEsend = value
        End Set
        Get
            Return SEQUENCEsend
        End Get
    End Property

    Private Sub LblNUMMER_MouseHover() Handles Me.MouseHover
        RaiseEvent MOUSE(Me)
    End Sub

    Private Sub _CLICK() Handles Me.Click
        RaiseEvent CLICKED(Me)
    End Sub
    ' zum einstellen lock der farbe
    Public WriteOnly Property SetLockedColor As Color
        Set(ByVal value As Color)
            ' The timer is stopped so that a pending temporary colour cannot overwrite this one.
            ' The colour and the lock flag change only when the control is visible and the colour
            ' actually differs.
            MyTIMER.Enabled = False
            If (Not Me.Visible = False) Then
                If (Not Me.BackColor = value) Then
                    Me.BackColor = value
                    LOCK_TEMP_COLORING = True
                End If
            End If
        End Set
    End Property
    ' Zum setzen der Farbe nicht standard
    Public WriteOnly Property SetFixColor As Color
        Set(ByVal value As Color)
            ' Same as SetLockedColor, except that it re-allows temporary colouring.
            MyTIMER.Enabled = False
            If (Not Me.Visible = False) Then
                If (Not Me.BackColor = value) Then
                    Me.BackColor = value
                    LOCK_TEMP_COLORING = False
                End If
            End If
        End Set
    End Property

    Public WriteOnly Property SetTempColor As Color
        Set(ByVal value As Color)
            ' nur wenn erlauibt
            If LOCK_TEMP_COLORING = False Then
                ' Restarting the timer on every call means repeated temporary colours extend the
                ' 500 ms window rather than adding to it.
                MyTIMER.Enabled = False
                MyTIMER.Interval = 500
                MyTIMER.Enabled = True
                If (Not Me.Visible = False) Then
                    If (Not Me.BackColor = value) Then
                        Me.BackColor = value
                    End If
                End If
            End If
        End Set
    End Property

    Public Property ColorLockStatus As Boolean
        Set(ByVal value As Boolean)
            LOCK_TEMP_COLORING = value
        End Set
        Get
            Return LOCK_TEMP_COLORING
        End Get
    End Property

    ''' <summary>
    ''' A single tick reverts the button to COLORdefault and stops the timer, so the temporary
    ''' colour lasts one interval.
    ''' </summary>
    Private Sub MYTIMER_TICK() Handles MyTIMER.Tick
        MyTIMER.Enabled = False
        Me.BackColor = COLORdefault
    End Sub
    ''' <summary>
    ''' Interpolates each channel linearly, with Percent clamped to the range 0 to 100 by the early
    ''' returns. Example: from (0,0,0) to (200,100,40) at 25 gives (50,25,10). FromArgb with three
    ''' values returns an opaque colour.
    ''' </summary>
    Public Function MIXcolor(ByVal FromColor As Color, ByVal ToColor As Color, ByVal Percent As Integer) As Color
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer
        ' Verçündern keine farbe benötigt
        If Percent <= 0 Then
            Return FromColor
        ElseIf Percent >= 100 Then
            Return ToColor
        Else
            red = ((CInt(ToColor.R) - FromColor.R) * Percent / 100) + FromColor.R
            green = ToColor.G
            green = green - FromColor.G
            green = (green * Percent / 100) + FromColor.G
            blue = ToColor.B
            blue = blue - FromColor.B
            blue = (blue * Percent / 100) + FromColor.B
            Return Color.FromArgb(red, green, blue)
        End If
    End Function
    '------------------------------------------------------------------------
    ' diese funktion schaut nach zeichen buttongröße und passt sie an
    '------------------------------------------------------------------------
    Protected Overrides Sub OnResize(e As EventArgs)
        ' The old fonts are disposed before they are replaced. Heights of 40 or less, 41 to 47,
        ' and above 47 choose 6.5, 8 and 10 pt, with matching bottom-strip heights and number
        ' indents.
        MyBase.OnResize(e)
        If SCENE_TEXT_FONT IsNot Nothing Then SCENE_TEXT_FONT.Dispose()
        If NUMMER_FONT IsNot Nothing Then NUMMER_FONT.Dispose()
        Select Case Me.Height

            Case Is <= 40
                SCENE_TEXT_FONT = New Drawing.Font("Arial", 6.5)
                NUMMER_FONT = New Drawing.Font("Arial", 6.5, FontStyle.Bold)
                AREA_PIXEL_UNTEN = 10
                NUMMER_EINRÜCKUNG = 18
            Case 41 To 47
                SCENE_TEXT_FONT = New Drawing.Font("Arial", 8)
                NUMMER_FONT = New Drawing.Font("Arial", 8, FontStyle.Bold)
                AREA_PIXEL_UNTEN = 12
                NUMMER_EINRÜCKUNG = 22
            Case Else
                SCENE_TEXT_FONT = New Drawing.Font("Arial", 10)
                NUMMER_FONT = New Drawing.Font("Arial", 10, FontStyle.Bold)
                AREA_PIXEL_UNTEN = 14
                NUMMER_EINRÜCKUNG = 26
        End Select
    End Sub
    '------------------------------------------------------------------------
    ' Text zeichnen
    '------------------------------------------------------------------------
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim rec1 As RectangleF
        Dim stringformate As New StringFormat
        ' nummer zeichnen
        rec1 = New RectangleF(Me.Width - NUMMER_EINRÜCKUNG, Me.Height - AREA_PIXEL_UNTEN, NUMMER_EINRÜCKUNG, AREA_PIXEL_UNTEN)
        ' The number sits in a box NUMMER_EINRÜCKUNG wide at the bottom-right; right-to-left
        ' direction makes Near alignment hug the right edge.
        stringformate.Alignment = StringAlignment.Near
        stringformate.FormatFlags = StringFormatFlags.DirectionRightToLeft
        e.Graphics.DrawString(Me.Text, NUMMER_FONT, Brushes.White, rec1, stringformate)
        stringformate.Dispose()
        ' Zeichnen
        Dim rec2 As New RectangleF(1, 1, Me.Width - 1, Me.Height - (AREA_PIXEL_UNTEN + 1))
        e.Graphics.DrawString(SCENE_TEXT, SCENE_TEXT_FONT, Brushes.Yellow, rec2)
        ' anzeigen das eine Szene getimert ist
        Dim Pixelläge As Integer = Me.Width - NUMMER_EINRÜCKUNG
        ' The width left of the number is split into nine cells. Integer assignment rounds the
        ' result: width 80 with indent 22 gives 58/9 ≈ 6.44, so each cell is 6 pixels wide.
        Pixelläge = Pixelläge / 9
        Dim PixelHöhe As Integer = AREA_PIXEL_UNTEN - 4
        If TIMERnumber > 0 Then
            Dim wert As Integer
            Dim SolidBrushColor As SolidBrush
            For piont = 0 To 7
                ' Bit piont of TIMERnumber selects cell piont. Example: TIMERnumber 5 and
                ' TIMERaction 4 give cell 0 red, cell 2 green and the other cells black.
                wert = 2 ^ piont
                If (TIMERnumber And wert) Then
                    If (TIMERaction And wert) Then
                        ' Wenn Eingeschaltet Grün
                        SolidBrushColor = New SolidBrush(Color.LightGreen)
                    Else
                        ' Wenn auschalten rot
                        SolidBrushColor = New SolidBrush(Color.Red)
                    End If
                Else
                    SolidBrushColor = New SolidBrush(Color.Black)
                End If
                ' Cells start at x = cell width × index + 1 and sit 2 pixels inside the bottom
                ' strip; they are 4 pixels shorter than the strip.
                Dim myRect As New Rectangle(Pixelläge * piont + 1, Me.Height - (AREA_PIXEL_UNTEN - 2), Pixelläge, PixelHöhe)
                'zeichnen
                e.Graphics.FillRectangle(SolidBrushColor, myRect)
                SolidBrushColor.Dispose()
            Next
        End If
        ' anzeigen welche send ereigniss
        If SEQUENCEsend > 0 Then
            ' The ninth cell, at index 8, is filled yellow whenever SEQUENCEsend is positive,
            ' independently of the timer cells.
            Dim SolidBrushColor As SolidBrush
            SolidBrushColor = New SolidBrush(Color.Yellow)
            ' Sequence gelb
            Dim myRect As New Rectangle(Pixelläge * 8 + 1, Me.Height - (AREA_PIXEL_UNTEN - 2), Pixelläge, PixelHöhe)
            'zeichnen
            e.Graphics.FillRectangle(SolidBrushColor, myRect)
            SolidBrushColor.Dispose()
        End If
    End Sub
End Class

''' <summary>
''' A transparent, borderless label, 15 by 200 pixels by default, that paints its Text vertically in
''' yellow.
''' </summary>
Public Class VertikalesLabel
    Inherits System.Windows.Forms.Label
    Sub New()
        Visible = True                           ' Zeichne Label
        Text = ""                                ' Kein Text
        BorderStyle = Windows.Forms.BorderStyle.None
        BackColor = Color.Transparent            ' Hintergr. transparent
        AutoSize = False                         ' Größe nicht autom. anpassen
        Size = New System.Drawing.Size(15, 200)    ' Größe festlegen
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim Stringformat As New StringFormat     ' Format und Ausrichtung
        Stringformat.FormatFlags = StringFormatFlags.DirectionVertical
        Dim InFont As Font
        ' The font is chosen from the height on every paint and disposed afterwards: 6.5 pt up to
        ' 230 pixels, 8 pt up to 280 pixels, and 10 pt above that.
        Select Case Me.Height
            Case Is <= 230
                InFont = New Drawing.Font("Arial", 6.5)
            Case 231 To 280
                InFont = New Drawing.Font("Arial", 8)
            Case Else
                InFont = New Drawing.Font("Arial", 10)
        End Select
        e.Graphics.DrawString(Me.Text, InFont, Brushes.Yellow, 0, 0, Stringformat)
        InFont.Dispose()
        Stringformat.Dispose()
    End Sub
End Class
