' Two WinForms panels that paint a category tile with a background that switches between BackColor
' and BackColorHover as the pointer moves, a colored accent line, a large headline, a smaller
' subline and an optional one-pixel border. The mouse overrides store the pointer state in a
' private field and call Invalidate. OnPaint reads that field on the next repaint to choose the
' fill. Most property setters also invalidate, so the control redraws right away. The two classes
' share all code except the accent line in OnPaint: MetroPanelCategoryH draws it down the left
' edge and MetroPanelCategoryV draws it across the top.
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' MetroPanelCategoryH
''' </summary>
<DefaultEvent("Click")>
<ToolboxBitmap(GetType(Panel))>
Public Class MetroPanelCategoryH
    Inherits Panel


#Region " Enums "

    ''' <summary>
    ''' Pointer state written by the mouse overrides and read only by OnPaint, where Down and Over
    ''' get the same fill.
    ''' </summary>
    Enum MouseState
        None = 0
        Over = 1
        Down = 2
    End Enum

#End Region

#Region " Variables and Properties "

    ''' <summary>
    ''' Starts at None, so a new panel paints with plain BackColor until the pointer enters.
    ''' </summary>
    Private _mouseState As MouseState = MouseState.None

    Private _lineColor As Color = Color.FromArgb(247, 148, 29)
    <Description("Gibt die Farbe der Linie an.")>
    Property LineColor As Color
        Get
            Return _lineColor
        End Get
        Set(ByVal v As Color)
            _lineColor = v
        End Set
    End Property

    ''' <summary>
    ''' Pen width in pixels for the accent line. The pen is centered on x = 1, so a width of 4 spans
    ''' x = -1 to 3, and the part left of 0 is clipped.
    ''' </summary>
    Private _lineSize As Integer = 4
    <Description("Gibt an wie dick die Linie sein soll.")>
    Property LineSize As Integer
        Get
            Return _lineSize
        End Get
        Set(ByVal v As Integer)
            _lineSize = v : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer; the constructor supplies the hover grey.
    ''' </summary>
    Private _backColorHover As Color
    <Description("Gibt die Hintergrundfarbe bei aktiven Hover-Effekt an.")>
    Property BackColorHover As Color
        Get
            Return _backColorHover
        End Get
        Set(ByVal v As Color)
            _backColorHover = v : Invalidate()
        End Set
    End Property

    Private _drawBorders As Boolean = True
    <Description("Gibt an ob das Panel umrandet werden soll.")>
    Property DrawBorders As Boolean
        Get
            Return _drawBorders
        End Get
        Set(ByVal v As Boolean)
            _drawBorders = v : Invalidate()
        End Set
    End Property

    Private _borderColor As Color
    <Description("Gibt die Farbe für die Umrandung an")>
    Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal v As Color)
            _borderColor = v : Invalidate()
        End Set
    End Property

    Private _textHeadline As String = "Category"
    <Description("Gibt den Text für die Hauptzeile an.")>
    Property TextHeadline As String
        Get
            Return _textHeadline
        End Get
        Set(ByVal v As String)
            _textHeadline = v : Invalidate()
        End Set
    End Property

    Private _textSubline As String = "context"
    <Description("Gibt den Text für die Unterzeile an.")>
    Property TextSubline As String
        Get
            Return _textSubline
        End Get
        Set(ByVal v As String)
            _textSubline = v : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The headline is drawn at (8, 5) with this font, so a much taller font can reach the subline,
    ''' which starts at y = 35.
    ''' </summary>
    Private _HeadlineFont As Font = New Font("Segoe UI", 14)
    <Description("Gibt die Schriftart für die Hauptzeile an.")>
    Property HeadlineFont As Font
        Get
            Return _HeadlineFont
        End Get
        Set(ByVal v As Font)
            _HeadlineFont = v
        End Set
    End Property

    ''' <summary>
    ''' Used for the subline inside the layout box set in OnPaint; text that does not fit that box
    ''' is clipped.
    ''' </summary>
    Private _SubTextFont As Font = New Font("Segoe UI", 9)
    <Description("Gibt die Schriftart für die Unterzeile an.")>
    Public Property SubTextFont() As Font
        Get
            Return _SubTextFont
        End Get
        Set(ByVal v As Font)
            _SubTextFont = v
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Sets defaults through the properties, so each setter that invalidates also queues a repaint.
    ''' OptimizedDoubleBuffer together with DoubleBuffered draws each hover repaint off-screen
    ''' first, which avoids flicker.
    ''' </summary>
    Sub New()
        MyBase.New()
        ForeColor = Color.Black
        Font = New Font("Segoe UI", 9)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        ' At this default size, the subline box in OnPaint works out to 12, 35, 250, 14.
        Size = New Size(275, 64)
        BackColor = Color.FromArgb(244, 244, 244)
        BackColorHover = Color.FromArgb(238, 238, 238)
        BorderColor = Color.FromArgb(214, 211, 209)
        LineSize = 4
    End Sub

