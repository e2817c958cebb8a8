' Loads a constraint on a group of years, identified by an ID, together with the rules attached to
' it. The constructor calls LoadData at once, which runs four steps in order: the group's own
' header row, the single-year constraints, the special constraints for the whole group, and the
' special constraints for each year. Each step catches and logs its own errors, so a failure
' leaves that part empty or at default values while the later steps still run. The results are
' exposed as read-only collections and dictionaries keyed by year and by constraint code.
Imports System.Data.OleDb
Imports System.Text

Public Class clsVincoliGruppoPeriodi


    Private Const sqlSelectVincoliGruppoPeriodi As String = "SELECT LM_VincoliGruppoAnni.IDVincolo, " _
                                                          & "LM_VincoliGruppoAnni.DescrizioneVincolo, " _
                                                          & "LM_VincoliGruppoAnni.IDRegolamento, " _
                                                          & "LM_VincoliGruppoAnni.NumMinCrediti, " _
                                                          & "LM_VincoliGruppoAnni.NumMinCreditiObl " _
                                                          & "FROM LM_VincoliGruppoAnni "

    ''' <summary>
    ''' p_VincoliSingoloAnno and p_VincoliSingoloAnnoDict hold the same single-year constraints, one
    ''' as a Collection keyed by the year as text and one keyed by the year as an integer.
    ''' </summary>
    Private connection As OleDbConnection
    Private p_VincoliSingoloAnno As Collection
    Private p_VincoliSingoloAnnoDict As Dictionary(Of Integer, clsVincoliPeriodo)
    Private p_VincoliParticolariGruppoPeriodi As Dictionary(Of String, clsVincoliParticolariGruppoPeriodi)
    Private p_VincoliParticolariSingoloAnno As Dictionary(Of Integer, Dictionary(Of String, clsVincoliParticolariPeriodo))
    Private p_IDVincoloGruppoPeriodi As Integer
    Private p_IDRegolamento As Integer

    Private p_Descrizione As String
    Private p_NumMinCrediti As Double
    Private p_NunMinCreditiObl As Double


    Public Property IDVincoloGruppoPeriodi() As Integer
        Get
            Return p_IDVincoloGruppoPeriodi
        End Get
        Set(ByVal value As Integer)
            p_IDVincoloGruppoPeriodi = value
        End Set
    End Property

    Public Property IDRegolamento() As Integer
        Get
            Return p_IDRegolamento
        End Get
        Set(ByVal value As Integer)
            p_IDRegolamento = value
        End Set
    End Property

    Public ReadOnly Property Descrizione() As String
        Get
            Return p_Descrizione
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

    Public ReadOnly Property vincoliSingoloAnno() As Collection
        Get
            Return p_VincoliSingoloAnno
        End Get
    End Property

    Public ReadOnly Property vincoliSingoloAnnoDict() As Dictionary(Of Integer, clsVincoliPeriodo)
        Get
            Return p_VincoliSingoloAnnoDict
        End Get
    End Property

    Public ReadOnly Property vincoliParticolariGruppoAnni() As Dictionary(Of String, clsVincoliParticolariGruppoPeriodi)
        Get
            Return p_VincoliParticolariGruppoPeriodi
        End Get
    End Property

    Public ReadOnly Property vincoliParticolariSingoloAnno() As Dictionary(Of Integer, Dictionary(Of String, clsVincoliParticolariPeriodo))
        Get
            Return p_VincoliParticolariSingoloAnno
        End Get
    End Property

    Public Sub New(ByVal conn As OleDbConnection, ByVal IDVincGrpPeriodi As Integer)
        connection = conn
        p_IDVincoloGruppoPeriodi = IDVincGrpPeriodi
        ' This field stays Nothing until LoadDataRelatedSinglePeriod gets past its query, and
        ' OnlyGroupInfo relies on that.
        p_VincoliSingoloAnno = Nothing
        p_VincoliSingoloAnnoDict = New Dictionary(Of Integer, clsVincoliPeriodo)
        p_VincoliParticolariGruppoPeriodi = New Dictionary(Of String, clsVincoliParticolariGruppoPeriodi)
        p_VincoliParticolariSingoloAnno = New Dictionary(Of Integer, Dictionary(Of String, clsVincoliParticolariPeriodo))
        ' The header query overwrites p_IDVincoloGruppoPeriodi with the ID read back from the row.
        ' That value matches the one filtered on, so the later queries use the same ID.
        LoadData()
    End Sub

    Public Sub LoadData()
        Try
            LoadDataInternal(GetSQLLoadData())
            LoadDataRelatedSinglePeriod()
            LoadRelatedParticularConstraintsPeriodsGroup()
            LoadRelatedParticularConstrainsSinglePeriod()
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    Public Sub LoadDataRelatedSinglePeriod()
        ' ORDER BY Anno is what lets CheckBondOnPeriod treat the first and last items as the
        ' earliest and latest years.
        Dim sql As String = "SELECT LM_VincoliSingoloAnno.IDVincolo " _
                                   & "FROM LM_VincoliSingoloAnno " _
                                   & "WHERE (LM_VincoliSingoloAnno.IDVincoloGruppoAnni = " & p_IDVincoloGruppoPeriodi & ") " _
                                   & "ORDER BY LM_VincoliSingoloAnno.Anno"
        Dim dtLoadData As DataTable
        Try
            dtLoadData = New DataTable("temp_table")
            Dim da As New OleDbDataAdapter(sql, connection)
            da.Fill(dtLoadData)
            p_VincoliSingoloAnno = New Collection
            For Each drTemp As DataRow In dtLoadData.Rows
                ' The year is known only after LoadData has run on the constraint, so it must be
                ' loaded before it is used as a key. Duplicate years make Add throw, and the
                ' exception is logged and the remaining rows are skipped.
                Dim temp As New clsVincoliPeriodo(connection)
                temp.IDVincoloPeriodo = CInt(drTemp.Item("IDVincolo"))
                temp.LoadData(clsVincoliPeriodo.loadDataMode.VincoloPeriodo)
                p_VincoliSingoloAnno.Add(temp, CStr(temp.Anno))
                p_VincoliSingoloAnnoDict.Add(temp.Anno, temp)
                temp = Nothing
            Next
            dtLoadData.Clear()
            dtLoadData = Nothing
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the single-year load never created its collection. An empty result
    ''' still creates an empty collection, so in that case this returns False.
    ''' </summary>
    Public Function OnlyGroupInfo() As Boolean
        If IsNothing(p_VincoliSingoloAnno) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when every single-year constraint falls within firstYear..lastYear. It compares
    ''' the first item of the 1-based, year-sorted collection with firstYear and the last item with
    ''' lastYear. For example, with the years 2020 to 2022, the range 2020..2022 gives True and
    ''' 2021..2023 gives False. An empty collection makes Item(1) throw, which is caught, logged and
    ''' returned as False.
    ''' </summary>
    Public Function CheckBondOnPeriod(ByVal firstYear As Integer, ByVal lastYear As Integer) As Boolean
        Try
            If Not IsNothing(p_VincoliSingoloAnno) Then
                If CType(p_VincoliSingoloAnno.Item(1), clsVincoliPeriodo).Anno >= firstYear And CType(p_VincoliSingoloAnno.Item(p_VincoliSingoloAnno.Count), clsVincoliPeriodo).Anno <= lastYear Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first row. No matching row, or a DBNull in any column, throws; the exception
    ''' is logged and the fields keep their previous values.
    ''' </summary>
    Private Sub LoadDataInternal(ByVal sql As String)
        Dim dtLoadData As New DataTable("temp_table")
        Try
            Dim da As New OleDbDataAdapter(sql, connection)
            da.Fill(dtLoadData)
            p_IDVincoloGruppoPeriodi = CInt(dtLoadData.Rows(0).Item("IDVincolo"))
            p_IDRegolamento = CInt(dtLoadData.Rows(0).Item("IDRegolamento"))
            p_Descrizione = CStr(dtLoadData.Rows(0).Item("DescrizioneVincolo"))
            p_NumMinCrediti = CDbl(dtLoadData.Rows(0).Item("NumMinCrediti"))
            p_NunMinCreditiObl = CDbl(dtLoadData.Rows(0).Item("NumMinCreditiObl"))
            dtLoadData.Clear()
            dtLoadData = Nothing
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    Private Function GetSQLLoadData() As String
        Dim sbSQL As New StringBuilder
        Try
            sbSQL.Append(sqlSelectVincoliGruppoPeriodi)
            ' The ID is an integer, so it is concatenated without quotes. The constant already
            ' ends with a space before FROM's table name.
            sbSQL.Append(" WHERE (LM_VincoliGruppoAnni.IDVincolo = " & p_IDVincoloGruppoPeriodi.ToString() & " )")
            Return sbSQL.ToString
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
            Return ""
        End Try
    End Function

    Private Sub LoadRelatedParticularConstraintsPeriodsGroup()
        Dim sql As String = "SELECT LM_VincoliParticolariGruppoAnni.* " _
                            & "FROM LM_VincoliParticolariGruppoAnni " _
                            & "WHERE (LM_VincoliParticolariGruppoAnni.IDVincoloGruppoAnni = " & p_IDVincoloGruppoPeriodi & ")"
        Dim dtLoadData As DataTable
        Try
            dtLoadData = New DataTable("temp_table")
            Dim da As New OleDbDataAdapter(sql, connection)
            da.Fill(dtLoadData)
            ' Keyed by CodiceVincoloParticolare. A repeated code within the group makes Add throw
            ' and stops loading the remaining rows.
            For Each drTemp As DataRow In dtLoadData.Rows
                Dim temp As New clsVincoliParticolariGruppoPeriodi(CInt(drTemp.Item("ID")), CInt(drTemp.Item("IDRegolamento")), CInt(drTemp.Item("IDVincoloGruppoAnni")), drTemp.Item("CodiceVincoloParticolare").ToString, CDbl(drTemp.Item("NumMinimoCrediti")), CDbl(drTemp.Item("NumMinimoCreditiObbl")))
                p_VincoliParticolariGruppoPeriodi.Add(drTemp.Item("CodiceVincoloParticolare").ToString, temp)
                temp = Nothing
            Next
            dtLoadData.Clear()
            dtLoadData = Nothing
        Catch ex As Exception
            ReallyCommonCommand.Log(ex,,, , True)
        End Try
    End Sub

    Private Sub LoadRelatedParticularConstrainsSinglePeriod()
        Dim sql As String = "SELECT LM_VincoliParticolariSingoloAnno.* " _
                            & "FROM LM_VincoliParticolariSingoloAnno " _
                            & "WHERE (LM_VincoliParticolariSingoloAnno.IDVincoloGruppoAnni = " & p_IDVincoloGruppoPeriodi & ") " _
                            & "ORDER BY LM_VincoliParticolariSingoloAnno.Anno"
        Dim dtLoadData As DataTable
        Dim annoAtt As Integer
        Try
            dtLoadData = New DataTable("temp_table")
            Dim da As New OleDbDataAdapter(sql, connection)
            da.Fill(dtLoadData)
            ' -1 stands for "no year seen yet", so the first row always opens a new inner
            ' dictionary.
            annoAtt = -1
            For Each drTemp As DataRow In dtLoadData.Rows
                Dim temp As New clsVincoliParticolariPeriodo(CInt(drTemp.Item("ID")), CInt(drTemp.Item("IDRegolamento")), CInt(drTemp.Item("IDVincoloGruppoAnni")), CInt(drTemp.Item("Anno")), drTemp.Item("CodiceVincoloParticolare").ToString, CDbl(drTemp.Item("NumMinimoCrediti")), CDbl(drTemp.Item("NumMinimoCreditiObbl")))
                ' Rows arrive sorted by year, so a new inner dictionary is created only when the
                ' year changes. For example, the rows (2020,A), (2020,B), (2021,A) give
                ' {2020:{A,B}, 2021:{A}}. Without that ordering, a year that came back after
                ' another year would be added twice and throw.
                If CInt(drTemp.Item("Anno")) <> annoAtt Then
                    p_VincoliParticolariSingoloAnno.Add(CInt(drTemp.Item("Anno")), New Dictionary(Of String, clsVincoliParticolariPeriodo))
                End If
                p_VincoliParticolariSingoloAnno(CInt(drTemp.Item("Anno"))).Add(drTemp.Item("CodiceVincoloParticolare").ToString, temp)
                temp = Nothing
                annoAtt = CInt(drTemp.Item("Anno"))
            Next
            dtLoadData.Clear()
            dtLoadData = Nothing
        Catch ex As Exception
            ReallyCommonCommand.Log(ex,,, , True)
        End Try
    End Sub
End Class
