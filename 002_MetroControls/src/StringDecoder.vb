''' <summary>
''' Gibt die verschlüsselte Textnummer als Text zurück; der Klartext wird hier nicht entschlüsselt.
''' </summary>
Friend Module StringDecoder
    Friend Function DecodeString(ByVal id As Integer) As String
        Return id.ToString()
    End Function
End Module
