' A header-style button that shows an underline instead of a filled background. Its colour depends
' on the Checked flag and the mouse state. The mouse overrides record the state and invalidate;
' OnPaint chooses the underline colour from state and Checked, then draws the centred text over
' it. Checked is a plain property and is never toggled by clicking here, so callers must set it
' themselves.
Imports System.ComponentModel

<DefaultEvent("Click")> _
<ToolboxBitmap(GetType(Button))> _
Public Class MetroHeaderButton
    Inherits Control

#Region "Variables"
    Private bp_LineSize As Integer = 4
    Private bp_BackgroundLineHover As Color = Color.FromArgb(244, 244, 244)
    Private bp_BackgroundLineChecked As Color = Color.FromArgb(247, 148, 29)
    ''' <summary>
    ''' This backs the Checked property; its True default means a new header button starts out
    ''' checked.
    ''' </summary>
    Private bp_LineEnabled As Boolean = True
    ''' <summary>
    ''' This is written by the mouse overrides and read only by OnPaint together with Checked.
    ''' </summary>
    Private bp_MouseState As MouseState = MouseState.None
#End Region

    Sub New()
        Me.ForeColor = Color.FromArgb(247, 148, 29)
        ' These assignments go through the property setters, so each one also invalidates, while
        ' the fields already hold the same defaults.
        Me.LineColorChecked = Color.FromArgb(247, 148, 29)
        Me.LineColorHover = Color.FromArgb(244, 244, 244)
        Me.LineSize = 4
        Font = New Font(My.Resources.kDefaultProgramFont, 9)

        ' Only the DoubleBuffered property is set here; SetStyle is not called, unlike the other
        ' buttons.
        Me.DoubleBuffered = True
        Me.Size = New Size(105, 27)
    End Sub

#Region "Properties"

    <Description("Gibt an, wie dick die Line sein soll.")> _
    Public Property LineSize() As Integer
        Get
            Return bp_LineSize
        End Get
        Set(ByVal value As Integer)
            bp_LineSize = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe der Line an, wenn der Hover-Effekt aktiv ist.")> _
    Public Property LineColorHover() As Color
        Get
            Return bp_BackgroundLineHover
        End Get
        Set(ByVal value As Color)
            bp_BackgroundLineHover = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe der Line an, wenn der Checked-Effekt aktiv ist.")> _
    Public Property LineColorChecked() As Color
        Get
            Return bp_BackgroundLineChecked
        End Get
        Set(ByVal value As Color)
            bp_BackgroundLineChecked = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt an, ob der HeaderButton ausgewählt sein soll oder nicht.")> _
    Public Property Checked() As Boolean
        Get
            Return bp_LineEnabled
        End Get
        Set(ByVal value As Boolean)
            bp_LineEnabled = value
            Me.Invalidate()
        End Set
    End Property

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
        bp_MouseState = MouseState.Over
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

#End Region

#Region "Paint"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics

        'Zeichnen verarbeitung
        If (bp_MouseState = MouseState.Over And Me.Checked = False) Then
            ' The line runs from x = 5 to Width - 5 at y = Height - 5, and the pen is centred on
            ' it. Example: for a 105 x 27 button with LineSize 4, the line spans x 5 to 100 and
            ' covers y of about 20 to 24.
            g.DrawLine(New Pen(Me.LineColorHover, Me.LineSize), 5, Me.Height - 5, Me.Width - 5, Me.Height - 5)
        ElseIf (bp_MouseState = MouseState.Over And Me.Checked = True) Then
            g.DrawLine(New Pen(bp_BackgroundLineChecked, Me.LineSize), 5, Me.Height - 5, Me.Width - 5, Me.Height - 5)
        ElseIf (bp_MouseState = MouseState.Down And Me.Checked = False) Then
            g.DrawLine(New Pen(bp_BackgroundLineHover, Me.LineSize), 5, Me.Height - 5, Me.Width - 5, Me.Height - 5)
        ElseIf (bp_MouseState = MouseState.Down And Me.Checked = True) Then
            g.DrawLine(New Pen(bp_BackgroundLineChecked, Me.LineSize), 5, Me.Height - 5, Me.Width - 5, Me.Height - 5)
        ElseIf (bp_MouseState = MouseState.None And Me.Checked = True) Then
            g.DrawLine(New Pen(bp_BackgroundLineChecked, Me.LineSize), 5, Me.Height - 5, Me.Width - 5, Me.Height - 5)
        ElseIf (bp_MouseState = MouseState.None And Me.Checked = False) Then
            ' A transparent pen leaves the underlying background unchanged, so an unchecked button
            ' with no mouse over it shows no underline.
            g.DrawLine(New Pen(Brushes.Transparent, Me.LineSize), 5, Me.Height - 5, Me.Width - 5, Me.Height - 5)
        End If

        'Font mittig
        Dim StringFormat As New StringFormat
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.LineAlignment = StringAlignment.Center
        ' The text is drawn after the underline and centred over the whole control, so a thick
        ' LineSize can reach under the text, which stays on top.
        g.DrawString(Me.Text, Me.Font, New SolidBrush(Me.ForeColor), New Rectangle(0, 0, Width - 1, Height - 1), StringFormat)
        ' The base call raises Paint after the underline and text are drawn.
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
