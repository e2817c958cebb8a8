' Shows a pick list of people for a manual swipe, built from a query over Persone left-joined to
' Q_CodStatoPersona. The user narrows the list by full-name prefix, using the on-screen letter
' buttons or the physical keyboard. Confirming raises PersonSelected with the chosen ID and full
' name, then closes the form. The connection, DataTable and adapter are Shared, so every instance
' binds its grid to the same table and the same DefaultView. init must finish before any handler
' runs, because the handlers use AutoCloseTimer and dtPersone. Each interaction restarts the
' auto-close countdown.
Imports System.Data.OleDb

Public Class frmStrisciataManuale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised only after the user confirms in cmdAvanti_Click. It passes IDPersona and the text of
    ''' the "Nome Completo" column.
    ''' </summary>
    Public Event PersonSelected(ByVal sender As Object, ByVal IDPersona As Integer, ByVal NomePersona As String)

    ''' <summary>
    ''' Created near the end of init with this form as its target. Every filter change, selection
    ''' change and key press restarts its countdown.
    ''' </summary>
    Private AutoCloseTimer As IXVEBEX.AutoCloseFormTimer

    ''' <summary>
    ''' Shared by all instances. They are set on the first successful load and live on after each
    ''' form closes, so later forms reuse them instead of querying again.
    ''' </summary>
    Private Shared dbConn As OleDbConnection
    Private Shared dtPersone As DataTable
    Private Shared daPersone As OleDbDataAdapter

