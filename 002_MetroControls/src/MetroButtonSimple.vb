' An owner-drawn flat button with a single fill shade and an optional border, both derived from
' BackColor. It keeps the same mouse-state tracking as the three-shade button, but OnPaint clears
' with the normal shade in every state. So hovering or pressing triggers a repaint without
' changing the look. OnBackColorChanged overwrites the normal and border properties each time
' BackColor changes, and the constructor calls it to seed them.
Imports System.ComponentModel

<ToolboxBitmap(GetType(Button))> _
<DefaultEvent("Click")> _
Public Class MetroButtonSimple
    Inherits Control

#Region "Variables"
    Private bp_BackgroundColorNormal As Color
    Private bp_BorderEnabled As Boolean = True
    Private bp_BorderColor As Color
    ''' <summary>
    ''' This is updated by the mouse overrides and read by OnPaint, but every branch there paints
    ''' the same colour, so it only drives repaints.
    ''' </summary>
    Private bp_MouseState As MouseState = MouseState.None
#End Region

    Sub New()
        Me.ForeColor = Color.White
        Font = New Font(My.Resources.kDefaultProgramFont, 9)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.DoubleBuffered = True

        ' The normal shade (BackColor lowered by 20 per channel, clamped at 0) and the border
        ' shade are derived from the start BackColor.
        OnBackColorChanged(EventArgs.Empty)

        ' This is the default size, wider than the three-shade button's 105 x 27.
        Me.Size = New Size(122, 27)
    End Sub

#Region "Properties"
    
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
        Dim NormalDown As Integer = 20
        Dim DownR As Integer = Me.BackColor.R - NormalDown
        Dim DownG As Integer = Me.BackColor.G - NormalDown
        Dim DownB As Integer = Me.BackColor.B - NormalDown
        If DownR < 0 Then DownR = 0
        If DownG < 0 Then DownG = 0
        If DownB < 0 Then DownB = 0
        bp_BackgroundColorNormal = Color.FromArgb(DownR, DownG, DownB)

        'Border
        Dim BorderDown As Integer = 20
        DownR = bp_BackgroundColorNormal.R - BorderDown
        DownG = bp_BackgroundColorNormal.G - BorderDown
        DownB = bp_BackgroundColorNormal.B - BorderDown
        If DownR < 0 Then DownR = 0
        If DownG < 0 Then DownG = 0
        If DownB < 0 Then DownB = 0
        bp_BorderColor = Color.FromArgb(DownR, DownG, DownB)

        ' The base call runs after both shades are stored, so BackColorChanged handlers see the
        ' updated values.
        MyBase.OnBackColorChanged(e)
    End Sub

#End Region

#Region "Events"

    'Eventverarbeitung
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        bp_MouseState = MouseState.Over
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
        ' Releasing returns to Over; MouseLeave is the only path back to None.
        bp_MouseState = MouseState.Over
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

#End Region

#Region "Paint"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics

        'Zeichnen Verarbeitung
        Select Case bp_MouseState
            ' All three cases clear with BackgroundColorNormal, so there is no hover or pressed
            ' feedback; giving a state its own look means changing its Case here.
            Case MouseState.Over
                g.Clear(Me.BackgroundColorNormal)
            Case MouseState.Down
                g.Clear(Me.BackgroundColorNormal)
            Case MouseState.None
                g.Clear(Me.BackgroundColorNormal)
        End Select

        'Zeichnen transparenter Rand
        If Me.DrawBorders = True Then
            Using BorderPen As New Pen(BorderColor)
                ' The rectangle is one pixel short in each dimension so the right and bottom
                ' border lines fall inside the control.
                g.DrawRectangle(BorderPen, New Rectangle(0, 0, Width - 1, Height - 1))
            End Using
        End If

        'Font mittig
        Dim StringFormat As New StringFormat
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.LineAlignment = StringAlignment.Center
        Dim TextBrush As New SolidBrush(Me.ForeColor)
        ' The text is drawn last and centred on both axes, so it sits on top of the fill and
        ' border.
        g.DrawString(Me.Text, Me.Font, TextBrush, New Rectangle(0, 0, Width - 1, Height - 1), StringFormat)
        TextBrush.Dispose()
        StringFormat.Dispose()
        ' The base call raises Paint after this drawing, so handlers paint over the button.
        MyBase.OnPaint(e)
    End Sub

#End Region

#Region "Unterklassen - Enumerator usw..."

    'Relevantes für OnMouseEvents
    Enum MouseState
        None
        Over
        Down
    End Enum

#End Region

End Class
