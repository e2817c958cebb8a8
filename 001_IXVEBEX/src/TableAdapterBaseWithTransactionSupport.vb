' Base class for generated table adapters that lets their commands run inside one OleDb
' transaction. It reaches the derived class's Connection, Adapter and CommandCollection properties
' by name through reflection, so a subclass must declare them or the lookups fail. The expected
' order is BeginTransaction, then the adapter's work, then CommitTransaction or
' RollbackTransaction, and both of those close the connection.
Option Explicit On
Option Strict On
Public MustInherit Class TableAdapterBaseWithTransactionSupport
    Inherits System.ComponentModel.Component

    Private Property Connection() As OleDb.OleDbConnection
        Get
            Return TryCast(Me.GetType().GetProperty("Connection", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Me, Nothing), OleDb.OleDbConnection)
        End Get
        Set(ByVal value As OleDb.OleDbConnection)
            Me.GetType().GetProperty("Connection", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).SetValue(Me, value, Nothing)
        End Set
    End Property

    Private ReadOnly Property Adapter() As OleDb.OleDbDataAdapter
        Get
            ' Only non-public properties are searched here, unlike Connection, which also accepts
            ' public ones.
            Return TryCast(Me.GetType().GetProperty("Adapter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Me, Nothing), OleDb.OleDbDataAdapter)
        End Get
    End Property

    Private ReadOnly Property CommandCollection() As OleDb.OleDbCommand()
        Get
            Return TryCast(Me.GetType().GetProperty("CommandCollection", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Me, Nothing), OleDb.OleDbCommand())
        End Get
    End Property

    Private my_transaction As OleDb.OleDbTransaction
    Public Property TransactionISI() As OleDb.OleDbTransaction
        Get
            Return my_transaction
        End Get
        Set(ByVal value As OleDb.OleDbTransaction)
            ' Every select command and the adapter's insert, update and delete commands get the
            ' transaction, because an OleDb command run on a connection that has a pending
            ' transaction must carry that transaction.
            If Me.CommandCollection IsNot Nothing Then
                For Each command As System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Transaction = value
                Next
            End If
            If Me.Adapter.InsertCommand IsNot Nothing Then
                Me.Adapter.InsertCommand.Transaction = value
            End If
            If Me.Adapter.UpdateCommand IsNot Nothing Then
                Me.Adapter.UpdateCommand.Transaction = value
            End If
            If Me.Adapter.DeleteCommand IsNot Nothing Then
                Me.Adapter.DeleteCommand.Transaction = value
            End If
            If value IsNot Nothing Then
                Me.Connection = value.Connection
            ElseIf Me.TransactionISI IsNot Nothing Then
                Me.Connection = Nothing
            End If
            my_transaction = value
        End Set
    End Property


    ''' <summary>
    ''' Opens the connection only if it is not already open, then assigns the new transaction
    ''' through TransactionISI so that every command picks it up.
    ''' </summary>
    Sub BeginTransaction()
        If Me.Connection.State <> System.Data.ConnectionState.Open Then
            Me.Connection.Open()
        End If
        Me.TransactionISI = Me.Connection.BeginTransaction()
    End Sub


    ''' <summary>
    ''' Needs an earlier BeginTransaction or TransactionISI assignment. The connection is closed
    ''' afterwards even if it was already open before BeginTransaction.
    ''' </summary>
    Sub CommitTransaction()
        my_transaction.Commit()
        Me.Connection.Close()
    End Sub


    Sub RollbackTransaction()
        my_transaction.Rollback()
        Me.Connection.Close()
    End Sub


End Class
