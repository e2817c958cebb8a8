' Builds pieces of SQL Server statements in two ways: the *2sql functions turn one value into
' literal text padded with spaces, and the parameter helpers create SqlParameter objects instead.
' AddUpdatePar, AddInsertPar and the AddWherePar family append a "column operator @column"
' fragment to a caller's string passed ByRef and add the matching parameter to a caller's list, so
' the text and the list must be built together and given to the same command. Every fragment ends
' with a separator (", ", " , " or "AND"), which RemoveLastPostFix can strip once the list is
' complete. Option Strict Off lets the Object arguments be converted late.
Option Strict Off

Imports System.Data.SqlClient
Imports System.Data
Imports System.Collections.Generic

Public Class SqlServerGen

    ''' <summary>
    ''' Returns -1 for true and 0 for false, the same numbers GetSqlParBoolean and the Boolean
    ''' AddWhereParEQ use.
    ''' </summary>
    Public Shared Function Bool2sql(pBooleanValue As Boolean) As String
        Try
            If pBooleanValue = True Then
                Return " -1 "
            Else
                Return " 0 "
            End If
        Catch ex As Exception
            ' Any exception is passed to ReallyCommonCommand.Log and an empty string is returned
            ' instead of throwing, so the value simply drops out of the statement text.
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Public Shared Function DateTime2sql(pDate As Object, Optional pIncludeTime As Boolean = False) As String
        Try
            ' Both DBNull and Nothing become the SQL keyword NULL; any other value must convert to
            ' DateTime, or CType throws and the Catch below returns an empty string.
            If IsDBNull(pDate) OrElse IsNothing(pDate) Then
                Return " NULL "
            ElseIf pIncludeTime = True Then
                ' The backslashes keep literal colons rather than the culture's time separator,
                ' and the Replace calls turn any point or comma left in the text into a colon,
                ' giving 'yyyyMMdd HH:mm:ss', which SQL Server reads the same whatever its
                ' language setting.
                Return " CAST('" & CType(pDate, DateTime).ToString("yyyyMMdd HH\:mm\:ss").Replace(".", ":").Replace(",", ":").Replace("'", "''") & "' AS datetime) "
            Else
                ' Without pIncludeTime only the date digits are written, so SQL Server reads the
                ' value as midnight of that day.
                Return " CAST('" & CType(pDate, DateTime).ToString("yyyyMMdd").Replace("'", "''") & "' AS datetime) "
            End If
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Public Shared Function Int2Sql(pInt As Object) As String
        ' DBNull and non-numeric text give NULL; CInt rounds fractions to the nearest even number,
        ' so 2.5 is written " 2 " and 3.5 " 4 ". A value outside the Integer range makes CInt
        ' throw, and with no Try here the exception reaches the caller.
        If Not IsDBNull(pInt) AndAlso IsNumeric(pInt) Then
            Return " " & CInt(pInt).ToString & " "
        Else
            Return " NULL "
        End If
    End Function

    Public Shared Function Dec2Sql(pDecimal As Object) As String
        ' Same test as Int2Sql but keeps the fraction: 12.5 is written " 12.5 ".
        If Not IsDBNull(pDecimal) AndAlso IsNumeric(pDecimal) Then
            ' The invariant culture writes a point, as SQL Server reads it, in any culture.
            Return " " & CDec(pDecimal).ToString(System.Globalization.CultureInfo.InvariantCulture) & " "
        Else
            Return " NULL "
        End If
    End Function

    Public Shared Function Str2Sql(pString As Object, pConvertNullString2EmptyString As Boolean) As String
        ' Funktion som konverterar en sträng till sqlsträng med eventuella citattecken bytt till dubbla enkla citattecken
        If Not IsDBNull(pString) Then
            ' Only DBNull counts as null here; single quotes are doubled, so O'Brien becomes "
            ' 'O''Brien' ".
            Return " '" & pString.ToString.Replace("'", "''") & "' "
        ElseIf pConvertNullString2EmptyString Then
            Return " '' "
        Else
            Return " NULL "
        End If
    End Function

    Public Shared Function Str2Sql(pString As Object) As String
        ' The one-argument form writes DBNull as an empty quoted string, not NULL.
        Return Str2Sql(pString, True)
    End Function

    '#################### Läggande av uppdaterad parameter ############################

    Public Shared Function GetSqlPar(pParameterName As String, pParType As SqlDbType, pParValue As Object) As SqlParameter
        ' The value is stored exactly as given, so DBNull.Value can be passed to get a NULL
        ' parameter.
        Dim Par As SqlParameter
        Par = New SqlParameter(pParameterName, pParType)
        Par.Value = pParValue
        Return Par
    End Function

    Public Shared Function GetSqlPar(pParameterName As String, pParSt As String) As SqlParameter
        ' The typed overloads are chosen at compile time from the argument's type and forward to
        ' the matching GetSqlPar* function.
        Return GetSqlParString(pParameterName, pParSt)
    End Function

    Public Shared Function GetSqlPar(pParameterName As String, pParInt As Integer) As SqlParameter
        Return GetSqlParInt(pParameterName, pParInt)
    End Function

    Public Shared Function GetSqlPar(pParameterName As String, pParBoolean As Boolean) As SqlParameter
        Return GetSqlParBoolean(pParameterName, pParBoolean)
    End Function

    Public Shared Function GetSqlPar(pParameterName As String, pParDate As DateTime) As SqlParameter
        ' A DateTime goes to GetSqlParDate, which drops the time of day; use GetSqlParDateTime to
        ' keep it.
        Return GetSqlParDate(pParameterName, pParDate)
    End Function

    Public Shared Function GetSqlParString(pParameterName As String, pParSt As String) As SqlParameter
        Dim Par As New SqlParameter(pParameterName, SqlDbType.NVarChar)
        Par.Value = pParSt
        Return Par
    End Function

    Public Shared Function GetSqlParInt(pParameterName As String, pParInt As Integer) As SqlParameter
        Dim Par As New SqlParameter(pParameterName, SqlDbType.Int)
        Par.Value = pParInt
        Return Par
    End Function

    Public Shared Function GetSqlParBoolean(pParameterName As String, pParBool As Boolean) As SqlParameter
        Dim Par As New SqlParameter(pParameterName, SqlDbType.Bit)
        If pParBool Then
            ' -1 mirrors Bool2sql; ADO.NET converts any nonzero number to true for a Bit
            ' parameter.
            Par.Value = -1
        Else
            Par.Value = 0
        End If
        Return Par
    End Function

    Public Shared Function GetSqlParDate(pParameterName As String, pParDate As DateTime) As SqlParameter
        Dim Par As New SqlParameter(pParameterName, SqlDbType.Date)
        ' Rebuilding the value from year, month and day discards the time part and the original
        ' Kind.
        Par.Value = New DateTime(pParDate.Year, pParDate.Month, pParDate.Day)
        Return Par
    End Function

    Public Shared Function GetSqlParDateTime(pParameterName As String, pParDateTime As DateTime) As SqlParameter
        Dim Par As New SqlParameter(pParameterName, SqlDbType.DateTime)
        Par.Value = pParDateTime
        Return Par
    End Function

    ''' <summary>
    ''' The parameter is also returned so the caller can still set Size, Direction or similar after
    ''' it is in the list.
    ''' </summary>
    Public Shared Function AddSqlParam(pParameterList As List(Of SqlParameter), pParameterName As String, pParType As SqlDbType, pParValue As Object) As SqlParameter
        Dim sqlParam As SqlParameter = New SqlParameter(pParameterName, pParType)

        sqlParam.Value = pParValue
        pParameterList.Add(sqlParam)
        Return sqlParam
    End Function

    Private Shared Sub AddSqlPar(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                       pColumnName As String, pParType As SqlDbType, pValue As Object, pCompareOperator As String, _
                       pExpressionPostfix As String)

        ' With an empty pWhere, column Id, "=" and "AND" this gives " Id = @Id  AND  ". The
        ' parameter is named after the column, so each column can appear once per parameter list.
        pWhere = pWhere & " " & pColumnName & " " & pCompareOperator & " @" & pColumnName & "  " & pExpressionPostfix & "  "
        Dim par As New SqlParameter("@" & pColumnName, pParType)
        ' An Integer? or DateTime? without a value is boxed as Nothing when passed as Object, so
        ' both tests lead to DBNull.Value.
        If pValue Is Nothing OrElse Utils.IsNullableWithoutValue(pValue) Then
            par.Value = DBNull.Value
        Else
            par.Value = pValue
        End If

        pPar.Add(par)
    End Sub

    'Tar bort sista ord i en SqlSträng. Ord specificeras i pExpressionPostfix
    Public Shared Sub RemoveLastPostFix(ByRef pSqlString As String, pExpressionPostfix As String)

        ' The postfix gets a leading space and upper case, so matching ignores case and needs a
        ' whole word: "AND" does not match the end of "BRAND".
        pExpressionPostfix = " " & pExpressionPostfix.Trim.ToUpper
        pSqlString = pSqlString.Trim

        ' Example: " Id = @Id  AND  " trims to "Id = @Id  AND", which ends with " AND" and is cut
        ' to " Id = @Id  ". The ", " postfix works too because AddSqlPar writes two spaces before
        ' it, so the trimmed text ends with " ,".
        If pSqlString.ToUpper.EndsWith(pExpressionPostfix) Then
            pSqlString = " " & pSqlString.Substring(0, pSqlString.Length - pExpressionPostfix.Length) & " "
        End If

    End Sub