#Region "Init"
    ''' <summary>
    ''' Only the first instance, or the next one after a failed load, loads the shared table,
    ''' whatever ForceDataReload says; later instances reuse it and reload only when ForceDataReload
    ''' is True.
    ''' </summary>
    Public Sub New(ByVal conn As OleDb.OleDbConnection, Optional ByVal ForceDataReload As Boolean = False)
        MyBase.New()

        InitializeComponent()

        ' Runs after InitializeComponent because it configures dGrid and cmdAvanti, which must
        ' already exist.
        init(conn, ForceDataReload)
    End Sub
    Private Sub init(ByVal conn As OleDb.OleDbConnection, ByVal ForceDataReload As Boolean)
        Try
            If IsNothing(dtPersone) Then
                'prima chiamata: carico schema e dati
                SyncLock conn
                    ' The shared connection is assigned only on the first load. Later instances
                    ' keep using it, whatever conn they are given.
                    dbConn = conn
                End SyncLock

                ' Every load or reload of the shared table runs under a lock on the shared
                ' connection.
                SyncLock dbConn
                    Try
                        dtPersone = New DataTable
                        daPersone = New OleDbDataAdapter
                        ' The LEFT JOIN keeps people who have no matching Q_CodStatoPersona row.
                        ' The column order fixed here (IDPersona 0, Cognome 1, Nome 2, Nome
                        ' Completo 3, Codice fiscale 4, Altro 5) is what the grid indexes in
                        ' GetActiveRowIDPersona and GetActiveRowName rely on.
                        IXVEBEX.DataUtils.LoadSchema(dbConn, dtPersone, daPersone, _
                                                  _
                                                  "SELECT Persone.IDPersona, Persone.Cognome, Persone.Nome, " & _
                                                  "Persone.Cognome & ' ' & Persone.Nome AS [Nome Completo] , " & _
                                                  "Persone.CodiceFiscale AS [Codice fiscale], " & _
                                                  "Q_CodStatoPersona.TipoOrdine & ' ' &  Q_CodStatoPersona.ComuneOrdine AS [Altro] " & _
                                                  "FROM Persone LEFT JOIN Q_CodStatoPersona " & _
                                                  "ON Persone.IDPersona = Q_CodStatoPersona.IDPersona", False)

                        IXVEBEX.DataUtils.LoadData(dtPersone, daPersone, "Nome Completo", False)
                        ' Columns and view are made read-only so no form can change the table that
                        ' all instances share.
                        IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(dtPersone, True)
                        dtPersone.DefaultView.AllowDelete = False
                        dtPersone.DefaultView.AllowEdit = False
                        dtPersone.DefaultView.AllowNew = False
                    Catch
                        'caricamento non riuscito: la prossima istanza riprova
                        dtPersone = Nothing
                        ' Setting dtPersone to Nothing first lets the next instance retry the
                        ' first load. The rethrow lands in the outer Catch, which logs the error
                        ' and skips the rest of init, so this instance gets no timer and no grid
                        ' binding.
                        Throw
                    End Try
                End SyncLock
            Else
                'chiamate successive: ricarico solo i dati
                If ForceDataReload Then
                    SyncLock dbConn
                        ' Reloads only the rows; schema and adapter stay as built on the first
                        ' load.
                        IXVEBEX.DataUtils.LoadData(dtPersone, daPersone, "Nome Completo", True)
                        IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(dtPersone, True)
                        dtPersone.DefaultView.AllowDelete = False
                        dtPersone.DefaultView.AllowEdit = False
                        dtPersone.DefaultView.AllowNew = False
                    End SyncLock
                End If
            End If

            AutoCloseTimer = New IXVEBEX.AutoCloseFormTimer(Me, g.FormTimeOut, True)

            ' The DefaultView is shared, so a filter left by a previous instance is cleared before
            ' this grid shows it.
            dtPersone.DefaultView.RowFilter = ""

            Dim ts As DataGridTableStyle
            ts = New DataGridTableStyle
            ' The empty MappingName is the same key used to fetch this style below.
            ts.MappingName = ""
            ts.AllowSorting = False
            dGrid.AllowSorting = False

            dGrid.TableStyles.Add(ts)
            ' Binds to the table itself, so the grid shows the table's DefaultView and follows its
            ' RowFilter.
            dGrid.SetDataBinding(dtPersone, "")

            ' Width 0 hides IDPersona and Nome Completo. They stay at indexes 0 and 3, so the
            ' getters can still read them from the grid.
            dGrid.TableStyles(""). _
                GridColumnStyles("IDPersona").Width = 0
            dGrid.TableStyles(""). _
                GridColumnStyles("Nome Completo").Width = 0
            dGrid.TableStyles(""). _
                GridColumnStyles("Cognome").Width = 190
            dGrid.TableStyles(""). _
                GridColumnStyles("Nome").Width = 190
            dGrid.TableStyles(""). _
                GridColumnStyles("Codice fiscale").Width = 155
            dGrid.TableStyles(""). _
                GridColumnStyles("Altro").Width = 175

            ' Sets the confirm button for whatever row is current right after binding.
            UpdateCmdAvanti()
            Exit Sub

        Catch ex As Exception
            ' Errors are logged and not rethrown, so the form can still be shown after a failed
            ' init.
            IXVEBEX.ErrorLog.Log("Errore Init", ex, False, "", True, True, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' PersonSelectedEvent is the event's backing delegate; it is Nothing when no handler is
    ''' attached. Exceptions thrown by handlers are logged here, so the caller still goes on to
    ''' close the form.
    ''' </summary>
    Protected Overridable Sub OnPersonSelected(ByVal IDPersona As Integer, ByVal NomePersona As String)
        Try
            If Not IsNothing(PersonSelectedEvent) Then
                RaiseEvent PersonSelected(Me, IDPersona, NomePersona)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore nella generazione dell'evento PersonSelected", ex, False, "", True, True, False)
        End Try
    End Sub


