' Exports tabular data to an Excel workbook, either from a DataTable row by row through an OLE DB
' connection or from an UltraGrid through the Infragistics grid exporter. Callers set the public
' fields, directly or through one of the constructors, and then call ExportToExcel for a DataTable
' or ExportToExcelUltraGrid for a grid. Both paths follow the same steps: choose a file name,
' resolve an existing file, then report the outcome through message boxes and errorStatus. The
' DataTable path normalises column titles in ElaborateArray, builds a CREATE TABLE statement with
' GetCreateString and then sends one INSERT per row. The grid path uses the exporter's
' ExportStarted and CellExporting events to reorder and hide columns, add the target worksheet and
' skip repeated values of merged cells.
Option Compare Text

Imports System.IO
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports System.Data.OleDb
Imports System.ComponentModel

''' <summary>
''' Holds its settings in public fields that are read when an export method is called, so fields
''' changed after construction take effect on the next call; errorStatus reports the outcome of the
''' last call.
''' </summary>
Public Class ExcelExporter

    'Nome del Grid da Esportare
    Public uGridToExport As UltraGrid
    'Nome della DataTable da Esportare
    Public dataTableToExport As DataTable
    ''' <summary>
    ''' Filter expression passed to DataTable.Select; when both this and dataTableOrderBy are empty,
    ''' every row is exported in the table's own order.
    ''' </summary>
    Public dataTableSelectFilter As String
    Public dataTableOrderBy As String

    'Per richiedere all'utente il file in cui esportare i dati
    Public askFileNameToUser As Boolean

    'Per forzare il percorso ed il nome del file
    Public winTitle As String
    ''' <summary>
    ''' The winTitle, winFilter, winDefaultExt and winStartPath values are copied into the
    ''' SaveFileDialog only when askFileNameToUser is True.
    ''' </summary>
    Public winFilter As String
    Public winDefaultExt As String
    Public winStartPath As String

    'Per mantere dopo l'esportazione il percorso completo e nome del file utilizzato
    Public fileName As String

    'Nome Del Tab Excel in ci verranno esportati i dati
    Public excelDestinationTabName As String

    'Per chiedere in caso di file davvero esistente all'utente l'eventuale sovrascritura
    Public askUserToOverwriteFile As Boolean
    'Default di sovrascrittura (se si vuole sovrascrivere di default)
    Public defaultOverwrite As Boolean
    'Default Visualizzazione MessageBox
    Public showMessageBox As Boolean

    'Titolo della colonna delle colonne della Data Table da Esportare
    Public column_ExportedTitle() As String
    'Racchiude un elenco di intestazioni di colonna che non dovranno essere esportate
    Public column_NotToExport() As String

    ''' <summary>
    ''' When True, Date columns are created as Char(255) and written as yyyy-MM-dd text; when False
    ''' they are created as Date and written as dd-MM-yyyy.
    ''' </summary>
    Public convertDateTimeColumnToString As Boolean


    'Gestione riordino colonne e messa a scompasrsa di alcune colonne specifiche
    Public columnsNameOrderUGrid As List(Of String)

#Region "Gestione esportazione Merge Cell Group dal Grid"

    ''' <summary>
    ''' Declared WithEvents so the ExportStarted and CellExporting handlers below run during
    ''' ExportToExcelUltraGrid.
    ''' </summary>
    Private WithEvents UltraGridExcelExporter As New UltraGridExcelExporter

    ''' <summary>
    ''' Outcome codes stored in m_errorStatus; UserAborted and ExportingError can go with a True
    ''' return value, so callers must check errorStatus as well as the Boolean result.
    ''' </summary>
    Enum enErrorType
        NoError
        GeneralError
        UserAborted
        ExportingError
        OverwriteError
        NoDataToExport
    End Enum

    Private m_errorStatus As enErrorType
    ''' <summary>
    ''' Read after ExportToExcel or ExportToExcelUltraGrid; each of those calls first resets it to
    ''' NoError.
    ''' </summary>
    Public ReadOnly Property errorStatus As enErrorType
        Get
            Return m_errorStatus
        End Get
    End Property

    ''' <summary>
    ''' Permette di definire su che campo deve avvenire il raggruppamento... ex => Function(row) row.Cells("IdCalendar").Value.ToString
    ''' </summary>
    Public GetMergeKey As Func(Of UltraGridRow, String) = Nothing
    ''' <summary>
    ''' Keys of the form columnKey_mergeKey for merged cells already written in the current grid
    ''' export; cleared when each export starts.
    ''' </summary>
    Private htMergedColRowEsportate As New Hashtable

    ''' <summary>
    ''' Leaves every field at its default, including columnsNameOrderUGrid as Nothing, which
    ''' ExportStarted tolerates.
    ''' </summary>
    Public Sub New()

    End Sub


