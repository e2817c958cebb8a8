Option Compare Text

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports IXVEBEX.ISIVarie
Imports Infragistics.Win
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.Math
''' <summary>
''' Shared setup helpers that bind an UltraCombo and give it the common colours and sizing.
''' </summary>
Public Class ControlsUtils

    ''' <summary>
    ''' riempe la combo dalla dataTable passata come parametro, le righe della datatable possono essere ordinate nella
    ''' propria dataview a seconda delle specifiche richieste, inoltre si possono aggiungere delle righe vuote 
    ''' (es: imeno una riga "fasulla" vuota oppure di default "*" oppure quello che volete voi)
    ''' </summary>
    ''' <param name="Control"></param>
    ''' <param name="DataTable"></param>
    ''' <param name="DisplayMember"></param>
    ''' <param name="ValueMember"></param>
    ''' <param name="AddSpecialRow"></param>
    ''' <param name="SpecialRowValueArray"></param>
    ''' <param name="DefaultSortingColumns">Inserire la sequenza di colonne da ordinare nel formato SQL</param>
    ''' <param name="MinDropDownItems"></param>
    ''' <param name="MaxDropDownItems"></param>
    ''' <param name="AutoSizeColumn">se true resize della colonna</param>
    ''' <param name="AutoSizeAlsoHeader">fa in modo che il resize tenga conto anche dell'header della colonna, se false
    ''' tiene conto solo del contenuto delle celle</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetupUltraComboFromDataTable( _
        ByRef Control As UltraCombo, _
        ByVal DataTable As DataTable, _
        ByVal DisplayMember As String, _
        ByVal ValueMember As String, _
        Optional ByVal AddSpecialRow As Boolean = False, _
        Optional ByVal SpecialRowValueArray() As Object = Nothing, _
        Optional ByVal DefaultSortingColumns As String = "(DisplayMember)", _
        Optional ByVal MinDropDownItems As Integer = 20, _
        Optional ByVal MaxDropDownItems As Integer = 20, _
        Optional ByVal AutoSizeColumn As Boolean = True, _
        Optional ByVal AutoSizeAlsoHeader As Boolean = True, _
        Optional ByVal HiddenColumn() As String = Nothing _
        ) As UltraCombo



        Dim intI As Integer
        Dim intCol As Integer
        Dim DataRow As DataRow

        'costruisci la dataView (non visibile)
        Dim DtCopy As DataTable
        Dim DataView As DataView

        Try
            ' All changes go to a copy, so the special row and the sort never reach the caller's
            ' table. A Nothing table throws here.
            DtCopy = DataTable.Copy
            DataView = DtCopy.DefaultView

            If AddSpecialRow Then
                DataRow = DtCopy.NewRow()
                For intI = 0 To DtCopy.Columns.Count - 1
                    ' When AddSpecialRow is True, the array needs one value per column, in column
                    ' order. A missing or shorter array throws.
                    DataRow(intI) = SpecialRowValueArray(intI)
                Next
                DtCopy.Rows.Add(DataRow)
                ' After this the added row counts as unchanged in the copy, like the loaded rows.
                DtCopy.AcceptChanges()

            End If


            'non rimettere come default 0!!! o non funzionano le ucombo di riconciliazione
            ' Metti l'ordinamento se sono stati definiti delle colonne
            If DefaultSortingColumns = "(DisplayMember)" Then
                ' "(DisplayMember)" is a marker, not a column name. It sorts by the display
                ' column, and the special row is sorted in with the rest. With Option Compare
                ' Text, any casing of the marker matches.
                DataView.Sort = DisplayMember
            ElseIf DefaultSortingColumns <> "" Then
                ' Other values go to Sort as they are, e.g. "Code DESC, Name". An empty string
                ' keeps the table order.
                DataView.Sort = DefaultSortingColumns
            End If

            ' Assegna il datasource
            Control.DataSource = DataView

            Control.DisplayMember = DisplayMember
            Control.ValueMember = ValueMember

            Control.MaxDropDownItems = MaxDropDownItems
            Control.MinDropDownItems = MinDropDownItems

            Control.DisplayLayout.ScrollStyle = ScrollStyle.Immediate

            ' Same colours as SetupUltraComboFromStringArray. Keep the two in step.
            Control.DisplayLayout.Override.RowAppearance.BackColor = Color.FromArgb(255, 250, 205)
            Control.DisplayLayout.Override.SelectedRowAppearance.BackColor = Color.FromArgb(0, 135, 250)
            Control.DisplayLayout.Override.HeaderAppearance.BackColor = Color.FromArgb(200, 200, 200)

            'NOTA nasconde le colonne
            If Not IsNothing(HiddenColumn) Then
                If HiddenColumn.Length > 0 Then
                    For intCol = 0 To HiddenColumn.Length - 1
                        ' Names refer to columns of band 0.
                        Control.DisplayLayout.Bands(0).Columns(HiddenColumn(intCol)).Hidden = True
                    Next
                End If
            End If

            ' autosize delle colonne
            If AutoSizeColumn Then
                Dim totalRows As Integer

                ' Counted after binding, so the special row is included.
                totalRows = Control.Rows.Count

                For intCol = 0 To Control.DisplayLayout.Bands(0).Columns.Count - 1
                    ' Every column of band 0 is sized, hidden ones included.
                    Control.DisplayLayout.Bands(0).Columns(intCol).Width = _
                        UltraGridUtils.AutoSizeCol(Control, intCol, totalRows, AutoSizeAlsoHeader)
                Next

            End If
            ' Returns the control that was passed in, so calls can be chained.
            Return Control
        Catch ex As Exception
            ' Nothing done to the control before the error is undone. It is logged and rethrown.
            ErrorLog.Log("Errore SetupUltraComboFromDataTable", ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Binds a plain string list. There are no display or value members, no sorting and no special
    ''' row, so the order follows the array.
    ''' </summary>
    Public Shared Function SetupUltraComboFromStringArray( _
        ByRef Control As UltraCombo, _
        ByVal StringArray As String(), _
        ByVal ColumnCaption As String, _
        Optional ByVal MinDropDownItems As Integer = 20, _
        Optional ByVal MaxDropDownItems As Integer = 20, _
        Optional ByVal AutoSizeColumn As Boolean = True, _
        Optional ByVal AutoSizeAlsoHeader As Boolean = True _
        ) As UltraCombo

        Try

            ' Assegna il datasource
            Control.DataSource = StringArray

            Control.MaxDropDownItems = MaxDropDownItems
            Control.MinDropDownItems = MinDropDownItems

            Control.DisplayLayout.ScrollStyle = ScrollStyle.Immediate

            Control.DisplayLayout.Bands(0).Columns(0).Header.Caption = ColumnCaption

            ' Same colours as SetupUltraComboFromDataTable.
            Control.DisplayLayout.Override.RowAppearance.BackColor = Color.FromArgb(255, 250, 205)
            Control.DisplayLayout.Override.SelectedRowAppearance.BackColor = Color.FromArgb(0, 135, 250)
            Control.DisplayLayout.Override.HeaderAppearance.BackColor = Color.FromArgb(200, 200, 200)

            ' autosize della colonna
            If AutoSizeColumn Then
                Control.DisplayLayout.Bands(0).Columns(0).Width = _
                    UltraGridUtils.AutoSizeCol(Control, 0, -1, AutoSizeAlsoHeader)
            End If
            Return Control
        Catch ex As Exception
            ErrorLog.Log("Errore SetupUltraComboFromStringArray", ex)
            Throw
        End Try
    End Function


End Class