#Region "DataGrid"
    ''' <summary>
    ''' Builds a prefix match on the full name. Typing "ROS" gives "[Nome Completo] Like 'ROS*'",
    ''' which keeps "ROSSI MARIO". A quote is doubled to stay inside the literal: "D'A" becomes
    ''' 'D''A*'. An empty box clears the filter.
    ''' </summary>
    Private Sub ApplicaFiltro()
        Try
            Dim Filtro As String
            Filtro = CStr(IXVEBEX.ISIVarie.NullToZero(txtFiltro.Text, "")).Replace("'", "''")

            If Filtro.Length = 0 Then
                dtPersone.DefaultView.RowFilter = ""
            Else
                dtPersone.DefaultView.RowFilter = "[Nome Completo] Like '" & Filtro & "*'"
            End If
            AutoCloseTimer.RestartAutoCloseCountDown()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore nell'aggiornamento dei filtri", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads column 3 (Nome Completo) of the current grid row. It returns "" when no row is current
    ''' and "&lt;&lt; Errore &gt;&gt;" when reading fails.
    ''' </summary>
    Private Function GetActiveRowName() As String
        Try
            If dGrid.CurrentRowIndex < 0 Then Return ""

            Return CStr(IXVEBEX.ISIVarie.NullToZero(dGrid(dGrid.CurrentRowIndex, 3), ""))
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore frmStrisciataManuale.GetActiveRowName", ex, False, "", True, True, False)
            Return "<< Errore >>"
        End Try
    End Function

    ''' <summary>
    ''' Reads hidden column 0. It returns -1 both when no row is current and on error, and callers
    ''' treat -1 as "no selection".
    ''' </summary>
    Private Function GetActiveRowIDPersona() As Integer
        Try
            If dGrid.CurrentRowIndex < 0 Then Return -1

            Return CInt(IXVEBEX.ISIVarie.NullToZero(dGrid(dGrid.CurrentRowIndex, 0), -1))
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore frmStrisciataManuale.GetActiveRowIDPersona", ex, False, "", True, True, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Checks for a selection, asks for confirmation, then raises PersonSelected and closes the
    ''' form.
    ''' </summary>
    Private Sub cmdAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        Dim idPersona As Integer
        Dim NomePersona As String

        Try
            idPersona = GetActiveRowIDPersona()
            NomePersona = GetActiveRowName()

            If idPersona = -1 Then
                MsgBox("Selezionare un nominativo.", vbInformation)
                Exit Sub
            End If

            ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels.
            If vbNo = MsgBox("Confermi la strisciata per """ & NomePersona & """?" _
                             , vbQuestion + vbYesNo + vbDefaultButton2 _
                             ) Then
                Exit Sub
            End If

            ' The event is raised before Close, so handlers run while the form is still open.
            OnPersonSelected(idPersona, NomePersona)
            Me.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore cmdAvanti_Click", ex, False, "idPersona=" & idPersona & " nome=" & NomePersona, True, True, False)
        End Try
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore frmStrisciataManuale", ex, False, "", True, True, False)
        End Try

    End Sub

#End Region
#Region "Tastiera"
    ''' <summary>
    ''' Letter keys act on MouseDown, so the character is added on press. Buttons 1–13 give A–M;
    ''' buttons 26 down to 14 give N–Z.
    ''' </summary>
    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        TastieraClick("A")
    End Sub
    Private Sub Button2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button2.MouseDown
        TastieraClick("B")
    End Sub
    Private Sub Button3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button3.MouseDown
        TastieraClick("C")
    End Sub
    Private Sub Button4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button4.MouseDown
        TastieraClick("D")
    End Sub
    Private Sub Button5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button5.MouseDown
        TastieraClick("E")
    End Sub
    Private Sub Button6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button6.MouseDown
        TastieraClick("F")
    End Sub
    Private Sub Button7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button7.MouseDown
        TastieraClick("G")
    End Sub
    Private Sub Button8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button8.MouseDown
        TastieraClick("H")
    End Sub
    Private Sub Button9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button9.MouseDown
        TastieraClick("I")
    End Sub
    Private Sub Button10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseDown
        TastieraClick("J")
    End Sub
    Private Sub Button11_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button11.MouseDown
        TastieraClick("K")
    End Sub
    Private Sub Button12_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button12.MouseDown
        TastieraClick("L")
    End Sub
    Private Sub Button13_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button13.MouseDown
        TastieraClick("M")
    End Sub
    Private Sub Button26_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button26.MouseDown
        TastieraClick("N")
    End Sub
    Private Sub Button25_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button25.MouseDown
        TastieraClick("O")
    End Sub
    Private Sub Button24_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button24.MouseDown
        TastieraClick("P")
    End Sub
    Private Sub Button23_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button23.MouseDown
        TastieraClick("Q")
    End Sub
    Private Sub Button22_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button22.MouseDown
        TastieraClick("R")
    End Sub
    Private Sub Button21_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button21.MouseDown
        TastieraClick("S")
    End Sub
    Private Sub Button20_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button20.MouseDown
        TastieraClick("T")
    End Sub
    Private Sub Button19_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button19.MouseDown
        TastieraClick("U")
    End Sub
    Private Sub Button18_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button18.MouseDown
        TastieraClick("V")
    End Sub
    Private Sub Button17_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button17.MouseDown
        TastieraClick("W")
    End Sub
    Private Sub Button16_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button16.MouseDown
        TastieraClick("X")
    End Sub
    Private Sub Button15_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button15.MouseDown
        TastieraClick("Y")
    End Sub
    Private Sub Button14_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button14.MouseDown
        TastieraClick("Z")
    End Sub
    ''' <summary>
    ''' "CANC" is the marker TastieraClick reads as backspace, not text.
    ''' </summary>
    Private Sub Button27_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button27.MouseDown
        TastieraClick("CANC")
    End Sub


    Private Sub Button28_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button28.MouseDown
        TastieraClick(" ")
    End Sub

    ''' <summary>
    ''' Appends the character, or removes the last one for "CANC". It then refilters and refreshes
    ''' the confirm button.
    ''' </summary>
    Private Sub TastieraClick(ByVal Carattere As String)
        Try
            AutoCloseTimer.RestartAutoCloseCountDown()
            If Carattere <> "CANC" Then
                'carattere normale
                txtFiltro.Text &= Carattere
            Else
                'cancella
                If txtFiltro.Text.Length > 0 Then
                    ' Guarded by the length check, so pressing "CANC" on an empty box does
                    ' nothing.
                    txtFiltro.Text = txtFiltro.Text.Substring(0, txtFiltro.Text.Length - 1)
                End If
            End If

            ' Filtering comes first because it can change the current row, which UpdateCmdAvanti
            ' then reads.
            ApplicaFiltro()
            UpdateCmdAvanti()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore frmStrisciataManuale", ex, False, "", True, True, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Enables confirmation only when a row is current, and puts the name in the button text. A
    ''' name of up to 23 characters is shown whole; a 30-character name shows its first 23
    ''' characters plus "...".
    ''' </summary>
    Private Sub UpdateCmdAvanti()
        Try
            If GetActiveRowIDPersona() <> -1 Then
                cmdAvanti.Enabled = True
                If GetActiveRowName().Length < 24 Then
                    cmdAvanti.Text = "    Conferma  [" & GetActiveRowName() & "]  > >"
                Else
                    cmdAvanti.Text = "    Conferma  [" & GetActiveRowName().Substring(0, 23) & "...]  > >"
                End If
            Else
                cmdAvanti.Enabled = False
                cmdAvanti.Text = "    Conferma  [SELEZIONARE UNA PERSONA]  > >"
            End If
            AutoCloseTimer.RestartAutoCloseCountDown()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore frmStrisciataManuale", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Unbinds the grid, since the shared table outlives this form.
    ''' </summary>
    Private Sub frmStrisciataManuale_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            dGrid.SetDataBinding(Nothing, "")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore frmStrisciataManuale_Closing", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub dGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGrid.CurrentCellChanged
        Try
            ' Highlights the whole current row, so the selection shown matches the row the getters
            ' read.
            dGrid.Select(dGrid.CurrentRowIndex)
            AutoCloseTimer.RestartAutoCloseCountDown()
            UpdateCmdAvanti()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore dGrid_CurrentCellChanged", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Refilters only after Enter, Backspace, Space, letters and top-row digits. Other keys, such
    ''' as arrows or Shift, leave the filter unchanged.
    ''' </summary>
    Private Sub txtFiltro_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFiltro.KeyUp
        Try
            If e.KeyValue = Keys.Enter OrElse _
               e.KeyValue = Keys.Back OrElse _
               e.KeyCode = Keys.Space OrElse _
               e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z OrElse _
               e.KeyValue >= Keys.D0 AndAlso e.KeyValue <= Keys.D9 _
               Then
                ApplicaFiltro()
                UpdateCmdAvanti()
            End If
        Catch ex As Exception
            ' Logs the error and keeps the form running.
            IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub
End Class
