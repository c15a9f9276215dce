' An owner-drawn button that paints itself in one of three shades depending on where the mouse is.
' The four mouse overrides set a shared state field and invalidate; OnPaint reads that state to
' pick the fill, then draws an optional border and the centred text. OnBackColorChanged derives
' the normal, pressed, hover and border colours from BackColor and overwrites whatever was set
' through the colour properties. So changing BackColor after setting custom shades discards them,
' and the constructor calls it once so the fields hold real colours before the first paint.
Imports System.ComponentModel

<DefaultEvent("Click")> _
<ToolboxBitmap(GetType(Button))> _
Public Class MetroButton
    Inherits Control

#Region "Variables"
    ''' <summary>
    ''' These shade fields are rewritten on every BackColor change, so a value set through a
    ''' property lasts only until BackColor changes again.
    ''' </summary>
    Private bp_BackgroundColorHover As Color
    Private bp_BackgroundColorPressed As Color
    Private bp_BackgroundColorNormal As Color
    Private bp_BorderEnabled As Boolean = True
    Private bp_BorderColor As Color
    ''' <summary>
    ''' Only the mouse overrides write this and only OnPaint reads it; it starts as None, so a new
    ''' button paints in the normal shade.
    ''' </summary>
    Private bp_MouseState As MouseState = MouseState.None
#End Region

    Sub New()
        Me.ForeColor = Color.White
        Font = New Font(My.Resources.kDefaultProgramFont, 9)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.DoubleBuffered = True

        ' The normal, pressed, hover and border shades are derived from the start BackColor.
        OnBackColorChanged(EventArgs.Empty)

        Me.Size = New Size(105, 27)
    End Sub

#Region "Properties"

    <Description("Gibt die Farbe des Buttons an, wenn der Hover-Effekt aktiv ist.")> _
    Public Property BackgroundColorHover() As Color
        Get
            Return bp_BackgroundColorHover
        End Get
        Set(ByVal value As Color)
            ' Each setter invalidates so the new value shows on the next paint; the value is
            ' stored as given, with no range or alpha check.
            bp_BackgroundColorHover = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe des Buttons an, wenn der Pressed-Effekt aktiv ist.")> _
    Public Property BackgroundColorPressed() As Color
        Get
            Return bp_BackgroundColorPressed
        End Get
        Set(ByVal value As Color)
            bp_BackgroundColorPressed = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe des Buttons an, wenn kein Effekt aktiv ist.")> _
    Public Property BackgroundColorNormal() As Color
        Get
            Return bp_BackgroundColorNormal
        End Get
        Set(ByVal value As Color)
            bp_BackgroundColorNormal = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt an, ob der Button umrandet werden soll.")> _
    Public Property DrawBorders() As Boolean
        Get
            Return bp_BorderEnabled
        End Get
        Set(ByVal value As Boolean)
            bp_BorderEnabled = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe der Umrandung an.")> _
    Public Property BorderColor() As Color
        Get
            Return bp_BorderColor
        End Get
        Set(ByVal value As Color)
            bp_BorderColor = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Farben"

    'Automatische Farben
    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        'Normal
        Dim NormalDown As Integer = 20
        ' Each channel is lowered and clamped at 0, since FromArgb rejects negatives; with three
        ' values FromArgb gives alpha 255, so the shades are opaque even when BackColor is not.
        ' Example for BackColor (104, 33, 122): normal (84, 13, 102), pressed (74, 3, 92), hover
        ' (94, 23, 112), border (74, 3, 92).
        Dim DownR As Integer = Me.BackColor.R - NormalDown
        Dim DownG As Integer = Me.BackColor.G - NormalDown
        Dim DownB As Integer = Me.BackColor.B - NormalDown
        If DownR < 0 Then DownR = 0
        If DownG < 0 Then DownG = 0
        If DownB < 0 Then DownB = 0
        bp_BackgroundColorNormal = Color.FromArgb(DownR, DownG, DownB)

        'Gedrückt
        Dim PressDown As Integer = 10
        DownR = bp_BackgroundColorNormal.R - PressDown
        DownG = bp_BackgroundColorNormal.G - PressDown
        DownB = bp_BackgroundColorNormal.B - PressDown
        If DownR < 0 Then DownR = 0
        If DownG < 0 Then DownG = 0
        If DownB < 0 Then DownB = 0
        bp_BackgroundColorPressed = Color.FromArgb(DownR, DownG, DownB)

        'Hervorgehoben
        Dim HoverUp As Integer = 10
        Dim UpR As Integer = bp_BackgroundColorNormal.R + HoverUp
        Dim UpG As Integer = bp_BackgroundColorNormal.G + HoverUp
        Dim UpB As Integer = bp_BackgroundColorNormal.B + HoverUp
        If UpR > 255 Then UpR = 255
        If UpG > 255 Then UpG = 255
        If UpB > 255 Then UpB = 255
        bp_BackgroundColorHover = Color.FromArgb(UpR, UpG, UpB)

        'Border
        Dim BorderDown As Integer = 10
        DownR = bp_BackgroundColorNormal.R - BorderDown
        DownG = bp_BackgroundColorNormal.G - BorderDown
        DownB = bp_BackgroundColorNormal.B - BorderDown
        If DownR < 0 Then DownR = 0
        If DownG < 0 Then DownG = 0
        If DownB < 0 Then DownB = 0
        bp_BorderColor = Color.FromArgb(DownR, DownG, DownB)

        ' The base call comes after the shades are stored, so BackColorChanged handlers already
        ' see the new colours.
        MyBase.OnBackColorChanged(e)
    End Sub

