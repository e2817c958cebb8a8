Namespace ISIDA
    ''' <summary>The adapter that ISIConn.CreateISIDataAdapter hands out.</summary>
    Public Class ISIDA
        Inherits ISIConn.ISIDataAdapter

        ''' <summary>
        ''' Only forwards to ISIDataAdapter, which prepares the SELECT at once on the connection,
        ''' opening it.
        ''' </summary>
        Public Sub New(ByVal conn As ISIConn, ByVal table As DataTable, ByVal sql As String, ByVal fillSchema As Boolean)
            MyBase.New(conn, table, sql, fillSchema)
        End Sub
    End Class
End Namespace
