''' <summary>
''' Die öffentlichen Aufrufe von MultiLanguage auf einer Sprachdatei, die der Test schreibt.
''' </summary>
<Collection("Programm")>
Public Class MultiLanguageTests
    ''' <summary>
    ''' The file lies under HOME and the constructor rewrites it for each test, so changes made by
    ''' formLangSelect do not carry over.
    ''' </summary>
    Private ReadOnly datei As String = Path.Combine(Home, "ml-test.txt")

    Public Sub New()
        Zuruecksetzen()
        ' The first line is the saved language. ";[Name" opens a set, "];" closes it and "//"
        ' starts a comment. The Deutsch header's trailing comment leaves the name "Deutsch " with
        ' a space, and Offen is never closed.
        File.WriteAllLines(datei, {"English",
            ";[Deutsch //Standard",
            "//kommentar = versteckt",
            "gruss = Hallo %var, du bist %var //Notiz",
            "zeilen = A%nB",
            "leer",
            "];",
            ";[English",
            "gruss = Hello %var",
            "];",
            ";[Offen",
            "gruss = x"})
    End Sub

    <Fact>
    Public Sub GetML_ParameterZeilenumbruchKommentareUndFehler()
        Dim ml As New MultiLanguage
        ' Expected codes: Error 1 with neither language nor file, Error2 with a language but no
        ' file, Error for a wrong count of %var arguments, and Error3 for an unknown language.
        ' Error4 is for a missing or commented key, Error5 for a missing key in an unclosed set,
        ' and Error6 for a line without "=" or a missing file.
        Assert.Equal("Error 1", ml.getML("gruss"))
        ml.setLang("Deutsch")
        Assert.Equal("Error2", ml.getML("gruss"))
        ml.setFile(datei)
        ' Each %var takes the next argument in order, the trailing //Notiz is dropped, and %n
        ' becomes vbCrLf.
        Assert.Equal("Hallo Anna, du bist Ben", ml.getML("gruss", "Anna", "Ben"))
        Assert.Equal("Error", ml.getML("gruss", "Anna"))
        Assert.Equal("A" & vbCrLf & "B", ml.getML("zeilen"))
        Assert.Equal("Error4", ml.getML("//kommentar"))
        Assert.Equal("Error4", ml.getML("fehlt"))
        Assert.Equal("Error6", ml.getML("leer"))
        ml.setLang("Francais")
        Assert.Equal("Error3", ml.getML("gruss"))
        ml.setLang("Offen")
        Assert.Equal("Error5", ml.getML("fehlt"))
        ml.setFile(Path.Combine(Home, "fehlt.txt"))
        Assert.Equal("Error6", ml.getML("gruss"))
    End Sub

    <Fact>
    Public Sub Sprachen_GespeicherteSpracheUndAnzahl()
        Dim ml As New MultiLanguage
        ' getLangs keeps the trailing space of "Deutsch ", and getSavedLang returns the first
        ' line. setFile with True then loads that saved language, English here.
        Assert.Equal({"Deutsch ", "English", "Offen"}, ml.getLangs(datei))
        Assert.Equal("English", ml.getSavedLang(datei))
        ml.setFile(datei, True)
        Assert.Equal("Hello Anna", ml.getML("gruss", "Anna"))
        Dim franzoesisch = Path.Combine(Home, "ml-fr.txt")
        File.WriteAllLines(franzoesisch, {"Français", ";[Français", "gruss = Bonjour", "];"})
        ml.setFile(franzoesisch, True)
        Assert.Equal("Bonjour", ml.getML("gruss"))
        Dim nurSets = Path.Combine(Home, "ml-sets.txt"), leer = Path.Combine(Home, "ml-leer.txt")
        File.WriteAllLines(nurSets, {";[A", "];", ";[B", "];"})
        File.WriteAllText(leer, "")
        ' getLangCount counts the set headers, 2 here, and returns -1 for an empty file, where
        ' getLangs returns only "Error".
        Assert.Equal(2, ml.getLangCount(nurSets))
        Assert.Equal(-1, ml.getLangCount(leer))
        Assert.Equal({"Error"}, ml.getLangs(leer))
    End Sub

    <Fact>
    Public Sub FormLangSelect_SpeichertDieGewaehlteSprache()
        ' The dialog gets these indices in order: -1 (nothing chosen), 1 (English, already saved)
        ' and 0 (Deutsch), matching the three expected messages.
        Dim auswahl As New Queue(Of Integer)({-1, 1, 0})
        Run(Sub()
                Dim timer As New Timer With {.Interval = 50}
                AddHandler timer.Tick, Sub()
                                           Dim formen = Application.OpenForms.Cast(Of Form).ToList()
                                           Dim dialog = formen.FirstOrDefault(Function(f) f.Text = "Select Your Language" AndAlso f.Visible)
                                           ' The timer waits while a message box is open so the
                                           ' shared closer handles it first, and does nothing once
                                           ' the queue is empty.
                                           If dialog Is Nothing OrElse formen.Any(Function(f) f.GetType().Name = "MessageBoxForm") OrElse auswahl.Count = 0 Then Exit Sub
                                           dialog.Controls.OfType(Of ComboBox)().Single().SelectedIndex = auswahl.Dequeue()
                                           dialog.Controls.OfType(Of Button)().Single().PerformClick()
                                       End Sub
                timer.Start()
                Dim ml As New MultiLanguage
                ml.formLangSelect(datei)
                ml.formLangSelect(datei)
                timer.Dispose()
            End Sub)
        Assert.Equal({"You must select a Language", "You already have this Language saved!", "Restart Application to change the Language to Deutsch ?"}, Meldungen)
        ' Choosing Deutsch rewrites the first line with the name as listed, trailing space
        ' included.
        Assert.Equal("Deutsch ", File.ReadAllLines(datei)(0))
    End Sub
End Class
