' Part of the System.Data.OleDb stand-in: Jet's Excel driver. The workbook (.xls or .xlsx, through NPOI) is loaded into
' an in-memory SQLite database, one table a sheet (the sheet's first row names the columns when HDR=YES); the SQL runs
' there, and the workbook is written back when the connection closes after a change.
Imports System.IO
Imports System.Text.RegularExpressions
Imports NPOI.SS.UserModel

Namespace System.Data.OleDb

    Friend Class ExcelWorkbook
        Friend ReadOnly Connection As SqliteConnection
        Friend Changed As Boolean
        Private ReadOnly path As String
        Private ReadOnly header As Boolean

        Friend Sub New(ByVal path As String, ByVal header As Boolean)
            Me.path = path
            Me.header = header
            Connection = New SqliteConnection("Data Source=:memory:;Version=3;")
            Connection.Open()
            If File.Exists(path) Then Load()
        End Sub

        ''' <summary>Jet names a sheet Name$ (or 'Name$'); the table is Name.</summary>
        Friend Function Prepare(ByVal sql As String) As String
            sql = Regex.Replace(sql, "\[\'?([^\]]*?)\$\'?\]", "[$1]")
            ' a Date column keeps the text it is given (the driver reads it as a date when the workbook is written)
            If sql.TrimStart().StartsWith("CREATE", StringComparison.OrdinalIgnoreCase) Then sql = Regex.Replace(sql, "(\]\s+)(Date|DateTime)\b", "$1ExcelDate", RegexOptions.IgnoreCase)
            ' Any statement SQLite accepts runs on these tables, DELETE included, whereas Jet's
            ' Excel driver refuses to delete rows from a sheet.
            Return JetSql.Rewrite(sql, Nothing)
        End Function

        Private Sub Execute(ByVal sql As String, ParamArray values() As Object)
            Using cmd As New SqliteCommand(sql, Connection)
                For Each v In values
                    cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Sub Load()
            Dim book As IWorkbook
            Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
                book = WorkbookFactory.Create(stream)
            End Using
            For s As Integer = 0 To book.NumberOfSheets - 1
                Dim sheet = book.GetSheetAt(s)
                Dim width As Integer = 0
                For r As Integer = sheet.FirstRowNum To sheet.LastRowNum
                    If sheet.GetRow(r) IsNot Nothing Then width = Math.Max(width, sheet.GetRow(r).LastCellNum)
                Next
                If width = 0 Then Continue For
                Dim firstRow = sheet.GetRow(sheet.FirstRowNum)
                Dim names = Enumerable.Range(0, width).Select(Function(c) If(header AndAlso firstRow.GetCell(c) IsNot Nothing, firstRow.GetCell(c).ToString(), "F" & (c + 1).ToString())).ToList()
                ' Columns are created without a type, so each cell keeps its own SQLite type,
                ' whereas Jet's Excel driver picks one type per column from the rows it samples
                ' and reads cells of other types as Null.
                Execute("CREATE TABLE [" & sheet.SheetName & "] (" & String.Join(", ", names.Select(Function(n) "[" & n & "]")) & ")")
                Dim insert As String = "INSERT INTO [" & sheet.SheetName & "] VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & ")"
                For r As Integer = sheet.FirstRowNum + If(header, 1, 0) To sheet.LastRowNum
                    Dim row = sheet.GetRow(r)
                    If row Is Nothing Then Continue For
                    Execute(insert, Enumerable.Range(0, width).Select(Function(c) CellValue(row.GetCell(c))).ToArray())
                Next
            Next
        End Sub

        Private Shared Function CellValue(ByVal cell As ICell) As Object
            If cell Is Nothing Then Return DBNull.Value
            Dim type = If(cell.CellType = CellType.Formula, cell.CachedFormulaResultType, cell.CellType)
            Select Case type
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(cell) Then Return JetSql.ToSqlite(cell.DateCellValue, OleDbType.Date)
                    Return cell.NumericCellValue
                Case CellType.Boolean : Return JetSql.ToSqlite(cell.BooleanCellValue, OleDbType.Boolean)
                Case CellType.String : Return cell.StringCellValue
                Case Else : Return DBNull.Value
            End Select
        End Function

        Friend Sub Close()
            If Changed Then Save()
            Connection.Close()
        End Sub

        Private Sub Save()
            ' A new workbook is built from the tables alone, so formulas, formatting and sheets
            ' that Load skipped as empty are not carried over; Jet's Excel driver writes into the
            ' existing workbook and keeps them.
            Dim book As IWorkbook = If(path.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase), CType(New NPOI.XSSF.UserModel.XSSFWorkbook(), IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook())
            Dim dateStyle = book.CreateCellStyle()
            dateStyle.DataFormat = book.CreateDataFormat().GetFormat("dd/mm/yyyy")
            Dim tables As New List(Of String)
            Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY rowid", Connection)
                Using reader = cmd.ExecuteReader()
                    While reader.Read() : tables.Add(reader.GetString(0)) : End While
                End Using
            End Using
            For Each table In tables
                Dim sheet = book.CreateSheet(table)
                Using cmd As New SqliteCommand("SELECT * FROM [" & table & "]", Connection)
                    Using reader = cmd.ExecuteReader()
                        Dim r As Integer = 0
                        If header Then
                            Dim titles = sheet.CreateRow(r)
                            For c As Integer = 0 To reader.FieldCount - 1
                                titles.CreateCell(c).SetCellValue(reader.GetName(c))
                            Next
                            r += 1
                        End If
                        While reader.Read()
                            Dim row = sheet.CreateRow(r)
                            For c As Integer = 0 To reader.FieldCount - 1
                                Dim value = reader.GetValue(c)
                                If TypeOf value Is DBNull Then Continue For
                                Dim cell = row.CreateCell(c)
                                Dim d As DateTime
                                If TypeOf value Is String AndAlso DateTime.TryParseExact(CStr(value), {JetSql.DateFormat, "dd-MM-yyyy", "dd/MM/yyyy", "yyyy-MM-dd"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) AndAlso
                                   (reader.GetDataTypeName(c).ToUpperInvariant() = "EXCELDATE" OrElse CStr(value).Length = JetSql.DateFormat.Length) Then value = d
                                If TypeOf value Is DateTime Then
                                    cell.SetCellValue(CDate(value))
                                    cell.CellStyle = dateStyle
                                ElseIf TypeOf value Is String OrElse TypeOf value Is Byte() Then
                                    cell.SetCellValue(value.ToString())
                                Else
                                    cell.SetCellValue(Convert.ToDouble(value))
                                End If
                            Next
                            r += 1
                        End While
                    End Using
                End Using
            Next
            Using stream As New FileStream(path, FileMode.Create, FileAccess.Write)
                book.Write(stream)
            End Using
        End Sub
    End Class
End Namespace
