Imports Programm = ETS2_Dieselpreisupdater.My.MyProject

''' <summary>
''' Erster Start, Einstellungen (Spielordner, Realism-Kachel, Sprache, Update-Suche) und Hauptfenster.
''' </summary>
<Collection("Programm")>
Public Class EinstellungenTests
    ''' <summary>
    ''' Several tests compare this file's entire text, including line breaks, against an expected
    ''' string.
    ''' </summary>
    Private ReadOnly optionenDatei As String = Path.Combine(Programmordner, "options.st")
    Private ReadOnly spielordner As String = Path.Combine(Home, "Spiele", "Euro Truck Simulator 2")

    Public Sub New()
        ' xUnit creates a new instance for every test, so Zuruecksetzen runs before each one. The
        ' Collection attribute keeps these tests from running in parallel with others in the
        ' "Programm" collection.
        Zuruecksetzen()
    End Sub

    ''' <summary>Zeigt Form1 wie beim Start und danach Optionen, falls es noch nicht offen ist.</summary>
    Private Sub Starten()
        ' Form1 is shown before Optionen, and each Show is followed by Warten so the form's
        ' startup work finishes first.
        Programm.Forms.Form1.Show()
        Warten()
        Programm.Forms.Optionen.Show()
        Warten()
    End Sub

    <Theory>
    <InlineData(Nothing)>
    <InlineData("real: false" & vbCrLf & "ets: ERROR!")>
    Public Sub ErsterStart_ZeigtEinstellungenUndSchreibtOptionen(ByVal optionen As String)
        ' In the Nothing case no options are prepared at all, yet the test still expects the same
        ' message and file text, so the program itself must write exactly "real: false" and "ets:
        ' ERROR!".
        If optionen IsNot Nothing Then Einrichten(optionen)
        Run(Sub()
                Programm.Forms.Form1.Show()
                ' The checks wait until a message has been recorded, since the settings window and
                ' the hidden Form1 are expected only after it.
                Assert.True(WartenBis(Function() Meldungen.Count > 0))
                Assert.True(Programm.Forms.Optionen.Visible)
                Assert.False(Programm.Forms.Form1.Visible)
                Assert.Contains("ERROR!", Programm.Forms.Optionen.TextBox1.Text)
            End Sub)
        Assert.Equal({"Please choose the installation folder of Euro Truck Simulator 2 first."}, Meldungen)
        Assert.Equal("real: false" & vbCrLf & "ets: ERROR!", File.ReadAllText(optionenDatei))
    End Sub

    <Fact>
    Public Sub OptionenLaden_ZeigtVersionRealismSpielordnerUndSprache()
        Einrichten("real: true" & vbCrLf & "ets: " & spielordner, "Deutsch")
        Run(Sub()
                Starten()
                Dim optionen = Programm.Forms.Optionen
                Assert.Equal("Version 1.0.0.0", optionen.MetroLabel3.Text)
                Assert.True(optionen.MetroPanelSelection1.Checked)
                ' The box is compared after Trim, so surrounding whitespace in it does not fail
                ' the test.
                Assert.Equal(spielordner, optionen.TextBox1.Text.Trim())
                Assert.Equal("Deutsch", optionen.ComboBox1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Spielordner_NurEinOrdnerDesSpielsWirdUebernommen()
        Einrichten("real: true" & vbCrLf & "ets: " & Home)
        Directory.CreateDirectory(spielordner)
        Run(Sub()
                Starten()
                Dim optionen = Programm.Forms.Optionen
                ' Home itself must be rejected: a message appears and the options file keeps its
                ' old text. Only afterwards is the real game folder accepted.
                optionen.FolderBrowserDialog1.SelectedPath = Home
                Klicken(optionen.MetroLabel2)
                Assert.True(WartenBis(Function() Meldungen.Count > 0))
                Assert.Equal("real: true" & vbCrLf & "ets: " & Home, File.ReadAllText(optionenDatei))
                optionen.FolderBrowserDialog1.SelectedPath = spielordner
                Klicken(optionen.MetroLabel2)
                Warten()
                Assert.Equal(spielordner, optionen.TextBox1.Text)
            End Sub)
        ' Exactly one message is expected, so accepting the game folder must not show one.
        Assert.Equal({"This folder is not an installation folder of Euro Truck Simulator 2."}, Meldungen)
        Assert.Equal("real: true" & vbCrLf & "ets: " & spielordner, File.ReadAllText(optionenDatei))
    End Sub

    <Fact>
    Public Sub RealismKachel_SchreibtZeile1UndLoeschtDasAndereArchiv()
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Directory.CreateDirectory(Modordner)
        Dim normal = Path.Combine(Modordner, "zDieselpreise.zip"), extended = Path.Combine(Modordner, "zDieselpreise_extended.zip")
        ' Both archives exist as empty files, which lets the test see which one each click of the
        ' tile deletes.
        File.WriteAllText(normal, "") : File.WriteAllText(extended, "")
        Run(Sub()
                Starten()
                Klicken(Programm.Forms.Optionen.MetroPanelSelection1)
                Assert.True(Programm.Forms.Optionen.MetroPanelSelection1.Checked)
            End Sub)
        ' After the tile is clicked, the file is rewritten with a trailing CRLF that the prepared
        ' text lacked, and only the normal archive is deleted.
        Assert.Equal("real: true" & vbCrLf & "ets: " & spielordner & vbCrLf, File.ReadAllText(optionenDatei))
        Assert.False(File.Exists(normal))
        Assert.True(File.Exists(extended))
        Run(Sub() Klicken(Programm.Forms.Optionen.MetroPanelSelection1))
        ' The second click reverses the setting and deletes the extended archive.
        Assert.Equal("real: false" & vbCrLf & "ets: " & spielordner & vbCrLf, File.ReadAllText(optionenDatei))
        Assert.False(File.Exists(extended))
    End Sub

    <Fact>
    Public Sub Sprache_DeutschSchaltetAlleTexteUm()
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Run(Sub()
                Starten()
                Programm.Forms.Optionen.ComboBox1.SelectedItem = "Deutsch"
                Warten()
                Assert.Equal("ETS Dieselpreisupdater", Programm.Forms.Form1.Label1.Text)
                Assert.Equal("Einstellungen", Programm.Forms.Optionen.Label1.Text)
                Assert.Equal("Enthaltene Modifikationen", Programm.Forms.Info.MetroPanelCategoryH1.TextHeadline)
                Assert.Equal("Dieselpreisupdater inkl. Modverwaltung für den Euro Truck Simulator 2", Programm.Forms.Changelog.Text)
            End Sub)
        Assert.Equal("Deutsch", File.ReadAllText(Path.Combine(Programmordner, "sprache.st")))
    End Sub

    <Theory>
    <InlineData("1.0.0.0", False)>
    <InlineData("1.0.0.1", True)>
    <InlineData("1.0.0.0" & vbLf, False)>
    Public Sub NachUpdatesSuchen_MeldetKeinUpdateOderZeigtChangelog(ByVal version As String, ByVal neuer As Boolean)
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Dim changelog = False
        Run(Sub()
                Starten()
                Umgebung.Version(version)
                Dim link = Programm.Forms.Optionen.LinkLabel4
                ' The link's click is raised through OnLinkClicked with its first link, without
                ' any real mouse input.
                Ausloesen(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
                Warten()
                changelog = Programm.Forms.Changelog.Visible
            End Sub)
        Assert.Equal(neuer, changelog)
        ' When a newer version exists, no message may appear; otherwise exactly the "already
        ' newest" message is expected.
        Assert.Equal(If(neuer, {}, {"You are already using the newest version."}), Meldungen.ToArray())
    End Sub

    <Fact>
    Public Sub Hauptfenster_KachelnOeffnenEinstellungenUndInfo()
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Run(Sub()
                Dim form1 = Programm.Forms.Form1
                form1.Show()
                Warten()
                For Each kachel In {form1.MetroPanelCategoryH1, form1.MetroPanelCategoryH2, form1.MetroPanelCategoryH3, form1.MetroPanelCategoryH4}
                    Ausloesen(kachel, "OnMouseHover", EventArgs.Empty)
                    ' Hovering must switch each of the four tiles to white text, and leaving must
                    ' switch it back to black.
                    Assert.Equal(Color.White, kachel.ForeColor)
                    Ausloesen(kachel, "OnMouseLeave", EventArgs.Empty)
                    Assert.Equal(Color.Black, kachel.ForeColor)
                Next
                Klicken(form1.MetroPanelCategoryH4)
                Warten()
                Assert.True(Programm.Forms.Optionen.Visible)
                Dim credits = Programm.Forms.Optionen.LinkLabel2
                Ausloesen(credits, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(credits.Links(0)))
                Assert.True(Programm.Forms.Info.Visible)
                Programm.Forms.Info.Close()
                form1.Hide()
                Programm.Forms.Optionen.Close()
                Warten()
                Assert.True(form1.Visible)
                Klicken(form1.Label2)
                Assert.True(Programm.Forms.Info.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Beenden_SchliesstAlleFenster()
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        ' The counter starts at −1, so if the check never runs, the assertion against 0 fails.
        Dim offen = -1
        Run(Sub()
                Programm.Forms.Form1.Show()
                Warten()
                ' Clicking the third tile must leave no visible form in Application.OpenForms.
                Klicken(Programm.Forms.Form1.MetroPanelCategoryH3)
                Warten()
                offen = Application.OpenForms.Cast(Of Form).Count(Function(f) f.Visible)
            End Sub)
        Assert.Equal(0, offen)
    End Sub
End Class
