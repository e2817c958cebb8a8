Imports Mono.Data.Sqlite
Imports RilevazionePresenze

''' <summary>
''' A fresh PresenzeDb (the shipped schema, with the order row as start.sh seeds it) and AlboDb (the stand-in with its
''' sample data) in a folder of their own, and the program pointed at them as Principale.Main does after g.Refresh.
''' </summary>
Public Class TestDatabases
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "rp-" & Guid.NewGuid.ToString("N")) & "/"
    ''' <summary>The checkout's root folder.</summary>
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(TestDatabases).Assembly.Location), "../../../../.."))

    Public Sub New()
        IXVEBEX.ErrorLog.ShowDialogs = False
        Directory.CreateDirectory(Folder & "FotoProfessionisti")
        RunScript(Folder & "AlboDb.mdb", File.ReadAllText(Path.Combine(Root, "stubs/AlboDb/AlboDb.sql")))
        RunScript(Folder & "PresenzeDb.mdb", File.ReadAllText(Path.Combine(Root, "002_RilevazionePresenze/src/Database/PresenzeDb.sql")) &
                  "; ATTACH '" & Folder & "AlboDb.mdb' AS albo; INSERT INTO Z_Ordini SELECT * FROM albo.Z_Ordini;")
        g.AlboDbPath = Folder : g.AlboDbFileTitle = "AlboDb.mdb" : g.AlboDbFileName = Folder & "AlboDb.mdb"
        g.PresenzeDbPath = Folder : g.PresenzeDbFileTitle = "PresenzeDb.mdb" : g.PresenzeDbFileName = Folder & "PresenzeDb.mdb"
        g.FotoProfessionistiPath = Folder & "FotoProfessionisti/"
        Principale.AlboDbISIConn = NewConnection(g.enDbTypes.AlboDb)
        Principale.PresenzeDbISIConn = NewConnection(g.enDbTypes.PresenzeDb)
    End Sub

    Private Shared Function NewConnection(ByVal type As g.enDbTypes) As ISIADOLibs.ISIConn
        Return New ISIADOLibs.ISIConn(ISIADOLibs.ISIConn.enConnectionType.OLEDb, ISIADOLibs.ISIConn.enConnectionPolicy.EntireApplication,
                                      Principale.GetDbConnectionString(type), ISIADOLibs.ISIConn.enUpdatePolicy.immediate, 10)
    End Function

    ''' <summary>Runs an SQLite script on a database file (what `sqlite3 FILE &lt; script` does in start.sh).</summary>
    Public Shared Sub RunScript(ByVal file As String, ByVal script As String)
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand(script, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>What Importazione Dati writes for these editions: the whole shared tables, the editions' enrolments, the
    ''' imported editions and the reader options (Formazione's in AlboDb, RilevazionePresenze's here).</summary>
    Public Sub ImportEditions(ParamArray ids As Integer())
        Dim sql As New Text.StringBuilder("ATTACH '" & Folder & "AlboDb.mdb' AS albo;")
        For Each t In {"Persone", "Q_CodStatoPersona", "EvForm", "Badges", "LezioneDocenti", "tb_clienti", "tb_tipi_ordine", "Edizioni", "Lezioni"}
            sql.Append("DELETE FROM main." & t & "; INSERT INTO main." & t & " SELECT * FROM albo." & t & ";")
        Next
        Dim list = String.Join(",", ids)
        Dim cols As New List(Of String)
        Using c As New SqliteConnection("Data Source=" & Folder & "PresenzeDb.mdb"), cmd As New SqliteCommand("PRAGMA table_info(EdizioneIscritti)", c)
            c.Open()
            Using r = cmd.ExecuteReader()
                While r.Read() : cols.Add("[" & r.GetString(1) & "]") : End While
            End Using
        End Using
        sql.Append("INSERT INTO EdizioneIscritti (" & String.Join(",", cols) & ") SELECT " & String.Join(",", cols) & " FROM albo.EdizioneIscritti WHERE IDEdizione IN (" & list & ");")
        sql.Append("INSERT INTO Z_EdizioniImportate (IDEdizione, Descrizione) SELECT IDEdizione, TitoloEdizione FROM albo.Edizioni WHERE IDEdizione IN (" & list & ");")
        sql.Append("INSERT INTO Z_Opzioni (Gruppo, Nome, Descrizione, Valore) SELECT 'RilevazionePresenze', Nome, '', Valore FROM albo.Z_Opzioni WHERE Gruppo = 'Formazione' AND Nome IN ('ReadTesserinoSanitario', 'DontReadTesserinoSanitarioInterniSenzaBadge', 'BadgeContactlessMifare');")
        RunScript(Folder & "PresenzeDb.mdb", sql.ToString)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)
        Directory.Delete(Folder, True)
    End Sub
End Class