#End Region

#Region " Handles "

    ''' <summary>
    ''' Each handler sets the state before calling the base method, so event subscribers raised by
    ''' the base already see the new state.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        _mouseState = MouseState.Over : Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        _mouseState = MouseState.None : Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As Windows.Forms.MouseEventArgs)
        _mouseState = MouseState.Down : Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Releasing the button goes back to Over, not None; only MouseLeave restores the BackColor
    ''' fill.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As Windows.Forms.MouseEventArgs)
        _mouseState = MouseState.Over : Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

#End Region

#Region " Draw Control "

    ''' <summary>
    ''' Paints from back to front: background, accent line, text, optional border.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        G.Clear(BackColor)

        Dim gradientRect = New Rectangle(New Point(0, 0), Size)
        Dim ColorBlend As New ColorBlend
        ' Three identical stops make the brush a uniform fill in the chosen color. Down and Over
        ' pick BackColorHover, and None picks BackColor.
        Select Case _mouseState
            Case MouseState.Down
                ColorBlend.Colors = New Color(2) {BackColorHover, BackColorHover, BackColorHover}
            Case MouseState.None
                ColorBlend.Colors = New Color(2) {BackColor, BackColor, BackColor}
            Case MouseState.Over
                ColorBlend.Colors = New Color(2) {BackColorHover, BackColorHover, BackColorHover}
        End Select
        ' GDI+ requires the first position to be 0 and the last to be 1, with one position per
        ' color.
        ColorBlend.Positions = New Single(2) {0.0F, 0.5F, 1.0F}
        ' The two Black end colors are overridden by InterpolationColors on the next line. An
        ' angle of 0 runs the blend left to right.
        Dim LinearGradient As New LinearGradientBrush(gradientRect, Color.Black, Color.Black, 0F)
        LinearGradient.InterpolationColors = ColorBlend
        G.FillRectangle(LinearGradient, gradientRect)
        LinearGradient.Dispose()

        ' Vertical stroke from (1, 1) to (1, Height - 1); at the default height of 64 it ends at y
        ' = 63.
        Dim PenLine As New Pen(LineColor, LineSize)
        G.DrawLine(PenLine, 1, 1, 1, Height - 1)
        PenLine.Dispose()

        'Cat - Context
        Dim TextBrush As New SolidBrush(ForeColor)
        G.DrawString(TextHeadline, HeadlineFont, TextBrush, New Point(8, 5))
        ' Box inset 12 px on the left and 13 px on the right (12 + Width - 25 = Width - 13),
        ' running from y = 35 down to 15 px above the bottom.
        G.DrawString(TextSubline, SubTextFont, TextBrush, New Rectangle(12, 35, Width - 25, Height - 50))
        TextBrush.Dispose()

        'Optionale Border
        If DrawBorders Then
            ' Width - 1 and Height - 1 are used because DrawRectangle strokes one pixel past its
            ' size. At 275 x 64, the rectangle 0, 0, 274, 63 lands on the last visible column and
            ' row.
            Dim BorderPen As New Pen(_borderColor)
            For i = 0 To 0
                G.DrawRectangle(BorderPen, New Rectangle(i, 0, Width - 1, Height - 1))
            Next
            BorderPen.Dispose()
        End If

        ' The base call comes last so that Paint event subscribers draw over the tile.
        MyBase.OnPaint(e)
    End Sub

#End Region

End Class

''' <summary>
''' MetroPanelCategoryV
''' </summary>
<DefaultEvent("Click")> _
<ToolboxBitmap(GetType(Panel))> _
Public Class MetroPanelCategoryV
    Inherits Panel


#Region " Enums "

    ''' <summary>
    ''' Same states as in MetroPanelCategoryH, declared again as a nested enum of this class.
    ''' </summary>
    Enum MouseState
        None = 0
        Over = 1
        Down = 2
    End Enum

#End Region

