' Stand-in for Microsoft SQL Server, which can't be had here: a small server on 127.0.0.1 that speaks as much of SQL
' Server's TDS protocol as the framework's SqlClient (Mono's, a port of corefx's) uses for the library's SqlConnection
' calls: pre-login without encryption, login (any user and password), SQL batches, parameterised commands
' (sp_executesql), the metadata-only (SET FMTONLY ON) and key-info (SET NO_BROWSETABLE ON, browse mode) requests of
' FillSchema and SqlCommandBuilder, result sets, row counts and errors. The SQL runs on an SQLite file through
' Mono.Data.Sqlite, as the Jet stand-in does: the login's database (Initial Catalog) is the file's path, dates are kept
' as 'yyyy-MM-dd HH:mm:ss' text and bits as -1 and 0, as the Jet stand-in keeps them, and the T-SQL that the library
' writes is rewritten where SQLite differs (SELECT TOP n, CAST('yyyyMMdd[ hh:mm:ss]' AS datetime)).
' Usage: mono SqlServer.exe PORT   (connection string: Data Source=127.0.0.1,PORT;Initial Catalog=FILE;User ID=...)
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Friend Module Program
    Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Do
            Dim session As New Session(listener.AcceptTcpClient())
            Dim thread As New Thread(AddressOf session.Run) With {.IsBackground = True}
            thread.Start()
        Loop
    End Sub
End Module

