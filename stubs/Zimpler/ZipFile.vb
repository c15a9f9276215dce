' Stand-in for the Zimpler zip library, which no package registry serves: only the members the
' program calls, done with System.IO.Compression. Windows paths ("\") are taken as "/".

''' <summary>
''' Zip-Archiv: FromFile liest ein vorhandenes, New/AddFolder/Save schreibt ein neues.
''' </summary>
Public Class ZipFile
    Implements IDisposable

    Private ReadOnly quelle As String
    Private ReadOnly dateien As New List(Of KeyValuePair(Of String, String))

    Public Sub New()
    End Sub

    Private Sub New(ByVal pfad As String)
        quelle = pfad
    End Sub

    Public Shared Function FromFile(ByVal pfad As String) As ZipFile
        pfad = Normalisieren(pfad)
        If Not File.Exists(pfad) Then Throw New FileNotFoundException("Archiv nicht gefunden.", pfad)
        Return New ZipFile(pfad)
    End Function

    ''' <summary>
    ''' Entpackt alle Einträge nach ziel und überschreibt dort vorhandene Dateien.
    ''' </summary>
    Public Sub ExportAll(ByVal ziel As String)
        ziel = Normalisieren(ziel)
        Using archiv = System.IO.Compression.ZipFile.OpenRead(quelle)
            For Each eintrag In archiv.Entries
                Dim datei = Path.Combine(ziel, eintrag.FullName)
                If eintrag.Name = "" Then
                    Directory.CreateDirectory(datei)
                Else
                    Directory.CreateDirectory(Path.GetDirectoryName(datei))
                    eintrag.ExtractToFile(datei, True)
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Merkt die Dateien des Ordners (mit Unterordnern, wenn rekursiv) mit Namen relativ zu ihm vor.
    ''' </summary>
    Public Sub AddFolder(ByVal ordner As String, ByVal rekursiv As Boolean)
        ordner = Normalisieren(ordner).TrimEnd("/"c)
        Dim tiefe = If(rekursiv, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
        For Each datei In Directory.GetFiles(ordner, "*", tiefe)
            dateien.Add(New KeyValuePair(Of String, String)(datei.Substring(ordner.Length + 1), datei))
        Next
    End Sub

    ''' <summary>
    ''' Schreibt das Archiv und ersetzt eine vorhandene Datei.
    ''' </summary>
    Public Sub Save(ByVal pfad As String)
        pfad = Normalisieren(pfad)
        If File.Exists(pfad) Then File.Delete(pfad)
        Using archiv = System.IO.Compression.ZipFile.Open(pfad, ZipArchiveMode.Create)
            For Each datei In dateien
                archiv.CreateEntryFromFile(datei.Value, datei.Key)
            Next
        End Using
    End Sub

    Private Shared Function Normalisieren(ByVal pfad As String) As String
        Return pfad.Replace("\"c, "/"c)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        dateien.Clear()
    End Sub
End Class
