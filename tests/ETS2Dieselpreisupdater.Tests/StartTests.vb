Imports Programm = ETS2_Dieselpreisupdater.My.MyProject

''' <summary>
''' Der Start des Programms (My.Application mit Form1 als Hauptformular) über den Stand-in-Update-Server.
''' </summary>
<Collection("Programm")>
Public Class StartTests
    Public Sub New()
        Zuruecksetzen()
    End Sub

    <Fact>
    Public Sub Start_LaedtForm1MitDenTextenDerSprachdatei()
        ' Ohne sprache.st, wie beim ersten Start: die Vorgabe English gilt.
        Directory.CreateDirectory(Programmordner)
        ' Only options.st is written. Without sprache.st, the English texts are expected.
        File.WriteAllText(Path.Combine(Programmordner, "options.st"), "real: false" & vbCrLf & "ets: /spiele/Euro Truck Simulator 2")
        Dim titel = "", ueberschrift = "", kachel = ""
        Run(Sub()
                ' After 1.5 s the timer reads the texts on the UI thread and closes Form1. That
                ' ends Application.Run, so the asserts below can run.
                Dim timer As New Timer With {.Interval = 1500}
                AddHandler timer.Tick, Sub()
                                           timer.Stop()
                                           titel = Programm.Forms.Form1.Text
                                           ueberschrift = Programm.Forms.Form1.Label1.Text
                                           kachel = Programm.Forms.Form1.MetroPanelCategoryH2.TextHeadline
                                           Programm.Forms.Form1.Close()
                                       End Sub
                timer.Start()
                Programm.Application.Run(New String() {})
            End Sub)
        Assert.Equal("Diesel price updater incl. mod manager for Euro Truck Simulator 2", titel)
        Assert.Equal("ETS Diesel price updater", ueberschrift)
        Assert.Equal("Update diesel prices...", kachel)
        Assert.Equal("no", functions.Update_stat)
        Assert.Empty(Meldungen)
    End Sub
End Class