#Region " Variables and Properties "

    Private _mouseState As MouseState = MouseState.None

    Private _lineColor As Color = Color.FromArgb(247, 148, 29)
    <Description("Gibt die Farbe der Linie an.")>
    Property LineColor As Color
        Get
            Return _lineColor
        End Get
        Set(ByVal v As Color)
            _lineColor = v
        End Set
    End Property

    ''' <summary>
    ''' The top line's pen is centered on y = 1, so a width of 4 covers y = -1 to 3 and its top row
    ''' is clipped.
    ''' </summary>
    Private _lineSize As Integer = 4
    <Description("Gibt an wie dick die Linie sein soll.")>
    Property LineSize As Integer
        Get
            Return _lineSize
        End Get
        Set(ByVal v As Integer)
            _lineSize = v : Invalidate()
        End Set
    End Property

    Private _backColorHover As Color
    <Description("Gibt die Hintergrundfarbe bei aktiven Hover-Effekt an.")>
    Property BackColorHover As Color
        Get
            Return _backColorHover
        End Get
        Set(ByVal v As Color)
            _backColorHover = v : Invalidate()
        End Set
    End Property

    Private _drawBorders As Boolean = True
    <Description("Gibt an ob das Panel umrandet werden soll.")>
    Property DrawBorders As Boolean
        Get
            Return _drawBorders
        End Get
        Set(ByVal v As Boolean)
            _drawBorders = v : Invalidate()
        End Set
    End Property

    Private _borderColor As Color
    <Description("Gibt die Farbe für die Umrandung an")>
    Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal v As Color)
            _borderColor = v : Invalidate()
        End Set
    End Property

    Private _textHeadline As String = "Category"
    <Description("Gibt den Text für die Hauptzeile an.")>
    Property TextHeadline As String
        Get
            Return _textHeadline
        End Get
        Set(ByVal v As String)
            _textHeadline = v : Invalidate()
        End Set
    End Property

    Private _textSubline As String = "context"
    <Description("Gibt den Text für die Unterzeile an.")>
    Property TextSubline As String
        Get
            Return _textSubline
        End Get
        Set(ByVal v As String)
            _textSubline = v : Invalidate()
        End Set
    End Property

    Private _HeadlineFont As Font = New Font("Segoe UI", 14)
    <Description("Gibt die Schriftart für die Hauptzeile an.")>
    Property HeadlineFont As Font
        Get
            Return _HeadlineFont
        End Get
        Set(ByVal v As Font)
            _HeadlineFont = v
        End Set
    End Property

    Private _SubTextFont As Font = New Font("Segoe UI", 9)
    <Description("Gibt die Schriftart für die Unterzeile an.")>
    Public Property SubTextFont() As Font
        Get
            Return _SubTextFont
        End Get
        Set(ByVal v As Font)
            _SubTextFont = v
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Same defaults as MetroPanelCategoryH, so the two look alike apart from where the accent line
    ''' sits.
    ''' </summary>
    Sub New()
        MyBase.New()
        ForeColor = Color.Black
        Font = New Font("Segoe UI", 9)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        Size = New Size(275, 64)
        BackColor = Color.FromArgb(244, 244, 244)
        BackColorHover = Color.FromArgb(238, 238, 238)
        BorderColor = Color.FromArgb(214, 211, 209)
        LineSize = 4
    End Sub

#End Region

#Region " Handles "

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        _mouseState = MouseState.Over : Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        _mouseState = MouseState.None : Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' Down paints exactly like Over, so pressing gives no separate visual change.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As Windows.Forms.MouseEventArgs)
        _mouseState = MouseState.Down : Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As Windows.Forms.MouseEventArgs)
        _mouseState = MouseState.Over : Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

#End Region

#Region " Draw Control "

    ''' <summary>
    ''' Same painting order as the horizontal variant; only the accent line differs.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        G.Clear(BackColor)

        Dim gradientRect = New Rectangle(New Point(0, 0), Size)
        Dim ColorBlend As New ColorBlend
        Select Case _mouseState
            Case MouseState.Down
                ColorBlend.Colors = New Color(2) {BackColorHover, BackColorHover, BackColorHover}
            Case MouseState.None
                ColorBlend.Colors = New Color(2) {BackColor, BackColor, BackColor}
            Case MouseState.Over
                ColorBlend.Colors = New Color(2) {BackColorHover, BackColorHover, BackColorHover}
        End Select
        ColorBlend.Positions = New Single(2) {0.0F, 0.5F, 1.0F}
        Dim LinearGradient As New LinearGradientBrush(gradientRect, Color.Black, Color.Black, 0F)
        LinearGradient.InterpolationColors = ColorBlend
        G.FillRectangle(LinearGradient, gradientRect)
        LinearGradient.Dispose()

        Dim PenLine As New Pen(LineColor, LineSize)
        ' Horizontal stroke from (1, 1) to (Width - 1, 1); at the default width of 275 it ends at
        ' x = 274.
        G.DrawLine(PenLine, 1, 1, Width - 1, 1)
        PenLine.Dispose()

        'Cat - Context
        Dim TextBrush As New SolidBrush(ForeColor)
        ' The headline's layout origin is y = 5, and the line covers y up to 1 + LineSize / 2.
        ' With a LineSize above 8, the line reaches into the headline area.
        G.DrawString(TextHeadline, HeadlineFont, TextBrush, New Point(8, 5))
        G.DrawString(TextSubline, SubTextFont, TextBrush, New Rectangle(12, 35, Width - 25, Height - 50))
        TextBrush.Dispose()

        'Optionale Border
        If DrawBorders Then
            Dim BorderPen As New Pen(_borderColor)
            For i = 0 To 0
                G.DrawRectangle(BorderPen, New Rectangle(i, 0, Width - 1, Height - 1))
            Next
            BorderPen.Dispose()
        End If

        ' Called last so that Paint event subscribers draw on top of the tile.
        MyBase.OnPaint(e)
    End Sub

#End Region

End Class
