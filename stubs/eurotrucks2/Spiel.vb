' Stand-in for the game (Euro Truck Simulator 2 is not rebuilt): built to
' stubs/game/Euro Truck Simulator 2/bin/win_x86/eurotrucks2.exe, the path the program starts below
' the game folder of its settings. It only shows that it started: a line on the console and in
' gestartet.log beside it.
Module Spiel
    Sub Main()
        Dim meldung = DateTime.Now.ToString("s") & " Euro Truck Simulator 2 (Stand-in) gestartet"
        Console.WriteLine(meldung)
        ' Mono nimmt einen Windows-Pfad ("\") des Aufrufs unverändert als Ort der Datei.
        Dim ordner = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c))
        System.IO.File.AppendAllText(System.IO.Path.Combine(ordner, "gestartet.log"), meldung & Environment.NewLine)
    End Sub
End Module
