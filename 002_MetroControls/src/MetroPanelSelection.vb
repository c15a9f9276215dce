Imports System.ComponentModel

''' <summary>
''' Auswahl-Kachel im Stil von MetroPanelCategoryH, die sich mit CheckOnClick an- und abwählen lässt.
''' </summary>
<DefaultEvent("Click")>
<ToolboxBitmap(GetType(Panel))>
Public Class MetroPanelSelection
    Inherits Panel

#Region " Variables and Properties "

    ''' <summary>
    ''' Set only by OnMouseEnter and OnMouseLeave, and read only by OnPaint to pick the hover color.
    ''' </summary>
    Private _mouseOver As Boolean = False

    Private _backgroundColorChecked As Color = Color.DodgerBlue
    <Description("Gibt die Hintergrundfarbe im ausgewählten Zustand an.")>
    Property BackgroundColorChecked As Color
        Get
            Return _backgroundColorChecked
        End Get
        Set(ByVal v As Color)
            ' Each appearance setter stores the value and then calls Invalidate, so the change
            ' shows on the next paint.
            _backgroundColorChecked = v : Invalidate()
        End Set
    End Property

    Private _backgroundColorHover As Color = Color.SteelBlue
    <Description("Gibt die Hintergrundfarbe bei aktiven Hover-Effekt an.")>
    Property BackgroundColorHover As Color
        Get
            Return _backgroundColorHover
        End Get
        Set(ByVal v As Color)
            _backgroundColorHover = v : Invalidate()
        End Set
    End Property

    Private _backgroundColorNormal As Color = Color.DimGray
    <Description("Gibt die Hintergrundfarbe ohne Effekt an.")>
    Property BackgroundColorNormal As Color
        Get
            Return _backgroundColorNormal
        End Get
        Set(ByVal v As Color)
            _backgroundColorNormal = v : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' This field has no initializer, so it stays Color.Empty, which has zero alpha, until
    ''' BorderColor is set. The border that DrawBorders enables by default is therefore drawn with a
    ''' transparent pen.
    ''' </summary>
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

    Private _checked As Boolean = False
    <Description("Gibt an, ob die Kachel ausgewählt ist.")>
    Property Checked As Boolean
        Get
            Return _checked
        End Get
        Set(ByVal v As Boolean)
            ' Setting Checked from code repaints the tile but raises no event; only OnClick
            ' changes it in response to the user.
            _checked = v : Invalidate()
        End Set
    End Property

    Private _checkOnClick As Boolean = True
    <Description("Gibt an, ob ein Klick die Auswahl umschaltet.")>
    Property CheckOnClick As Boolean
        Get
            Return _checkOnClick
        End Get
        Set(ByVal v As Boolean)
            ' There is no Invalidate here because this flag only affects OnClick, not drawing.
            _checkOnClick = v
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

    Private _textHeadline As String = "Selection"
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
            _HeadlineFont = v : Invalidate()
        End Set
    End Property

    Private _SubTextFont As Font = New Font("Segoe UI", 9)
    <Description("Gibt die Schriftart für die Unterzeile an.")>
    Property SubTextFont As Font
        Get
            Return _SubTextFont
        End Get
        Set(ByVal v As Font)
            _SubTextFont = v : Invalidate()
        End Set
    End Property

#End Region

#Region " Constructors "

    Sub New()
        MyBase.New()
        ' OnPaint builds its text brush from ForeColor, so both text lines are drawn in white
        ' unless ForeColor is changed.
        ForeColor = Color.White
        Font = New Font("Segoe UI", 9)
        ' Double buffering keeps the full Clear-then-draw sequence in OnPaint from flickering on
        ' each hover repaint.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        ' At this default size, OnPaint's subline rectangle is (12, 35) with a size of 211 − 25 =
        ' 186 by 70 − 50 = 20.
        Size = New Size(211, 70)
    End Sub

#End Region

#Region " Handles "

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        _mouseOver = True : Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        _mouseOver = False : Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' Schaltet Checked um, bevor die Click-Handler laufen, damit sie den neuen Wert lesen.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' A disabled tile returns before MyBase.OnClick, so neither the toggle nor any Click
        ' handler runs.
        If Not Enabled Then Exit Sub
        ' With CheckOnClick False, clicks still raise Click, but Checked changes only when set
        ' from code.
        If CheckOnClick Then Checked = Not Checked
        MyBase.OnClick(e)
    End Sub

#End Region

#Region " Draw Control "

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        ' Checked takes precedence over hover, so a selected tile keeps its checked color while
        ' the mouse is over it.
        If Checked Then
            G.Clear(BackgroundColorChecked)
        ElseIf _mouseOver Then
            G.Clear(BackgroundColorHover)
        Else
            G.Clear(BackgroundColorNormal)
        End If

        'Cat - Context
        Dim TextBrush As New SolidBrush(ForeColor)
        ' The headline is drawn from a fixed point and is not clipped. The subline goes into a
        ' rectangle, so it wraps and is cut off at that rectangle's edges.
        G.DrawString(TextHeadline, HeadlineFont, TextBrush, New Point(8, 5))
        G.DrawString(TextSubline, SubTextFont, TextBrush, New Rectangle(12, 35, Width - 25, Height - 50))
        ' The brush is not in a Using block, so it is disposed by hand once both strings are
        ' drawn.
        TextBrush.Dispose()

        'Optionale Border
        If DrawBorders Then
            Using BorderPen As New Pen(_borderColor)
                ' Width − 1 and Height − 1 are used because a one-pixel pen covers one pixel past
                ' the rectangle's right and bottom edges; without them those two sides would fall
                ' outside the client area.
                G.DrawRectangle(BorderPen, New Rectangle(0, 0, Width - 1, Height - 1))
            End Using
        End If

        ' The base call raises the Paint event after the custom drawing, so Paint handlers draw on
        ' top of the tile.
        MyBase.OnPaint(e)
    End Sub

#End Region

End Class
