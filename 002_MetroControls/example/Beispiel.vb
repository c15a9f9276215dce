''' <summary>
''' Beispiel: ein Formular mit je einem Steuerelement der Bibliothek. Der Button füllt den
''' Fortschrittsbalken, der Tracker zeigt seinen Wert, die Statusleiste wechselt ihren Status.
''' </summary>
Module Beispiel
    ''' <summary>
    ''' Builds the whole demo form in code and wires its handlers, then blocks in Application.Run
    ''' until the form is closed.
    ''' </summary>
    Sub Main()
        ' Visual styles only apply to controls created after this call, so it comes before any
        ' control is built.
        Application.EnableVisualStyles()
        Dim form As New Form With {.Text = "MetroControls", .ClientSize = New Size(660, 470), .BackColor = Color.White}

        Dim button As New MetroButton With {.Text = "Weiter", .BackColor = Color.FromArgb(104, 33, 122), .Location = New Point(10, 10)}
        Dim simple As New MetroButtonSimple With {.Text = "Rechtsklick: Menü", .BackColor = Color.FromArgb(0, 122, 204), .Location = New Point(125, 10)}
        Dim menu As New MetroContextMenuSimple
        menu.Items.Add("Eintrag 1")
        menu.Items.Add("Eintrag 2")
        ' Assigning the menu as ContextMenuStrip makes WinForms open it when the button is
        ' right-clicked.
        simple.ContextMenuStrip = menu
        Dim header As New MetroHeaderButton With {.Text = "Kopf", .Location = New Point(255, 10)}
        ' The handler flips Checked on every click, so the header button alternates between its
        ' two states.
        AddHandler header.Click, Sub() header.Checked = Not header.Checked
        Dim label As New MetroLabel With {.Text = "MetroLabel", .UseHoverMode = True, .AutoSize = True, .Location = New Point(370, 15)}
        Dim labelHeader As New MetroLabelHeader With {.Text = "MetroLabelHeader", .UseHoverMode = True, .AutoSize = True, .Location = New Point(450, 5)}

        Dim panel As New MetroPanel With {.TextHeadline = "MetroPanel", .TextSubline = "Hover-Farben", .BackColorHover = Color.LightSteelBlue,
            .BackColorHover2 = Color.LightSteelBlue, .BackColorHover3 = Color.LightSteelBlue, .DrawBorders = True, .BorderColor = Color.Gray,
            .Location = New Point(10, 50), .Size = New Size(200, 80)}
        Dim kategorieH As New MetroPanelCategoryH With {.TextHeadline = "CategoryH", .TextSubline = "Linie links", .Location = New Point(220, 50), .Size = New Size(200, 80)}
        Dim kategorieV As New MetroPanelCategoryV With {.TextHeadline = "CategoryV", .TextSubline = "Linie oben", .Location = New Point(430, 50), .Size = New Size(200, 80)}
        ' No size is given, so the constructor's default of 211 x 70 applies, and because
        ' CheckOnClick defaults to True each click toggles the selection.
        Dim auswahl As New MetroPanelSelection With {.TextHeadline = "Selection", .TextSubline = "Klick wählt aus", .Location = New Point(10, 140)}

        Dim fortschritt As New MetroProgressbar With {.Location = New Point(230, 140), .Size = New Size(400, 20)}
        Dim schalter As New MetroSwitch With {.Location = New Point(230, 170), .Size = New Size(120, 25), .ColorSwitch = Color.DodgerBlue}
        Dim tracker As New MetroTracker With {.Location = New Point(360, 170), .Size = New Size(270, 100), .Speed = MetroTracker.eRefresh.Fast}

        Dim tabs As New MetroTabControl With {.Location = New Point(10, 280), .Size = New Size(620, 150)}
        tabs.TabPages.Add("Seite 1")
        tabs.TabPages.Add("Seite 2")
        tabs.TabPages(0).Controls.Add(New Label With {.Text = "Erste Seite", .Location = New Point(10, 10)})
        tabs.TabPages(1).Controls.Add(New Label With {.Text = "Zweite Seite", .Location = New Point(10, 10)})

        Dim status As New MetroStatusStrip
        status.Items.Add("Bereit")

        AddHandler button.Click, Sub()
                                     ' The value steps by 10 and wraps through the modulo. For
                                     ' example, with a Maximum of 100 it runs 90, 100 and then
                                     ' (100 + 10) Mod 110 = 0, so the bar shows full once before
                                     ' it empties.
                                     fortschritt.Value = (fortschritt.Value + 10) Mod (fortschritt.Maximum + 10)
                                     ' The tracker mirrors the bar, so both show the same number
                                     ' after each click.
                                     tracker.Value = fortschritt.Value
                                     ' Adds one and takes the result modulo 4, so the numeric
                                     ' status runs 0, 1, 2, 3 and back to 0 before it is cast back
                                     ' to the enum.
                                     status.Status = CType((status.Status + 1) Mod 4, MetroStatusStrip.CurrentStatus)
                                     ' ToString gives the enum member's name, so the first status
                                     ' item shows the current status by name.
                                     status.Items(0).Text = status.Status.ToString()
                                 End Sub

        ' The click handler captures fortschritt, tracker and status as closures, so it updates
        ' these same instances once they are on the form.
        form.Controls.AddRange(New Control() {button, simple, header, label, labelHeader, panel, kategorieH, kategorieV, auswahl, fortschritt, schalter, tracker, tabs, status})
        Application.Run(form)
    End Sub
End Module
