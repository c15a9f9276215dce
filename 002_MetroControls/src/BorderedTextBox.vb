' Draws a bordered box around a borderless inner TextBox and keeps the two in step. Each Set
' method stores the value in a field and, once the TextBox exists, copies it across. Text typed
' into the TextBox is copied back into this control's Text. The TextBox is only added to Controls
' when the parent changes. Its position and size come from OnResize and the Font setter, and its
' back colour is recomputed from this control's BackColor.
#Region " Imports "

Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography

#End Region

#Region " Textboxes "

''' <summary>
''' TB is created in the constructor and stays the single child for the control's lifetime; the
''' backing fields hold settings even while TB is Nothing.
''' </summary>
Class BorderedTextBox
    Inherits Control
    Private _Alignment As HorizontalAlignment = HorizontalAlignment.Left
    Private _MaxLength As Integer = 32767
    Private _ReadOnly As Boolean
    Private _UseSystemPasswordChar As Boolean
    Private _Multiline As Boolean
    Private _Borders As Boolean = True
    Private _BordersColor As Color = Color.Black
    Private TB As TextBox
    Private _BackColor As Color

    Public Sub New()
        ' The Font setter runs here before TB exists, so its Nothing check skips the TextBox part;
        ' TB then takes the font on the next lines.
        Font = New Font("", 9)
        TB = New TextBox
        TB.Font = Font
        TB.Text = Text
        TB.MaxLength = _MaxLength
        TB.Multiline = _Multiline
        TB.ReadOnly = _ReadOnly
        TB.UseSystemPasswordChar = _UseSystemPasswordChar
        TB.BorderStyle = BorderStyle.None
        TB.Location = New Point(5, 4)
        TB.Width = Width - 10

        If _Multiline Then
            TB.Height = Height - 11
        End If

        AddHandler TB.TextChanged, AddressOf TB_Keydown
        AddHandler TB.KeyDown, AddressOf TB_Keyda

        ' Each channel is darkened by 20 and clamped at 0, so the inner box shows slightly darker
        ' than the frame, e.g. BackColor (10, 100, 255) gives (0, 80, 235) with full alpha.
        Dim rForeColor As Integer = BackColor.R - 20
        Dim gForeColor As Integer = BackColor.G - 20
        Dim bForeColor As Integer = BackColor.B - 20

        If rForeColor < 0 Then
            rForeColor = 0
        End If
        If gForeColor < 0 Then
            gForeColor = 0
        End If
        If bForeColor < 0 Then
            bForeColor = 0
        End If

        TB.BackColor = Color.FromArgb(rForeColor, gForeColor, bForeColor)
    End Sub


#Region " Control Help Functions "
    Public Function GetTextAlignment() As HorizontalAlignment
        Return _Alignment
    End Function

    Public Sub SetTextAlignment(ByVal pAlignm As HorizontalAlignment)
        _Alignment = pAlignm
        If TB IsNot Nothing Then TB.TextAlign = pAlignm
    End Sub

    Public Function GetMaxLength() As Integer
        Return _MaxLength
    End Function

    Public Sub SetMaxLength(ByVal pMax As Integer)
        _MaxLength = pMax
        If TB IsNot Nothing Then TB.MaxLength = pMax
    End Sub

    Public Function GetReadOnly() As Boolean
        Return _ReadOnly
    End Function

    Public Sub SetReadOnly(ByVal pRead As Boolean)
        _ReadOnly = pRead
        If TB IsNot Nothing Then TB.ReadOnly = pRead
    End Sub

    Public Function GetUsePasswordChar() As Boolean
        Return _UseSystemPasswordChar
    End Function

    Public Sub SetUsePasswordChar(ByVal pSys As Boolean)
        _UseSystemPasswordChar = pSys
        If TB IsNot Nothing Then TB.UseSystemPasswordChar = pSys
    End Sub

    Public Function GetMultiline() As Boolean
        Return _Multiline
    End Function

    ''' <summary>
    ''' In multiline mode the height leaves a 4 pixel top inset and 7 below, e.g. a 50 pixel control
    ''' gives a 39 pixel TextBox.
    ''' </summary>
    Public Sub SetMultiline(ByVal pMulti As Boolean)
        _Multiline = pMulti

        If TB IsNot Nothing Then
            TB.Multiline = pMulti
            If pMulti = True Then
                TB.Height = Height - 11
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes are pushed into TB, and TB_Keydown writes TB's text back here, so Text reflects both
    ''' code and typing.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            If TB IsNot Nothing Then TB.Text = Value
        End Set
    End Property

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Font)
            MyBase.Font = value
            If TB IsNot Nothing Then
                TB.Font = value
                ' This offset and width differ from the ones OnResize sets, and the next resize
                ' puts back (5, 4) and Width - 10.
                TB.Location = New Point(3, 5)
                TB.Width = Width - 6
            End If
        End Set
    End Property
#End Region

    Public Function GetShowBorder() As Boolean
        Return _Borders
    End Function

    Public Sub SetShowBorder(ByVal pB As Boolean)
        _Borders = pB
        Invalidate()
    End Sub

    Public Function GetBorderColor() As Color
        Return _BordersColor
    End Function

    Public Sub SetBorderColor(ByVal pBC As Color)
        _BordersColor = pBC
        Invalidate()
    End Sub

    ''' <summary>
    ''' The Contains check keeps a second parent change from adding TB twice.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        If Not Controls.Contains(TB) Then
            Controls.Add(TB)
        End If
        MyBase.OnParentChanged(e)
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        Dim rForeColor As Integer = BackColor.R - 20
        Dim gForeColor As Integer = BackColor.G - 20
        Dim bForeColor As Integer = BackColor.B - 20

        If rForeColor < 0 Then
            rForeColor = 0
        End If
        If gForeColor < 0 Then
            gForeColor = 0
        End If
        If bForeColor < 0 Then
            bForeColor = 0
        End If

        TB.BackColor = Color.FromArgb(rForeColor, gForeColor, bForeColor)

        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        ' The border is drawn one pixel inside Width and Height because a one-pixel pen covers the
        ' rectangle's right and bottom edge pixels, so a 100 x 30 control is outlined on pixels 0
        ' to 99 and 0 to 29.
        G.Clear(BackColor)
        If _Borders Then
            Using BorderPen As New Pen(_BordersColor)
                G.DrawRectangle(BorderPen, New Rectangle(0, 0, Width - 1, Height - 1))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Runs on TextChanged, not on a key press, so pasted or programmatic changes to TB are also
    ''' copied into Text.
    ''' </summary>
    Private Sub TB_Keydown(ByVal sender As Object, ByVal e As EventArgs)
        Text = TB.Text
    End Sub

    Private Sub TB_Keyda(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Ctrl+A selects everything, and SuppressKeyPress keeps the A from reaching the TextBox as
        ' a character.
        If e.Control AndAlso e.KeyCode = Keys.A Then
            TB.SelectAll()
            e.SuppressKeyPress = True
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        TB.Location = New Point(5, 4)
        TB.Width = Width - 10
        ' Height is only forced when multiline, since a single-line TextBox takes its height from
        ' its font.
        If _Multiline = True Then TB.Height = Height - 11
        MyBase.OnResize(e)
    End Sub
End Class

#End Region
