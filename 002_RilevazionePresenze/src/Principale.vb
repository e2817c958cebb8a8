' Starts the application and holds the state shared across it: the database connections, the order
' codes, lookup tables and the logged-in user name. Main registers error handlers, builds the DAO
' engines and empty tables, and opens two Jet OLEDB connections when the local Presenze database
' file exists. It then reads the order data from Z_ORDINI and makes sure the EdizionePresenzeExtra
' table exists. It refreshes the user table, shows the login form unless debug start mode is set,
' and finally shows the main form modally. InitTbDataTables relies on InitClass and on
' PresenzeDbISIConn, both set up earlier in Main.
Imports System.Threading
Imports IXVEBEX

Module Principale

    ''' <summary>
    ''' Named mutex created in Main without taking ownership; the name lets other processes open the
    ''' same mutex.
    ''' </summary>
    Public mutexRP As Mutex
    Public DesignMode_ As Boolean = True

    '****************************************************************************************
    '*************************************  DATABASE ****************************************
    '****************************************************************************************
    Public AlboDbDAOEngine As DAO.DBEngine
    Public PresenzeDbDAOEngine As DAO.DBEngine
    Public PresenzeDbDAOConn As DAO.Database
    Public AlboDbDAOConn As DAO.Database
    ''' <summary>
    ''' The Presenze connection is created on both startup branches, but the Albo one only when the
    ''' local database file exists, so code using AlboDbISIConn must allow for Nothing.
    ''' </summary>
    Public PresenzeDbISIConn As ISIADOLibs.ISIConn
    Public AlboDbISIConn As ISIADOLibs.ISIConn


    ''' <summary>
    ''' Read from the first row of Z_ORDINI at startup. They become empty strings if that read
    ''' fails, and stay Nothing if the local database file is missing.
    ''' </summary>
    Public CodOrdine As String
    Public CodTipoOrdine As String
    Public ComuneOrdine As String
    ''' <summary>
    ''' Created empty in InitClass and loaded only when InitTbDataTables is called.
    ''' </summary>
    Public tb_clienti As DataTable
    Public tb_tipi_ordine As DataTable

    ''' <summary>
    ''' Starts empty and is set only after a successful login, so it stays empty in debug start
    ''' mode.
    ''' </summary>
    Private p_userName As String = ""
    Public Property userName() As String
        Get
            Return p_userName
        End Get
        Set(ByVal value As String)
            p_userName = value
        End Set
    End Property


    '*****************************************************************************************************
    Private Sub InitClass()
        ' Must run before InitTbDataTables, whose adapters fill these two tables.
        AlboDbDAOEngine = New DAO.DBEngineClass()
        PresenzeDbDAOEngine = New DAO.DBEngineClass()
        tb_clienti = New DataTable
        tb_tipi_ordine = New DataTable
    End Sub


    '*****************************************************************************************************
    <STAThread()> _
    Sub Main()
        Try
            ' Registered first so that exceptions thrown later in startup reach the error log.
            ' ThreadException covers exceptions raised on the Windows Forms UI thread.
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf IXVEBEX.ErrorLog.UnhandledExceptionFilter
            AddHandler Application.ThreadException, AddressOf IXVEBEX.ErrorLog.OverrideClrDialog

            mutexRP = New Mutex(False, "RilevazionePresenze.exe")

            Application.EnableVisualStyles()

            ' Thread.Name can be assigned only once, so it is set only when still unnamed.
            If IsNothing(Thread.CurrentThread.Name) Then
                Thread.CurrentThread.Name = "Thread Principale"
            End If

            'inizializza le classi
            InitClass()

            g.Refresh()

            If IO.File.Exists(g.PresenzeDbFileName) Then

                ' Both connections use the same settings and differ only in the connection string
                ' returned by GetDbConnectionString.
                AlboDbISIConn = New ISIADOLibs.ISIConn(ISIADOLibs.ISIConn.enConnectionType.OLEDb, _
                                   ISIADOLibs.ISIConn.enConnectionPolicy.EntireApplication, _
                                   GetDbConnectionString(g.enDbTypes.AlboDb), _
                                   ISIADOLibs.ISIConn.enUpdatePolicy.immediate, 10)

                PresenzeDbISIConn = New ISIADOLibs.ISIConn(ISIADOLibs.ISIConn.enConnectionType.OLEDb, _
                                           ISIADOLibs.ISIConn.enConnectionPolicy.EntireApplication, _
                                           GetDbConnectionString(g.enDbTypes.PresenzeDb), _
                                           ISIADOLibs.ISIConn.enUpdatePolicy.immediate, 10)


                g.GetPresenzePassword()
                g.GetAndCheckAutoLockTimer()

                Try
                    Dim TTemp As New DataTable
                    ' Only the first row is used. An empty Z_ORDINI makes Rows(0) throw, and the
                    ' Catch turns that into a message and empty codes.
                    PresenzeDbISIConn.CreateISIDataAdapter(TTemp, "SELECT CodOrdine, CodTipoOrdine, ComuneOrdine FROM Z_ORDINI", True).Fill(Nothing)
                    CodOrdine = TTemp.Rows(0).Item("CodOrdine").ToString()
                    CodTipoOrdine = TTemp.Rows(0).Item("CodTipoOrdine").ToString()
                    ComuneOrdine = TTemp.Rows(0).Item("ComuneOrdine").ToString()
                Catch ex As Exception
                    MessageBox.Show("Impossibile trovare le informazioni sull'ordine")
                    CodOrdine = ""
                    CodTipoOrdine = ""
                    ComuneOrdine = ""
                End Try

                Try
                    ' WHERE 1=0 returns no rows but fails when the table is missing. Any failure,
                    ' not only a missing table, leads to the CREATE attempt, and a failed CREATE
                    ' is only logged.
                    Try
                        IXVEBEX.SQLUtils.ExecSqlCommand("SELECT * FROM EdizionePresenzeExtra WHERE 1=0", PresenzeDbISIConn.getOleDbConnection, -100, Nothing, False, False, Nothing)
                    Catch ex As Exception
                        Try
                            ' In Jet DDL, COUNTER is an auto-increment integer and YESNO is a
                            ' boolean. The primary key Indice1 is on the counter column.
                            IXVEBEX.SQLUtils.ExecSqlCommand(" CREATE TABLE EdizionePresenzeExtra " & _
                                                         " (" & _
                                                         "[IDEdizionePresenze] COUNTER, " & _
                                                         " [IDPersona] Integer, " & _
                                                         " [IDLezione] Integer, " & _
                                                         " [Ora] Integer, " & _
                                                         " [Data] DATETIME, " & _
                                                         " [flgIn] YESNO, " & _
                                                         " [flgOut] YESNO, " & _
                                                         " CONSTRAINT [Indice1] PRIMARY KEY ([IDEdizionePresenze])" & _
                                                         ") ", PresenzeDbISIConn.getOleDbConnection, -100, Nothing, False, True, Nothing)
                        Catch ex2 As Exception
                            ErrorLog.Log("Errore nella creazione della tabella di supporto delle presenze", ex2, False, "", True, True, False)
                        End Try
                    End Try
                Catch ex As Exception
                    ErrorLog.Log("Errore nella creazione della tabella di supporto delle presenze", ex, False, "", True, True, False)
                End Try

                ' Runs after the startup queries, whether the table check succeeded or not.
                ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)

            Else
                ' Without the file, only the Presenze connection is created and the order read and
                ' table check are skipped. Startup still continues.
                MsgBox("Database locale non trovato!", MsgBoxStyle.Exclamation)
                PresenzeDbISIConn = New ISIADOLibs.ISIConn(ISIADOLibs.ISIConn.enConnectionType.OLEDb, _
                                           ISIADOLibs.ISIConn.enConnectionPolicy.EntireApplication, _
                                           GetDbConnectionString(g.enDbTypes.PresenzeDb), _
                                           ISIADOLibs.ISIConn.enUpdatePolicy.immediate, 10)
            End If

            ' Runs on both database branches, before the login form is built.
            AggiornaTabellaUtenti()

            ' lancia il form di login
            Dim f As RilevazionePresenze.Formazione.login.frmLoginFormazione
            ' Created before the Try so that the Finally can dispose it on every path, including
            ' the early Returns.
            f = New RilevazionePresenze.Formazione.login.frmLoginFormazione(PresenzeDbISIConn.getOleDbConnection)
            Try
                ' ThrowException makes an open failure jump to the Catch, which logs the error and
                ' ends the program.
                PresenzeDbISIConn.OpenConnection(ISIADOLibs.ISIConn.enDBExceptionBehavior.ThrowException)
                ' When AskUserLogin returns False, the dialog is skipped and userName stays empty.
                If AskUserLogin() Then
                    f.ShowDialog()

                    If f.loginOK Then
                        userName = f.userNameLogin
                        'Continuo il programma
                    Else
                        MsgBox("Il programma verrà ora terminato.", MsgBoxStyle.Exclamation)
                        ' The Finally still runs, and Main then ends, which closes the
                        ' application.
                        Return 'exit function
                    End If

                    PresenzeDbISIConn.CloseConnection()

                End If
            Catch ex As Exception
                PresenzeDbISIConn.CloseConnection()
                ErrorLog.Log("Errore nel login.", ex, False, "", True, False, False)
                MsgBox("Errore!!! Il programma verrà ora terminato.", MsgBoxStyle.Exclamation)
                Return 'exit function
            Finally
                f.Dispose()
                f = Nothing
            End Try

            Try

                ' Shown modally. When it closes, Main returns and the process ends; exceptions
                ' from it are logged instead of ending startup abruptly.
                Dim c As New frmPrincipale
                c.ShowDialog()


            Catch ex As Exception
                ErrorLog.Log("Errore MAIN PRINCIPALE.ShowDialog()", ex, False, "", True, True, False)
            End Try

        Catch ex As Exception
            ' Catches anything not handled by the inner blocks, so startup errors are logged
            ' rather than shown as the default crash dialog.
            ErrorLog.Log("Errore MAIN PRINCIPALE", ex, False, "", True, True, False)
        End Try
    End Sub

    '*****************************************************************************************************
    Friend Function GetDbConnectionString(ByVal DbType As g.enDbTypes) As String
        ' AlboDb selects g.AlboDbFileName, and any other value, PresenzeDb included, selects
        ' g.PresenzeDbFileName. Both strings use Jet 4.0, Engine Type 5 and Share Deny None, which
        ' lets other processes open the file at the same time, plus the password from
        ' g.dbPassword.
        If DbType = g.enDbTypes.AlboDb Then
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g.AlboDbFileName & ";Mode=Share Deny None;Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=" & g.dbPassword
        Else
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g.PresenzeDbFileName & ";Mode=Share Deny None;Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=" & g.dbPassword
        End If
    End Function

    ''****************************************************************************************************
    Public Sub InitTbDataTables()
        Try
            'valorizza le tabelle per l'import dei clienti
            Dim tAdpt_clienti As ISIADOLibs.ISIDA.ISIDA = PresenzeDbISIConn.CreateISIDataAdapter(tb_clienti, "SELECT * FROM tb_clienti", False)
            Dim tAdpt_tipi_ordine As ISIADOLibs.ISIDA.ISIDA = PresenzeDbISIConn.CreateISIDataAdapter(tb_tipi_ordine, "SELECT * FROM tb_tipi_ordine", False)

            tAdpt_clienti.Fill(Nothing)
            tAdpt_tipi_ordine.Fill(Nothing)

        Catch ex As Exception
            ErrorLog.Log("Errore InitDataTable Principale", ex, False, "", True, True, False)
        End Try

    End Sub

    '****************************************************************************************************
    Public Function AskUserLogin() As Boolean
        ' Returns False only when the TipoDiAvvio key equals "RilevPresDebug". Any other value,
        ' including a missing one, means the login is shown.
        Return Not (CStr(FpcConfig.GetISIKey(FpcConfig.IsiKey.TipoDiAvvio)) = "RilevPresDebug")
    End Function

    '****************************************************************************************************
    Private Sub AggiornaTabellaUtenti()
        ' Called only from Main, before the login connection is opened.
        RilevazionePresenze.Formazione.login.loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
    End Sub

    '****************************************************************************************************
    Public Enum enFieldType As Integer
        dbBoolean = 1
        dbByte = 2
        dbInteger = 3
        dbLong = 4
        dbCurrency = 5
        dbSingle = 6
        dbDouble = 7
        dbDate = 8
        dbBinary = 9
        dbText = 10
        dbLongBinary = 11
        dbMemo = 12
        dbGUID = 15

        dbBigInt = 16
        dbVarBinary = 17
        dbChar = 18
        dbNumeric = 19
        dbDecimal = 20
        dbFloat = 21
        dbTime = 22
        dbTimeStamp = 32
    End Enum

End Module
