Imports System.Collections.Concurrent
Imports System.Threading
Imports Programm = ETS2_Dieselpreisupdater.My.MyProject

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Alle Testklassen laufen in dieser Sammlung; an ihrem Ende wird der Webserver beendet.
''' </summary>
<CollectionDefinition("Programm")>
Public Class ProgrammSammlung
    Implements ICollectionFixture(Of ServerEnde)
End Class

Public Class ServerEnde
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Beenden()
    End Sub
End Class

''' <summary>
''' Gemeinsame Umgebung der Tests: ein UI-Thread für alle Formulare, der Stand-in-Webserver auf dem
''' Port aus http_proxy, leere Ordner unter HOME und das Schließen von Meldungsfenstern.
''' </summary>
Module Umgebung
    Public ReadOnly Home As String = Environment.GetEnvironmentVariable("HOME")
    Public ReadOnly Programmordner As String = Path.Combine(Home, "RenroNor", "Dieselupdater")
    Public ReadOnly Modordner As String = Path.Combine(Home, "Euro Truck Simulator 2", "mod")
    Public ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs"))
    Public ReadOnly Www As String = Path.Combine(Path.GetTempPath(), "dieselpreise-www-" & Process.GetCurrentProcess().Id)

    ''' <summary>Texte der Meldungen, die während eines Tests gezeigt und geschlossen wurden.</summary>
    Public ReadOnly Meldungen As New List(Of String)

    Private ReadOnly auftraege As New BlockingCollection(Of Action)
    Private server As Process

    ''' <summary>Startet UI-Thread und Webserver beim ersten Aufruf.</summary>
    Private Sub Vorbereiten()
        If server IsNot Nothing Then Exit Sub
        Dim ui As New Thread(Sub()
                                 For Each auftrag In auftraege.GetConsumingEnumerable()
                                     auftrag()
                                 Next
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Run(Sub()
                Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf MeldungenSchliessen
                timer.Start()
            End Sub)
        Dim port = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
        Dim exe = Path.Combine(Stubs, "StubServer/bin/Debug/net48/StubServer.exe")
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & Www & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
    End Sub

    Sub Beenden()
        If server IsNot Nothing Then server.Kill()
    End Sub

    ''' <summary>Führt a auf dem UI-Thread aus und gibt dessen Ausnahme weiter.</summary>
    Sub Run(ByVal a As Action)
        Dim fehler As Exception = Nothing
        Using fertig As New ManualResetEventSlim
            auftraege.Add(Sub()
                              Try
                                  a()
                              Catch ex As Exception
                                  fehler = ex
                              End Try
                              fertig.Set()
                          End Sub)
            fertig.Wait()
        End Using
        If fehler IsNot Nothing Then Throw New Exception(fehler.Message, fehler)
    End Sub

    ''' <summary>Die Version, die der Update-Server in version.txt meldet.</summary>
    Sub Version(ByVal v As String)
        Dim datei = Path.Combine(Www, "downloads", "dieselpreisupdater", "version.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(datei))
        File.WriteAllText(datei, v)
    End Sub

    ''' <summary>Schließt alle Formulare des Programms und leert die Ordner unter HOME.</summary>
    Sub Zuruecksetzen()
        Vorbereiten()
        Run(Sub()
                For Each f In Application.OpenForms.Cast(Of Form).ToList()
                    f.Close()
                Next
                Programm.Forms.Form1 = Nothing
                Programm.Forms.Optionen = Nothing
                Programm.Forms.Info = Nothing
                Programm.Forms.Changelog = Nothing
                Application.DoEvents()
                functions.isfunction = "none"
                functions.Update_stat = "n/a"
            End Sub)
        For Each ordner In {Path.Combine(Home, "RenroNor"), Path.Combine(Home, "Euro Truck Simulator 2")}
            If Directory.Exists(ordner) Then Directory.Delete(ordner, True)
        Next
        Version("1.0.0.0")
        SyncLock Meldungen
            Meldungen.Clear()
        End SyncLock
    End Sub

    ''' <summary>Lässt das Programm laufen, bis die wartenden Ereignisse verarbeitet sind.</summary>
    Sub Warten(Optional ByVal ms As Integer = 300)
        Dim ende = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < ende
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Führt SQL auf der Datenbank von stubs/db.sh aus.</summary>
    Sub Sql(ByVal text As String)
        Dim socket = If(Environment.GetEnvironmentVariable("DIESELPREISE_DB_SOCKET"), "/tmp/dieselpreise-db/mysqld.sock")
        Using mariadb = Process.Start(New ProcessStartInfo("mariadb", "--socket=""" & socket & """ -u root dieselpreise") With {.UseShellExecute = False, .RedirectStandardInput = True})
            mariadb.StandardInput.Write(text)
            mariadb.StandardInput.Close()
            mariadb.WaitForExit()
        End Using
    End Sub

    ''' <summary>Klickt ein Steuerelement so, wie WinForms einen Mausklick meldet.</summary>
    Sub Klicken(ByVal c As Control)
        Ausloesen(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Verarbeitet Ereignisse, bis die Bedingung gilt (höchstens 20 s).</summary>
    Function WartenBis(ByVal bedingung As Func(Of Boolean)) As Boolean
        Dim ende = DateTime.Now.AddSeconds(20)
        While Not bedingung() AndAlso DateTime.Now < ende
            Warten(50)
        End While
        Return bedingung()
    End Function

    ''' <summary>Schreibt options.st und sprache.st wie nach dem Einrichten.</summary>
    Sub Einrichten(ByVal optionen As String, Optional ByVal sprache As String = "English")
        Directory.CreateDirectory(Programmordner)
        File.WriteAllText(Path.Combine(Programmordner, "options.st"), optionen)
        File.WriteAllText(Path.Combine(Programmordner, "sprache.st"), sprache)
    End Sub

    ''' <summary>Löst ein geschütztes On...-Ereignis eines Steuerelements aus, wie WinForms es meldet.</summary>
    Sub Ausloesen(ByVal c As Control, ByVal ereignis As String, ByVal e As EventArgs)
        c.GetType().GetMethod(ereignis, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    Private Sub MeldungenSchliessen(ByVal sender As Object, ByVal e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                SyncLock Meldungen
                    Meldungen.Add(CStr(text))
                End SyncLock
                f.Close()
            ElseIf f.GetType().Name = "DialogForm" Then
                CType(f.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub
End Module
