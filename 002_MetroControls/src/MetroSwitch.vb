' Draws a horizontal switch split into thirds, with a filled block in the left, middle or right
' third according to Status. Each public property keeps its value in a backing field. Most setters
' call Invalidate so that OnPaint redraws at once, but BorderColor, ColorLeft and ColorRight only
' store their value. A mouse press can move Status to the next position, and OnPaint reads Status
' to decide which thirds get a colour, which get text and where the block goes. Entering, leaving,
' pressing and releasing the mouse also record a mouse state and request a repaint.
Imports System.ComponentModel

Public Class MetroSwitch
    Inherits Control
#Region "VarPropertiesEvents"
    Private mDrawBorders As Boolean = True
    Private mBorderColor As Color = Color.Black
    Private mMoveOnClick As Boolean = True
    ''' <summary>
    ''' Starting position: OnPaint puts the switch block in the left third for this value.
    ''' </summary>
    Private mStatus As CurrentStatus = CurrentStatus.Left
    Private mSwitchColor As Color = Color.Black
    Private mUseMiddleStatus As Boolean = True
    Private mTextLeft As String = "I"
    ''' <summary>
    ''' Empty by default, so only the left and right labels show text at first.
    ''' </summary>
    Private mTextMiddle As String = String.Empty
    Private mTextRight As String = "O"
    ''' <summary>
    ''' Same grey as the default BackColor set in the constructor, so the coloured thirds look like
    ''' the background until changed.
    ''' </summary>
    Private mColorLeft As Color = Color.Gainsboro
    Private mColorRight As Color = Color.Gainsboro

    <DescriptionAttribute("Gibt an, ob das SwitchControl umrandet werden soll.")> _
    Public Property DrawBorders As Boolean
        Get

            Return mDrawBorders
        End Get
        Set(ByVal value As Boolean)
            mDrawBorders = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt die Farbe für die Umrandung an.")> _
    Public Property BorderColor As Color
        Get

            Return mBorderColor
        End Get
        Set(ByVal value As Color)
            mBorderColor = value
        End Set
    End Property
    <DescriptionAttribute("Gibt an ob der Schalter bei Knopfdruck bewegt werden soll.")> _
    Public Property MoveOnClick As Boolean
        Get

            Return mMoveOnClick
        End Get
        Set(ByVal value As Boolean)
            mMoveOnClick = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Positions of the switch block: OnMouseDown moves between them and OnPaint maps each one to a
    ''' third of the width.
    ''' </summary>
    Enum CurrentStatus
        Right
        Middle
        Left
    End Enum
    <DescriptionAttribute("Gibt wo sich der Schalter befinden soll.")> _
    Public Property Status As CurrentStatus
        Get

            Return mStatus
        End Get
        Set(ByVal value As CurrentStatus)
            mStatus = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt die Farbe des Schalters an.")> _
    Public Property ColorSwitch As Color
        Get

            Return mSwitchColor
        End Get
        Set(ByVal value As Color)
            mSwitchColor = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt an die mittlere Schalterposition genutzt werden soll.")> _
    Public Property UseMiddleStatus As Boolean
        Get

            Return mUseMiddleStatus
        End Get
        Set(ByVal value As Boolean)
            mUseMiddleStatus = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt den Text an der auf der Linken Seite zu sehen sein soll.")> _
    Public Property TextLeft As String
        Get

            Return mTextLeft
        End Get
        Set(ByVal value As String)
            mTextLeft = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt den Text an der in der Mitte zu sehen sein soll.")> _
    Public Property TextMiddle As String
        Get

            Return mTextMiddle
        End Get
        Set(ByVal value As String)
            mTextMiddle = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt den Text an der auf der Rechten Seite zu sehen sein soll.")> _
    Public Property TextRight As String
        Get

            Return mTextRight
        End Get
        Set(ByVal value As String)
            mTextRight = value
            Me.Invalidate()
        End Set
    End Property
    <DescriptionAttribute("Gibt die Farbe für den Linken Status an.")> _
    Public Property ColorLeft As Color
        Get

            Return mColorLeft
        End Get
        Set(ByVal value As Color)
            mColorLeft = value
        End Set
    End Property
    <DescriptionAttribute("Gibt die Farbe für den Rechten Status an.")> _
    Public Property ColorRight As Color
        Get

            Return mColorRight
        End Get
        Set(ByVal value As Color)
            mColorRight = value
        End Set
    End Property
