Imports MetroControls

''' <summary>
''' Die Regeln der MetroControls: abgeleitete Farben, gemalte Farbe je Zustand, Grenzen und Klicks.
''' </summary>
<Collection("Programm")>
Public Class MetroControlsTests
    ''' <summary>
    ''' Zuruecksetzen runs before every test. It closes open forms and empties Meldungen, so message
    ''' counts start from zero.
    ''' </summary>
    Public Sub New()
        Zuruecksetzen()
    End Sub

    ''' <summary>Malt das Steuerelement in ein Bild und gibt die Farbe des Punkts zurück.</summary>
    Private Function Farbe(ByVal c As Control, ByVal x As Integer, ByVal y As Integer) As Color
        ' The bitmap has the control's size, so x and y must lie inside Width and Height.
        ' DrawToBitmap paints the control in its current state, which is how the tests see the
        ' effect of mouse events raised just before.
        Using bild As New Bitmap(c.Width, c.Height)
            c.DrawToBitmap(bild, New Rectangle(0, 0, c.Width, c.Height))
            Return bild.GetPixel(x, y)
        End Using
    End Function

    Private Sub Gleich(ByVal erwartet As Color, ByVal gemalt As Color)
        ' Only R, G and B are compared, each within 2, and alpha is ignored. The failure message
        ' shows both colors.
        Assert.True(Math.Abs(CInt(erwartet.R) - gemalt.R) <= 2 AndAlso Math.Abs(CInt(erwartet.G) - gemalt.G) <= 2 AndAlso Math.Abs(CInt(erwartet.B) - gemalt.B) <= 2, erwartet.ToString() & " <> " & gemalt.ToString())
    End Sub

    ''' <summary>
    ''' The expected shades show how they are derived: Normal is BackColor minus 20 per channel,
    ''' Hover and Pressed are Normal plus and minus 10, and the border equals Pressed.
    ''' </summary>
    <Fact>
    Public Sub MetroButton_SchattierungenUndGemalteFarbeJeMauszustand()
        Run(Sub()
                ' With BackColor 104,33,122: Normal 84,13,102, Pressed 74,3,92, Hover 94,23,112.
                Dim b As New MetroButton With {.BackColor = Color.FromArgb(104, 33, 122)}
                Gleich(Color.FromArgb(84, 13, 102), b.BackgroundColorNormal)
                Gleich(Color.FromArgb(74, 3, 92), b.BackgroundColorPressed)
                Gleich(Color.FromArgb(94, 23, 112), b.BackgroundColorHover)
                Gleich(Color.FromArgb(74, 3, 92), b.BorderColor)
                ' Pixel 0,0 lies on the border and 5,5 inside it, so the two reads tell border and
                ' fill apart.
                Gleich(b.BackgroundColorNormal, Farbe(b, 5, 5))
                Gleich(b.BorderColor, Farbe(b, 0, 0))
                ' Raising OnMouseEnter and then OnMouseDown through reflection moves the painted
                ' fill from Hover to Pressed without a real mouse.
                Ausloesen(b, "OnMouseEnter", EventArgs.Empty)
                Gleich(b.BackgroundColorHover, Farbe(b, 5, 5))
                Ausloesen(b, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Gleich(b.BackgroundColorPressed, Farbe(b, 5, 5))
                ' Channels clamp at 0 and 255, which shows the shades come from Normal and not
                ' from BackColor. Red 10 gives Normal 0, then Hover 0+10=10 and Pressed 0. Blue 30
                ' gives Normal 10, Hover 20, Pressed 0.
                b.BackColor = Color.FromArgb(10, 250, 30)
                Gleich(Color.FromArgb(0, 230, 10), b.BackgroundColorNormal)
                Gleich(Color.FromArgb(0, 220, 0), b.BackgroundColorPressed)
                Gleich(Color.FromArgb(10, 240, 20), b.BackgroundColorHover)
                Dim standard As New MetroButton
                Dim c = standard.BackColor
                Ausloesen(standard, "OnMouseEnter", EventArgs.Empty)
                ' With the default BackColor, the hovered fill is BackColor minus 20 plus 10 in
                ' every channel.
                Gleich(Color.FromArgb(c.R - 10, c.G - 10, c.B - 10), Farbe(standard, 5, 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroButtonSimple_EineFarbeInJedemZustand()
        Run(Sub()
                Dim b As New MetroButtonSimple With {.BackColor = Color.FromArgb(104, 33, 122)}
                ' The simple button derives Normal the same way, but its border is 40 darker and
                ' clamped: 33-40 gives 0.
                Gleich(Color.FromArgb(84, 13, 102), b.BackgroundColorNormal)
                Gleich(Color.FromArgb(64, 0, 82), b.BorderColor)
                ' A pressed simple button still paints Normal.
                Ausloesen(b, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Gleich(b.BackgroundColorNormal, Farbe(b, 5, 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroProgressbar_GrenzenUndFuellbreite()
        Run(Sub()
                ' Width 202, Value 25 and the default Maximum 100 make the green fill end between
                ' x 50 and x 53, about a quarter of the width.
                Dim p As New MetroProgressbar With {.Size = New Size(202, 20), .Color = Color.Green, .Value = 25}
                ' A Value above Maximum and a Maximum below the current Value both throw, of any
                ' exception type, and leave the old value in place.
                Assert.ThrowsAny(Of Exception)(Sub() p.Value = 101)
                Assert.Equal(25, p.Value)
                Assert.ThrowsAny(Of Exception)(Sub() p.Maximum = 24)
                Assert.Equal(100, p.Maximum)
                Gleich(Color.Green, Farbe(p, 50, 10))
                Assert.NotEqual(Color.Green.ToArgb(), Farbe(p, 53, 10).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroSwitch_KlickBewegtDenSchalter()
        Run(Sub()
                Dim s As New MetroSwitch
                Dim klick = New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
                ' From the initial status each click advances one step: Middle, Right, then back
                ' to Left.
                For Each erwartet In {MetroSwitch.CurrentStatus.Middle, MetroSwitch.CurrentStatus.Right, MetroSwitch.CurrentStatus.Left}
                    Ausloesen(s, "OnMouseDown", klick)
                    Assert.Equal(erwartet, s.Status)
                Next
                ' Without the middle status a click toggles straight between Left and Right.
                s.UseMiddleStatus = False
                Ausloesen(s, "OnMouseDown", klick)
                Assert.Equal(MetroSwitch.CurrentStatus.Right, s.Status)
                Ausloesen(s, "OnMouseDown", klick)
                Assert.Equal(MetroSwitch.CurrentStatus.Left, s.Status)
                ' With MoveOnClick off a click leaves the status as it is.
                s.MoveOnClick = False
                Ausloesen(s, "OnMouseDown", klick)
                Assert.Equal(MetroSwitch.CurrentStatus.Left, s.Status)
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroTracker_GrenzenProbenUndStile()
        Run(Sub()
                ' VeryFast fills the sample list quickly, and Using disposes the tracker at the
                ' end.
                Using t As New MetroTracker With {.Speed = MetroTracker.eRefresh.VeryFast, .Size = New Size(20, 50)}
                    ' Value is clamped into 0..100 instead of throwing.
                    t.Value = 150
                    Assert.Equal(100, t.Value)
                    t.Value = -5
                    Assert.Equal(0, t.Value)
                    ' Minimum 30 reads back as 25 and Maximum 60 as 75. Both ranges come back as
                    ' 25 for 10 and 90, so these setters replace the given values rather than
                    ' throw.
                    t.Minimum = 30
                    Assert.Equal(25, t.Minimum)
                    t.Maximum = 60
                    Assert.Equal(75, t.Maximum)
                    t.UpperRange = 10
                    Assert.Equal(25, t.UpperRange)
                    t.LowerRange = 90
                    Assert.Equal(25, t.LowerRange)
                    ' The samples sit in the private field object_data, read by reflection. The
                    ' test polls this same list's Count while the tracker adds to it.
                    Dim proben = CType(GetType(MetroTracker).GetField("object_data", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(t), ArrayList)
                    ' At width 20 the list reaches 10 entries within 5 s. After 200 ms more it
                    ' still holds 10, showing the count is capped and not just still growing.
                    Assert.True(Threading.SpinWait.SpinUntil(Function() proben.Count = 10, 5000))
                    Threading.Thread.Sleep(200)
                    Assert.Equal(10, proben.Count)
                    ' Width 10 cuts the list to 5 at once, one sample per 2 pixels.
                    t.Width = 10
                    Assert.Equal(5, proben.Count)
                    ' Memory sets its preset colors. After switching to Custom the border is
                    ' expected in the same 149,40,180 as Memory's LineColor1.
                    t.Style = MetroTracker.eStyle.Memory
                    Assert.Equal(Color.FromArgb(149, 40, 180), t.LineColor1)
                    Assert.Equal(Color.FromArgb(244, 225, 244), t.GridColor)
                    t.Style = MetroTracker.eStyle.Custom
                    Assert.Equal(Color.FromArgb(149, 40, 180), t.BorderColor)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroTabControl_GeschwindigkeitAusserhalbWirdAbgelehntUndTabsLinks()
        Run(Sub()
                ' Speed 5 is accepted. Setting 21 and then 0 each brings up a message box, which
                ' the shared timer closes and records, and Speed stays 5.
                Dim tabs As New MetroTabControl With {.Speed = 5}
                tabs.Speed = 21
                tabs.Speed = 0
                Assert.Equal(5, tabs.Speed)
                tabs.CreateControl()
                Assert.Equal(TabAlignment.Left, tabs.Alignment)
            End Sub)
        ' This is counted after Run returns, with one message per rejected speed.
        Assert.Equal(2, Meldungen.Count)
    End Sub

    <Fact>
    Public Sub MetroTabControl_WechselMeldetDeselectingUndSelecting()
        Dim ereignisse As New List(Of String)
        Run(Sub()
                Using form As New Form With {.ClientSize = New Size(400, 200)}
                    Dim tabs As New MetroTabControl With {.Dock = DockStyle.Fill}
                    tabs.TabPages.Add("1")
                    tabs.TabPages.Add("2")
                    form.Controls.Add(tabs)
                    form.Show()
                    Warten()
                    ' The handlers are added after the form is shown and has settled, so the
                    ' initial selection adds nothing to the list.
                    AddHandler tabs.Deselecting, Sub(s, e) ereignisse.Add("ab " & e.TabPageIndex)
                    AddHandler tabs.Selecting, Sub(s, e)
                                                   ereignisse.Add("zu " & e.TabPageIndex)
                                                   ' Cancel applies from the fourth entry on. Selecting
                                                   ' 1 records "ab 0" and "zu 1" (count 2, not
                                                   ' cancelled). Selecting 0 records "ab 1" and "zu 0"
                                                   ' (count 4, cancelled), so the index stays 1.
                                                   e.Cancel = ereignisse.Count > 2
                                               End Sub
                    tabs.SelectedIndex = 1
                    Warten()
                    Assert.Equal(1, tabs.SelectedIndex)
                    tabs.SelectedIndex = 0
                    Warten()
                    Assert.Equal(1, tabs.SelectedIndex)
                End Using
            End Sub)
        Assert.Equal({"ab 0", "zu 1", "ab 1", "zu 0"}, ereignisse)
    End Sub

    <Fact>
    Public Sub MetroStatusStrip_FarbeJeStatus()
        Run(Sub()
                ' Before Status is set the strip paints its BackColor. Each status then paints a
                ' fixed color whatever BackColor is.
                Dim s As New MetroStatusStrip With {.Size = New Size(100, 22), .BackColor = Color.Red}
                Gleich(Color.Red, Farbe(s, 50, 10))
                For Each fall In {Tuple.Create(MetroStatusStrip.CurrentStatus.Normal, Color.FromArgb(0, 122, 204)),
                                  Tuple.Create(MetroStatusStrip.CurrentStatus.Finished, Color.FromArgb(202, 81, 0)),
                                  Tuple.Create(MetroStatusStrip.CurrentStatus.Busy, Color.FromArgb(104, 33, 122))}
                    s.Status = fall.Item1
                    Gleich(fall.Item2, Farbe(s, 50, 10))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroHeaderButton_LinieJeZustand()
        Run(Sub()
                Dim h As New MetroHeaderButton With {.BackColor = Color.White, .LineColorHover = Color.Blue}
                ' A new header button is expected to be checked, so the line read at 50,22 shows
                ' LineColorChecked. Unchecked it shows BackColor, and hovered it shows
                ' LineColorHover.
                Gleich(h.LineColorChecked, Farbe(h, 50, 22))
                h.Checked = False
                Gleich(Color.White, Farbe(h, 50, 22))
                Ausloesen(h, "OnMouseEnter", EventArgs.Empty)
                Gleich(Color.Blue, Farbe(h, 50, 22))
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroLabel_HoverFarbeNurImHoverModus()
        Run(Sub()
                Dim l As New MetroLabel With {.Text = "x", .ForeColorHover = Color.Orange}
                Ausloesen(l, "OnMouseEnter", EventArgs.Empty)
                ' Each Farbe call paints the label before ForeColor is read, since the hover color
                ' is expected to be applied during painting.
                Farbe(l, 0, 0)
                ' Hover is ignored until UseHoverMode is set, and leaving restores Black.
                Assert.Equal(Color.Black, l.ForeColor)
                l.UseHoverMode = True
                Farbe(l, 0, 0)
                Assert.Equal(Color.Orange, l.ForeColor)
                Ausloesen(l, "OnMouseLeave", EventArgs.Empty)
                Farbe(l, 0, 0)
                Assert.Equal(Color.Black, l.ForeColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub Panels_FarbeJeMauszustand()
        Run(Sub()
                ' All three hover colors are blue, so hover and mouse-down paint blue whichever of
                ' them applies.
                Dim panel As New MetroPanel With {.Size = New Size(200, 100), .BackColor = Color.FromArgb(200, 200, 200), .BackColorHover = Color.Blue, .BackColorHover2 = Color.Blue, .BackColorHover3 = Color.Blue}
                Dim h As New MetroPanelCategoryH With {.BackColor = Color.White, .BackColorHover = Color.Blue, .LineColor = Color.Red}
                Dim v As New MetroPanelCategoryV With {.BackColor = Color.White, .BackColorHover = Color.Blue, .LineColor = Color.Red}
                Gleich(Color.FromArgb(200, 200, 200), Farbe(panel, 5, 90))
                Gleich(Color.White, Farbe(h, 100, 60))
                ' The category panels draw LineColor at an edge, at x 1 for the H variant and at y
                ' 1 for the V variant, with BackColor inside.
                Gleich(Color.Red, Farbe(h, 1, 30))
                Gleich(Color.Red, Farbe(v, 100, 1))
                For Each c As Control In {panel, h, v}
                    Ausloesen(c, "OnMouseEnter", EventArgs.Empty)
                    ' Point 100,60 must lie inside each panel. The fill stays blue through
                    ' mouse-down and leaves blue on mouse-leave.
                    Gleich(Color.Blue, Farbe(c, 100, 60))
                    Ausloesen(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                    Gleich(Color.Blue, Farbe(c, 100, 60))
                    Ausloesen(c, "OnMouseLeave", EventArgs.Empty)
                    Assert.NotEqual(Color.Blue.ToArgb(), Farbe(c, 100, 60).ToArgb())
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub MetroPanelSelection_FarbeJeZustandUndCheckOnClick()
        Run(Sub()
                Dim s As New MetroPanelSelection With {.BackgroundColorNormal = Color.Gray, .BackgroundColorHover = Color.Blue, .BackgroundColorChecked = Color.Green}
                Dim beimKlick As New List(Of Boolean)
                ' The handler records Checked at the moment Click is raised, so it shows whether
                ' the state changed before the event.
                AddHandler s.Click, Sub() beimKlick.Add(s.Checked)
                Gleich(Color.Gray, Farbe(s, 100, 60))
                Ausloesen(s, "OnMouseEnter", EventArgs.Empty)
                Gleich(Color.Blue, Farbe(s, 100, 60))
                ' The first click checks the panel before Click fires, recording True, and the
                ' panel then paints BackgroundColorChecked.
                Klicken(s)
                Gleich(Color.Green, Farbe(s, 100, 60))
                s.CheckOnClick = False
                ' With CheckOnClick off, a click still raises Click but keeps Checked.
                Klicken(s)
                s.Enabled = False
                s.CheckOnClick = True
                ' Klicken calls OnClick directly, so the disabled panel itself must skip the
                ' click. No third entry is recorded and Checked stays True.
                Klicken(s)
                Assert.Equal({True, True}, beimKlick)
                Assert.True(s.Checked)
            End Sub)
    End Sub
End Class