''' <summary>One client connection: its SQLite database and its SET options.</summary>
Friend Class Session
    Private ReadOnly client As TcpClient
    Private db As SqliteConnection
    Private ReadOnly options As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal client As TcpClient)
        Me.client = client
    End Sub

    Public Sub Run()
        Dim stream = client.GetStream()
        Try
            Do
                Dim type As Byte
                Dim message = Receive(stream, type)
                If message Is Nothing Then Exit Do
                Dim r As New BinaryReader(New MemoryStream(message))
                Dim out As New TdsWriter
                Select Case type
                    Case &H12 : out.PreLogin()
                    Case &H10 : Login(r, out)
                    Case 1
                        r.ReadBytes(r.ReadInt32() - 4)                              ' ALL_HEADERS
                        Execute(Encoding.Unicode.GetString(r.ReadBytes(message.Length)), New List(Of SqliteParameter), out, &HFD)
                    Case 3 : Rpc(r, out)
                End Select
                Tds.Send(stream, out.Finish())
            Loop
        Catch ex As Exception
            If Not TypeOf ex Is IOException Then Console.Error.WriteLine(ex)
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

    ''' <summary>A whole message, from its packets; Nothing once the client has gone.</summary>
    Private Shared Function Receive(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header = ReadBytes(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim payload = ReadBytes(stream, header(2) * 256 + header(3) - 8)
            If payload Is Nothing Then Return Nothing
            message.Write(payload, 0, payload.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Shared Function ReadBytes(ByVal stream As Stream, ByVal n As Integer) As Byte()
        Dim buffer(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim k = stream.Read(buffer, got, n - got)
            If k = 0 Then Return Nothing
            got += k
        End While
        Return buffer
    End Function

    ''' <summary>LOGIN7: only the database is read (its offset and length are at byte 68); the file must exist.</summary>
    Private Sub Login(ByVal r As BinaryReader, ByVal out As TdsWriter)
        r.BaseStream.Position = 68
        Dim offset = r.ReadUInt16(), length = r.ReadUInt16()
        r.BaseStream.Position = offset
        Dim file = Encoding.Unicode.GetString(r.ReadBytes(length * 2))
        If Not IO.File.Exists(file) Then
            out.Error(4060, "Cannot open database """ & file & """ requested by the login. The login failed.")
            out.Done(&HFD, isError:=True)
            Return
        End If
        db = New SqliteConnection("Data Source=" & file)
        db.Open()
        out.LoginAck(file)
        out.Done(&HFD)
    End Sub

    ''' <summary>
    ''' sp_executesql (by its number or name): the statement, the declarations, then the parameters' values. SET options
    ''' that the statement sets last until it ends, as in SQL Server (SqlClient puts FMTONLY and NO_BROWSETABLE there).
    ''' </summary>
    Private Sub Rpc(ByVal r As BinaryReader, ByVal out As TdsWriter)
        r.ReadBytes(r.ReadInt32() - 4)
        Dim nameLength = r.ReadUInt16()
        r.ReadBytes(If(nameLength = Tds.Max, 2, nameLength * 2) + 2)                      ' procedure, option flags
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()                                                                  ' status
            values.Add(New KeyValuePair(Of String, Object)(name, Tds.ReadValue(r)))
        End While
        Dim params = values.Skip(2).Select(Function(p) New SqliteParameter(p.Key, ToSqlite(p.Value))).ToList()
        Dim saved = options.ToList()
        Execute(CStr(values(0).Value), params, out, &HFF)
        options.Clear()
        options.UnionWith(saved)
        out.ReturnStatus()
        out.Done(&HFE)
    End Sub

    ''' <summary>A parameter's value as the file keeps it (the Jet stand-in's way).</summary>
    Private Shared Function ToSqlite(ByVal value As Object) As Object
        If TypeOf value Is Boolean Then Return If(CBool(value), -1L, 0L)
        If TypeOf value Is DateTime Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf value Is Decimal Then Return CDbl(value)
        Return value
    End Function

    ''' <summary>
    ''' Runs a batch statement by statement (SqlClient puts its SET options before and after the command's text, the
    ''' ones after without a semicolon): SET options are kept, a statement's results or count go out, an error stops it.
    ''' </summary>
    Private Sub Execute(ByVal sql As String, ByVal params As List(Of SqliteParameter), ByVal out As TdsWriter, ByVal done As Byte)
        Const outsideQuotes As String = "(?=(?:[^']*'[^']*')*[^']*$)"
        For Each statement In Regex.Split(sql, "(?:;|(?=\bSET\s+(?:FMTONLY|NO_BROWSETABLE)\s))" & outsideQuotes, RegexOptions.IgnoreCase).Select(Function(s) s.Trim()).Where(Function(s) s <> "")
            Dim setting = Regex.Match(statement, "^SET\s+(\w+)\s+(ON|OFF)$", RegexOptions.IgnoreCase)
            If setting.Success AndAlso setting.Groups(2).Value.ToUpperInvariant() = "ON" Then options.Add(setting.Groups(1).Value)
            If setting.Success AndAlso setting.Groups(2).Value.ToUpperInvariant() = "OFF" Then options.Remove(setting.Groups(1).Value)
            Dim fmtOnly = options.Contains("FMTONLY")
            If setting.Success OrElse (fmtOnly AndAlso Not statement.StartsWith("SELECT", StringComparison.OrdinalIgnoreCase)) Then
                out.Done(done)
                Continue For
            End If
            Try
                Using cmd As New SqliteCommand(TSql(statement), db)
                    cmd.Parameters.AddRange(params.ToArray())
                    Using reader = cmd.ExecuteReader(CommandBehavior.KeyInfo)
                        If reader.FieldCount = 0 Then
                            out.Done(done, reader.RecordsAffected)
                        Else
                            Dim rows = ResultSet(reader, out, fmtOnly)
                            out.Done(done, If(fmtOnly, -1, rows), command:=&HC1)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                out.Error(50000, ex.Message)
                out.Done(done, isError:=True)
                Exit For
            End Try
        Next
    End Sub

    ''' <summary>The T-SQL that the library writes, where SQLite differs.</summary>
    Private Shared Function TSql(ByVal statement As String) As String
        Dim top = Regex.Match(statement, "^SELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?", RegexOptions.IgnoreCase)
        If top.Success Then statement = "SELECT " & top.Groups(1).Value & statement.Substring(top.Length) & " LIMIT " & top.Groups(2).Value
        Return Regex.Replace(statement, "CAST\s*\(\s*'(\d{4})(\d\d)(\d\d)( \d\d:\d\d:\d\d)?'\s+AS\s+datetime\s*\)",
                             Function(m) "'" & m.Groups(1).Value & "-" & m.Groups(2).Value & "-" & m.Groups(3).Value & If(m.Groups(4).Success, m.Groups(4).Value, " 00:00:00") & "'",
                             RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Writes a result set (only its metadata under FMTONLY) and returns its row count. A column's type is the one its
    ''' table declares; a computed column takes the type of its values (an integer that fits is an int, as COUNT's).
    ''' The key columns that SQLite adds when the select lacks them (hidden, and without values) are left out.
    ''' </summary>
    Private Function ResultSet(ByVal reader As SqliteDataReader, ByVal out As TdsWriter, ByVal fmtOnly As Boolean) As Integer
        Dim schema = reader.GetSchemaTable().Rows.Cast(Of DataRow)().Where(Function(x) Not CBool(x("IsHidden"))).ToList()
        Dim rows As New List(Of Object())
        While reader.Read()
            rows.Add(schema.Select(Function(x, i) reader.GetValue(i)).ToArray())
        End While
        Dim cols As New List(Of Column)
        For i As Integer = 0 To schema.Count - 1
            Dim x = schema(i)
            Dim values = rows.Select(Function(v) v(i)).Where(Function(v) Not TypeOf v Is DBNull).ToList()
            Dim type = CType(x("DataType"), Type)
            If reader.GetDataTypeName(i) = "" Then
                type = If(values.Count = 0, GetType(String), values(0).GetType())
                If type Is GetType(Long) AndAlso values.All(Function(v) TypeOf v Is Long AndAlso Math.Abs(CLng(v)) <= Integer.MaxValue) Then type = GetType(Integer)
            End If
            Dim c As New Column With {.Name = CStr(x("ColumnName")), .Table = x("BaseTableName").ToString(), .BaseName = x("BaseColumnName").ToString(),
                                      .Nullable = CBool(x("AllowDBNull")), .Identity = CBool(x("IsAutoIncrement")), .Key = CBool(x("IsKey")), .Type = Tds.IntN}
            Select Case System.Type.GetTypeCode(type)
                Case TypeCode.Byte : c.Size = 1
                Case TypeCode.Int16 : c.Size = 2
                Case TypeCode.Int32 : c.Size = 4
                Case TypeCode.Int64 : c.Size = 8
                Case TypeCode.Boolean : c.Type = Tds.BitN : c.Size = 1
                Case TypeCode.Single, TypeCode.Double : c.Type = Tds.FltN : c.Size = 8
                Case TypeCode.Decimal : c.Type = Tds.MoneyN : c.Size = 8
                Case TypeCode.DateTime : c.Type = Tds.DateTimeN : c.Size = 8
                Case Else
                    Dim size = CInt(x("ColumnSize"))
                    c.Type = Tds.NVarChar
                    c.Size = If(size > 0 AndAlso size <= 4000, size * 2, Tds.Max)
            End Select
            cols.Add(c)
        Next
        out.Columns(cols, options.Contains("NO_BROWSETABLE"))
        If Not fmtOnly Then rows.ForEach(Sub(v) out.Row(cols, v))
        Return rows.Count
    End Function
End Class