#Region "AddUpdatePar"

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                       pColumnName As String, pParType As SqlDbType, pValue As Object)

        ' SET fragments are separated by ", ", ready to be stripped with RemoveLastPostFix(pSet,
        ' ",").
        AddSqlPar(pSet, pPar, pColumnName, pParType, pValue, "=", ", ")

    End Sub

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As String)

        ' The string goes through Utils.NullToString with an empty default, unlike the string
        ' AddWhereParEQ, which passes it on unchanged.
        AddUpdatePar(pSet, pPar, pColumnName, SqlDbType.NVarChar, Utils.NullToString(pValue, ""))

    End Sub

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As Integer)

        AddUpdatePar(pSet, pPar, pColumnName, SqlDbType.Int, pValue)

    End Sub

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As Integer?)

        ' An empty Integer? ends up as DBNull.Value, setting the column to NULL.
        AddUpdatePar(pSet, pPar, pColumnName, SqlDbType.Int, pValue)

    End Sub

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As DateTime)

        AddUpdatePar(pSet, pPar, pColumnName, SqlDbType.DateTime, pValue)

    End Sub

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As DateTime?)

        AddUpdatePar(pSet, pPar, pColumnName, SqlDbType.DateTime, pValue)

    End Sub

    Public Shared Sub AddUpdatePar(ByRef pSet As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As Boolean)

        ' True and False are passed unchanged here, whereas AddWhereParEQ converts them to -1 and
        ' 0 first.
        AddUpdatePar(pSet, pPar, pColumnName, SqlDbType.Bit, pValue)

    End Sub
