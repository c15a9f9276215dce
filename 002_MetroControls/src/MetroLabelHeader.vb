' Header-sized variant of the hover-aware label, starting with Segoe UI 16 text. Mouse overrides
' store the pointer state and invalidate. When UseHoverMode is true, OnPaint maps that state to a
' text color, then lets the base Label render. ForeColorNormal is seeded from the initial black
' ForeColor so the un-hovered text stays black.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

<DefaultEvent("Click"), ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class MetroLabelHeader
    Inherits Label
#Region "MouseStates"
    Private _UseHoverMode As Boolean = False
    Private _ForeColorHover As Color = Color.FromArgb(247, 148, 29)
    Private _ForeColorNormal As Color
    ''' <summary>
    ''' Starts at None, so the first paint before any mouse activity uses ForeColorNormal.
    ''' </summary>
    Private State As MouseState = MouseState.None

#Region "Properties"

    <Description("Gibt an, ob der Hover-Effekt eingesetzt werden soll.")> _
    Public Property UseHoverMode() As Boolean
        Get
            Return _UseHoverMode
        End Get
        Set(ByVal value As Boolean)
            _UseHoverMode = value
            Me.Invalidate()
        End Set
    End Property
    <Description("Gibt die Schriftfarbe für den Hover-Effekt an.")> _
    Public Property ForeColorHover() As Color
        Get
            Return _ForeColorHover
        End Get
        Set(ByVal value As Color)
            _ForeColorHover = value
            Me.Invalidate()
        End Set
    End Property
    <Description("Gibt die Schriftfarbe für den normalen Text an.")> _
    Public Property ForeColorNormal() As Color
        Get
            Return _ForeColorNormal
        End Get
        Set(ByVal value As Color)
            _ForeColorNormal = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "MouseEvents"

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        State = MouseState.Over
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        State = MouseState.None
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        State = MouseState.Down
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Goes back to Over, not None, since the pointer is still inside after a release; leaving is
    ''' what clears it.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        State = MouseState.Over
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub
#End Region

#Region "MouseStates_OnPaint"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Down paints like Over. When hover mode is off, nothing here touches ForeColor, so a
        ' directly assigned ForeColor stays visible.
        If UseHoverMode Then
            Select Case State
                Case MouseState.Over
                    ForeColor = MyClass.ForeColorHover
                Case MouseState.None
                    ForeColor = MyClass.ForeColorNormal
                Case MouseState.Down
                    ForeColor = MyClass.ForeColorHover
            End Select
        End If
        MyBase.OnPaint(e)
    End Sub
    Public Enum MouseState
        None
        Over
        Down
    End Enum
#End Region
#End Region

    Sub New()
        MyBase.Font = New Font("Segoe UI", 16)
        MyBase.ForeColor = Color.Black
        ' The base color is set first and then copied, so both start as the same black.
        ForeColorNormal = MyBase.ForeColor
    End Sub
End Class
