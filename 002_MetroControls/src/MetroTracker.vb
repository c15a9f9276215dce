' Draws a scrolling line chart of an integer value. A worker thread started in the constructor
' samples the current Value at the interval set by Speed, adds it to a sample buffer shared with
' the UI thread, moves the grid offset and requests a repaint. OnPaintBackground shades the band
' between LowerRange and UpperRange. OnPaint draws the scrolling grid, the sample line with the
' newest sample at the right edge, and the border. The range setters clamp each other so that
' Minimum <= LowerRange <= UpperRange <= Maximum always holds, which makes the order in which they
' are set matter.
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing

Public Class MetroTracker
    Inherits Control


    ''' <summary>
    ''' Values are the milliseconds the sampling thread sleeps between samples, so VeryFast samples
    ''' every 20 ms and VerySlow every 5 seconds.
    ''' </summary>
    Public Enum eRefresh
        VeryFast = 20
        Fast = 100
        Medium = 500
        Slow = 1000
        VerySlow = 5000
    End Enum

    ''' <summary>
    ''' Selects a colour preset that the Style setter applies; Custom leaves the current colours
    ''' unchanged.
    ''' </summary>
    Public Enum eStyle
        CPU
        Memory
        Disk
        Ethernet
        Custom
    End Enum


#Region "Felder"

    ''' <summary>
    ''' The sampling thread is created with the control and started in the constructor; it runs
    ''' MyThreadProc until stop_thread is set.
    ''' </summary>
    Dim thread_start As ThreadStart = New ThreadStart(AddressOf MyThreadProc)
    Dim My_Thread As Thread = New Thread(thread_start)

    Dim drawingPosition As Integer = 0 ' Verschiebung des Gitters
    ''' <summary>
    ''' Set only by Dispose; the sampling loop checks it before each tick.
    ''' </summary>
    Dim stop_thread As Boolean = False

    ''' <summary>
    ''' The latest value, which the sampling thread reads on each tick, so a change shows in the
    ''' chart only at the next sample.
    ''' </summary>
    Private n_Value As Integer = 50
    ''' <summary>
    ''' Samples stored oldest first as boxed Integers; the sampling thread writes them and OnResize
    ''' trims them.
    ''' </summary>
    Private object_data As Collections.ArrayList = New ArrayList

    Private n_minimum As Integer = 0
    Private n_maximum As Integer = 100
    ''' <summary>
    ''' LowerRange and UpperRange bound the normal band; samples outside it are drawn with
    ''' LineColor2, and the band is shaded in the background.
    ''' </summary>
    Private n_LowerRange As Integer = 25
    Private n_UpperRange As Integer = 75

    Private n_speed As eRefresh = eRefresh.Slow
    Private n_gridSize As Integer = 12
    Private n_drawBorders As Boolean = True
    Private n_borderColor As Color = Color.FromArgb(29, 131, 190)
    Private n_backColor2 As Color = Color.FromArgb(29, 131, 190)
    Private n_useCostumBackGround As Boolean = False
    Private n_gridColor As Color = Color.FromArgb(217, 234, 244)
    Private n_drawGrid As Boolean = True
    Private n_lineColor1 As Color = Color.FromArgb(29, 131, 190)
    Private n_lineColor2 As Color = Color.FromArgb(29, 131, 190)
    Private n_style As eStyle = eStyle.CPU

#End Region

#Region "Methods"

    ''' <summary>
    ''' Setting Style to CPU applies every colour from the CPU preset. Double buffering and
    ''' AllPaintingInWmPaint keep the frequent repaints from flickering, and ResizeRedraw repaints
    ''' the whole control when its size changes. The sampling thread starts only after this setup.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        MyBase.Size = New Size(200, 100)
        Me.Style = eStyle.CPU
        MyBase.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or _
                        ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)

        My_Thread.Start()
    End Sub

    ''' <summary>
    ''' Sets the flag that ends the sampling loop, then aborts the thread, which may be inside
    ''' Thread.Sleep for up to the Speed interval, and only then disposes the base control.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        stop_thread = True
        My_Thread.Abort()
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Atributes"

    <Description("Gibt an, ob der Tracker umrandet werden soll.")>
    Public Property DrawBorders As Boolean
        Get
            Return n_drawBorders
        End Get
        Set(ByVal value As Boolean)
            n_drawBorders = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe für die Umrandung an.")>
    Public Property BorderColor As Color
        Get
            Return n_borderColor
        End Get
        Set(ByVal value As Color)
            ' No Invalidate here; the new colour appears at the next repaint, which the sampling
            ' thread requests on every tick.
            n_borderColor = value
        End Set
    End Property

    <Description("Gibt die 2. Farbe des Hintergrundes an. Muss erst mit UseCostumBackGround eingeschalten werden!")>
    Public Property BackColor2 As Color
        Get
            Return n_backColor2
        End Get
        Set(ByVal value As Color)
            n_backColor2 = value
        End Set
    End Property

    <Description("Gibt an, ob die 2. Hintergrundfarbe des Trackers benutzerdefiniert sein soll.")>
    Public Property UseCostumBackGround As Boolean
        Get
            Return n_useCostumBackGround
        End Get
        Set(ByVal value As Boolean)
            n_useCostumBackGround = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt an, wie schnell der Tracker-Wert aktualisiert werden soll.")>
    Public Property Speed As eRefresh
        Get
            Return n_speed
        End Get
        Set(ByVal value As eRefresh)
            ' Read by the sampling thread when it calls Sleep, so a change takes effect from the
            ' next interval.
            n_speed = value
        End Set
    End Property

    <Description("Gibt die Größe der Blöcke in dem Gitter an.")>
    Public Property GridSize As Integer
        Get
            Return n_gridSize
        End Get
        Set(ByVal value As Integer)
            ' Values of zero or less are ignored, which keeps OnPaint's divisions by the grid size
            ' valid and keeps the offset wrap in MyThreadProc meaningful.
            If value > 0 Then
                n_gridSize = value
            End If
        End Set
    End Property

    <Description("Gibt die Farbe des Gitters an.")>
    Public Property GridColor As Color
        Get
            Return n_gridColor
        End Get
        Set(ByVal value As Color)
            n_gridColor = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt an, ob ein Gitter gezeichnet werden soll.")>
    Public Property DrawGrid As Boolean
        Get
            Return n_drawGrid
        End Get
        Set(ByVal value As Boolean)
            n_drawGrid = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe der Wert-Linie an wenn sie im Normalbereich liegt.")>
    Public Property LineColor1 As Color
        Get
            Return n_lineColor1
        End Get
        Set(ByVal value As Color)
            n_lineColor1 = value
            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt die Farbe der Wert-Linie wenn der Wert über der UppderRange oder unter der LowerRange liegt.")>
    Public Property LineColor2 As Color
        Get
            Return n_lineColor2
        End Get
        Set(ByVal value As Color)
            n_lineColor2 = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Style As eStyle
        Get
            Return n_style
        End Get
        Set(ByVal value As eStyle)
            ' Each preset overwrites BackColor, BackColor2, BorderColor, both line colours and
            ' GridColor; BackColor2 shows only when UseCostumBackGround is True.
            n_style = value

            If n_style = eStyle.CPU Then
                BackColor = Color.White
                BackColor2 = Color.FromArgb(29, 131, 190)
                BorderColor = Color.FromArgb(29, 131, 190)
                LineColor1 = Color.FromArgb(29, 131, 190)
                LineColor2 = Color.FromArgb(29, 131, 190)
                GridColor = Color.FromArgb(217, 234, 244)
            ElseIf n_style = eStyle.Memory Then
                BackColor = Color.White
                BackColor2 = Color.FromArgb(149, 40, 180)
                BorderColor = Color.FromArgb(149, 40, 180)
                LineColor1 = Color.FromArgb(149, 40, 180)
                LineColor2 = Color.FromArgb(149, 40, 180)
                GridColor = Color.FromArgb(244, 225, 244)
            ElseIf n_style = eStyle.Disk Then
                BackColor = Color.White
                BackColor2 = Color.FromArgb(77, 166, 12)
                BorderColor = Color.FromArgb(77, 166, 12)
                LineColor1 = Color.FromArgb(77, 166, 12)
                LineColor2 = Color.FromArgb(77, 166, 12)
                GridColor = Color.FromArgb(214, 255, 214)
            ElseIf n_style = eStyle.Ethernet Then
                BackColor = Color.White
                BackColor2 = Color.FromArgb(167, 79, 1)
                BorderColor = Color.FromArgb(167, 79, 1)
                LineColor1 = Color.FromArgb(167, 79, 1)
                LineColor2 = Color.FromArgb(167, 79, 1)
                GridColor = Color.FromArgb(255, 220, 186)
            ElseIf n_style = eStyle.Custom Then

            End If
        End Set
    End Property


    <Description("Gibt den derzeitigen Wert des Trackers an.")>
    Public Property Value As Integer
        Get
            Return n_Value
        End Get
        Set(ByVal value As Integer)
            ' Clamps into Minimum..Maximum, so with the defaults 150 is stored as 100 and -5 as 0.
            ' No repaint is requested here; the next sample picks the value up.
            If value > Maximum Then
                n_Value = Maximum
            ElseIf value < Minimum Then
                n_Value = Minimum
            Else
                n_Value = value
            End If
        End Set
    End Property

    <Description("Gibt den minimalen Wert des Trackers an.")>
    Public Property Minimum As Integer

        Get
            Return n_minimum
        End Get
        Set(ByVal value As Integer)
            ' Minimum can never exceed LowerRange: with LowerRange 25, setting 40 stores 25. To
            ' raise it, raise LowerRange first, and raise UpperRange before that if needed.
            If value > LowerRange Then
                n_minimum = LowerRange
            Else
                n_minimum = value
            End If

            Me.Invalidate()
        End Set
    End Property

    <Description("Gibt den maximalen Wert des Trackers an.")>
    Public Property Maximum As Integer
        Get
            Return n_maximum
        End Get
        Set(ByVal value As Integer)
            ' Maximum can never fall below UpperRange: with UpperRange 75, setting 50 stores 75,
            ' so lower UpperRange first.
            If value < UpperRange Then
                n_maximum = UpperRange
            Else
                n_maximum = value
            End If

            Me.Invalidate()
        End Set
    End Property

    Public Property UpperRange As Integer
        Get
            Return n_UpperRange
        End Get
        Set(ByVal value As Integer)
            ' Clamped into LowerRange..Maximum, which keeps the ordering Minimum <= LowerRange <=
            ' UpperRange <= Maximum intact.
            If value > Maximum Then
                n_UpperRange = Maximum
            ElseIf value < LowerRange Then
                n_UpperRange = LowerRange
            Else
                n_UpperRange = value
            End If

            Me.Invalidate()
        End Set
    End Property

    Public Property LowerRange As Integer
        Get
            Return n_LowerRange
        End Get
        Set(ByVal value As Integer)
            ' Clamped into Minimum..UpperRange; with the defaults, setting 90 stores 75.
            If value > UpperRange Then
                n_LowerRange = UpperRange
            ElseIf value < Minimum Then
                n_LowerRange = Minimum
            Else
                n_LowerRange = value
            End If

            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Bild zeichnen"

    Public Sub MyThreadProc()
        While Not stop_thread
            ' The grid offset steps by 2 pixels per tick, the same distance each sample moves
            ' left, so the grid scrolls with the line. With grid size 12 it runs 0, 2, 4, 6, 8, 10
            ' and then wraps to 0.
            If drawingPosition >= n_gridSize - 2 Then
                drawingPosition = 0
            Else
                drawingPosition += 2
            End If

            ' The buffer holds at most Width / 2 samples because each sample takes 2 pixels, so
            ' width 200 gives 100 samples. Once it is full, entries shift left, the oldest is
            ' dropped and the newest goes last.
            ' OnResize shortens the buffer on the UI thread, so both hold its lock.
            SyncLock object_data
                If object_data.Count < Width / 2 Then
                    object_data.Add(n_Value)
                Else
                    For i As Integer = 0 To object_data.Count - 2
                        object_data(i) = object_data(i + 1)
                    Next
                    object_data(object_data.Count - 1) = n_Value
                End If
            End SyncLock

            ' Invalidate only queues a repaint; OnPaint then runs on the UI thread.
            Me.Invalidate()
            Thread.Sleep(CInt(n_speed))
        End While
    End Sub

