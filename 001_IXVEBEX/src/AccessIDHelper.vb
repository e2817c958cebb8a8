' After an OleDb insert that reported Continue status, reads the new key with SELECT @@IDENTITY
' and writes it into the inserted DataTable row.
Imports System.Data.OleDb
Public Class AccessIDHelper
    Public Shared Sub GetIdentityAndSetSetPrimaryKey(ByVal pConnection As OleDbConnection, ByVal pTransaction As OleDbTransaction, ByVal pRowUpdateEvent As OleDbRowUpdatedEventArgs)
        If pRowUpdateEvent.Status = UpdateStatus.Continue AndAlso _
            pRowUpdateEvent.StatementType = StatementType.Insert Then

            Dim pColumns() As DataColumn = pRowUpdateEvent.Row.Table.PrimaryKey
            ' Only a single-column autoincrement primary key is filled; other keys leave the row
            ' untouched.
            If Not pColumns Is Nothing AndAlso pColumns.Length = 1 AndAlso pColumns(0).AutoIncrement Then
                Dim pCommand As OleDbCommand
                If Not pTransaction Is Nothing Then
                    ' Runs on the transaction's connection, because @@IDENTITY reports the last
                    ' identity generated on that connection.
                    pCommand = New OleDbCommand("SELECT @@IDENTITY", pTransaction.Connection, pTransaction)
                Else
                    pCommand = New OleDbCommand("SELECT @@IDENTITY", pConnection, Nothing)
                End If
                pRowUpdateEvent.Row(pColumns(0)) = CType(pCommand.ExecuteScalar, Integer)
                ' Marks the row unchanged, so writing the key is not left as a pending
                ' modification.
                pRowUpdateEvent.Row.AcceptChanges()
            End If
        End If
    End Sub
End Class
