' Part of the System.Data.OleDb stand-in: the reader over SQLite's results, typed as Jet types its columns. A column
' with a declared type reads with that type, an integer one as Int32 (Jet has no 64-bit integer); a computed column
' (no declared type: IIf, concatenations, Jet functions) is typed Object, since SQLite would take the type of its
' first row only, and a date that a Jet function gives back as text reads as a DateTime. Column names lose the ":n"
' that SQLite adds to a repeated name.
Imports System.Collections
Imports System.Globalization

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly inner As SqliteDataReader
        Private ReadOnly joined As Boolean

        Friend Sub New(ByVal inner As SqliteDataReader, Optional ByVal joined As Boolean = False)
            Me.inner = inner
            Me.joined = joined
        End Sub

        Private Function Computed(ByVal i As Integer) As Boolean
            Return String.IsNullOrEmpty(inner.GetDataTypeName(i))
        End Function

        ''' <summary>A column of Jet's integer types (Long, Integer, Counter), which SQLite may read as Int64: Jet reads Int32.</summary>
        Private Function Jet32(ByVal i As Integer) As Boolean
            Return Not Computed(i) AndAlso inner.GetFieldType(i) Is GetType(Long)
        End Function

        Private Shared Function JetName(ByVal name As String) As String
            Return Text.RegularExpressions.Regex.Replace(name, ":\d+$", "")
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return JetName(inner.GetName(ordinal))
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return If(Computed(ordinal), GetType(Object), If(Jet32(ordinal), GetType(Integer), inner.GetFieldType(ordinal)))
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Dim value As Object = inner.GetValue(ordinal)
            If TypeOf value Is Long AndAlso Jet32(ordinal) Then Return CInt(value)
            Dim d As DateTime
            If Computed(ordinal) AndAlso TypeOf value Is String AndAlso CStr(value).Length = JetSql.DateFormat.Length AndAlso
               DateTime.TryParseExact(CStr(value), JetSql.DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return value
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Dim schema As DataTable = inner.GetSchemaTable()
            If schema Is Nothing Then Return Nothing
            schema.Columns("DataType").ReadOnly = False
            For Each name In {"AllowDBNull", "IsKey", "IsUnique"}
                schema.Columns(name).ReadOnly = False
            Next
            ' Over several tables a column may come from the outer side of a join, where Jet gives Null even for a
            ' required column (a Yes/No of an edition that a credit does not have), and a table's key is no key of the rows.
            Dim overJoin As Boolean = joined OrElse schema.Rows.Cast(Of DataRow).Select(Function(r) r("BaseTableName").ToString()).Where(Function(t) t <> "").Distinct(StringComparer.OrdinalIgnoreCase).Count() > 1
            schema.Columns("BaseTableName").ReadOnly = False
            For i As Integer = 0 To schema.Rows.Count - 1
                Dim row = schema.Rows(i)
                ' Jet's key info on a join lists the hidden keys of every joined table, so the framework finds several base
                ' tables (a DataTable filled with the schema keeps its name, gets no primary key): here none is given.
                If overJoin Then row("BaseTableName") = DBNull.Value
                row("ColumnName") = JetName(CStr(row("ColumnName")))
                If Computed(i) Then row("DataType") = GetType(Object)
                If Jet32(i) Then row("DataType") = GetType(Integer)
                If overJoin Then
                    row("AllowDBNull") = True
                    row("IsKey") = False
                    row("IsUnique") = False
                End If
            Next
            Return schema
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            For i As Integer = 0 To FieldCount - 1
                If String.Equals(GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return inner.GetOrdinal(name)
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return inner.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return inner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return inner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return inner.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return inner.RecordsAffected
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return inner.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return inner.NextResult()
        End Function

        Public Overrides Sub Close()
            inner.Close()
        End Sub

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return inner.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return inner.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return inner.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function
    End Class
End Namespace
