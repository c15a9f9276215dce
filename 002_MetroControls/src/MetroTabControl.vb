' A left-aligned TabControl that paints all of its tabs itself and slides the old and new page
' across each other when the selection changes. OnPaint builds the whole control in an offscreen
' bitmap: a colored column for the tabs, a vertical gradient for each tab taken from the selected
' or unselected color triple, an optional image and centered white text. It then copies that
' bitmap to the screen. OnDeselecting stores the index of the page being left in lastTabIndex, and
' OnSelecting, which the TabControl raises afterwards, compares it with the target index to pick
' the slide direction. Both slide routines snapshot the two pages to bitmaps, hide the old page's
' children, draw the frames straight onto the old page, then select the target and show the
' children again. Every property setter except Speed calls Invalidate, so the next paint shows the
' change.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

<ToolboxBitmap(GetType(TabControl))> _
Public Class MetroTabControl
    Inherits System.Windows.Forms.TabControl


#Region "Fields"

    ''' <summary>
    ''' Font for the selected tab's text. OnPaint builds bold or regular copies from its family and
    ''' size, except in the image branch, where it is used as it is.
    ''' </summary>
    Private selectedTabFont As New Font(ChrW(65), 9)

    ''' <summary>
    ''' Font for every tab that is not selected; OnPaint uses it unchanged.
    ''' </summary>
    Private notSelectedTabsFont As New Font(ChrW(65), 9)

    ''' <summary>
    ''' When True, OnDeselecting records the index being left and OnSelecting runs a slide; when
    ''' False, tabs switch without animation.
    ''' </summary>
    Private _doAnimation As Boolean = True

    ''' <summary>
    ''' Color of the separator to the right of the tab column and of the right-edge line on each
    ''' unselected tab. The constructor's SetDefaultColors replaces the initial values of these
    ''' color fields.
    ''' </summary>
    Private _lineColor As Color = Color.FromArgb(170, 187, 204)

    ''' <summary>
    ''' Picks bold or regular style for the selected tab's text in the branches that draw it without
    ''' an image.
    ''' </summary>
    Private _selectedTabBold As Boolean = True

    Private _notSelectedTabColor3 As Color = Color.FromArgb(170, 187, 204)

    Private _notSelectedTabColor2 As Color = Color.FromArgb(170, 187, 204)

    ''' <summary>
    ''' Stops of the vertical gradient for unselected tabs: color 1 at the top, color 2 at half
    ''' height, color 3 at the bottom.
    ''' </summary>
    Private _notSelectedTabColor1 As Color = Color.FromArgb(170, 187, 204)

    ''' <summary>
    ''' Outline drawn around the selected tab's rectangle.
    ''' </summary>
    Private _borderColor As Color = Color.FromArgb(170, 187, 204)

    ''' <summary>
    ''' Gradient stops for the selected tab, in the same top, middle, bottom order.
    ''' </summary>
    Private _selectedTabColor1 As Color = Color.FromArgb(255, 246, 214)

    Private _selectedTabColor2 As Color = Color.FromArgb(255, 246, 214)

    Private _selectedTabColor3 As Color = Color.FromArgb(255, 250, 214)

    ''' <summary>
    ''' Pixels the pages move per frame of a slide, which also sets the frame count at about width /
    ''' speed.
    ''' </summary>
    Private _speed As Integer = 9

    ''' <summary>
    ''' Index of the page being left. OnDeselecting writes it and OnSelecting reads it to choose the
    ''' slide direction; it starts at 0.
    ''' </summary>
    Private lastTabIndex As Integer


#End Region


