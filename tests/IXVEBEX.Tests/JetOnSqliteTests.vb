Imports System.Data.OleDb

''' <summary>The Jet stand-in through the library's own data calls, on database files the tests create.</summary>
Public Class JetOnSqliteTests
    Implements IDisposable

    ''' <summary>
    ''' Every test instance gets its own database file in the temp folder.
    ''' </summary>
    Private ReadOnly dbFile As String = Path.Combine(Path.GetTempPath(), "jet-" & Guid.NewGuid.ToString("N") & ".mdb")
    Private ReadOnly conn As OleDbConnection

    ''' <summary>Principale's statement that creates the identification log.</summary>
    Private Const CreateEdizionePresenzeExtra As String = " CREATE TABLE EdizionePresenzeExtra  ([IDEdizionePresenze] COUNTER,  [IDPersona] Integer,  [IDLezione] Integer,  [Ora] Integer,  [Data] DATETIME,  [flgIn] YESNO,  [flgOut] YESNO,  CONSTRAINT [Indice1] PRIMARY KEY ([IDEdizionePresenze])) "

    Public Sub New()
        ErrorLog.ShowDialogs = False
        ' The file is created with zero bytes before the connection opens on it. The first
        ' statement then creates the table.
        File.WriteAllBytes(dbFile, New Byte() {})
        conn = DataUtils.CreateNewOleDbConnectionMDB(dbFile, "x")
        ' Every test starts from this empty table, because xUnit builds a new instance per test.
        SQLUtils.ExecSqlCommand(CreateEdizionePresenzeExtra, conn)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The connection is closed before the file is deleted.
        DataUtils.CloseAndDisposeOleDbConnection(conn)
        File.Delete(dbFile)
    End Sub

    Private Function Scalar(ByVal sql As String) As Object
        Return SQLUtils.ExecSqlScalar(sql, conn, Nothing)
    End Function

    ''' <summary>
    ''' The placeholders are positional, so the parameters must follow the column order, not their
    ''' names. IDLezione is always 7, and flgOut is left to its column default.
    ''' </summary>
    Private Sub Insert(ByVal idPersona As Integer, ByVal ora As Integer, ByVal data As Date, ByVal flgIn As Boolean)
        SQLUtils.ExecSqlCommand("INSERT INTO EdizionePresenzeExtra (IDPersona, IDLezione, Ora, Data, flgIn) VALUES (?, ?, ?, ?, ?)", conn, -100, Nothing, False, True,
                                New List(Of OleDbParameter) From {New OleDbParameter("IDPersona", idPersona), New OleDbParameter("IDLezione", 7), New OleDbParameter("Ora", ora), New OleDbParameter("Data", data), New OleDbParameter("flgIn", flgIn)})
    End Sub

    <Fact>
    Public Sub CreatedTable_RowsReadBackWithJetTypesAndCounterIds()
        Insert(10, 540, New Date(2026, 3, 5), True)
        Insert(11, 600, New Date(2026, 3, 5, 10, 0, 0), False)
        Dim dt As DataTable = DataUtils.LoadDataTable(conn, "SELECT * FROM EdizionePresenzeExtra ORDER BY IDEdizionePresenze")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(GetType(Date), dt.Columns("Data").DataType)
        Assert.Equal(GetType(Boolean), dt.Columns("flgIn").DataType)
        Assert.Equal(New Date(2026, 3, 5), dt.Rows(0)("Data"))
        Assert.True(CBool(dt.Rows(0)("flgIn")))
        Assert.False(CBool(dt.Rows(1)("flgOut")))          ' YESNO without a value is No, as in Jet
        ' Two inserts give counter values 1 and 2. @@IDENTITY returns the last one, 2.
        Assert.Equal(2, CInt(Scalar("SELECT @@IDENTITY")))
        Assert.Equal(1, CInt(dt.Rows(0)("IDEdizionePresenze")))
    End Sub

    <Fact>
    Public Sub CommandBuilder_UpdatesInsertsAndDeletesAChangedTable()
        Insert(10, 540, Today, True)
        Insert(11, 600, Today, True)
        Dim da As OleDbDataAdapter = Nothing
        Dim ds As New DataSet
        ' The schema and data load includes the key, so SetUpStandardCommandBuilder can generate
        ' the update, delete and insert commands. One Update call then applies all three changes.
        Dim dt As DataTable = DataUtils.LoadSchemaAndData(conn, ds, "Extra", da, "SELECT * FROM EdizionePresenzeExtra", "", True)
        DataUtils.SetUpStandardCommandBuilder(da)
        dt.Select("IDPersona = 10")(0)("Ora") = 555
        dt.Select("IDPersona = 11")(0).Delete()
        Dim added = dt.NewRow()
        added("IDPersona") = 12
        ' The Yes/No columns of the new row are set explicitly instead of being left null.
        added("flgIn") = False
        added("flgOut") = False
        dt.Rows.Add(added)
        da.Update(dt)
        Assert.Equal(555, CInt(Scalar("SELECT Ora FROM EdizionePresenzeExtra WHERE IDPersona = 10")))
        Assert.Equal(0, CInt(Scalar("SELECT Count(*) FROM EdizionePresenzeExtra WHERE IDPersona = 11")))
        Assert.Equal(1, CInt(Scalar("SELECT Count(*) FROM EdizionePresenzeExtra WHERE IDPersona = 12 AND flgIn = False")))
    End Sub

    <Fact>
    Public Sub JetDateLiteralsAndConcatenationInWhere()
        Insert(10, 540, New Date(2026, 3, 5), True)
        Insert(11, 600, New Date(2026, 4, 1), True)
        ' The #m/d/yyyy# literal keeps only the earlier row. & turns the number into text: 'P' &
        ' 10 = 'P10'.
        Assert.Equal(10, CInt(Scalar("SELECT IDPersona FROM EdizionePresenzeExtra WHERE Data < #4/1/2026# AND 'P' & IDPersona = 'P10'")))
        ' A literal with leading zeros matches the same date. & joins numbers and text as 10 & '-'
        ' & 540 = '10-540'.
        Assert.Equal("10-540", Scalar("SELECT IDPersona & '-' & Ora FROM EdizionePresenzeExtra WHERE Data = #03/05/2026#"))
    End Sub

    <Fact>
    Public Sub JetExpressionsAndFunctions()
        Insert(10, 545, New Date(2026, 3, 5), True)
        ' With Ora = 545: 545 \ 60 = 9 and 545 Mod 60 = 5, giving "09:05". IsNull(flgOut) is 0
        ' because flgOut defaults to No, not Null. DateDiff counts 10 days to the literal.
        ' Left('abc', 2) upper-cased is "AB". Mid from position 2 for 3 characters is "bcd". InStr
        ' is 1-based, giving 3.
        Dim row As DataRow = DataUtils.LoadDataTable(conn,
            "SELECT Ora \ 60 AS H, Ora Mod 60 AS M, Format(Ora \ 60,'00') & ':' & Format((Ora Mod 60),'00') AS Hm, " &
            "IIf(flgIn = True, 'in', 'out') AS Verso, IsNull(flgOut) AS NoOut, Nz(Null, 'x') AS Def, Year(Data) AS Y, " &
            "Format(Data, 'dd/mm/yyyy') AS D, DateDiff('d', Data, #3/15/2026#) AS Giorni, CBool(flgIn) AS B, UCase(Left('abc', 2)) AS L, " &
            "Mid('abcdef', 2, 3) AS Mi, InStr('abcdef', 'cd') AS Pos, Len('abcd') AS N FROM EdizionePresenzeExtra").Rows(0)
        Assert.Equal(9, CInt(row("H")))
        Assert.Equal(5, CInt(row("M")))
        Assert.Equal("09:05", row("Hm"))
        Assert.Equal("in", row("Verso"))
        Assert.Equal(0, CInt(row("NoOut")))
        Assert.Equal("x", row("Def"))
        Assert.Equal(2026, CInt(row("Y")))
        Assert.Equal("05/03/2026", row("D"))
        Assert.Equal(10, CInt(row("Giorni")))
        Assert.Equal(-1, CInt(row("B")))                    ' Jet's True is -1
        Assert.Equal("AB", row("L"))
        Assert.Equal("bcd", row("Mi"))
        Assert.Equal(3, CInt(row("Pos")))
        Assert.Equal(4, CInt(row("N")))
        ' DFirst with a criterion taken from the outer row, twice in one expression (the recorder's seat count)
        Assert.Equal("545", Scalar("SELECT IIf(IsNull(DFirst('Ora','EdizionePresenzeExtra','IDPersona=' & [E].[IDPersona])),'',Trim(DFirst('Ora','EdizionePresenzeExtra','IDPersona=' & [E].[IDPersona]))) FROM EdizionePresenzeExtra AS E"))
    End Sub

    <Fact>
    Public Sub JetArithmetic_SlashDividesAsFloatingPointAndPlusNextToTextJoins()
        Insert(10, 545, New Date(2026, 3, 5), True)
        ' 545 / 10 = 54.5 as floating point, 545 \ 10 = 54, and 545 + 5 = 550. + next to text
        ' concatenates, giving "P10-".
        Dim row As DataRow = DataUtils.LoadDataTable(conn,
            "SELECT Ora / 10 AS Decimi, Ora \ 10 AS Intero, Ora + 5 AS Somma, 'P' + CStr(IDPersona) + '-' AS Testo, Null + ' di ' + 'x' AS Nullo FROM EdizionePresenzeExtra").Rows(0)
        Assert.Equal(54.5, CDbl(row("Decimi")))
        Assert.Equal(54, CInt(row("Intero")))
        Assert.Equal(550, CInt(row("Somma")))
        Assert.Equal("P10-", row("Testo"))
        Assert.True(IsDBNull(row("Nullo")))                ' unlike &, + keeps Null
    End Sub

    <Fact>
    Public Sub JetStatementForms()
        Insert(10, 540, Today, True)
        Insert(11, 600, Today, False)
        Insert(12, 660, Today, True)
        ' Sorted by Ora descending, the highest value, 660, belongs to IDPersona 12.
        Assert.Equal(12, CInt(Scalar("SELECT TOP 1 IDPersona FROM EdizionePresenzeExtra ORDER BY Ora DESC")))
        ' The [subquery]. AS alias form is accepted. flgIn is True for IDs 10 and 12, so the count
        ' is 2.
        Assert.Equal(2, CInt(Scalar("SELECT Count(*) FROM [SELECT IDPersona FROM EdizionePresenzeExtra WHERE flgIn = True]. AS X")))
        ' SELECT INTO creates Copia from the rows with Ora > 550: 600 and 660, so 2 rows.
        SQLUtils.ExecSqlCommand("SELECT IDPersona, Ora INTO Copia FROM EdizionePresenzeExtra WHERE Ora > 550", conn)
        Assert.Equal(2, CInt(Scalar("SELECT Count(*) FROM Copia")))
        ' The saved query is read like a table and then dropped.
        SQLUtils.ExecSqlCommand("CREATE PROCEDURE p_MaxOra AS SELECT Max(Ora) AS MaxOra FROM EdizionePresenzeExtra", conn)
        Assert.Equal(660, CInt(Scalar("SELECT MaxOra FROM p_MaxOra")))
        SQLUtils.ExecSqlCommand("DROP PROCEDURE p_MaxOra", conn)
        ' UNION removes duplicates: {11, 12} together with {10, 11, 12} gives 3.
        Assert.Equal(3, CInt(Scalar("SELECT Count(*) FROM (SELECT IDPersona FROM Copia UNION SELECT IDPersona FROM EdizionePresenzeExtra)")))
        ' DELETE * removes ID 10 and leaves 2 rows. A bare WHERE flgIn then matches only ID 12.
        SQLUtils.ExecSqlCommand("DELETE * FROM EdizionePresenzeExtra WHERE IDPersona = 10", conn)
        Assert.Equal(2, CInt(Scalar("SELECT Count(*) FROM EdizionePresenzeExtra")))
        Assert.Equal(1, CInt(Scalar("SELECT Count(*) FROM EdizionePresenzeExtra WHERE flgIn")))
        Assert.Contains("Copia", DataUtils.DataTable2ArrayList(conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing), "TABLE_NAME").Cast(Of String))
        ' FillSchema names the table after its one base table; a join (Jet lists every joined table's key) keeps the name
        Dim uno As New DataTable, join As New DataTable
        ' LoadSchema is called with the single-table query and the join query, so that the two
        ' resulting TableName values can be compared.
        DataUtils.LoadSchema(conn, uno, New OleDbDataAdapter, "SELECT * FROM Copia")
        DataUtils.LoadSchema(conn, join, New OleDbDataAdapter, "SELECT Copia.Ora FROM Copia LEFT JOIN EdizionePresenzeExtra AS E ON Copia.IDPersona = E.IDPersona")
        Assert.Equal("Copia", uno.TableName)
        Assert.Equal("", join.TableName)
    End Sub

    <Fact>
    Public Sub JetNullsComputedColumnsAndDomainFunctions()
        Insert(10, 540, Today, True)
        Insert(11, 600, Today, False)
        ' now stores the current date and time. DateValue drops the time, so the result equals
        ' Today.
        SQLUtils.ExecSqlCommand("INSERT INTO EdizionePresenzeExtra (IDPersona, Ora, Data) VALUES (12, 660, now)", conn)
        Assert.Equal(Today, CDate(Scalar("SELECT DateValue(Data) FROM EdizionePresenzeExtra WHERE IDPersona = 12")))
        ' The self RIGHT JOIN on the key returns IDs 10, 11 and 12 in order. Misto is the number
        ' 540 for ID 10 (flgIn True) and "" for ID 11. DFirst takes its criterion from each row,
        ' so ID 11 gets 600.
        Dim dt As DataTable = DataUtils.LoadDataTable(conn,
            "SELECT E.IDPersona, 'P' & Null & E.Ora AS Testo, IIf(E.flgIn, E.Ora, '') AS Misto, " &
            "DFirst('Ora', 'EdizionePresenzeExtra', 'IDPersona = ' & E.IDPersona) AS Prima " &
            "FROM EdizionePresenzeExtra AS E RIGHT JOIN EdizionePresenzeExtra AS F ON E.IDEdizionePresenze = F.IDEdizionePresenze ORDER BY E.IDPersona")
        Assert.Equal("P540", dt.Rows(0)("Testo"))                  ' & takes Null as empty text
        Assert.Equal(540, CInt(dt.Rows(0)("Misto")))                ' a computed column takes numbers and text alike
        Assert.Equal("", dt.Rows(1)("Misto"))
        Assert.Equal(600, CInt(dt.Rows(1)("Prima")))
        ' These are nested inner joins under a RIGHT JOIN. The first column must keep the plain
        ' name IDPersona.
        dt = DataUtils.LoadDataTable(conn, "SELECT G.IDPersona, E.IDPersona Is Null AS Solo FROM EdizionePresenzeExtra AS E RIGHT JOIN " &
            "(EdizionePresenzeExtra AS F INNER JOIN (EdizionePresenzeExtra AS G INNER JOIN EdizionePresenzeExtra AS H ON G.IDPersona = H.IDPersona) " &
            "ON F.IDPersona = G.IDPersona) ON E.Ora = F.IDPersona")
        Assert.Equal("IDPersona", dt.Columns(0).ColumnName)          ' SQLite names it "IDPersona:1" here
    End Sub

    <Fact>
    Public Sub TablesOfAnotherDatabase_AreReadThroughItsPath()
        Dim other As String = Path.Combine(Path.GetTempPath(), "jet-" & Guid.NewGuid.ToString("N") & ".mdb")
        ' The second database holds the same table with one row, IDPersona 99 and Ora 1.
        File.WriteAllBytes(other, New Byte() {})
        ' Using closes the connection, so the file is released before the cross-database read.
        Using otherConn = DataUtils.CreateNewOleDbConnectionMDB(other)
            SQLUtils.ExecSqlCommand(CreateEdizionePresenzeExtra, otherConn)
            SQLUtils.ExecSqlCommand("INSERT INTO EdizionePresenzeExtra (IDPersona, Ora) VALUES (99, 1)", otherConn)
        End Using
        Insert(10, 540, Today, True)
        Dim tran As OleDbTransaction = conn.BeginTransaction()
        ' The other file is read through the bracketed [MS Access;DATABASE=...;PWD=x] prefix, with
        ' its path written using backslashes. The insert runs inside the open transaction.
        SQLUtils.ExecSqlCommand("INSERT INTO EdizionePresenzeExtra (IDPersona, Ora) SELECT IDPersona, Ora FROM [MS Access;DATABASE=" & other.Replace("/", "\") & ";PWD=x].EdizionePresenzeExtra", conn, -100, tran)
        Using otherConn = DataUtils.CreateNewOleDbConnectionMDB(other.Replace("/", "\"))   ' Windows' separators; the file read
            SQLUtils.ExecSqlCommand("DELETE FROM EdizionePresenzeExtra", otherConn)            ' in the open transaction stays writable
        End Using
        tran.Commit()
        ' After the commit the table holds two rows: the local ID 10 and the copied ID 99.
        Assert.Equal(2, CInt(Scalar("SELECT Count(*) FROM EdizionePresenzeExtra")))
        File.Delete(other)
    End Sub

    <Fact>
    Public Sub ExcelExporter_WritesARealWorkbookThatDataUtilsReadsBack()
        Dim xls As String = Path.Combine(Path.GetTempPath(), "jet-" & Guid.NewGuid.ToString("N") & ".xls")
        Dim dt As New DataTable
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("Ora", GetType(Integer))
        dt.Columns.Add("Data", GetType(Date))
        dt.Rows.Add("Rossi", 540, New Date(2026, 3, 5))
        dt.Rows.Add("Bianchi", 600, New Date(2026, 3, 6))
        ' The sheet is named Presenze, with "Nome" passed in a further argument. The data row at
        ' index 1 holds the second table row, and reading back puts Ora 540 at row 1, consistent
        ' with rows sorted by Nome.
        Dim exporter As New ExcelExporter(dt, "", "Nome", "Presenze", False, False, True, False, fileName:=xls)
        Assert.True(exporter.ExportToExcel())
        Using stream As New FileStream(xls, FileMode.Open, FileAccess.Read)
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheet("Presenze")
            Assert.Equal("Bianchi", sheet.GetRow(1).GetCell(0).StringCellValue)
            ' The date column is written as a date cell, not as text.
            Assert.Equal(New Date(2026, 3, 6), CDate(sheet.GetRow(1).GetCell(2).DateCellValue))
        End Using
        ' The worksheet list uses the sheet name with a trailing "$", the form OLE DB gives Excel
        ' sheets.
        Assert.Equal({"Presenze$"}, DataUtils.LoadExcelWorksheetList(xls).ToArray())
        Dim back As DataTable = DataUtils.LoadDatatableFromExcel(xls)
        Assert.Equal(2, back.Rows.Count)
        Assert.Equal(540, CInt(back.Rows(1)("Ora")))
        File.Delete(xls)
    End Sub

    <Fact>
    Public Sub ExcelExporter_SingleWithAFractionUnderItalianCultureKeepsItsRow()
        Dim xls As String = Path.Combine(Path.GetTempPath(), "jet-" & Guid.NewGuid.ToString("N") & ".xls")
        Dim dt As New DataTable
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("Ore", GetType(Single))
        dt.Rows.Add("Rossi", 2.5F)
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under it-IT the decimal separator is a comma. The export must still keep the row with
        ' 2.5. The culture is restored in Finally, so later code on the same thread is unaffected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Try
            Dim exporter As New ExcelExporter(dt, "", "", "Presenze", False, False, True, False, fileName:=xls)
            Assert.True(exporter.ExportToExcel())
            Assert.Equal(ExcelExporter.enErrorType.NoError, exporter.errorStatus)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim back As DataTable = DataUtils.LoadDatatableFromExcel(xls)
        Assert.Equal(1, back.Rows.Count)
        ' Read back, the value is 2.5 again, not a number misread through the comma.
        Assert.Equal(2.5, CDbl(back.Rows(0)("Ore")))
        File.Delete(xls)
    End Sub

    <Fact>
    Public Sub JetIntegerKeys_ReadAsInt32_RelateAndLookUp()
        Using db As New TrainingDatabase
            Dim ds As New DataSet
            ' Both tables are read with integer keys of the same type, so AddDataRelation can link
            ' the counter key in Persone to the Long column in PersonaAlbi.
            For Each t In {"Persone", "PersonaAlbi"}                  ' a counter key, a Long column
                Dim dt = DataUtils.LoadDataTable(db.Connection, "SELECT * FROM " & t)
                dt.TableName = t
                ds.Tables.Add(dt)
            Next
            Dim relation = DataUtils.AddDataRelation(ds, "Persone", "IDPersona", "PersonaAlbi", "IDPersona")
            Assert.NotNull(relation)
            Assert.Equal("A-1234", ds.Tables("Persone").Select("IDPersona = 1")(0).GetChildRows(relation).Single()("NumIscrizione"))
            ' The hashtable maps IDPersona to Cognome and is looked up by the Integer 1.
            Assert.Equal("Rossi", DataUtils.DataTable2HashTable(ds.Tables("Persone"), "IDPersona", "Cognome")(1))
        End Using
    End Sub

    <Fact>
    Public Sub MissingDatabaseFile_IsReportedAsJetDoes()
        ' Opening a connection to a file that does not exist throws FileNotFoundException.
        Assert.Throws(Of FileNotFoundException)(Sub() Call New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=/tmp/none-" & Guid.NewGuid.ToString("N") & ".mdb").Open())
    End Sub
    <Fact>
    Public Sub AdoUtils_RunsJetSqlThroughAdo()
        Insert(10, 540, Today, True)
        Insert(11, 600, Today, False)
        Dim ado As New ADODB.Connection
        ' ADO opens the same file while the OleDb connection is still open.
        ado.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbFile)
        ' Only ID 11 has flgIn False, so one row is affected.
        Assert.Equal(1, AdoUtils.ExecSqlCommand("UPDATE EdizionePresenzeExtra SET Ora = 601 WHERE flgIn = False", ado))
        Assert.Equal(601, CInt(AdoUtils.ExecSqlScalar("SELECT Max(Ora) FROM EdizionePresenzeExtra", ado)))
        Dim rs As ADODB.Recordset = ado.Execute("SELECT * FROM EdizionePresenzeExtra")
        Assert.True(AdoUtils.RsRowExist(rs, "IDPersona = 11", False))
        Assert.False(AdoUtils.RsRowExist(rs, "IDPersona = 12", False))
        ' No row has ID 12 and the first Boolean is True, so RsGetRowForEdit starts a new row and
        ' the recordset enters adEditAdd.
        Assert.True(AdoUtils.RsGetRowForEdit(rs, "IDPersona = 12", True, False))
        Assert.Equal(ADODB.EditModeEnum.adEditAdd, rs.EditMode)
        ' CancelUpdate drops the started row, so the DataTable built from the recordset has 2 rows
        ' and takes the counter column as its key.
        rs.CancelUpdate()
        Dim dt As DataTable = AdoUtils.RsToDataTable(rs, False)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("IDEdizionePresenze", dt.PrimaryKey.Single().ColumnName)
        AdoUtils.CloseAndDisposeAdoConnection(ado)
    End Sub
    <Fact>
    Public Sub JetQueryForms_AliasesOfTheSameList_Crosstab_RowsOverAJoin()
        Insert(10, 540, New Date(2025, 3, 5), True)
        Insert(11, 600, New Date(2026, 3, 5), True)
        Insert(11, 780, New Date(2026, 3, 5), False)
        ' an item may use another item's alias, before or after it; a comparison gives -1 for true
        Dim dt As DataTable = DataUtils.LoadDataTable(conn, "SELECT IDPersona, IIf([Mattina], 'M', 'P') AS Turno, ([Ore] < 12) AS Mattina, Ora \ 60 AS Ore FROM EdizionePresenzeExtra ORDER BY Ora")
        Assert.Equal({"M", "M", "P"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Turno"))))
        Assert.Equal(-1, CInt(dt.Rows(0)("Mattina")))
        Assert.Equal(0, CInt(dt.Rows(2)("Mattina")))

        ' TRANSFORM ... PIVOT: one column per value of the pivot, in order, Null where a row has none
        dt = DataUtils.LoadDataTable(conn, "TRANSFORM Sum(Ora) AS Minuti SELECT IDPersona, Count(*) AS Timbrature FROM EdizionePresenzeExtra WHERE Ora > 0 GROUP BY IDPersona PIVOT IIf(flgIn, 'Entrata', 'Uscita')")
        Assert.Equal({"IDPersona", "Timbrature", "Entrata", "Uscita"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal(540, CInt(dt.Rows(0)("Entrata")))
        Assert.True(IsDBNull(dt.Rows(0)("Uscita")))
        ' ID 11 has two rows, so Timbrature is 2; its No row gives Uscita 780.
        Assert.Equal(2, CInt(dt.Rows(1)("Timbrature")))
        Assert.Equal(780, CInt(dt.Rows(1)("Uscita")))
        dt = DataUtils.LoadDataTable(conn, "TRANSFORM Max(Ora) SELECT IDPersona FROM EdizionePresenzeExtra GROUP BY IDPersona PIVOT Year(Data)")
        ' Pivoting on Year gives columns named after the year values, in ascending order.
        Assert.Equal({"IDPersona", "2025", "2026"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))

        ' over a join a table's key repeats and a required Yes/No of the outer side is Null
        SQLUtils.ExecSqlCommand("CREATE TABLE Lezioni ([IDLezione] COUNTER, [Materia] TEXT(10), CONSTRAINT [pk] PRIMARY KEY ([IDLezione]))", conn)
        SQLUtils.ExecSqlCommand("INSERT INTO Lezioni (IDLezione, Materia) VALUES (7, 'SIC')", conn)
        SQLUtils.ExecSqlCommand("INSERT INTO Lezioni (IDLezione, Materia) VALUES (8, 'BIM')", conn)
        dt = DataUtils.LoadDataTable(conn, "SELECT Lezioni.IDLezione, EdizionePresenzeExtra.flgIn FROM Lezioni LEFT JOIN EdizionePresenzeExtra ON Lezioni.IDLezione = EdizionePresenzeExtra.IDLezione ORDER BY Lezioni.IDLezione")
        ' All three rows have IDLezione 7, so lesson 7 gives 3 rows and lesson 8 gives 1, for 4 in
        ' all. Lesson 8 has no match, so its flgIn is Null.
        Assert.Equal(4, dt.Rows.Count)
        Assert.True(IsDBNull(dt.Rows(3)("flgIn")))
    End Sub

    <Fact>
    Public Sub DataLoadBkg_MarksEachTableLoaded_AndTakesTheSameTableOnce()
        Insert(10, 540, New Date(2026, 3, 5), True)
        Dim ds As DataSet = Nothing
        Dim da As OleDbDataAdapter = Nothing
        ' ds and da start as Nothing and are set by the loader through its arguments. Adding and
        ' loading the same table twice must leave one table definition with its data loaded, and
        ' no duplicated rows.
        Using loader As New DataLoadBkg(conn, True, True, False)
            For i As Integer = 1 To 2
                loader.AddTableToLoad(ds, "Extra", da, "SELECT * FROM EdizionePresenzeExtra")
                loader.LoadAllSchemaAndDataTables()
            Next
            Assert.Equal(1, loader.TableDefNumber)
            Assert.True(loader.GetTableDef(0).flgDataLoaded)
            Assert.Equal(1, ds.Tables("Extra").Rows.Count)
        End Using
    End Sub
End Class
