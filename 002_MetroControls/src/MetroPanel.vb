' Panel that paints a horizontal three-stop gradient behind a headline and a wrapped subline,
' switching to a separate set of hover colors while the pointer is over it or pressed. Mouse
' overrides keep a MouseState and invalidate. OnPaint picks the color set from that state, fills
' the gradient, draws both texts in ForeColor and, if asked, a one-pixel border. Whenever
' BackColor changes, OnBackColorChanged overwrites BackColor2 and BackColor3 with a darker shade
' of it, so those two must be assigned after BackColor to keep custom values.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
<DefaultEvent("Click"), ToolboxBitmap(GetType(System.Windows.Forms.Panel))> _
Public Class MetroPanel
    Inherits Panel
    Sub New()
        MyBase.New()
        ' Changing BackColor away from the Panel default raises OnBackColorChanged, which replaces
        ' the white initial values of BackColor2 and BackColor3 with the darkened shade
        ' (245,245,245).
        MyBase.BackColor = Color.White
    End Sub
#Region "Properties"

    Private _BackColor2 As Color = Color.White
    Private _BackColor3 As Color = Color.White
    Private _TextHeadline As String = "Text-Header"
    Private _TextSubline As String = "Subline"
    Private _HeadlineFont As New Font("Segoe UI", 16)
    Private _SubTextFont As New Font("Segoe UI", 9)
    Private _DrawBorders As Boolean
    Private _BorderColor As Color
    Private _BackColorHover As Color
    Private _BackColorHover2 As Color
    Private _BackColorHover3 As Color

    ''' <summary>
    ''' Takes effect on the next repaint. Any later BackColor change replaces this value.
    ''' </summary>
    <Description("Gibt die zweite Hintergrundfarbe für den Farbverlauf an.")> _
    Public Property BackColor2() As Color
        Get
            Return _BackColor2
        End Get
        Set(ByVal value As Color)
            _BackColor2 = value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as BackColor2: reset by every BackColor change.
    ''' </summary>
    <Description("Gibt die dritte Hintergrundfarbe für den Farbverlauf an.")> _
    Public Property BackColor3() As Color
        Get
            Return _BackColor3
        End Get
        Set(ByVal value As Color)
            _BackColor3 = value
        End Set
    End Property

    <Description("Gibt den Text für die Unterzeile an.")> _
    Public Property TextHeadline() As String
        Get
            Return _TextHeadline
        End Get
        Set(ByVal value As String)
            _TextHeadline = value
            Invalidate()
        End Set
    End Property
    <Description("Gibt den Text für die Unterzeile an.")> _
    Public Property TextSubline() As String
        Get
            Return _TextSubline
        End Get
        Set(ByVal value As String)
            _TextSubline = value
            Invalidate()
        End Set
    End Property

    <Description("Gibt die Schriftart für die Hauptzeile an.")> _
    Public Property HeadlineFont() As Font
        Get
            Return _HeadlineFont
        End Get
        Set(ByVal value As Font)
            _HeadlineFont = value
        End Set
    End Property

    <Description("Gibt die Schriftart für die Unterzeile an.")> _
    Public Property SubTextFont() As Font
        Get
            Return _SubTextFont
        End Get
        Set(ByVal value As Font)
            _SubTextFont = value
        End Set
    End Property

    <Description("Gibt an, ob das Panel umrandet werden soll.")> _
    Public Property DrawBorders() As Boolean
        Get
            Return _DrawBorders
        End Get
        Set(ByVal value As Boolean)
            _DrawBorders = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe für die Umrandung an.")> _
    Public Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            _BorderColor = value
        End Set
    End Property

    <Description("Gibt die erste Hintergrundfarbe für den Farbverlauf bei aktivem Hover-Effekt an.")> _
    Public Property BackColorHover() As Color
        Get
            Return _BackColorHover
        End Get
        Set(ByVal value As Color)
            _BackColorHover = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die zweite Hintergrundfarbe für den Farbverlauf bei aktivem Hover-Effekt an.")> _
    Public Property BackColorHover2() As Color
        Get
            Return _BackColorHover2
        End Get
        Set(ByVal value As Color)
            _BackColorHover2 = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die dritte Hintergrundfarbe für den Farbverlauf bei aktivem Hover-Effekt an.")> _
    Public Property BackColorHover3() As Color
        Get
            Return _BackColorHover3
        End Get
        Set(ByVal value As Color)
            _BackColorHover3 = value
            Me.Invalidate()
        End Set
    End Property
