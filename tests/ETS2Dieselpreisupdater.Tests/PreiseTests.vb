Imports System.IO.Compression
Imports Programm = ETS2_Dieselpreisupdater.My.MyProject

''' <summary>
''' "Dieselpreise updaten..." und "Euro Truck Simulator 2 starten..." über Preisserver, Datenbank,
''' Web-Engine und Spiel der Stand-ins.
''' </summary>
<Collection("Programm")>
Public Class PreiseTests
    ''' <summary>
    ''' The countries are in alphabetical order, which matches the ROW_NUMBER ordering by land in
    ''' the constructor, so index i gets price 2.(101+i).
    ''' </summary>
    Private ReadOnly laender As String() = {"austria", "belgium", "czech", "france", "germany", "italy", "luxembourg", "netherlands", "poland", "slovakia", "switzerland", "uk"}
    Private ReadOnly spielordner As String = Path.Combine(Stubs, "game", "Euro Truck Simulator 2")

    Public Sub New()
        Zuruecksetzen()
        ' Neue Preise 2.101 ... 2.112 in der Reihenfolge der Länder.
        Umgebung.Sql("UPDATE spritpreise p JOIN (SELECT land, ROW_NUMBER() OVER (ORDER BY land) AS nr FROM spritpreise) r USING (land) SET p.preis = 2.100 + r.nr / 1000")
        ' The start log is deleted first, so its later appearance shows that this run started the
        ' game.
        File.Delete(Path.Combine(spielordner, "bin", "win_x86", "gestartet.log"))
    End Sub

    ''' <summary>Zeile 7 jeder Länderdatei des Archivs, nach Land.</summary>
    Private Function Preiszeilen(ByVal archiv As String) As Dictionary(Of String, String)
        Dim zeilen As New Dictionary(Of String, String)
        Using zip = ZipFile.OpenRead(Path.Combine(Modordner, archiv))
            For Each land In laender
                Using leser As New StreamReader(zip.GetEntry("def/country/" & land & ".sii").Open())
                    ' Splitting on CRLF or LF makes the index independent of line endings. Index 6
                    ' is the seventh line, where the price is expected.
                    zeilen(land) = leser.ReadToEnd().Split({vbCrLf, vbLf}, StringSplitOptions.None)(6)
                End Using
            Next
        End Using
        Return zeilen
    End Function

    Private Sub PreiseGeschrieben(ByVal archiv As String)
        Dim zeilen = Preiszeilen(archiv)
        For i = 0 To laender.Length - 1
            ' austria (i 0) expects 2.101 and uk (i 11) expects 2.112, each after five spaces.
            Assert.Equal("     fuel_price: 2." & (101 + i), zeilen(laender(i)))
        Next
    End Sub

    ''' <summary>Klickt "Dieselpreise updaten..." und wartet auf die Meldung.</summary>
    Private Sub Updaten()
        Programm.Forms.Form1.Show()
        Warten()
        Klicken(Programm.Forms.Form1.MetroPanelCategoryH2)
        ' The update finishes later, so events are processed for up to 20 s until a message box
        ' has been closed and recorded.
        Assert.True(WartenBis(Function() Meldungen.Count > 0))
    End Sub

    <Theory>
    <InlineData("real: false", "zDieselpreise.zip")>
    <InlineData("real: true", "zDieselpreise_extended.zip")>
    Public Sub DieselpreiseUpdaten_SchreibtDiePreiseDerTabelleInsArchiv(ByVal real As String, ByVal archiv As String)
        ' The real flag chooses the archive: false writes zDieselpreise.zip and true writes
        ' zDieselpreise_extended.zip.
        Einrichten(real & vbCrLf & "ets: " & spielordner)
        Directory.CreateDirectory(Modordner)
        Run(AddressOf Updaten)
        Assert.Equal({"The diesel prices have been updated."}, Meldungen)
        PreiseGeschrieben(archiv)
        ' No unpacked folder named after the archive may remain in the mod folder.
        Assert.False(Directory.Exists(Path.Combine(Modordner, Path.GetFileNameWithoutExtension(archiv))))
    End Sub

    <Fact>
    Public Sub DieselpreiseUpdaten_OhneModordner_MeldetFehlerUndSchreibtNichts()
        ' The mod folder is not created here, so the update reports the error and writes no
        ' archive.
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Run(AddressOf Updaten)
        Assert.Equal({"The mod folder of Euro Truck Simulator 2 was not found."}, Meldungen)
        Assert.False(File.Exists(Path.Combine(Modordner, "zDieselpreise.zip")))
    End Sub

    <Fact>
    Public Sub SpielStarten_SchreibtDiePreiseUndStartetDasSpielAusDemOrdnerDerEinstellungen()
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Directory.CreateDirectory(Modordner)
        Dim archiv = Path.Combine(Modordner, "zDieselpreise.zip")
        Run(Sub()
                Programm.Forms.Form1.Show()
                Warten()
                ' The start tile writes the same archive without a message. It then launches the
                ' game from the ets folder in options.st, which leaves the log file checked below.
                Klicken(Programm.Forms.Form1.MetroPanelCategoryH1)
                Assert.True(WartenBis(Function() File.Exists(archiv)))
            End Sub)
        PreiseGeschrieben("zDieselpreise.zip")
        Assert.Empty(Meldungen)
        Dim log = Path.Combine(spielordner, "bin", "win_x86", "gestartet.log")
        Assert.True(WartenBis(Function() File.Exists(log)))
    End Sub

    <Fact>
    Public Sub UpdateSuche_NeuereVersion_ZeigtChangelogUndSchliesstForm1()
        Einrichten("real: false" & vbCrLf & "ets: " & spielordner)
        Version("1.0.0.1")
        Dim changelogSichtbar = False, form1Offen = True
        Run(Sub()
                Dim form1 = Programm.Forms.Form1
                form1.Show()
                Warten()
                ' Both values are read on the UI thread and asserted after Run returns.
                changelogSichtbar = Programm.Forms.Changelog.Visible
                form1Offen = Not form1.IsDisposed
            End Sub)
        Assert.True(changelogSichtbar)
        Assert.False(form1Offen)
    End Sub
End Class
