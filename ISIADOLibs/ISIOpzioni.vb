''' <summary>
''' The application's options in the table Z_Opzioni (Gruppo = the section, Nome, Descrizione, Valore, and ValoreMemo
''' for long values): read with a default when missing, written as an update or, the first time, an insert.
''' </summary>
Public Class ISIOpzioni
    Public Shared Function GetValoreOpzioni(ByVal conn As ISIConn, ByVal Sezione As String, ByVal Nome As String, ByVal Predefinito As Object, Optional ByVal Memo As Boolean = False) As Object
        ' OLE DB matches the ? markers by position, so the AddWithValue calls must stay in this
        ' order; their names are ignored.
        Using cmd As New OleDbCommand("SELECT " & If(Memo, "ValoreMemo", "Valore") & " FROM Z_Opzioni WHERE Gruppo = ? AND Nome = ?", conn.getConnection)
            cmd.Parameters.AddWithValue("Gruppo", Sezione)
            cmd.Parameters.AddWithValue("Nome", Nome)
            Dim value As Object = cmd.ExecuteScalar()
            ' Both a missing row (Nothing) and a NULL column give Predefinito.
            Return If(value Is Nothing OrElse TypeOf value Is DBNull, Predefinito, value)
        End Using
    End Function

    Public Shared Function SetValoreOpzioni(ByVal conn As ISIConn, ByVal Sezione As String, ByVal Nome As String, ByVal Valore As String, Optional ByVal Descrizione As String = "", Optional ByVal ValoreMemo As String = "", Optional ByVal Memo As Boolean = False) As Boolean
        ' One array serves both statements because its order matches their markers. With Memo,
        ' Valore goes to ValoreMemo, the Valore column becomes NULL and the ValoreMemo argument is
        ' dropped.
        Dim values As Object() = {Descrizione, If(Memo, Nothing, Valore), If(Memo, Valore, ValoreMemo), Sezione, Nome}
        ' Zero updated rows means the option does not exist yet; the insert counts as success only
        ' when exactly one row is written.
        If Execute(conn, "UPDATE Z_Opzioni SET Descrizione = ?, Valore = ?, ValoreMemo = ? WHERE Gruppo = ? AND Nome = ?", values) = 0 Then
            Return Execute(conn, "INSERT INTO Z_Opzioni (Descrizione, Valore, ValoreMemo, Gruppo, Nome) VALUES (?, ?, ?, ?, ?)", values) = 1
        End If
        Return True
    End Function

    Private Shared Function Execute(ByVal conn As ISIConn, ByVal sql As String, ByVal values As Object()) As Integer
        Using cmd As New OleDbCommand(sql, conn.getConnection)
            For Each v In values
                ' Nothing becomes DBNull.Value, so the parameter sends NULL rather than having no
                ' value.
                cmd.Parameters.AddWithValue("?", If(v, DBNull.Value))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function
End Class