#End Region
#Region "MouseStates"
    ''' <summary>
    ''' Read by OnPaint to choose between the normal and hover color sets.
    ''' </summary>
    Private State As MouseState = MouseState.None
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        State = MouseState.Over
        MyBase.Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        State = MouseState.None
        MyBase.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        State = MouseState.Down
        MyBase.Invalidate()
        MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        State = MouseState.Over
        MyBase.Invalidate()
        MyBase.OnMouseUp(e)
    End Sub
    Public Enum MouseState
        None
        Over
        Down
    End Enum
#End Region
#Region "refreshBaseColor"
    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        ' Darkens each channel by 10 and clamps at 0; for example, BackColor (100, 5, 200) gives
        ' (90, 0, 190). The result is opaque whatever BackColor's alpha is. Both companions get
        ' the same shade, so the default gradient runs from BackColor to one darker tone.
        Dim value As Integer = 10
        Dim rValue As Integer = Me.BackColor.R - value
        Dim gValue As Integer = Me.BackColor.G - value
        Dim bValue As Integer = Me.BackColor.B - value
        If (rValue < 0) Then
            rValue = 0
        End If
        If (gValue < 0) Then
            gValue = 0
        End If
        If (bValue < 0) Then
            bValue = 0
        End If
        _BackColor3 = Color.FromArgb(rValue, gValue, bValue)
        _BackColor2 = Color.FromArgb(rValue, gValue, bValue)
        MyBase.OnBackColorChanged(e)
    End Sub
#End Region
#Region "OnPaint"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(Me.BackColor)

        Dim ColorRec As Rectangle = New Rectangle(New Point(0, 0), Me.Size)
        Dim ColorBlend As ColorBlend = New ColorBlend()
        ' Over and Down share the hover colors; any other state uses BackColor with BackColor2 and
        ' BackColor3.
        Select Case State
            Case MouseState.Over
                ColorBlend.Colors = New Color() {BackColorHover, BackColorHover2, BackColorHover3}
            Case MouseState.Down
                ColorBlend.Colors = New Color() {BackColorHover, BackColorHover2, BackColorHover3}
            Case Else
                ColorBlend.Colors = New Color() {Me.BackColor, BackColor2, BackColor3}
        End Select

        ' Positions must have as many entries as Colors. With a brush angle of 0 they put the
        ' first color at the left edge, the second at mid-width and the third at the right edge.
        ColorBlend.Positions = New Single() {0.0F, 0.5F, 1.0F}
        ' The two black colors are only constructor arguments; InterpolationColors replaces them.
        Dim LinGrBrush As LinearGradientBrush = _
        New LinearGradientBrush(ColorRec, Color.Black, Color.Black, 0.0F)
        LinGrBrush.InterpolationColors = ColorBlend
        g.FillRectangle(LinGrBrush, ColorRec)
        LinGrBrush.Dispose()
        Dim TextBrush As New SolidBrush(Me.ForeColor)
        ' The headline sits at a fixed (8,5). The subline wraps inside a box inset 12 px left and
        ' 35 px top; for example, a 200x100 panel gives a 175x50 box.
        g.DrawString(TextHeadline, HeadlineFont, TextBrush, New Point(8, 5))
        g.DrawString(TextSubline, SubTextFont, TextBrush, New Rectangle(12, 35, Width - 25, Height - 50))
        TextBrush.Dispose()

        If DrawBorders = True Then
            Using BorderPen As New Pen(BorderColor)
                ' Width - 1 and Height - 1 keep the right and bottom border lines inside the
                ' drawable area.
                g.DrawRectangle(BorderPen, 0, 0, Width - 1, Height - 1)
            End Using
        End If
        ' The base call comes last, so Paint event handlers draw on top of the gradient and text.
        MyBase.OnPaint(e)
    End Sub
#End Region
End Class
