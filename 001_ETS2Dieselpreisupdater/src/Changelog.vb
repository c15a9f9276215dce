''' <summary>
''' Declares the Changelog class without adding members or behavior here.
''' </summary>
Public Class Changelog

End Class
