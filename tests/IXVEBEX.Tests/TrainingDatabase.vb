Imports System.Data.OleDb
Imports System.Globalization
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' A fresh AlboDb (stubs/AlboDb/AlboDb.sql with all its sample data: the training events, the letters' data, order
''' types, special kinds of training and constraints) in a file of its own, open through the Jet stand-in, and the
''' Italian dates the library assumes ("31/12/2023", CDate of a date's text). A test may add its own person and credits.
''' </summary>
Public Class TrainingDatabase
    Implements IDisposable

    Public ReadOnly File As String = Path.Combine(Path.GetTempPath(), "albo-" & Guid.NewGuid.ToString("N") & ".mdb")
    Public ReadOnly Connection As OleDbConnection
    Private ReadOnly culture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ErrorLog.ShowDialogs = False
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Dim root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(TrainingDatabase).Assembly.Location), "../../../../.."))
        RunScript(File, IO.File.ReadAllText(Path.Combine(root, "stubs/AlboDb/AlboDb.sql")))
        Connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File)
        Connection.Open()
    End Sub

    ''' <summary>Runs an SQLite script on a database file (what `sqlite3 FILE &lt; script` does).</summary>
    Public Shared Sub RunScript(ByVal file As String, ByVal script As String)
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand(script, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Exec(ByVal sql As String, ParamArray values() As Object)
        Using cmd As New OleDbCommand(sql, Connection)
            For Each v In values
                cmd.Parameters.Add(New OleDbParameter("?", If(v, DBNull.Value)))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A registered person of the order; returns the IDPersona.</summary>
    Public Function AddPerson(ByVal order As String, Optional ByVal born As Date = #1/1/1980#) As Integer
        Exec("INSERT INTO Persone (Cognome, Nome, CodiceFiscale, Sesso, DataNascita, AppellativoEsteso, TitoloOnEsteso) VALUES (?, ?, ?, 'M', ?, 'Egregio', 'Dott.')",
             "Prova", order, "PRVPRS80A01A794X", born)
        Dim id As Integer = CInt(SQLUtils.ExecSqlScalar("SELECT Max(IDPersona) FROM Persone", Connection))
        Exec("INSERT INTO Q_CodStatoPersona (IDPersona, CodStatoPersona, StatoPersona, CodTipoOrdine, ComuneOrdine) VALUES (?, 'ISC', 'Iscritto', ?, 'Bergamo')", id, order)
        Return id
    End Function

    ''' <summary>An approved credit of tenths/10 credits on day; kind is the special kind of training (0 = none).</summary>
    Public Sub AddCredit(ByVal person As Integer, ByVal day As Date, ByVal tenths As Integer, Optional ByVal kind As Integer = 0, Optional ByVal mandatory As Boolean = False,
                         Optional ByVal selfCertified As Boolean = False, Optional ByVal cancelled As Boolean = False, Optional ByVal qualification As String = Nothing,
                         Optional ByVal subject As String = Nothing)
        Exec("INSERT INTO Accrediti (IDPersona, TitoloEdizione, NumCrediti, AnnoAccredito, CodQualitaEvForm, DataEvento, DataApprovazione, IDEvFormParticolare, " &
             "flgCreditiSpecifici, flgAutocertificato, flgAnnullato, CodTipoAbilitazione, CodiceMateria) VALUES (?, ?, ?, ?, 'F', ?, ?, ?, ?, ?, ?, ?, ?)",
             person, "Evento del " & day.ToShortDateString, tenths, day.Year, day, day.AddDays(10), If(kind = 0, Nothing, CObj(kind)), mandatory, selfCertified, cancelled, qualification, subject)
    End Sub

    Public Sub AddExemption(ByVal person As Integer, ByVal from As Date, ByVal [to] As Date, ByVal credits As Double, Optional ByVal mandatory As Double = 0, Optional ByVal kind As Integer = 2)
        Exec("INSERT INTO PersoneEsenzioni (IDPersona, IDEsenzione, AnnoEsenzione, DataInizioEsenzione, DataFineEsenzione, NumCreditiEsentati, NumCreditiEsentatiMatObl, DescrizioneEsenzione) " &
             "VALUES (?, ?, ?, ?, ?, ?, ?, 'Esonero')", person, kind, from.Year, from, [to], credits, mandatory)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Connection.Dispose()
        IO.File.Delete(File)
        Thread.CurrentThread.CurrentCulture = culture
    End Sub
End Class
