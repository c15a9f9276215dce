' Draws a flat progress bar as a custom control. Value and Maximum set the width of the fill, and
' the colour properties choose what OnPaint draws. Every setter except Maximum invalidates the
' control, so the new state shows on the next repaint. The track colour comes from BackColor
' through SetBackColorNormal, which runs at construction and again on every BackColor change.
' OnPaint layers the background, a darkening overlay, the fill and the border, in that order.
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing

<ToolboxBitmap(GetType(System.Windows.Forms.ProgressBar))> _
Public Class MetroProgressbar
    Inherits System.Windows.Forms.Control

    Private _value As Integer = 0
    Private _maximum As Integer = 100
    Private _drawBorders As Boolean = True
    Private _borderColor As Color = Color.Black
    Private _color As Color = Color.Green
    Private _backColorNormal As Color

    Public Sub New()
        ' Double buffering, with all painting done in WM_PAINT, lets OnPaint clear and redraw the
        ' whole surface without visible flicker.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        SetBackColorNormal()
    End Sub

    <Description("Gibt den Fortschritt der Progressbar an.")> _
    Public Property Value As Integer
        Set(ByVal value As Integer)
            ' Value may not exceed Maximum, so to raise both you must set Maximum first. A larger
            ' value throws and leaves _value unchanged. There is no lower bound, so a negative
            ' value is stored and OnPaint then draws no fill.
            If value <= Maximum Then
                _value = value
            Else
                Throw New Exception(StringDecoder.DecodeString(-379441549))
            End If
            Me.Invalidate()
        End Set
        Get
            Return _value
        End Get
    End Property

    <Description("Gibt den maximalen Fortschritt der Progressbar an.")> _
    Public Property Maximum As Integer
        Set(ByVal value As Integer)
            ' This mirrors the Value rule: Maximum may not drop below the current Value, so to
            ' lower both you must lower Value first.
            If value >= _value Then
                _maximum = value
            Else
                Throw New Exception(StringDecoder.DecodeString(-379441549))
            End If
        End Set
        Get
            Return _maximum
        End Get
    End Property

    <Description("Gibt an der Fortschrittsbalken umrandet werden soll.")> _
    Public Property DrawBorders As Boolean
        Set(ByVal d As Boolean)
            _drawBorders = d
            Me.Invalidate()
        End Set
        Get
            Return _drawBorders
        End Get
    End Property

    <Description("Gibt die Farbe der Umrandung an.")> _
    Public Property BorderColor As Color
        Set(ByVal value As Color)
            _borderColor = value
            Me.Invalidate()
        End Set
        Get
            Return _borderColor
        End Get
    End Property

    <Description("Gibt die Farbe des Fortschritts an.")> _
    Public Property Color As Color
        Set(ByVal value As Color)
            _color = value
            Me.Invalidate()
        End Set
        Get
            Return _color
        End Get
    End Property


    <Description("Gibt die Hintergrundfarbe des Fortschrittsbalken an.")> _
    Public Property BackColorNormal As Color
        Set(ByVal value As Color)
            _backColorNormal = value
            Me.Invalidate()
        End Set
        Get
            Return _backColorNormal
        End Get
    End Property

    ''' <summary>
    ''' Darkens each channel of BackColor by 20, floored at 0. For example (30, 10, 200) becomes
    ''' (10, 0, 180). It runs in the constructor, so _backColorNormal is set before the first paint,
    ''' and on every BackColor change.
    ''' </summary>
    Private Sub SetBackColorNormal()
        Dim by As Integer = 20
        Dim lR As Integer = (Me.BackColor.R - by)
        Dim lG As Integer = (Me.BackColor.G - by)
        Dim lB As Integer = (Me.BackColor.B - by)
        If lR < 0 Then lR = 0
        If lG < 0 Then lG = 0
        If lB < 0 Then lB = 0
        _backColorNormal = Color.FromArgb(lR, lG, lB)
    End Sub

    ''' <summary>
    ''' Recomputes _backColorNormal, replacing any colour set earlier through BackColorNormal.
    ''' </summary>
    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        SetBackColorNormal()
        MyBase.OnBackColorChanged(e)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' This is the fill width in pixels, scaled to the interior between the 1-pixel borders.
        ' For example, Value 50, Maximum 100 and Width 202 give 0.5 * 200 = 100, so the fill
        ' covers x 1 to 100.
        Dim x As Double = (Value / Maximum) * (Me.Width - 2)
        g.Clear(_backColorNormal)
        ' A black brush at alpha 40 darkens the cleared background further, so the unfilled track
        ' ends up darker than _backColorNormal alone.
        Using Overlay As New SolidBrush(Color.FromArgb(40, Color.Black))
            g.FillRectangle(Overlay, New Rectangle(0, 0, Width - 1, Height - 1))
        End Using
        If x > 0 Then
            Using Fill As New SolidBrush(_color)
                ' CInt rounds x to whole pixels. The height leaves one pixel at the top and one at
                ' the bottom for the border.
                g.FillRectangle(Fill, New Rectangle(1, 1, CInt(x), Me.Height - 2))
            End Using
        End If
        ' The border is drawn last so that it lies over the edges of the overlay and the fill.
        If _drawBorders = True Then
            Using BorderPen As New Pen(_borderColor)
                g.DrawRectangle(BorderPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
            End Using
        End If
        MyBase.OnPaint(e)
    End Sub

End Class
