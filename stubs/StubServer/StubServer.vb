' Stand-in web server for the servers that can't be had here: the update server (updates.example)
' and the price server (fuel-prices.example). It answers proxy requests on 127.0.0.1; the program
' reaches it through http_proxy. Files come from the folder it is given (default stubs/www); the
' price server's query script runs the SQL it gets on the MariaDB of stubs/db.sh.
' Aufruf: StubServer.exe [Port] [Ordner]

Module StubServer
    Private ordner As String
    Private ReadOnly hosts As String() = {"updates.example", "fuel-prices.example"}
    Private ReadOnly dbSocket As String = If(Environment.GetEnvironmentVariable("DIESELPREISE_DB_SOCKET"), "/tmp/dieselpreise-db/mysqld.sock")

    Sub Main(ByVal args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 8080)
        ordner = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../www"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("StubServer: 127.0.0.1:" & port & ", " & Path.GetFullPath(ordner))
        Do
            Dim client = listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Bearbeiten(client))
        Loop
    End Sub

    Private Sub Bearbeiten(ByVal client As TcpClient)
        Using client
            Dim stream = client.GetStream()
            Dim kopf = ZeileLesen(stream).Split(" "c)
            Dim host = "", laenge = 0
            Do
                Dim zeile = ZeileLesen(stream)
                If zeile = "" Then Exit Do
                Dim teile = zeile.Split(New Char() {":"c}, 2)
                If teile(0).Trim().ToLower() = "host" Then host = teile(1).Trim()
                If teile(0).Trim().ToLower() = "content-length" Then laenge = CInt(teile(1))
            Loop
            Dim rumpf(laenge - 1) As Byte
            Dim gelesen = 0
            While gelesen < laenge
                gelesen += stream.Read(rumpf, gelesen, laenge - gelesen)
            End While
            Dim ziel = If(kopf(1).StartsWith("http://"), New Uri(kopf(1)), New Uri("http://" & host & kopf(1)))
            Dim status = "200 OK", typ = "text/plain", antwort As Byte()
            Try
                antwort = Beantworten(ziel, Encoding.GetEncoding("ISO-8859-1").GetString(rumpf), typ)
                If antwort Is Nothing Then status = "404 Not Found" : antwort = Encoding.ASCII.GetBytes("Not found")
            Catch ex As Exception
                status = "500 Internal Server Error" : typ = "text/plain" : antwort = Encoding.UTF8.GetBytes(ex.Message)
            End Try
            Dim kopfzeilen = Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Type: " & typ & vbCrLf &
                "Content-Length: " & antwort.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            stream.Write(kopfzeilen, 0, kopfzeilen.Length)
            stream.Write(antwort, 0, antwort.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Antwort auf eine Anfrage; Nothing, wenn es die Seite nicht gibt.
    ''' </summary>
    Private Function Beantworten(ByVal ziel As Uri, ByVal rumpf As String, ByRef typ As String) As Byte()
        If Array.IndexOf(hosts, ziel.Host) < 0 Then Return Nothing
        If ziel.Host = "fuel-prices.example" AndAlso ziel.AbsolutePath = "/Manager_DB_scriptfiles/query.php" Then
            Dim daten = If(rumpf <> "", rumpf, ziel.Query.TrimStart("?"c))
            Dim zeichensatz = Encoding.GetEncoding(If(HttpUtility.ParseQueryString(daten)("charset"), "utf-8"))
            typ = "text/plain; charset=" & zeichensatz.WebName
            Return zeichensatz.GetBytes(Abfragen(HttpUtility.ParseQueryString(daten, zeichensatz)("query")))
        End If
        If ziel.Host = "fuel-prices.example" AndAlso ziel.AbsolutePath = "/sprit/auslesen.php" Then
            typ = "text/html; charset=utf-8"
            Dim seite As New StringBuilder("<html><body><h1>Dieselpreise</h1><table>")
            For Each zeile In Abfragen("SELECT land, preis FROM spritpreise ORDER BY land").Split(New Char() {vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
                seite.Append("<tr><td>" & String.Join("</td><td>", HttpUtility.HtmlEncode(zeile).Split(vbTab(0))) & "</td></tr>")
            Next
            Return Encoding.UTF8.GetBytes(seite.Append("</table></body></html>").ToString())
        End If
        Dim datei = Path.Combine(ordner, Uri.UnescapeDataString(ziel.AbsolutePath).TrimStart("/"c))
        If Not File.Exists(datei) Then Return Nothing
        Return File.ReadAllBytes(datei)
    End Function

    ''' <summary>
    ''' Führt SQL mit dem mysql-Client aus; die Antwort ist tabulatorgetrennt mit Kopfzeile.
    ''' </summary>
    Private Function Abfragen(ByVal sql As String) As String
        Dim start As New ProcessStartInfo("mysql", "--socket=""" & dbSocket & """ -u root --batch --default-character-set=utf8mb4 dieselpreise") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .StandardOutputEncoding = Encoding.UTF8, .StandardErrorEncoding = Encoding.UTF8}
        Using mysql = Process.Start(start)
            Dim eingabe As New StreamWriter(mysql.StandardInput.BaseStream, New UTF8Encoding(False))
            eingabe.Write(sql)
            eingabe.Close()
            Dim fehler = mysql.StandardError.ReadToEndAsync()
            Dim ausgabe = mysql.StandardOutput.ReadToEnd()
            mysql.WaitForExit()
            If mysql.ExitCode <> 0 Then Throw New Exception(fehler.Result)
            Return ausgabe
        End Using
    End Function

    Private Function ZeileLesen(ByVal stream As Stream) As String
        Dim zeile As New StringBuilder
        Do
            Dim b = stream.ReadByte()
            If b < 0 OrElse b = 10 Then Exit Do
            If b <> 13 Then zeile.Append(ChrW(b))
        Loop
        Return zeile.ToString()
    End Function
End Module
