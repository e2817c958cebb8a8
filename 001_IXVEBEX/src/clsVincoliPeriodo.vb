' Loads one single-year credit constraint from the LM_VincoliSingoloAnno table through an OLE DB
' connection supplied by the caller. The caller sets either Anno or IDVincoloPeriodo and then
' calls LoadData with the matching mode. LoadData rejects a field still at -1, GetSQLLoadData
' builds the SELECT with a WHERE on that field, and LoadDataInternal fills a DataTable and copies
' its first row into the fields. Each step logs failures through ErrorLog.Log and passes them on.
Imports System.Data.OleDb
Imports System.Text

Public Class clsVincoliPeriodo
    ''' <summary>
    ''' The trailing space lets the WHERE clause be appended directly, and the appended clause
    ''' starts with its own space as well.
    ''' </summary>
    Private Const sqlSelectVincoliSingoloPeriodo As String = "SELECT LM_VincoliSingoloAnno.IDVincolo, " + _
                                                             "LM_VincoliSingoloAnno.IDVincoloGruppoAnni, " + _
                                                             "LM_VincoliSingoloAnno.IDRegolamento, " + _
                                                             "LM_VincoliSingoloAnno.Anno, " + _
                                                             "LM_VincoliSingoloAnno.NumMinCrediti, " + _
                                                             "LM_VincoliSingoloAnno.NumMinCreditiObl, " + _
                                                             "LM_VincoliSingoloAnno.NumMinCreditiTeorici FROM LM_VincoliSingoloAnno "

    ''' <summary>
    ''' Held but never opened or closed here, because DataAdapter.Fill opens a closed connection and
    ''' closes it again afterwards.
    ''' </summary>
    Private connection As OleDbConnection

    ''' <summary>
    ''' The constructor sets this and p_Anno to -1, and LoadData reads -1 as "not assigned".
    ''' </summary>
    Private p_IDVincoloPeriodo As Integer
    Private p_IDVincoloGruppoPeriodi As Integer
    Private p_NumMinCrediti As Double
    Private p_NunMinCreditiObl As Double
    Private p_Anno As Integer

    ''' <summary>
    ''' Chooses which field filters the query: the rule's ID or its year.
    ''' </summary>
    Public Enum loadDataMode
        VincoloPeriodo = 0
        Anno = 1
    End Enum

    Public Property IDVincoloPeriodo() As Integer
        Get
            Return p_IDVincoloPeriodo
        End Get

        Set(ByVal value As Integer)
            p_IDVincoloPeriodo = value
        End Set
    End Property

    Public ReadOnly Property IDVincoloGruppoPeriodi() As Integer
        Get
            Return p_IDVincoloGruppoPeriodi
        End Get
    End Property

    Public ReadOnly Property NumMinCrediti() As Double
        Get
            Return p_NumMinCrediti
        End Get
    End Property

    Public ReadOnly Property NunMinCreditiObl() As Double
        Get
            Return p_NunMinCreditiObl
        End Get
    End Property

    Public Property Anno() As Integer
        Get
            Return p_Anno
        End Get
        Set(ByVal value As Integer)
            p_Anno = value
        End Set
    End Property

    Public Sub New(ByVal conn As OleDbConnection)
        Try
            p_IDVincoloPeriodo = -1
            p_Anno = -1
            connection = conn
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are logged and then passed on to the caller. After a failed or empty load the
    ''' properties may keep earlier values or be partly updated.
    ''' </summary>
    Public Sub LoadData(ByVal LoadDataMode As loadDataMode)
        Try
            ' Only the field for the chosen mode is checked, so mode Anno with Anno = 2 passes
            ' even while the ID is still -1. A value outside the enum skips every check.
            Select Case LoadDataMode
                Case clsVincoliPeriodo.loadDataMode.Anno
                    If p_Anno = -1 Then
                        Throw New Exception("Assegnare il campo per l'anno")
                    End If
                Case clsVincoliPeriodo.loadDataMode.VincoloPeriodo
                    If p_IDVincoloPeriodo = -1 Then
                        Throw New Exception("Assegnare il campo per identificare il periodo")
                    End If
            End Select

            ' The SQL text is built from the current field values, so they must be assigned before
            ' this call.
            LoadDataInternal(GetSQLLoadData(LoadDataMode))
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Sub

    Private Sub LoadDataInternal(ByVal sql As String)
        Dim results As New DataTable("temp_table")

        Try
            'eseguo il caricamento
            Dim adapter As New OleDbDataAdapter(sql, connection)
            adapter.Fill(results)

            ' Only the first returned row is used. The query has no ORDER BY, so when several
            ' rules share a year the chosen one is not fixed. With no rows, Rows(0) throws and the
            ' exception is logged and passed on.
            p_IDVincoloPeriodo = CInt(results.Rows(0)("IDVincolo"))
            p_IDVincoloGruppoPeriodi = CInt(results.Rows(0)("IDVincoloGruppoAnni"))
            p_NumMinCrediti = CDbl(results.Rows(0)("NumMinCrediti"))
            p_NunMinCreditiObl = CDbl(results.Rows(0)("NumMinCreditiObl"))
            p_Anno = CInt(results.Rows(0)("Anno"))

            results.Clear()
            results = Nothing
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Sub

    Private Function GetSQLLoadData(ByVal LoadDataMode As loadDataMode) As String
        Dim sql As New StringBuilder

        Try
            'Costruisco la select
            sql.Append(sqlSelectVincoliSingoloPeriodo)

            'Costruisco la where
            Select Case LoadDataMode
                Case clsVincoliPeriodo.loadDataMode.Anno
                    ' Example: with Anno = 2 the clause is " WHERE (LM_VincoliSingoloAnno.Anno
                    ' =2)". The value is an Integer, so it is inserted without quotes or
                    ' parameters.
                    sql.Append(" WHERE (LM_VincoliSingoloAnno.Anno =" + p_Anno.ToString + ")")
                Case clsVincoliPeriodo.loadDataMode.VincoloPeriodo
                    ' A mode value outside the enum matches neither case, so no WHERE is added and
                    ' the first row of the whole table is loaded.
                    sql.Append(" WHERE (LM_VincoliSingoloAnno.IDVincolo =" + p_IDVincoloPeriodo.ToString + ")")
            End Select

            ' The result is returned by assigning to the function name.
            GetSQLLoadData = sql.ToString
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            ' An empty query makes the following Fill fail, and that failure is logged and passed on.
            GetSQLLoadData = ""
        End Try
    End Function

End Class