#Region "Properties"

    ''' <summary>
    ''' Gibt die Schriftart des ausgewählten Tabs an.
    ''' </summary>
    <DescriptionAttribute("Gibt die Schriftart des ausgewählten Tabs an.")> _
    Public Property FontSelectedTab() As Font
        Get
            Return Me.selectedTabFont
        End Get
        Set(ByVal value As Font)
            Me.selectedTabFont = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Schriftart der nicht ausgewählten Tabs an.
    ''' </summary>
    <DescriptionAttribute("Gibt die Schriftart der nicht ausgewählten Tabs an.")> _
    Public Property FontNotSelectedTabs() As Font
        Get
            Return Me.notSelectedTabsFont
        End Get
        Set(ByVal value As Font)
            Me.notSelectedTabsFont = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob die Slide-Animation durchgeführt werden soll.
    ''' </summary>
    <DescriptionAttribute("Gibt an ob die Slide-Animation durchgeführt werden soll.")> _
    Public Property DoAnimation() As Boolean
        Get
            Return Me._doAnimation
        End Get
        Set(ByVal value As Boolean)
            Me._doAnimation = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Farbe für die Trennlinie an.
    ''' </summary>
    <DescriptionAttribute("Gibt die Farbe für die Trennlinie an.")> _
    <Browsable(False)> _
    Public Property LineColor() As Color
        Get
            Return Me._lineColor
        End Get
        Set(ByVal value As Color)
            Me._lineColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob die Schrift des ausgewählten Tabs hervor gehoben werden soll.
    ''' </summary>
    <DescriptionAttribute("Gibt an, ob die Schrift des ausgewählten Tabs hervor gehoben werden soll.")> _
    Public Property SelectedTabBold() As Boolean
        Get
            Return Me._selectedTabBold
        End Get
        Set(ByVal value As Boolean)
            Me._selectedTabBold = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die dritte Farbe für die nicht ausgewählten Tabs an.
    ''' </summary>
    <DescriptionAttribute("Gibt die dritte Farbe für die nicht ausgewählten Tabs an.")> _
    <Browsable(False)> _
    Public Property NotSelectedTabColor3() As Color
        Get
            Return Me._notSelectedTabColor3
        End Get
        Set(ByVal value As Color)
            Me._notSelectedTabColor3 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die zweite Farbe für die nicht ausgewählten Tabs an.
    ''' </summary>
    <DescriptionAttribute("Gibt die zweite Farbe für die nicht ausgewählten Tabs an.")> _
    <Browsable(False)> _
    Public Property NotSelectedTabColor2() As Color
        Get
            Return Me._notSelectedTabColor2
        End Get
        Set(ByVal value As Color)
            Me._notSelectedTabColor2 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die erste Farbe für die nicht ausgewählten Tabs an.
    ''' </summary>
    <DescriptionAttribute("Gibt die erste Farbe für die nicht ausgewählten Tabs an.")> _
    <Browsable(False)> _
    Public Property NotSelectedTabColor1() As Color
        Get
            Return Me._notSelectedTabColor1
        End Get
        Set(ByVal value As Color)
            Me._notSelectedTabColor1 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Farbe für umrandung des ausgewählten Tabs an.
    ''' </summary>
    <DescriptionAttribute("Gibt die Farbe für umrandung des ausgewählten Tabs an.")> _
    <Browsable(False)> _
    Public Property BorderColor() As Color
        Get
            Return Me._borderColor
        End Get
        Set(ByVal value As Color)
            Me._borderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die erste Farbe für das ausgewählte Tab an.
    ''' </summary>
    <DescriptionAttribute("Gibt die erste Farbe für das ausgewählte Tab an.")> _
    <Browsable(False)> _
    Public Property SelectedTabColor1() As Color
        Get
            Return Me._selectedTabColor1
        End Get
        Set(ByVal value As Color)
            Me._selectedTabColor1 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die zweite Farbe für das ausgewählte Tab an.
    ''' </summary>
    <Browsable(False)> _
    <DescriptionAttribute("Gibt die zweite Farbe für das ausgewählte Tab an.")> _
    Public Property SelectedTabColor2() As Color
        Get
            Return Me._selectedTabColor2
        End Get
        Set(ByVal value As Color)
            Me._selectedTabColor2 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gibt die dritte Farbe für das ausgewählte Tab an.
    ''' </summary>
    <DescriptionAttribute("Gibt die dritte Farbe für das ausgewählte Tab an.")> _
    <Browsable(False)> _
    Public Property SelectedTabColor3() As Color
        Get
            Return Me._selectedTabColor3
        End Get
        Set(ByVal value As Color)
            Me._selectedTabColor3 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The setter does not invalidate, because the value only affects the next slide.
    ''' </summary>
    Public Property Speed() As Integer
        Get
            Return _speed
        End Get
        Set(ByVal value As Integer)
            ' Only values 1 through 20 are stored. Anything else shows a message box and keeps the
            ' previous speed, so a zero or negative step never reaches the For loops of the slide
            ' routines.
            If value > 20 Or value < 1 Then
                MsgBox("The Speed must be smaller than 20 bigger than 1", MsgBoxStyle.OkOnly, Nothing)
            Else
                _speed = value
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        ' UserPaint hands all drawing to OnPaint, AllPaintingInWmPaint skips the separate
        ' background erase, and ResizeRedraw repaints on every resize.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)

        Me.DoubleBuffered = True
        ' Fixed size mode gives every tab the size in ItemSize, whatever the length of its text.
        MyBase.SizeMode = TabSizeMode.Fixed
        MyBase.Font = New Font(ChrW(65), 9)

        ' With the tabs on the left, OnPaint uses ItemSize.Height, 120 here, as the width of the
        ' tab column.
        MyBase.ItemSize = New Size(44, 120)


        ' Runs after the base setup and overrides the field initializers; each property setter it
        ' goes through also calls Invalidate.
        SetDefaultColors()


    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' All three stops of each gradient are set equal, so tabs paint as flat colors, and the
    ''' selected text is regular weight.
    ''' </summary>
    Private Sub SetDefaultColors()

        Me.SelectedTabBold = False

        Me.SelectedTabColor1 = Color.FromArgb(62, 109, 181)
        Me.SelectedTabColor2 = Color.FromArgb(62, 109, 181)
        Me.SelectedTabColor3 = Color.FromArgb(62, 109, 181)

        Me.NotSelectedTabColor1 = Color.FromArgb(43, 87, 154)
        Me.NotSelectedTabColor2 = Color.FromArgb(43, 87, 154)
        Me.NotSelectedTabColor3 = Color.FromArgb(43, 87, 154)

        Me.LineColor = Color.Black
        Me.BorderColor = Color.FromArgb(43, 87, 154)

    End Sub

    ''' <summary>
    ''' Alignment is forced to Left each time the window handle is created, so any value assigned
    ''' before that, for example in the designer, is replaced.
    ''' </summary>
    Protected Overrides Sub CreateHandle()
        MyBase.CreateHandle()
        MyBase.Alignment = TabAlignment.Left
    End Sub

    ''' <summary>
    ''' Returns a new Pen that the caller owns and must dispose.
    ''' </summary>
    Public Function createPen(ByVal c As Color) As Pen
        Return New Pen(c)
    End Function

    ''' <summary>
    ''' Returns a new SolidBrush that the caller owns and must dispose.
    ''' </summary>
    Public Function createBrush(ByVal c As Color) As Brush
        Return New SolidBrush(c)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' Everything is drawn into a bitmap the size of the control, which is copied to the screen
        ' in one draw at the end.
        Dim bmp = New Bitmap(Me.Width, Me.Height)
        Dim graphics = Drawing.Graphics.FromImage(bmp)

        ' With no pages, SelectedTab is Nothing; the exception is caught and painting goes on.
        Try
            MyBase.SelectedTab.BackColor = Color.White
        Catch
        End Try

        graphics.Clear(Color.White)
        ' Background of the tab column, ItemSize.Height + 4 pixels wide, which is 124 with the
        ' default item size.
        graphics.FillRectangle(New SolidBrush(Color.FromArgb(43, 87, 154)), New Rectangle(0, 0, Me.ItemSize.Height + 4, Me.Height))
        ' Vertical separator at x = ItemSize.Height + 3, which is 123 by default, drawn down to y
        ' 999 whatever the control's height.
        graphics.DrawLine(New Pen(Me.LineColor), New Point(Me.ItemSize.Height + 3, 0), New Point(Me.ItemSize.Height + 3, 999))

        ' Each tab gets a gradient fill, white text centered in its rectangle, and, if its image
        ' resolves, that image at offset (8, 6).
        For x As Integer = 0 To MyBase.TabCount - 1

            If x = Me.SelectedIndex Then

                ' The tab rectangle is moved 2 px left and up, made 3 px wider and 1 px shorter. A
                ' tab rect of (2, 2, 120, 44) becomes (0, 0, 123, 43).
                Dim tabRect = New Rectangle(New Point(Me.GetTabRect(x).Location.X - 2, Me.GetTabRect(x).Location.Y - 2), _
                                            New Size(Me.GetTabRect(x).Width + 3, Me.GetTabRect(x).Height - 1))

                Dim colorBlend = New ColorBlend()
                colorBlend.Colors = {Me.SelectedTabColor1, Me.SelectedTabColor2, Me.SelectedTabColor3}
                colorBlend.Positions = {0F, 0.5F, 1F}

                ' The two black colors are placeholders that InterpolationColors replaces. The 90
                ' degree angle runs the blend from the top edge (color 1) to the bottom edge
                ' (color 3).
                Dim brush = New LinearGradientBrush(tabRect, Color.Black, Color.Black, 90.0F)
                brush.InterpolationColors = colorBlend

                graphics.FillRectangle(brush, tabRect)
                graphics.DrawRectangle(New Pen(Me.BorderColor), tabRect)

                ' Applies only to shapes drawn from here on, such as the corner marks below; the
                ' fill and outline above are not affected.
                graphics.SmoothingMode = SmoothingMode.HighQuality
                If Not Me.ImageList Is Nothing Then
                    Try
                        ' An ImageIndex the list cannot resolve, such as -1 for a page without an
                        ' image, throws, and the Catch draws the plain text instead.
                        If Not Me.ImageList.Images(MyBase.TabPages(x).ImageIndex) Is Nothing Then
                            ' In the image branch the text gets a fixed prefix character and a
                            ' space, uses FontSelectedTab without the bold switch, and the image
                            ' is drawn after it, on top.
                            graphics.DrawString(ChrW(8260) & ChrW(32) & MyBase.TabPages(x).Text, Me.FontSelectedTab, Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                            graphics.DrawImage(Me.ImageList.Images(MyBase.TabPages(x).ImageIndex), New Point(tabRect.Location.X + 8, tabRect.Location.Y + 6))
                        Else
                            If Me.SelectedTabBold Then
                                graphics.DrawString(MyBase.TabPages(x).Text, New Font(Me.FontSelectedTab.FontFamily, Me.FontSelectedTab.Size, FontStyle.Bold), Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                            Else
                                graphics.DrawString(MyBase.TabPages(x).Text, New Font(Me.FontSelectedTab.FontFamily, Me.FontSelectedTab.Size, FontStyle.Regular), Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                            End If

                        End If
                    Catch ex As Exception
                        If Me.SelectedTabBold Then
                            graphics.DrawString(MyBase.TabPages(x).Text, New Font(Me.FontSelectedTab.FontFamily, Me.FontSelectedTab.Size, FontStyle.Bold), Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                        Else
                            graphics.DrawString(MyBase.TabPages(x).Text, New Font(Me.FontSelectedTab.FontFamily, Me.FontSelectedTab.Size, FontStyle.Regular), Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                        End If
                    End Try
                Else
                    If Me.SelectedTabBold Then
                        graphics.DrawString(MyBase.TabPages(x).Text, New Font(Me.FontSelectedTab.FontFamily, Me.FontSelectedTab.Size, FontStyle.Bold), Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                    Else
                        graphics.DrawString(MyBase.TabPages(x).Text, New Font(Me.FontSelectedTab.FontFamily, Me.FontSelectedTab.Size, FontStyle.Regular), Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                    End If
                End If

                ' Two-pixel diagonal marks at the top-left and bottom-left corners of the selected
                ' rectangle.
                graphics.DrawLine(New Pen(Color.FromArgb(200, 200, 250)), New Point(tabRect.Location.X - 1, tabRect.Location.Y - 1), New Point(tabRect.Location.X, tabRect.Location.Y))
                graphics.DrawLine(New Pen(Color.FromArgb(200, 200, 250)), New Point(tabRect.Location.X - 1, tabRect.Bottom - 1), New Point(tabRect.Location.X, tabRect.Bottom))

            Else
                ' Same rectangle geometry as for the selected tab.
                Dim tabRect = New Rectangle(New Point(Me.GetTabRect(x).Location.X - 2, Me.GetTabRect(x).Location.Y - 2), _
                                            New Size(Me.GetTabRect(x).Width + 3, Me.GetTabRect(x).Height - 1))

                Dim colorBlend = New ColorBlend()
                colorBlend.Colors = {Me.NotSelectedTabColor1, Me.NotSelectedTabColor2, Me.NotSelectedTabColor3}
                colorBlend.Positions = {0F, 0.5F, 1F}

                Dim brush = New LinearGradientBrush(tabRect, Color.Black, Color.Black, 90.0F)
                brush.InterpolationColors = colorBlend

                graphics.FillRectangle(brush, tabRect)

                ' Unselected tabs get no outline, only a LineColor line along their right edge.
                graphics.DrawLine(New Pen(Me.LineColor), New Point(tabRect.Right, tabRect.Top), New Point(tabRect.Right, tabRect.Bottom))

                If Not Me.ImageList Is Nothing Then
                    Try
                        ' Unlike the selected tab, the image is drawn first and the prefixed text
                        ' over it; SelectedTabBold never affects unselected tabs.
                        If Not Me.ImageList.Images(MyBase.TabPages(x).ImageIndex) Is Nothing Then
                            graphics.DrawImage(Me.ImageList.Images(MyBase.TabPages(x).ImageIndex), New Point(tabRect.Location.X + 8, tabRect.Location.Y + 6))
                            graphics.DrawString(ChrW(8260) & ChrW(32) & MyBase.TabPages(x).Text, Me.FontNotSelectedTabs, Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                        Else
                            graphics.DrawString(MyBase.TabPages(x).Text, Me.FontNotSelectedTabs, Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                        End If
                    Catch ex As Exception
                        graphics.DrawString(MyBase.TabPages(x).Text, Me.FontNotSelectedTabs, Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                    End Try

                Else
                    graphics.DrawString(MyBase.TabPages(x).Text, Me.FontNotSelectedTabs, Brushes.White, tabRect, New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center})
                End If

            End If
        Next

        ' The finished bitmap is copied to the control's surface, then both the Graphics and the
        ' bitmap are disposed.
        e.Graphics.DrawImageUnscaled(bmp, 0, 0)
        graphics.Dispose()
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' Slides the old page scr to the right while dst enters from the left: the frame at x draws
    ''' scr at x and dst at x - dst.Width. It draws straight onto scr's surface, with no delay
    ''' between frames, and blocks the UI thread until the last frame.
    ''' </summary>
    Public Sub AnimationLeftScroll(ByVal scr As Control, ByVal dst As Control)

        ' Any exception is swallowed and skips the remaining steps.
        Try

            Dim oGraphics As Graphics = scr.CreateGraphics()
            Dim b1 As Bitmap = New Bitmap(scr.Width, scr.Height)
            Dim b2 As Bitmap = New Bitmap(dst.Width, dst.Height)
            ' The snapshots are taken before the children are hidden, so the images still include
            ' them.
            scr.DrawToBitmap(b1, New Rectangle(0, 0, scr.Width, scr.Height))
            dst.DrawToBitmap(b2, New Rectangle(0, 0, dst.Width, dst.Height))

            ' Child controls are separate windows above scr's surface; hiding them keeps them from
            ' covering the moving images.
            For Each aCtrl As Control In scr.Controls
                aCtrl.Hide()
            Next

            ' Width rounded down to a multiple of the step. With width 500 and speed 9: 500 Mod 9
            ' = 5, so slideWidth = 495 and frames run at 0, 9, …, 495.
            Dim slideWidth As Integer = scr.Width - scr.Width Mod _speed

            Dim x As Integer
            For x = 0 To slideWidth Step _speed
                oGraphics.DrawImage(b1, New Rectangle(x, 0, scr.Width, scr.Height))
                oGraphics.DrawImage(b2, New Rectangle(x - dst.Width, 0, dst.Width, dst.Height))
            Next

            ' The loop stops at slideWidth, so one more frame is drawn at the full width. For
            ' width 500 and speed 9 the loop ends at 495, and this draw at 500 puts dst at 0 when
            ' both pages have the same width.
            x = scr.Width
            oGraphics.DrawImage(b1, New Rectangle(x, 0, scr.Width, scr.Height))
            oGraphics.DrawImage(b2, New Rectangle(x - dst.Width, 0, dst.Width, dst.Height))
            oGraphics.Dispose()
            b1.Dispose()
            b2.Dispose()

            ' dst is selected only after the last frame, so the real page replaces the drawn
            ' image. The children of both pages are then shown again, so scr's children are
            ' visible when it is next selected.
            Me.SelectedTab = dst
            For Each aCtrl As Control In dst.Controls
                aCtrl.Show()
            Next

            For Each aCtrl As Control In scr.Controls
                aCtrl.Show()
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of AnimationLeftScroll: the old page slides left and the new page enters from the
    ''' right, using negative steps down to -slideWidth.
    ''' </summary>
    Private Sub AnimationRightScroll(ByVal scr As Control, ByVal dst As Control)

        ' As in the left slide, any exception is swallowed and skips the steps after it.
        Try

            Dim oGraphics As Graphics = scr.CreateGraphics()
            Dim b1 As Bitmap = New Bitmap(scr.Width, scr.Height)
            Dim b2 As Bitmap = New Bitmap(dst.Width, dst.Height)
            scr.DrawToBitmap(b1, New Rectangle(0, 0, scr.Width, scr.Height))
            dst.DrawToBitmap(b2, New Rectangle(0, 0, dst.Width, dst.Height))

            For Each aCtrl As Control In scr.Controls
                aCtrl.Hide()
            Next

            ' Same rounding as in the left slide; the loop draws slideWidth / speed + 1 frames,
            ' which is 56 for width 500 and speed 9.
            Dim slideWidth As Integer = scr.Width - scr.Width Mod _speed

            Dim x As Integer
            ' The step is negative, so x counts down from 0 to -slideWidth.
            For x = 0 To -slideWidth Step -_speed
                oGraphics.DrawImage(b1, New Rectangle(x, 0, scr.Width, scr.Height))
                ' dst is drawn one page width to the right of scr, so it enters from the right as
                ' x goes negative.
                oGraphics.DrawImage(b2, New Rectangle(x + dst.Width, 0, dst.Width, dst.Height))
            Next

            ' A final frame at -width puts dst at 0: for width 500 and speed 9 the loop stops at
            ' -495, and this draw covers the last 5 pixels.
            x = -scr.Width
            oGraphics.DrawImage(b1, New Rectangle(x, 0, scr.Width, scr.Height))
            oGraphics.DrawImage(b2, New Rectangle(x + dst.Width, 0, dst.Width, dst.Height))
            oGraphics.Dispose()
            b1.Dispose()
            b2.Dispose()

            ' Same ending as the left slide: select the target, then show both pages' children.
            Me.SelectedTab = dst
            For Each aCtrl As Control In dst.Controls
                aCtrl.Show()
            Next

            For Each aCtrl As Control In scr.Controls
                aCtrl.Show()
            Next

        Catch ex As Exception
        End Try

    End Sub

    Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
        ' Raises Selecting first; a handler that cancels the switch also stops the slide.
        MyBase.OnSelecting(e)

        ' An index that TabPages cannot resolve makes TabPages.Item throw; the exception is
        ' swallowed and the tab switches without a slide.
        Try
            If DoAnimation AndAlso Not e.Cancel Then
                ' A higher target index uses the right-side entry, and a lower or equal one uses
                ' the left slide. For example, leaving tab 0 for tab 2 calls AnimationRightScroll.
                If lastTabIndex < e.TabPageIndex Then
                    AnimationRightScroll(TabPages.Item(lastTabIndex), TabPages.Item(e.TabPageIndex))
                Else
                    AnimationLeftScroll(TabPages.Item(lastTabIndex), TabPages.Item(e.TabPageIndex))
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Raised before OnSelecting during a switch, so lastTabIndex holds the page being left when
    ''' OnSelecting reads it. It is only updated while DoAnimation is True, so after a period with
    ''' animation off, the first slide may compare against an older index.
    ''' </summary>
    Protected Overrides Sub OnDeselecting(ByVal e As TabControlCancelEventArgs)
        MyBase.OnDeselecting(e)

        Try
            If DoAnimation Then
                lastTabIndex = e.TabPageIndex
            End If
        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