#End Region

    ''' <summary>
    ''' Setup for ExportToExcel; it does not create columnsNameOrderUGrid, and the last parameter
    ''' selects the yyyy-MM-dd text form for dates.
    ''' </summary>
    Public Sub New(dataTableToExport As DataTable,
                   Optional dataTableSelectFilter As String = "",
                   Optional dataTableOrderBy As String = "",
                   Optional ByVal excelDestinationTabName As String = "Dati Esportati",
                   Optional ByVal askFileNameToUser As Boolean = True,
                   Optional ByVal askUserToOverwriteFile As Boolean = True,
                   Optional ByVal defaultOverwrite As Boolean = True,
                   Optional ByVal showMessageBox As Boolean = True,
                   Optional ByVal winTitle As String = "Esportazione Dati - Indicare il nome del file da salvare",
                   Optional ByVal winFilter As String = "Microsoft Excel (*.xls)|*.xls",
                   Optional ByVal winDefaultExt As String = "xls",
                   Optional ByVal winStartPath As String = "",
                   Optional ByVal fileName As String = "",
                   Optional ByVal AutoConvertDateTimeColumnTo_YYYY_MM_DD_String As Boolean = False)

        Me.askFileNameToUser = askFileNameToUser
        Me.winTitle = winTitle
        Me.winFilter = winFilter
        Me.winDefaultExt = winDefaultExt
        Me.winStartPath = winStartPath
        Me.fileName = fileName

        Me.excelDestinationTabName = excelDestinationTabName

        Me.askUserToOverwriteFile = askUserToOverwriteFile
        Me.defaultOverwrite = defaultOverwrite
        Me.showMessageBox = showMessageBox

        Me.dataTableToExport = dataTableToExport
        Me.dataTableSelectFilter = dataTableSelectFilter
        Me.dataTableOrderBy = dataTableOrderBy

        m_errorStatus = enErrorType.NoError

        convertDateTimeColumnToString = AutoConvertDateTimeColumnTo_YYYY_MM_DD_String
    End Sub

    ''' <summary>
    ''' Setup for ExportToExcelUltraGrid; it gives columnsNameOrderUGrid an empty list, so the
    ''' exporter keeps the grid's column order until names are added.
    ''' </summary>
    Public Sub New(pGridToExport As UltraGrid,
                   Optional ByVal excelDestinationTabName As String = "Dati Esportati",
                   Optional ByVal askFileNameToUser As Boolean = True,
                   Optional ByVal askUserToOverwriteFile As Boolean = True,
                   Optional ByVal defaultOverwrite As Boolean = True,
                   Optional ByVal showMessageBox As Boolean = True,
                   Optional ByVal winTitle As String = "Esportazione Dati - Indicare il nome del file da salvare",
                   Optional ByVal winFilter As String = "Microsoft Excel (*.xls)|*.xls",
                   Optional ByVal winDefaultExt As String = "xls",
                   Optional ByVal winStartPath As String = "",
                   Optional ByVal fileName As String = "")

        Me.askFileNameToUser = askFileNameToUser
        Me.winTitle = winTitle
        Me.winFilter = winFilter
        Me.winDefaultExt = winDefaultExt
        Me.winStartPath = winStartPath
        Me.fileName = fileName

        Me.excelDestinationTabName = excelDestinationTabName

        Me.askUserToOverwriteFile = askUserToOverwriteFile
        Me.defaultOverwrite = defaultOverwrite
        Me.showMessageBox = showMessageBox

        Me.uGridToExport = pGridToExport

        m_errorStatus = enErrorType.NoError

        columnsNameOrderUGrid = New List(Of String)
    End Sub

    ''' <summary>
    ''' Writes dataTableToExport to fileName; it returns False for no data, overwrite failure, a
    ''' refused provider retry, an empty file name or an unexpected exception, and True when the
    ''' user aborts or when the row loop finishes, even if some rows failed.
    ''' </summary>
    Public Function ExportToExcel() As Boolean
        Dim ex2 As Exception = Nothing
        Dim dbExcel As New OleDbConnection
        Dim cmdExcel As New OleDbCommand
        ' Reset so that a status left from a previous call cannot colour this call's final
        ' message.
        m_errorStatus = enErrorType.NoError

        Try
            'Controllo che non ci sia una tabella nulla, che non abbia dati o senza colonne
            If IsNothing(dataTableToExport) OrElse dataTableToExport.Columns.Count = 0 Then
                If showMessageBox Then
                    MessageBox.Show("Nessun dato da esportare. Esportazione non eseguita.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                m_errorStatus = enErrorType.NoDataToExport
                ExportToExcel = False
                Exit Function
            End If

            'Leggiamo il nome del file se necessario
            If askFileNameToUser Then
                ' A cancelled dialog clears fileName, so a later call with askFileNameToUser False
                ' would hit the empty-name branch.
                Dim fSave As New SaveFileDialog
                fSave.Title = winTitle
                fSave.Filter = winFilter
                fSave.DefaultExt = winDefaultExt
                fSave.InitialDirectory = winStartPath
                If fSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    fileName = fSave.FileName
                Else
                    fileName = ""
                    If showMessageBox Then
                        MessageBox.Show("Esportazione annullata dall'utente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                    m_errorStatus = enErrorType.UserAborted
                    ' User abort returns True; only errorStatus = UserAborted tells it apart from
                    ' a finished export.
                    ExportToExcel = True
                    fSave.Dispose()
                    Exit Function
                End If
                fSave.Dispose()
            End If

            'Se ha bisogno di esportare
            If Not fileName = "" Then
                'Controllo che il file non esista
                If File.Exists(fileName) Then
                    'Richiedo se sovrascrivere o no il file
                    If askUserToOverwriteFile Then
                        ' The default button is No, and both No and Cancel take the Else branch
                        ' and abort; only Yes deletes the file.
                        If DialogResult.Yes = MessageBox.Show("Il file indicato esiste già. Vuoi sovvrascriverlo?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                            'Procedo alla cancellazione del file senza chidere altro se non un errore
                            Try
                                ' The old file is removed before any connection is opened, so the
                                ' CREATE TABLE below starts from no existing file.
                                File.Delete(fileName)
                            Catch ex As Exception
                                If showMessageBox Then
                                    MessageBox.Show("Errore nella sovrascrittura del file " & fileName & ". Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                End If
                                m_errorStatus = enErrorType.OverwriteError
                                ExportToExcel = False
                                Exit Function
                            End Try
                        Else
                            If showMessageBox Then
                                MessageBox.Show("Esportazione annullata dall'utente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            End If
                            m_errorStatus = enErrorType.UserAborted
                            ExportToExcel = True
                            Exit Function
                        End If
                    Else
                        'Se non chiede si verifica che debba sovrascrivere
                        If defaultOverwrite Then
                            'Procedo alla cancellazione del file senza chidere altro se non un errore
                            Try
                                File.Delete(fileName)
                            Catch ex As Exception
                                If showMessageBox Then
                                    MessageBox.Show("Errore nella sovrascrittura del file " & fileName & ". Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                End If
                                m_errorStatus = enErrorType.OverwriteError
                                ExportToExcel = False
                                Exit Function
                            End Try
                        Else
                            If showMessageBox Then
                                MessageBox.Show("Il file indicato per l'esportazione (" & fileName & ") esiste già. Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            End If
                            m_errorStatus = enErrorType.OverwriteError
                            ExportToExcel = False
                            Exit Function
                        End If
                    End If
                End If

                'Controllo che column_ExportedTitle esista come array e che abbia alemeno la dimensione delle colonne della dataTableToExport
                ElaborateArray()

                ' Set when a provider fails to open; ex2 keeps that exception so its message can
                ' be shown in the next prompt.
                Dim es As Boolean = False
                Try
                    ' Jet 4.0 with Excel 8.0 reads and writes the .xls format; HDR=YES makes the
                    ' first row hold the column names used by CREATE TABLE and INSERT.
                    dbExcel.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=YES"""
                    dbExcel.Open()
                Catch ex2
                    es = True
                End Try

                ' These fallback prompts use MsgBox and appear whether or not showMessageBox is
                ' set, because the user has to choose whether another provider is tried.
                If es Then
                    If MsgBox("Attenzione!!! Si è verificato il seguente problema con Microsoft.Jet.OLEDB.4.0:" & vbCrLf & ex2.Message & vbCrLf & vbCrLf & "Si vuote tentare l'operazione con Microsoft.ACE.OLEDB.12.0 ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                        es = False
                        'Apro le connessione su Excel usando il connection string
                        Try
                            ' The retry uses the ACE 12.0 provider with the same Excel 8.0
                            ' properties and doubles every backslash in the path.
                            dbExcel.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName.Replace("\", "\\") & ";Extended Properties='Excel 8.0;HDR=Yes'"
                            dbExcel.Open()
                        Catch ex2
                            es = True
                        End Try
                    Else
                        MsgBox("Operazione interrotta.", MsgBoxStyle.Information)
                        ' Refusing the retry returns False and leaves errorStatus as set earlier
                        ' in this call.
                        ExportToExcel = False
                        Exit Function
                    End If
                End If

                ' The ACE 16.0 attempt is not wrapped in its own Try, so if it fails to open, the
                ' outer Catch logs the error and sets GeneralError.
                If es Then
                    If MsgBox("Attenzione!!! Si è verificato il seguente problema con Microsoft.ACE.OLEDB.12.0:" & vbCrLf & ex2.Message & vbCrLf & vbCrLf & "Si vuote tentare l'operazione con Microsoft.ACE.OLEDB.16.0 ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                        es = False

                        dbExcel.ConnectionString = "Provider=Microsoft.ACE.OLEDB.16.0;Data Source=" & fileName.Replace("\", "\\") & ";Extended Properties='Excel 8.0;HDR=Yes'"
                        dbExcel.Open()
                    Else
                        MsgBox("Operazione interrotta.", MsgBoxStyle.Information)
                        ExportToExcel = False
                        Exit Function
                    End If
                End If


                cmdExcel.Connection = dbExcel
                'La creazione la può fare perchè la modalità d'apertura è FileMode.OpenOrCreate
                If excelDestinationTabName IsNot Nothing Then
                    ' A null or blank sheet name falls back to the same name the constructors use
                    ' by default.
                    If excelDestinationTabName.Trim = "" Then
                        excelDestinationTabName = "Dati Esportati"
                    End If
                Else
                    excelDestinationTabName = "Dati Esportati"
                End If
                ' Only columns whose title is still non-empty after ElaborateArray become sheet
                ' columns.
                cmdExcel.CommandText = GetCreateString(excelDestinationTabName, column_ExportedTitle, dataTableToExport)
                cmdExcel.ExecuteNonQuery()

                Dim colNames As String
                Dim colValues As String
                Dim dataRowArray() As DataRow

                ' Option Compare Text applies to these string tests as well; with either value
                ' set, Select receives both, so an empty order string keeps the table order.
                If dataTableSelectFilter = "" And dataTableOrderBy = "" Then
                    dataRowArray = dataTableToExport.Select
                Else
                    dataRowArray = dataTableToExport.Select(dataTableSelectFilter, dataTableOrderBy)
                End If

                ' Each row becomes its own INSERT, so one failing row does not stop the others.
                For i As Integer = 0 To dataRowArray.Length - 1

                    colNames = ""
                    colValues = ""

                    ' Index k lines up the DataTable column, its title in column_ExportedTitle and
                    ' the row value; ElaborateArray makes the title array at least as long as the
                    ' column count.
                    For k As Integer = 0 To dataTableToExport.Columns.Count - 1

                        'Se c'è il nome del campo e del dato
                        If column_ExportedTitle(k) <> "" AndAlso
                           Not IsNothing(dataRowArray(i)(k)) AndAlso
                           Not IsDBNull(dataRowArray(i)(k)) AndAlso
                           dataRowArray(i)(k).ToString <> "" Then

                            ' Dots are replaced by underscores exactly as in GetCreateString, so
                            ' the INSERT names match the created columns; null, DBNull or empty
                            ' values are left out and their cells stay blank.
                            colNames = colNames & " [" & column_ExportedTitle(k).Replace(".", "_") & "] , "

                            Select Case dataRowArray(i)(k).GetType
                                Case GetType(Integer)
                                    ' Integer values are written unquoted, as plain numeric
                                    ' literals.
                                    colValues = colValues & " " & CInt(Utils.NullToZero(dataRowArray(i)(k), 0)) & " , "
                                Case GetType(Single)
                                    ' The value is formatted with the current culture and any
                                    ' comma becomes a point, so 2,5 under an Italian locale is
                                    ' sent as 2.5.
                                    colValues = colValues & " " & CSng(Utils.NullToZero(dataRowArray(i)(k), 0)).ToString.Replace(",", ".") & " , "
                                Case GetType(Double)
                                    colValues = colValues & " " & CDbl(Utils.NullToZero(dataRowArray(i)(k), 0)).ToString.Replace(",", ".") & " , "
                                Case GetType(Date)
                                    ' Dates are sent as quoted text; for example, day 5 of month 9
                                    ' becomes '05-09-' plus the four-digit year, or the year first
                                    ' followed by -09-05 when convertDateTimeColumnToString is
                                    ' True.
                                    Dim dateX As DateTime = CDate(dataRowArray(i)(k))

                                    If convertDateTimeColumnToString = False Then
                                        colValues = colValues & " '" & dateX.Day.ToString("00") & "-" & dateX.Month.ToString("00") & "-" & dateX.Year.ToString("0000") & "' , "
                                    Else
                                        colValues = colValues & " '" & dateX.Year.ToString("0000") & "-" & dateX.Month.ToString("00") & "-" & dateX.Day.ToString("00") & "' , "
                                    End If

                                Case Else
                                    ' Every other type is sent as quoted text with each single
                                    ' quote doubled, so l'anno becomes 'l''anno'.
                                    colValues = colValues & " '" & CStr(Utils.NullToZero(dataRowArray(i)(k), " ")).Replace("'", "''") & "' , "
                            End Select
                        End If
                    Next

                    'Riga senza dati da esportare
                    If colNames = "" Then Continue For

                    ' Both lists end with ", " after the last item; cutting the last two
                    ' characters turns " [Id] ,  [Nome] , " into " [Id] ,  [Nome] ".
                    colNames = colNames.Substring(0, colNames.Length - 2)
                    colValues = colValues.Substring(0, colValues.Length - 2)
                    Try

                        ' The column list names only the columns that had a value in this row, so
                        ' each INSERT can list a different set of columns.
                        cmdExcel.CommandText = " INSERT INTO [" & excelDestinationTabName & "] ( " & colNames & " )  VALUES ( " & colValues & " ) "
                        cmdExcel.ExecuteNonQuery()

                    Catch ex As Exception
                        ' A failed row is logged with its SQL text and marks the whole export as
                        ' ExportingError, but the loop continues and the method still returns
                        ' True.
                        m_errorStatus = enErrorType.ExportingError
                        ErrorLog.Log("Errore inserimento riga", ex, False, cmdExcel.CommandText, True, True, False)
                    End Try

                Next

            Else
                ' Reached when askFileNameToUser is False and fileName was never set.
                m_errorStatus = enErrorType.GeneralError
                ExportToExcel = False
                Exit Function
            End If

            ' The connection is closed only on this path and in the outer Catch.
            dbExcel.Close()

            ' The closing message depends only on whether any INSERT failed in this call.
            If m_errorStatus = enErrorType.NoError Then
                If showMessageBox Then
                    MessageBox.Show("Esportazione terminata con successo. Dati esportati nel file " & fileName & ".", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Else
                If showMessageBox Then
                    MessageBox.Show("Errore nell'esportazione dati nel file " & fileName & ".", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            End If

            ExportToExcel = True

        Catch ex As Exception
            ' Any unexpected failure, including a bad filter or sort expression, is logged and
            ' makes the method return False.
            m_errorStatus = enErrorType.GeneralError
            ErrorLog.Log("Errore durante l'esportazione dei dati.", ex, False, "", True, True, False)
            dbExcel.Close()
            ExportToExcel = False
        End Try

    End Function

    ''' <summary>
    ''' Same file-choice and overwrite steps as ExportToExcel, then the grid is handed to the
    ''' Infragistics exporter; a grid with no rows is refused before any dialog appears.
    ''' </summary>
    Public Function ExportToExcelUltraGrid() As Boolean
        m_errorStatus = enErrorType.NoError
        Try

            'Controllo che non ci sia una tabella nulla, che non abbia dati o senza colonne
            If IsNothing(uGridToExport) OrElse uGridToExport.Rows.Count = 0 Then
                If showMessageBox Then
                    MessageBox.Show("Nessun dato da esportare. Esportazione non eseguita.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                m_errorStatus = enErrorType.NoDataToExport
                ExportToExcelUltraGrid = False
                Exit Function
            End If

            'Leggiamo il nome del file se necessario
            If askFileNameToUser Then
                Dim fSave As New SaveFileDialog
                fSave.Title = winTitle
                fSave.Filter = winFilter
                fSave.DefaultExt = winDefaultExt
                fSave.InitialDirectory = winStartPath
                If fSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    fileName = fSave.FileName
                Else
                    fileName = ""
                    If showMessageBox Then
                        MessageBox.Show("Esportazione annullata dall'utente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                    m_errorStatus = enErrorType.UserAborted
                    ExportToExcelUltraGrid = True
                    fSave.Dispose()
                    Exit Function
                End If
                fSave.Dispose()
            End If

            'Se ha bisogno di esportare
            If Not fileName = "" Then
                'Controllo che il file non esista
                If File.Exists(fileName) Then
                    'Richiedo se sovrascrivere o no il file
                    If askUserToOverwriteFile Then
                        If DialogResult.Yes = MessageBox.Show("Il file '" & fileName & "' esiste già. Vuoi sovvrascriverlo?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                            'Procedo alla cancellazione del file senza chidere altro se non un errore
                            Try
                                File.Delete(fileName)
                            Catch ex As Exception
                                If showMessageBox Then
                                    MessageBox.Show("Errore nella sovrascrittura del file " & fileName & ". Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                End If
                                m_errorStatus = enErrorType.OverwriteError
                                ExportToExcelUltraGrid = False
                                Exit Function
                            End Try
                        Else
                            If showMessageBox Then
                                MessageBox.Show("Esportazione annullata dall'utente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            End If
                            m_errorStatus = enErrorType.UserAborted
                            ExportToExcelUltraGrid = True
                            Exit Function
                        End If
                    Else
                        'Se non chiede si verifica che debba sovrascrivere
                        If defaultOverwrite Then
                            'Procedo alla cancellazione del file senza chidere altro se non un errore
                            Try
                                File.Delete(fileName)
                            Catch ex As Exception
                                If showMessageBox Then
                                    MessageBox.Show("Errore nella sovrascrittura del file " & fileName & ". Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                End If
                                m_errorStatus = enErrorType.OverwriteError
                                ExportToExcelUltraGrid = False
                                Exit Function
                            End Try
                        Else
                            If showMessageBox Then
                                MessageBox.Show("Il file indicato per l'esportazione (" & fileName & ") esiste già. Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            End If
                            m_errorStatus = enErrorType.OverwriteError
                            ExportToExcelUltraGrid = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' During this call the exporter raises ExportStarted once and CellExporting for each
            ' cell, which run the handlers in the region below.
            UltraGridExcelExporter.Export(uGridToExport, fileName)

            If m_errorStatus = enErrorType.NoError Then
                If showMessageBox Then
                    MessageBox.Show("Esportazione terminata con successo. Dati esportati nel file " & fileName & ".", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Else
                If showMessageBox Then
                    MessageBox.Show("Errore nell'esportazione dati nel file " & fileName & ".", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            End If

            ExportToExcelUltraGrid = True

        Catch ex As Exception
            m_errorStatus = enErrorType.GeneralError
            ErrorLog.Log("Errore durante l'esportazione dei dati.", ex, False, "", True, True, False)
            ExportToExcelUltraGrid = False
        End Try

    End Function

#Region "Gestione MERGE LAYOUT su UltraGrid"
    ''' <summary>
    ''' Prepares the layout used for the export: it applies the column order, auto-sizes the ordered
    ''' columns, hides the excluded columns and adds the destination sheet.
    ''' </summary>
    Private Sub UltraGridExcelExporter_ExportStarted(sender As Object, e As ExportStartedEventArgs) Handles UltraGridExcelExporter.ExportStarted
        ' Clearing here lets the same instance export more than once without suppressing cells
        ' because of keys from an earlier run.
        htMergedColRowEsportate.Clear()
        If Not IsNothing(columnsNameOrderUGrid) AndAlso columnsNameOrderUGrid.Count > 0 Then
            Dim position As Integer = 0
            For Each colName As String In columnsNameOrderUGrid
                ' Each name must be a column key in band 0; names take positions 0, 1, 2 in list
                ' order, so the first name becomes the leftmost column.
                e.Layout.Bands(0).Columns(colName).Header.VisiblePosition = position
                ' The width is computed from the visible rows so that each reordered column fits
                ' its content.
                e.Layout.Bands(0).Columns(colName).Width = e.Layout.Bands(0).Columns(colName).CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                position += 1
            Next
        End If

        If Not IsNothing(column_NotToExport) Then
            For i As Integer = 0 To column_NotToExport.Length - 1
                ' Here the entries are grid column keys, unlike ExportToExcel, where they are
                ' matched against export titles.
                e.Layout.Bands(0).Columns(column_NotToExport(i)).Hidden = True
            Next
        End If

        ' The new sheet becomes the current target and the selected sheet, so the grid data lands
        ' on the named tab and the workbook opens there.
        e.CurrentWorksheet = e.Workbook.Worksheets.Add(excelDestinationTabName)
        e.Workbook.WindowOptions.SelectedWorksheet = e.CurrentWorksheet

    End Sub

    ''' <summary>
    ''' Writes only the first cell of each merged group: cells in columns whose MergedCellStyle is
    ''' Always are cancelled when their column and group key were already seen.
    ''' </summary>
    Private Sub UltraGridExcelExporter_CellExporting(sender As Object, e As CellExportingEventArgs) Handles UltraGridExcelExporter.CellExporting
        If Not GetMergeKey Is Nothing AndAlso e.GridColumn.MergedCellStyle = MergedCellStyle.Always Then
            Dim colKey As String = e.GridColumn.Key

            ' With GetMergeKey returning IdCalendar and rows 10, 10, 11 in column Data, the keys
            ' are Data_10, Data_10 and Data_11, so the second cell is cancelled; the column prefix
            ' keeps groups in different columns apart.
            If htMergedColRowEsportate.ContainsKey(colKey & "_" & GetMergeKey(e.GridRow)) Then
                e.Cancel = True
            Else
                htMergedColRowEsportate.Add(colKey & "_" & GetMergeKey(e.GridRow), Nothing)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds the CREATE TABLE statement from the titles and the DataTable column types at the same
    ''' index; titles that are empty are left out.
    ''' </summary>
    Private Function GetCreateString(ByVal TableName As String, ByVal ColumnTitle() As String, ByVal dt As DataTable) As String
        Dim ris As String = ""

        For i As Integer = 0 To ColumnTitle.Length - 1
            If ColumnTitle(i) <> "" Then
                ris = ris & " [" & ColumnTitle(i).Replace(".", "_") & "] "

                ' The type mapping matches the value formatting in ExportToExcel: Integer, Single
                ' and Double stay numeric, and every other type becomes Char(255) text.
                Select Case dt.Columns(i).DataType
                    Case GetType(Integer)
                        ris = ris & " Integer , "
                    Case GetType(Single)
                        ris = ris & " single , "
                    Case GetType(Double)
                        ris = ris & " Double , "
                    Case GetType(Date)
                        ' A Date column becomes text when convertDateTimeColumnToString is True,
                        ' matching the quoted yyyy-MM-dd values inserted later.
                        If convertDateTimeColumnToString = False Then
                            ris = ris & " Date , "
                        Else
                            ris = ris & " Char(255) , "
                        End If
                    Case Else
                        ris = ris & " Char(255) , "
                End Select
            End If
        Next

        ' With titles Id (Integer) and Price.Net (Double), the list is " [Id]  Integer ,
        ' [Price_Net]  Double , " and cutting the last two characters removes the final comma; if
        ' every title is empty, the list is empty and Substring throws, which the caller's Catch
        ' records as GeneralError.
        ris = ris.Substring(0, ris.Length - 2)
        ris = "CREATE TABLE [" & TableName & "]  ( " & ris & " ) "

        Return ris

    End Function


    ''' <summary>
    ''' Makes column_ExportedTitle cover every DataTable column: missing titles take the column
    ''' name, and titles that match column_NotToExport are emptied so later steps skip those
    ''' columns.
    ''' </summary>
    Private Sub ElaborateArray()
        If IsNothing(column_ExportedTitle) OrElse column_ExportedTitle.Length < dataTableToExport.Columns.Count Then
            ' ReDim Preserve creates the array when it is Nothing or extends a shorter one; the
            ' new slots are Nothing, which compares equal to "" below.
            ReDim Preserve column_ExportedTitle(dataTableToExport.Columns.Count - 1)
        End If

        For i As Integer = 0 To dataTableToExport.Columns.Count - 1
            ' Custom titles that were already set are kept; only empty slots are filled.
            If column_ExportedTitle(i) = "" Then
                'Controllo anche la lunghezza del nome colonna da passare 64 char massimi
                If dataTableToExport.Columns(i).ColumnName.Length <= 64 Then
                    column_ExportedTitle(i) = dataTableToExport.Columns(i).ColumnName
                Else
                    ' Names longer than 64 characters are shortened to the index, a space and the
                    ' first 60 characters, so column 3 with a 70-character name gets a
                    ' 62-character title and stays unique.
                    column_ExportedTitle(i) = i & " " & dataTableToExport.Columns(i).ColumnName.Substring(0, 60)
                End If
            End If
        Next

        ' Exclusion is matched against the final titles, so an excluded entry must name the custom
        ' title when one is given and the column name otherwise.
        If Not IsNothing(column_NotToExport) Then
            For i As Integer = 0 To column_ExportedTitle.Length - 1
                For j As Integer = 0 To column_NotToExport.Length - 1
                    ' Both sides are upper-cased, so the match ignores case.
                    If column_ExportedTitle(i).ToUpper = column_NotToExport(j).ToUpper Then
                        column_ExportedTitle(i) = ""
                    End If
                Next
            Next
        End If

    End Sub

End Class
