Option Strict On
Option Explicit On
Imports ADODB

Public Class AdoUtils

    ''' <summary>
    ''' Load a result set into a Datatable.
    ''' 
    ''' NOTE: the ADO recordset is NOT disposed nor closed !
    ''' </summary>
    ''' <param name="Rs">The ADO Recordset.</param>
    ''' <param name="ShowMessageOnError">True if an error message box should be displayed in case of error.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Function RsToDataTable(ByVal Rs As ADODB.Recordset, ByVal ShowMessageOnError As Boolean) As DataTable
        Try
            Dim da As New System.Data.OleDb.OleDbDataAdapter
            Dim dt As New DataTable

            ' AddWithKey copies the key columns from the recordset's schema, so the table gets a
            ' PrimaryKey and later key lookups work.
            da.MissingSchemaAction = MissingSchemaAction.AddWithKey
            ' The result is a disconnected copy, so the caller can close the recordset as soon as
            ' Fill returns.
            da.Fill(dt, Rs)
            da.Dispose()
            Return dt
        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, ShowMessageOnError, False)
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Execute a simple sql scalar query and return the first value.
    ''' </summary>
    ''' <param name="Sql">Sql script to be executed.</param>
    ''' <param name="pConn">Connection</param>
    ''' <returns>The value returned by the database.</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Function ExecSqlScalar(ByVal Sql As String, ByVal pConn As Connection, Optional ByVal ReturnedValueIfNull As Object = "") As Object
        Dim rs As Recordset = Nothing
        Try
            Dim ret As Object

            rs = pConn.Execute(Sql)
            ' A row exists only when BOF and EOF are both False. An empty result returns
            ' ReturnedValueIfNull, the same value NullToZero is given for the field.
            If (rs.BOF = False) And (rs.EOF = False) Then
                ' Only the first field of the first row is read. Any other rows or columns are
                ' ignored.
                ret = NullToZero(rs.Fields(0).Value, ReturnedValueIfNull)
            Else
                ret = ReturnedValueIfNull
            End If
            AdoUtils.CloseAndDisposeAdoRecordset(rs)
            Return ret
        Catch ex As Exception
            ErrorLog.Log(ex, False, "SQL=" & Sql, True, True)
            Throw
        Finally
            AdoUtils.CloseAndDisposeAdoRecordset(rs)
        End Try
    End Function

    ''' <summary>
    ''' Esegue un comando SQL di tipo UPDATE oppure INSERT o DELETE.
    ''' </summary>
    ''' <param name="pSql">Comando Sql</param>
    ''' <param name="pConn">ADO database connection.</param>
    ''' <returns>Il numero di record modificati.</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Function ExecSqlCommand(ByVal pSql As String, ByVal pConn As Connection, Optional ByVal ReturnedValueIfNull As Integer = -100) As Integer
        Try
            Dim objResult As Object = Nothing

            ' ADO writes the affected row count into objResult through its RecordsAffected
            ' argument.
            pConn.Execute(pSql, objResult)

            'cast safe
            Return CInt(NullToZero(objResult, ReturnedValueIfNull))
        Catch ex As Exception
            ErrorLog.Log(ex, False, "SQL=" & pSql, True, True)
            Throw
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Execute a SELECT sql script and load the result in a datatable.
    ''' </summary>
    ''' <param name="pAdoDbConn"></param>
    ''' <param name="Sql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Function LoadDataTable(ByVal pAdoDbConn As Connection, ByVal Sql As String) As DataTable
        Dim rs As Recordset = Nothing
        Try
            Dim dt As DataTable

            rs = pAdoDbConn.Execute(Sql)
            ' True makes RsToDataTable show its own message box. A failure is then logged there
            ' and again in the Catch below.
            dt = RsToDataTable(rs, True)
            ' RsToDataTable leaves the recordset open, so it is closed here once the copy exists.
            AdoUtils.CloseAndDisposeAdoRecordset(rs)
            Return dt
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataTable", ex, False, "Sql='" & Sql & "'", True, True, False)
            Throw
        Finally
            AdoUtils.CloseAndDisposeAdoRecordset(rs)
        End Try
    End Function

    ''' <summary>
    ''' Move the recordset pointer to the RecordNumber row.
    ''' Throw exception if the recordset is empty or if the position is not valid.
    ''' 
    ''' I.E. RsGoto(Rs, 3) move the pointer on the 4th row (RecordNumber start from 0 as in ADO)
    ''' </summary>
    ''' <param name="Rs"></param>
    ''' <param name="RecordNumber">The row number to move (base 0).</param>
    <CLSCompliant(False)> _
    Public Shared Sub RsGoto(ByVal Rs As Recordset, ByVal RecordNumber As Integer, ByVal ShowMessageOnError As Boolean)
        Try
            ' Positions are counted from the first row, so the cursor position before the call
            ' does not matter.
            Rs.MoveFirst()
            If Rs.BOF = True Or Rs.EOF = True Then Throw New Exception("Errore RecordsetGoto 1: il recordset è vuoto! (RecordNumber = " & RecordNumber.ToString & ")")
            Try
                ' RecordNumber 0 or a negative number leaves the cursor on the first row without
                ' raising an error.
                If RecordNumber > 0 Then
                    Rs.Move(RecordNumber)
                    ' Moving past the last row sets EOF. For example, with 5 rows, RecordNumber 5
                    ' lands on EOF and throws.
                    If Rs.BOF = True Or Rs.EOF = True Then Throw New Exception("Errore RecordsetGoto 2: impossibile posizionarsi sul record richiesto (BOF or EOF error after MOVE)! (RecordNumber = " & RecordNumber.ToString & ")")
                End If
            Catch ex As Exception
                ' This logs and rethrows, and the outer Catch logs again. A failed move is
                ' therefore logged twice, while an empty recordset is logged only once.
                ErrorLog.Log("Errore RecordsetGoto 3", ex, False, "RecordNumber=" & RecordNumber.ToString, True, ShowMessageOnError, False)
                Throw
            End Try
        Catch ex As Exception
            ErrorLog.Log("Errore RecordsetGoto 4", ex, False, "RecordNumber=" & RecordNumber.ToString, True, ShowMessageOnError, False)
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Return an existing recordset row based on a filter. Does not change
    ''' the current recordset status. The recordset can be updatable 
    ''' or read_only.
    ''' Throw exception if something wrong happens (error SQL for example).
    ''' </summary>
    ''' <param name="Rs">The recordset.</param>
    ''' <param name="Filter"></param>
    ''' <returns>True if the row was found, in this case the cursor is pointed on this row.
    ''' If the row doesn't exist return False and the recorset cursor is on the BOF row if 
    ''' the recordset is empty, or is on the EOF otherwise.</returns>
    ''' <remarks>Security: the method grants that the recordset is in read status.</remarks>
    <CLSCompliant(False)> _
    Public Shared Function RsRowExist(ByVal Rs As Recordset, _
                                      ByVal Filter As String, _
                                      ByVal ShowMessageOnError As Boolean, _
                                      Optional ByVal ThrowExceptionOnError As Boolean = False) As Boolean
        Try
            'Recordset in edit status are not allowed
            If ((Rs.EOF = False And Rs.BOF = False) AndAlso Rs.EditMode <> EditModeEnum.adEditNone) Then Throw New Exception("Errore! Si è cercato di cambiare il record corrente in fase di editing.")

            'Move the recordset in READ status to grant that the filter will be applied and 
            'the cursor will be moved to the first row satisfying the filter condition.
            Rs.Filter = ""

            'Manage the empty recordset case
            If Rs.EOF = True And Rs.BOF = True Then
                'Empty recordset
                Return False
            End If

            'Filter rows and move the cursor to the first row satisfying the filter condition (if any)
            Rs.Filter = Filter

            'Manage the empty recordset case
            If Rs.EOF = True And Rs.BOF = True Then
                Rs.Filter = ""
                Return False
            End If

            'Ensure that we move the cursor on the first row (to avoid strange behaviors).
            Rs.MoveFirst()

            'Manage the empty recordset case
            If Rs.EOF = True And Rs.BOF = True Then
                Rs.Filter = ""
                Return False
            End If

            ' On success the filter stays applied and the cursor is on the first matching row. The
            ' caller must reset Filter to see all rows again. Only the False paths clear it.
            Return True

        Catch ex As Exception
            'Try to restore the recordset in READ status
            Try
                ' Each cleanup step has its own Try, so one failure does not skip the other and
                ' the original exception still reaches the caller.
                If Rs.EditMode <> EditModeEnum.adEditNone Then Rs.CancelUpdate()
            Catch ex2 As Exception
                'Unable to restore the recordset in READ: 
                'the error is ignored is this situation and the main exception is
                'throwed upper to the caller.
            End Try

            Try
                Rs.Filter = ""
            Catch ex3 As Exception

            End Try

            ErrorLog.Log("Errore RsRowExist", ex, False, "", True, ShowMessageOnError, False)
            ' This always rethrows, so the caller decides whether the error propagates.
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Ensure that a the recordset cursor is moved on an existing row or a new row is added to the 
    ''' recordset and the cursor is moved on it.
    ''' 
    ''' Put the recordset in editmode (if it is updatable).
    ''' </summary>
    ''' <param name="Rs">The recordset. The recordset must be an 
    ''' updatable recordset (not an out of connection one).</param>
    ''' <param name="Filter">The filter condition used to retrieve the row.</param>
    ''' <param name="CreateNewRowIfNotFound"/>Allow to create a new row if not found.
    ''' True allow to create the row if not found.
    ''' False allow to throw an exception if not found.
    ''' <returns>True if the row was found or created, False if not found and not created.</returns>
    ''' <remarks>Security: the method grants that the recordset cursor is moved on the row if found,
    ''' BUT this is not sure if the rows was created: the user must control the value returned AND 
    ''' the recordset EOF property to un-ambiguously check that the recordset cursor is moved on 
    ''' the row.</remarks>
    <CLSCompliant(False)> _
    Public Shared Function RsGetRowForEdit(ByVal Rs As Recordset, _
                                           ByVal Filter As String, _
                                           ByVal CreateNewRowIfNotFound As Boolean, _
                                           ByVal ShowMessageOnError As Boolean, _
                                           Optional ByVal ThrowExceptionOnError As Boolean = False) As Boolean
        Try
            'Check if the the row already exists
            If (RsRowExist(Rs, Filter, ShowMessageOnError, ThrowExceptionOnError) = True) Then
                'Row found and cursor moved on it
                Return True
            End If

            'Eventually create the row and move the cursor on it
            If CreateNewRowIfNotFound Then
                ' The new row is in adEditAdd mode and does not take its values from Filter. The
                ' caller must set the key fields and call Update or CancelUpdate.
                Rs.AddNew()
                'Row created and cursor moved on it
                Return True
            End If

            'The row was not found and was not created
            Return False
        Catch ex As Exception
            'Try to restore the recordset in READ status
            Try
                If Rs.EditMode <> EditModeEnum.adEditNone Then Rs.CancelUpdate()
            Catch ex2 As Exception
                'Unable to restore the recordset in READ: 
                'the error is ignored is this situation and the main exception is
                'throwed upper to the caller.
            End Try

            Try
                Rs.Filter = ""
            Catch ex3 As Exception

            End Try

            ErrorLog.Log("Errore RsGetRowForEdit", ex, False, "", True, ShowMessageOnError, False)
            ' Without ThrowExceptionOnError an error returns False, the same as "not found and not
            ' created".
            If ThrowExceptionOnError Then Throw
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Safe dispose and close a ADO connection, eventually disposing and clearing recursively its sub-objects.
    ''' Do nothing if the object is nothing.
    ''' Throw exception if the object can't be closed and disposed.
    ''' 
    ''' The method never throw an exception if the object is already disposed or closed (it can't be disposed or closed twice).
    ''' The method is raised by the caller via "call by reference: this allow to set the object to NOTHING.
    ''' </summary>
    ''' <param name="AdoConn">The object to close and dispose.</param>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Sub CloseAndDisposeAdoConnection(ByRef AdoConn As ADODB.Connection)
        Try
            If IsNothing(AdoConn) = False Then
                Try
                    ' Close errors are ignored so that an already closed or broken connection is
                    ' still released.
                    AdoConn.Close()
                Catch ex As Exception

                End Try

                Try
                    ' Close runs before the release because the runtime wrapper cannot be used
                    ' once ReleaseComObject has dropped it. Releasing frees the COM object without
                    ' waiting for garbage collection.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(AdoConn)
                Catch ex As Exception

                End Try

                Try
                    ' The parameter is ByRef, so this clears the caller's variable and a second
                    ' call does nothing.
                    AdoConn = Nothing
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore nella chiusura e dispose della connessione ADO", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Safe dispose and close a ADO recordset, eventually disposing and clearing recursively its sub-objects.
    ''' Do nothing if the object is nothing.
    ''' Throw exception if the object can't be closed and disposed.
    ''' 
    ''' The method never throw an exception if the object is already disposed or closed (it can't be disposed or closed twice).
    ''' The method is raised by the caller via "call by reference: this allow to set the object to NOTHING.
    ''' </summary>
    ''' <param name="AdoRs">The object to close and dispose.</param>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Sub CloseAndDisposeAdoRecordset(ByRef AdoRs As ADODB.Recordset)
        Try
            If IsNothing(AdoRs) = False Then
                Try
                    ' Close errors are ignored so that an already closed recordset is still
                    ' released.
                    AdoRs.Close()
                Catch ex As Exception

                End Try

                Try
                    ' The release comes after Close, since the wrapper cannot be called
                    ' afterwards.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(AdoRs)
                Catch ex As Exception

                End Try

                Try
                    ' This clears the caller's variable. When the caller passes a local, only that
                    ' local is cleared.
                    AdoRs = Nothing
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore nella chiusura e dispose del recordset ADO", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub
End Class
