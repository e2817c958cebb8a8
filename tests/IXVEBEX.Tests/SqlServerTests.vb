Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The library's SqlConnection calls against the SQL Server stand-in that .ci/run starts on 127.0.0.1
''' (IXVEBEX_SQL_PORT), on a fresh AlboDb (its Z_Opzioni and Persone).
''' </summary>
Public Class SqlServerTests

    ''' <summary>
    ''' Falls back to 1433 when IXVEBEX_SQL_PORT is unset, so the tests also run against a server on
    ''' the default port.
    ''' </summary>
    Private Shared ReadOnly Port As String = If(Environment.GetEnvironmentVariable("IXVEBEX_SQL_PORT"), "1433")

    Private Shared Function Connect(ByVal db As TrainingDatabase) As SqlConnection
        ' The catalog is the path of the training database's own file, so every test reads the
        ' rows it wrote itself. Pooling=false makes each Connect open a new physical connection
        ' instead of reusing one from an earlier test.
        Return New SqlConnection("Data Source=127.0.0.1," & Port & ";Initial Catalog=" & db.File & ";User ID=sa;Password=stand-in;Pooling=false")
    End Function

    <Fact>
    Public Sub CheckVersionePortale_SameOtherOrMissingVersionAndNoServer()
        Using db As New TrainingDatabase
            ' Before any Portale/Versione row exists, the check reports a connection error rather
            ' than a version result.
            Assert.Equal(Utils.esitoVerificaVersionePortale.enErroreDiConnessione, Utils.CheckVersionePortale(Connect(db)))
            ' The row is written through the training database's OleDb connection and read back
            ' through a new SqlConnection to the same file.
            db.Exec("INSERT INTO Z_Opzioni (Gruppo, Nome, Valore) VALUES ('Portale', 'Versione', ?)", CStr(ISIConstants.webVersion))
            Assert.Equal(Utils.esitoVerificaVersionePortale.enVersioneCompatibile, Utils.CheckVersionePortale(Connect(db)))
            ' Storing webVersion + 1 makes the stored version differ from the library's, which
            ' must give enVersioneNonCompatible.
            db.Exec("UPDATE Z_Opzioni SET Valore = ? WHERE Gruppo = 'Portale'", CStr(ISIConstants.webVersion + 1))
            Assert.Equal(Utils.esitoVerificaVersionePortale.enVersioneNonCompatibile, Utils.CheckVersionePortale(Connect(db)))
        End Using
        ' Binding to port 0 lets the OS choose a free port. Stopping the listener leaves nothing
        ' listening there, so the connection below is refused.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim nobody = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        ' Connect Timeout=3 limits how long the failed open can hold the test.
        Using conn As New SqlConnection("Data Source=127.0.0.1," & nobody & ";Initial Catalog=x;User ID=sa;Password=x;Connect Timeout=3")
            Assert.Equal(Utils.esitoVerificaVersionePortale.enErroreDiConnessione, Utils.CheckVersionePortale(conn))
        End Using
    End Sub

    <Fact>
    Public Sub GetFPCUpdateOnlineVersion_ReturnsTheRowsValue()
        Using db As New TrainingDatabase
            db.Exec("INSERT INTO Z_Opzioni (Gruppo, Nome, Valore) VALUES ('Formazione', 'Versione', '2.4.1')")
            Assert.Equal("2.4.1", Utils.GetFPCUpdateOnlineVersion(Connect(db)))
        End Using
    End Sub

    <Fact>
    Public Sub LoadDataTable_WithADateParameter_ReturnsTheRowsAsked()
        ' Both resources are disposed at End Using: the connection first, then the database.
        Using db As New TrainingDatabase, conn = Connect(db)
            ' #1/1/1973# is a VB date literal in month/day/year order, so the parameter is 1
            ' January 1973.
            Dim dt = DataUtils.LoadDataTable(conn, "SELECT Cognome, DataNascita FROM Persone WHERE DataNascita < @nato ORDER BY DataNascita",
                                             New List(Of SqlParameter) From {SqlServerGen.GetSqlPar("@nato", #1/1/1973#)})
            Assert.Equal({"Verdi", "Conti", "Ferrari"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Cognome"))))
            ' #2/28/1968# is 28 February 1968. ORDER BY DataNascita puts the oldest person, Verdi,
            ' in the first row.
            Assert.Equal(#2/28/1968#, dt.Rows(0)("DataNascita"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadSchemaAndData_WithStandardCommandBuilder_SavesAnEditedAndAnAddedRow()
        Using db As New TrainingDatabase, conn = Connect(db)
            Dim dt As DataTable = Nothing
            Dim da As SqlDataAdapter = Nothing
            ' The adapter is returned ByRef along with the filled table. The command builder
            ' attached to it on the next line generates the INSERT and UPDATE that da.Update runs.
            DataUtils.LoadSchemaAndData(conn, dt, da, "SELECT * FROM [Z_Opzioni] WHERE [Gruppo] = 'Formazione'", "", True)
            DataUtils.SetUpStandardCommandBuilder(da)
            ' The key (Gruppo, Nome) is what lets the generated UPDATE find the edited row.
            Assert.Equal({"Gruppo", "Nome"}, dt.PrimaryKey.Select(Function(c) c.ColumnName))
            dt.Rows(0)("Valore") = "False"
            dt.Rows.Add("Formazione", "Nuova", "Aggiunta", "7")
            ' 2 is one UPDATE for the edited row plus one INSERT for the added row.
            Assert.Equal(2, da.Update(dt))
            ' The value is read through the OleDb connection, not through conn, so it proves the
            ' change reached the file.
            Assert.Equal("False", SQLUtils.ExecSqlScalar("SELECT Valore FROM Z_Opzioni WHERE Nome = 'ReadTesserinoSanitario'", db.Connection))
            Assert.Equal("7", SQLUtils.ExecSqlScalar("SELECT Valore FROM Z_Opzioni WHERE Nome = 'Nuova' AND Descrizione = 'Aggiunta'", db.Connection))
        End Using
    End Sub

    <Fact>
    Public Sub ExecSqlCommandAndScalar_ChangeAndCountRows()
        Using db As New TrainingDatabase, conn = Connect(db)
            ' Five persons in the sample data were born before 1 January 1976.
            Assert.Equal(5, SQLUtils.ExecSqlCommand("UPDATE Persone SET legge818 = " & SqlServerGen.Bool2sql(True) & " WHERE DataNascita < " & SqlServerGen.DateTime2sql(#1/1/1976#), conn))
            ' on a connection of its own, with parameters: the two women of the five
            Assert.Equal(2, SQLUtils.ExecSqlCommand("UPDATE Persone SET legge818 = 0 WHERE Sesso = @sesso AND legge818 = @flag", conn, -100, Nothing, True, True,
                                                    New List(Of SqlParameter) From {SqlServerGen.GetSqlPar("@sesso", "F"), SqlServerGen.GetSqlPar("@flag", True)}))
            ' 3 is the five flagged by the first update minus the two women the second update
            ' cleared. A set flag is counted as -1.
            Assert.Equal(3, CInt(SQLUtils.ExecSqlScalar("SELECT COUNT(*) FROM Persone WHERE legge818 = -1", conn)))
        End Using
    End Sub
End Class