#End Region
    Enum MouseState
        None = 0
        Over = 1
        Down = 2
    End Enum
    ''' <summary>
    ''' Set by the four mouse overrides below, and each assignment is followed by Invalidate.
    ''' </summary>
    Private State As MouseState = MouseState.None
      
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        State = MouseState.Over
        Invalidate() : MyBase.OnMouseEnter(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        State = MouseState.None
        Invalidate() : MyBase.OnMouseLeave(e)
    End Sub
    ''' <summary>
    ''' Runs for any mouse button. With the middle position in use, each press steps Left to Middle
    ''' to Right and back to Left. Without it, Left and Right swap and a Middle status stays as it
    ''' is. Each Status assignment already invalidates, so the Invalidate at the end matters when
    ''' MoveOnClick is off.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.MoveOnClick = True Then
            If Me.UseMiddleStatus = True Then
                Dim currs = Me.Status
                If currs = CurrentStatus.Left Then
                    Me.Status = CurrentStatus.Middle
                ElseIf Me.Status = CurrentStatus.Middle Then
                    Me.Status = CurrentStatus.Right
                ElseIf Me.Status = CurrentStatus.Right Then
                    Me.Status = CurrentStatus.Left

                End If
            ElseIf Me.UseMiddleStatus = False Then
                If Me.Status = CurrentStatus.Left Then
                    Me.Status = CurrentStatus.Right
                ElseIf Me.Status = CurrentStatus.Right Then
                    Me.Status = CurrentStatus.Left
                End If
                
            End If
        End If
        ' The base call raises the MouseDown event, so handlers see the Status that was just set.
        State = MouseState.Down : Invalidate() : MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        State = MouseState.Over : Invalidate() : MyBase.OnMouseUp(e)
    End Sub

    Sub New()
       
        Me.BackColor = Color.Gainsboro
        Me.DrawBorders = True
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim G = e.Graphics
        G.Clear(BackColor)
        ' These are floating-point divisions, and assigning them to Integer rounds a .5 result to
        ' even. For a width of 100, oneThird is 33 and oneHalf is 50.
        Dim oneThird As Integer = Me.Width / 3
        Dim oneHalf As Integer = Me.Width / 2
        ' The label y below halves this again.
        Dim halfHeight As Integer = Me.Height / 2
        Dim rectAll As New Rectangle(New Point(0, 0), Me.Size)
        Dim rectLeft As New Rectangle(New Point(0, 0), New Size(oneThird, Me.Height))
        ' For a width of 100 the right third covers x 66 to 98, which leaves x 99 for the border
        ' line.
        Dim rectRight As New Rectangle(New Point(Me.Width - oneThird - 1, 0), New Size(oneThird, Me.Height))
        ' Centred on oneHalf: 50 - 16.5 - 1 = 32.5, which rounds to 32, so the middle third covers
        ' 32 to 64 for a width of 100.
        Dim rectMiddle As New Rectangle(New Point(oneHalf - (oneThird / 2) - 1, 0), New Size(oneThird, Me.Height))
        Dim col As New Drawing2D.ColorBlend

        ' All three stops are BackColor, so the gradient fills the control with one even
        ' background colour.
        col.Colors = {BackColor, BackColor, BackColor}
        col.Positions = {0.0F, 0.5F, 1.0F}

        Dim brushFill As New System.Drawing.Drawing2D.LinearGradientBrush(rectAll, Color.Black, Color.Black, 0)

        brushFill.InterpolationColors = col

        G.FillRectangle(brushFill, rectAll)
        brushFill.Dispose()

        ' In each branch the third under the switch gets neither its colour nor its text. The
        ' other thirds are labelled first and the switch block is painted last. The middle third
        ' never gets a colour of its own and keeps the background. Text y is halfHeight minus half
        ' of it, for example 20 - 10 = 10 for a height of 40.
        If Me.Status = CurrentStatus.Left Then
            G.FillRectangle(New SolidBrush(Me.ColorRight), rectRight)
            ' Labels start 2 pixels inside their third, so for a width of 100 the right text
            ' starts at 100 - 33 + 2 = 69.
            G.DrawString(Me.TextRight, Me.Font, Brushes.Black, New Point(Me.Width - oneThird + 2, halfHeight - (halfHeight / 2)))
            G.DrawString(Me.TextMiddle, Me.Font, Brushes.Black, New Point(oneHalf - (oneThird / 2) + 2, halfHeight - (halfHeight / 2)))
            G.FillRectangle(New SolidBrush(Me.ColorSwitch), rectLeft)
        ElseIf Me.Status = CurrentStatus.Middle Then
            G.FillRectangle(New SolidBrush(Me.ColorLeft), rectLeft)
            G.FillRectangle(New SolidBrush(Me.ColorRight), rectRight)
            G.DrawString(Me.TextLeft, Me.Font, Brushes.Black, New Point(2, halfHeight - (halfHeight / 2)))
            G.DrawString(Me.TextRight, Me.Font, Brushes.Black, New Point(Me.Width - oneThird + 2, halfHeight - (halfHeight / 2)))
            G.FillRectangle(New SolidBrush(Me.ColorSwitch), rectMiddle)

        ElseIf Me.Status = CurrentStatus.Right Then
            G.FillRectangle(New SolidBrush(Me.ColorLeft), rectLeft)
            G.DrawString(Me.TextLeft, Me.Font, Brushes.Black, New Point(2, halfHeight - (halfHeight / 2)))
            G.DrawString(Me.TextMiddle, Me.Font, Brushes.Black, New Point(oneHalf - (oneThird / 2) + 2, halfHeight - (halfHeight / 2)))
            G.FillRectangle(New SolidBrush(Me.ColorSwitch), rectRight)
        End If
        If Me.DrawBorders = True Then
            ' Width - 1 and Height - 1 keep the one-pixel outline inside the control, because
            ' DrawRectangle also draws the pixels on its right and bottom edges.
            G.DrawRectangle(New Pen(mBorderColor), New Rectangle(0, 0, (Me.Width - 1), (Me.Height - 1)))

        End If
        MyBase.OnPaint(e)

    End Sub
End Class
