''' <summary>
''' Holds one shared order code string, reachable without any instance.
''' </summary>
Public Class IsiProxy
    Public Shared CodOrdine As String

End Class