#End Region


#Region "Zeichnen Grid"

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim gridPen = New Pen(GridColor, 1.0F)
        Dim linePen1 As Pen = New Pen(LineColor1)
        Dim linePen2 As Pen = New Pen(LineColor2)
        Dim VCount, hCount As Integer


        ' Horizontal lines sit at every grid step from the top. With height 100 and grid size 12,
        ' CInt(8.33) gives 8 lines at y = 12 to 96.
        If DrawGrid Then
            ' Grid zeichnen
            hCount = CInt(Height / n_gridSize)

            For i = 1 To hCount
                e.Graphics.DrawLine(gridPen, 0, i * n_gridSize, Width, i * n_gridSize)
            Next

            VCount = CInt(Width / n_gridSize)

            For i = 1 To VCount
                ' Vertical lines shift left by the offset; with grid size 12 and offset 4 they sit
                ' at x = 8, 20, 32 and so on.
                e.Graphics.DrawLine(gridPen, i * n_gridSize - drawingPosition, 0, i * n_gridSize - drawingPosition, Height)
            Next
        End If

        ' Wert zeichnen
        For i = 1 To object_data.Count - 1
            ' Sample i is joined to the older sample i-1. X starts at Width-2 for the newest
            ' sample and moves 2 pixels left per step. Y maps Maximum to 0 and Minimum to Height,
            ' so with height 100 and range 0..100 a value of 75 lies at y = 25. Only the newer
            ' sample's value decides the colour: LineColor2 if it lies outside
            ' LowerRange..UpperRange, otherwise LineColor1. Fewer than two samples draw nothing.
            If CInt(object_data(i)) > UpperRange Or _
               CInt(object_data(i)) < LowerRange Then
                e.Graphics.DrawLine(linePen2, Width - 2 * (object_data.Count - i), CInt(Height * (Maximum - CInt(object_data(i))) / (Maximum - Minimum)), Width - 2 * (object_data.Count - i + 1), CInt(Height * (Maximum - CInt(object_data(i - 1))) / (Maximum - Minimum)))
            Else
                e.Graphics.DrawLine(linePen1, Width - 2 * (object_data.Count - i), CInt(Height * (Maximum - CInt(object_data(i))) / (Maximum - Minimum)), Width - 2 * (object_data.Count - i + 1), CInt(Height * (Maximum - CInt(object_data(i - 1))) / (Maximum - Minimum)))
            End If
        Next

        ' Umrandung zeichnen
        If DrawBorders Then
            Using BorderPen As New Pen(n_borderColor)
                ' Width and height are reduced by 1 because DrawRectangle covers one pixel beyond
                ' the given size; this keeps the right and bottom edges visible.
                e.Graphics.DrawRectangle(BorderPen, New Rectangle(New Point(0, 0), New Size(Width - 1, Height - 1)))
            End Using
        End If
        gridPen.Dispose()
        linePen1.Dispose()
        linePen2.Dispose()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The base fills BackColor. The band between UpperRange and LowerRange is then shaded
        ' using the same vertical mapping as OnPaint; with the defaults and height 100 it spans y
        ' = 25 to 75.
        MyBase.OnPaintBackground(e)

        If UseCostumBackGround Then
            Dim b1 As SolidBrush = New SolidBrush(BackColor2)
            e.Graphics.FillRectangle(b1, New Rectangle( _
                                     0, CInt((Maximum - UpperRange) / (Maximum - Minimum) * Height), _
                                     Width, CInt((UpperRange - LowerRange) / (Maximum - Minimum) * Height)))
            b1.Dispose()
        Else
            If Not UseCostumBackGround Then
                ' Without a custom colour, the band is white at alpha 64, blended over BackColor.
                Dim col As Color = Color.FromArgb(64, Color.White)
                Dim b1 As SolidBrush = New SolidBrush(col)
                e.Graphics.FillRectangle(b1, New Rectangle( _
                                         0, CInt((Maximum - UpperRange) / (Maximum - Minimum) * Height), _
                                         Width, CInt((UpperRange - LowerRange) / (Maximum - Minimum) * Height)))
                b1.Dispose()
            End If

        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        SyncLock object_data
            ' Drops the oldest samples so the buffer fits the new width: shrinking from 200 to 120
            ' pixels with 100 samples removes the first 40 and keeps the newest 60. Growing leaves
            ' the buffer alone, and the sampling thread fills it over later ticks.
            If object_data.Count > Width / 2 Then
                object_data.RemoveRange(0, object_data.Count - CInt(Width / 2))
            End If
        End SyncLock
    End Sub
#End Region

End Class
