' Paints a status strip whose whole surface is one solid colour chosen by Status. Normal, Finished
' and Busy each paint a fixed colour and also write that colour into BackColor. Custom paints the
' current BackColor. The constructor sets a blue BackColor and Custom, so a new strip shows blue
' until Status or BackColor changes.
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing

<ToolboxBitmap(GetType(System.Windows.Forms.StatusStrip)), DefaultEvent("Click")> _
Public Class MetroStatusStrip
    Inherits System.Windows.Forms.StatusStrip
    Public Enum CurrentStatus
        Normal
        Finished
        Busy
        Custom
    End Enum
    Private _status As CurrentStatus
    Public Sub New()
        Me.BackColor = Color.FromArgb(0, 122, 204)
        Me.ForeColor = Color.White
        Me.Status = CurrentStatus.Custom
    End Sub
    Public Property Status As CurrentStatus
        Set(v As CurrentStatus)
            _status = v
            Me.Invalidate()
        End Set
        Get
            Return _status
        End Get
    End Property

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim GradientPointLocation As New Point(0, 0)
        Dim GradientDrawingSize As New Rectangle(GradientPointLocation, Me.Size)
        Dim GradientBlend As New ColorBlend()
        Dim GradientColors() As Color
        Dim GradientLocations() As Single

        If _status = CurrentStatus.Normal Then
            GradientColors = New Color() {Color.FromArgb(0, 122, 204), Color.FromArgb(0, 122, 204), Color.FromArgb(0, 122, 204)}
            GradientBlend.Colors = GradientColors
            ' Because BackColor is written here, switching from a preset status to Custom keeps
            ' showing the preset's colour until BackColor is set again.
            Me.BackColor = Color.FromArgb(0, 122, 204)
        ElseIf _status = CurrentStatus.Custom Then
            GradientColors = New Color() {Me.BackColor, Me.BackColor, Me.BackColor}
            GradientBlend.Colors = GradientColors
        ElseIf _status = CurrentStatus.Finished Then
            GradientColors = New Color() {Color.FromArgb(202, 81, 0), Color.FromArgb(202, 81, 0), Color.FromArgb(202, 81, 0)}
            GradientBlend.Colors = GradientColors
            Me.BackColor = Color.FromArgb(202, 81, 0)
        ElseIf _status = CurrentStatus.Busy Then
            GradientColors = New Color() {Color.FromArgb(104, 33, 122), Color.FromArgb(104, 33, 122), Color.FromArgb(104, 33, 122)}
            GradientBlend.Colors = GradientColors
            Me.BackColor = Color.FromArgb(104, 33, 122)
        End If
        ' Three equal colours at positions 0, 0.5 and 1 turn the gradient into a solid fill.
        ' InterpolationColors replaces the black end colours that are passed to the brush
        ' constructor.
        GradientLocations = New Single() {0.0, 0.5, 1.0}
        GradientBlend.Positions = GradientLocations
        Dim LGBrush As New LinearGradientBrush(GradientDrawingSize, Color.Black, Color.Black, 0)
        LGBrush.InterpolationColors = GradientBlend
        g.FillRectangle(LGBrush, GradientDrawingSize)
        LGBrush.Dispose()

        ' Base painting runs after the fill, so the strip's items are drawn on top of it.
        MyBase.OnPaint(e)
    End Sub
End Class
