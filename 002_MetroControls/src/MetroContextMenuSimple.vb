''' <summary>
''' #hacky - Linear-Gradient kann als Hintergrundbild unter dem Menu gezogen werden.
''' </summary>
Public Class MetroContextMenuSimple
    Inherits ContextMenuStrip

    Public Sub New()
        Me.ForeColor = Color.White
        Me.BackColor = Color.FromArgb(104, 33, 122)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        'Creating Graphics
        Dim G As Graphics = e.Graphics

        'Creating Colorblend
        Dim blend As New Drawing2D.ColorBlend()
        Dim startpoint As New Point(0, 0)

        'Draw LinearGradient-Background
        Dim lGbr As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(New Rectangle(startpoint, Me.Size), Color.Black, Color.Black, 0.0F)
        ' All three stops are BackColor, so the fill is even. InterpolationColors replaces the
        ' black end colors given to the brush.
        blend.Colors = New Color() {Me.BackColor, Me.BackColor, Me.BackColor}

        'Set Blend-Positions
        blend.Positions = New Single() {0.0F, 0.5F, 1.0F}
        lGbr.InterpolationColors = blend

        'Draw MainBack
        G.FillRectangle(lGbr, New Rectangle(startpoint, Me.Size))
        lGbr.Dispose()

        ' The base paint runs after the fill, so it draws over it.
        MyBase.OnPaint(e)
    End Sub
End Class