#End Region

#Region "Events"

    'Eventverarbeitung
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        bp_MouseState = MouseState.Over
        ' Invalidate only queues a repaint; the state change becomes visible when OnPaint runs.
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        bp_MouseState = MouseState.None
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        bp_MouseState = MouseState.Down
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Releasing the mouse returns to the hover shade, not the normal one; only MouseLeave puts
        ' the state back to None.
        bp_MouseState = MouseState.Over
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

#End Region

#Region "Paint"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics

        'Zeichnen verarbeitung
        Select Case bp_MouseState
            Case MouseState.Over
                ' Clear fills the whole surface with a derived shade, so BackColor itself is never
                ' painted here; a new MouseState member would need its own Case, or the surface
                ' would be left unfilled.
                g.Clear(Me.BackgroundColorHover)
            Case MouseState.Down
                g.Clear(Me.BackgroundColorPressed)
            Case MouseState.None
                g.Clear(Me.BackgroundColorNormal)
        End Select

        'Zeichnen transparenter Rand
        If Me.DrawBorders = True Then
            Using BorderPen As New Pen(Me.BorderColor)
                ' Width - 1 and Height - 1 are used because a one-pixel pen draws on the right and
                ' bottom edges of the rectangle; for a 105 x 27 button the border runs from (0,0)
                ' to (104,26) and stays inside the control.
                g.DrawRectangle(BorderPen, New Rectangle(0, 0, Width - 1, Height - 1))
            End Using
        End If

        'Font mittig
        Dim StringFormat As New StringFormat
        ' Centring on both axes places the text in the middle of the rectangle; longer text wraps
        ' within it.
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.LineAlignment = StringAlignment.Center
        Dim TextBrush As New SolidBrush(Me.ForeColor)
        g.DrawString(Me.Text, Me.Font, TextBrush, New Rectangle(0, 0, Width - 1, Height - 1), StringFormat)
        TextBrush.Dispose()
        StringFormat.Dispose()
        ' The base call raises Paint after the button is drawn, so Paint handlers draw on top of
        ' it.
        MyBase.OnPaint(e)
    End Sub

#End Region

#Region "Unterklassen - Enumerator usw..."

    'Relevantes für OnMouseEvents
    Enum MouseState
        ''' <summary>
        ''' Over is used both while hovering and after the mouse is released; Down lasts only from
        ''' MouseDown to MouseUp.
        ''' </summary>
        None
        Over
        Down
    End Enum

#End Region

End Class