#End Region

#Region "AddInsertPar"

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pParType As SqlDbType, pValue As Object)

        ' For column Name this appends " Name , " to the column list and " @Name , " to the value
        ' list, keeping both lists in the same order as the parameter list.
        pColumnList = pColumnList & " " & pColumnName & " , "
        pValueList = pValueList & " @" & pColumnName & " , "
        Dim par As New SqlParameter("@" & pColumnName, pParType)
        ' Same null handling as AddSqlPar, so an empty nullable is inserted as NULL.
        If pValue Is Nothing OrElse Utils.IsNullableWithoutValue(pValue) Then
            par.Value = DBNull.Value
        Else
            par.Value = pValue
        End If

        pPar.Add(par)
    End Sub

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As String)

        AddInsertPar(pColumnList, pValueList, pPar, pColumnName, SqlDbType.NVarChar, Utils.NullToString(pValue, ""))

    End Sub

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As Integer)

        AddInsertPar(pColumnList, pValueList, pPar, pColumnName, SqlDbType.Int, pValue)

    End Sub

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As Integer?)

        AddInsertPar(pColumnList, pValueList, pPar, pColumnName, SqlDbType.Int, pValue)

    End Sub

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As DateTime)

        AddInsertPar(pColumnList, pValueList, pPar, pColumnName, SqlDbType.DateTime, pValue)

    End Sub

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As DateTime?)

        AddInsertPar(pColumnList, pValueList, pPar, pColumnName, SqlDbType.DateTime, pValue)

    End Sub

    Public Shared Sub AddInsertPar(ByRef pColumnList As String, ByRef pValueList As String, pPar As List(Of SqlClient.SqlParameter), _
                        pColumnName As String, pValue As Boolean)

        AddInsertPar(pColumnList, pValueList, pPar, pColumnName, SqlDbType.Bit, pValue)

    End Sub
#End Region

#Region "AddWherePar"

    Public Shared Sub AddWhereParEQ(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pParType As SqlDbType, pValue As Object)
        AddSqlPar(pWhere, pPar, pColumnName, pParType, pValue, "=", "AND")

    End Sub

    Public Shared Sub AddWhereParEQ(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pValue As String)
        ' The string is not normalised here, so Nothing becomes a DBNull parameter.
        AddSqlPar(pWhere, pPar, pColumnName, SqlDbType.NVarChar, pValue, "=", "AND")

    End Sub

    Public Shared Sub AddWhereParEQ(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pValue As Integer)
        AddSqlPar(pWhere, pPar, pColumnName, SqlDbType.Int, pValue, "=", "AND")

    End Sub


    Public Shared Sub AddWhereParEQ(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pValue As Boolean)
        Dim V As Integer
        ' -1 and 0 match the numbers Bool2sql and GetSqlParBoolean produce.
        If pValue Then V = -1 Else V = 0
        AddSqlPar(pWhere, pPar, pColumnName, SqlDbType.Bit, V, "=", "AND")

    End Sub

    ''' <summary>
    ''' GR, GRE, LS and LSE use &gt;, &gt;=, &lt; and &lt;= respectively; like the EQ form, each
    ''' fragment ends in AND so conditions can be chained and the last AND removed with
    ''' RemoveLastPostFix.
    ''' </summary>
    Public Shared Sub AddWhereParGR(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pParType As SqlDbType, pValue As Object)
        AddSqlPar(pWhere, pPar, pColumnName, pParType, pValue, ">", "AND")

    End Sub

    Public Shared Sub AddWhereParGRE(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pParType As SqlDbType, pValue As Object)
        AddSqlPar(pWhere, pPar, pColumnName, pParType, pValue, ">=", "AND")

    End Sub

    Public Shared Sub AddWhereParLS(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pParType As SqlDbType, pValue As Object)
        AddSqlPar(pWhere, pPar, pColumnName, pParType, pValue, "<", "AND")

    End Sub

    Public Shared Sub AddWhereParLSE(ByRef pWhere As String, pPar As List(Of SqlClient.SqlParameter), _
                           pColumnName As String, pParType As SqlDbType, pValue As Object)
        AddSqlPar(pWhere, pPar, pColumnName, pParType, pValue, "<=", "AND")

    End Sub

#End Region

End Class
