' Stand-in for MySqlLib3, a client for a server-side query script, which no package registry
' serves: only the members the program calls. It sends the SQL over HTTP to the query script
' (stubs/StubServer answers it) and builds the rows from the tab-separated answer: a header line
' with the column names, then one line a row.

''' <summary>
''' Schickt SQL an ein Abfrage-Skript und liefert die Zeilen der Antwort.
''' </summary>
Public Class MySqlLib
    Private ReadOnly url As String
    Private ReadOnly usePost As Boolean

    ''' <summary>
    ''' Zeichensatz, in dem die Abfrage geschickt und die Antwort gelesen wird.
    ''' </summary>
    Public Property Encoding As System.Text.Encoding = System.Text.Encoding.UTF8

    ''' <param name="usePost">True schickt die Abfrage im Rumpf (POST), False in der Adresse (GET).</param>
    Public Sub New(ByVal url As String, ByVal usePost As Boolean)
        Me.url = url
        Me.usePost = usePost
    End Sub

    Public Function Query(ByVal sql As String) As ResultCollection
        Dim daten = "charset=" & Encoding.WebName & "&query=" & HttpUtility.UrlEncode(sql, Encoding)
        Using web As New WebClient
            web.Encoding = Encoding
            If usePost Then
                web.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                Return New ResultCollection(web.UploadString(url, daten))
            End If
            Return New ResultCollection(web.DownloadString(url & "?" & daten))
        End Using
    End Function

    Public Class ResultCollection
        Private ReadOnly zeilen As New List(Of ResultRow)

        Friend Sub New(ByVal antwort As String)
            Dim text = antwort.Replace(vbCr, "").Split(New Char() {vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
            If text.Length = 0 Then Exit Sub
            Dim spalten = text(0).Split(vbTab(0))
            For i = 1 To text.Length - 1
                zeilen.Add(New ResultRow(spalten, text(i).Split(vbTab(0))))
            Next
        End Sub

        Public ReadOnly Property Row(ByVal index As Integer) As ResultRow
            Get
                Return zeilen(index)
            End Get
        End Property
    End Class

    Public Class ResultRow
        Private ReadOnly werte As New Dictionary(Of String, String)

        Friend Sub New(ByVal spalten As String(), ByVal zeile As String())
            For i = 0 To spalten.Length - 1
                werte(spalten(i)) = If(i < zeile.Length, zeile(i), "")
            Next
        End Sub

        Public ReadOnly Property Columns(ByVal name As String) As String
            Get
                Return werte(name)
            End Get
        End Property
    End Class
End Class
