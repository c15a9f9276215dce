' Holds an on/off flag that flips on every mouse press and tracks hover and press in State as the
' mouse enters, leaves, presses and releases. Each of these calls Invalidate so the control
' repaints after every change. OnPaint creates its pens and brushes per paint, picks a branch by
' GetOn and disposes them before calling the base painter.
Imports System.Drawing.Drawing2D

Class ToggleSwitch
    Inherits Control
    Private EffectStart As Boolean = False

#Region " Control Help Functions "
    ''' <summary>
    ''' Byte-backed pointer states: None when the pointer is outside, Over while hovering, Down
    ''' while pressed.
    ''' </summary>
    Private Enum ToggleState As Byte
        None = 0
        Over = 1
        Down = 2
    End Enum
    Private State As ToggleState = ToggleState.None

    Public Function GetOn() As Boolean
        Return EffectStart
    End Function

    ''' <summary>
    ''' Invalidate makes every change of the flag, from code or a click, schedule a repaint.
    ''' </summary>
    Public Sub SetOn(ByVal value As Boolean)
        EffectStart = value
        Invalidate()
    End Sub
#End Region

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim G As Graphics = e.Graphics

        Dim penBlue As New Pen(Color.FromArgb(47, 181, 246), 2)
        Dim penGray As New Pen(Color.FromArgb(191, 191, 191), 2)

        Dim brushBlue As New SolidBrush(Color.FromArgb(27, 161, 226))
        Dim brushGray As New SolidBrush(Color.FromArgb(201, 201, 201))

        Dim Roller As New Rectangle(0, 0, 13, 13)

        If GetOn() = True Then

        ElseIf GetOn() = False Then

        End If

        penBlue.Dispose()
        penGray.Dispose()
        brushBlue.Dispose()
        brushGray.Dispose()

        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        State = ToggleState.Over
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        State = ToggleState.None
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' The flag flips on press, not release, so a press that ends outside the control still counts.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If GetOn() = True Then
            SetOn(False)
        ElseIf GetOn() = False Then
            SetOn(True)
        End If

        State = ToggleState.Down
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Back to Over, as the pointer is taken to still be over the control after release.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        State = ToggleState.Over
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub
End Class
