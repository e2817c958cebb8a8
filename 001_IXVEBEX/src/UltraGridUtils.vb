Option Compare Text

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

''' <summary>
''' Shared helpers for UltraGrid and UltraDropDown. Option Compare Text makes every = and &lt;&gt;
''' between strings in this file case-insensitive. Failures are logged with ErrorLog.Log. Most
''' methods rethrow, while some return a fallback value instead.
''' </summary>
Public Class UltraGridUtils

    ''' <summary>
    ''' Delete all row of an UltraGrid
    ''' </summary>
    ''' <param name="uGrid">UltraGrid where have to delete the rows</param>
    ''' <param name="StopUltraGridUpdate">flag to suspend resume ultragrid write</param>
    Public Shared Sub DeleteAllRow(ByVal uGrid As UltraGrid, Optional ByVal StopUltraGridUpdate As Boolean = False)
        ' Errors are only logged, never rethrown.
        Try

            If StopUltraGridUpdate Then
                'Per evitare flicker durante la cancellazione delle righe
                uGrid.BeginUpdate()
                uGrid.SuspendRowSynchronization()
            End If

            'Cancellazione delle righe una per una, dall'ultima alla prima
            For i As Integer = uGrid.Rows.Count - 1 To 0 Step -1
                uGrid.Rows(i).Delete(False)
            Next

        Catch ex As Exception
            ErrorLog.Log("Errore UltraGridUtils.DeleteAllRow", ex, False, "", False, True, False)
        Finally
            Try
                ' Resumed in Finally so the grid is not left suspended when the clearing fails.
                ' Begin and End run only under the same flag, which keeps the pairs balanced.
                If StopUltraGridUpdate Then
                    'Durante la cancellazione dei dati in memoria è stata sospesa
                    'la sincronizzazione delle righe, resumiamo.
                    uGrid.ResumeRowSynchronization()
                    uGrid.EndUpdate()
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore UltraGridUtils.DeleteAllRow", ex, False, "", False, True, False)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Create a array copy of a column of ultragrid for visible rows
    ''' </summary>
    ''' <param name="uGrid">ultragrid where retrive column's item</param>
    ''' <param name="colName">column to process</param>
    ''' <returns>array</returns>
    Public Shared Function ColOfVisibleRows2Array(ByVal uGrid As UltraGrid, ByVal colName As String) As Array
        Try
            ' The array is Int32 whatever the column type. A value CInt cannot convert, such as
            ' DBNull, ends in the Catch and the result is Nothing, so callers must check for it.
            Dim arr As Array = Array.CreateInstance(Type.GetType("System.Int32"), uGrid.Rows.VisibleRowCount)

            ' Visible index order, so element i belongs to the row shown at position i.
            For i As Integer = 0 To uGrid.Rows.VisibleRowCount - 1
                arr.SetValue(CInt(uGrid.Rows.GetRowAtVisibleIndex(i).Cells(colName).Value), i)
            Next
            Return arr
        Catch ex As Exception
            ErrorLog.Log("Errore nell'estrarre una colonna di ID da una UltraGrid", ex, False, "", True, True, False)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Verifica che il control passatogli sia una riga di ultragrid.
    ''' </summary>
    ''' <param name="e">control</param>
    ''' <returns>True=ok False=no</returns>
    Public Shared Function IsUGridRow(ByVal e As Infragistics.Win.UIElement) As Boolean
        Try
            If e Is Nothing Then Return False

            Dim elem As Infragistics.Win.UltraWinGrid.RowUIElement
            ' An element inside a row, such as a cell, counts, because the nearest RowUIElement
            ' ancestor is used.
            If TypeOf e Is Infragistics.Win.UltraWinGrid.RowUIElement Then
                elem = CType(e, Infragistics.Win.UltraWinGrid.RowUIElement)
            Else
                elem = CType(e.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.RowUIElement)), Infragistics.Win.UltraWinGrid.RowUIElement)
            End If

            If elem Is Nothing Then Return False
            ' A row element without an UltraGridRow context is not treated as a row.
            If CType(elem.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow) Is Nothing Then Return False

            Return True
        Catch ex As Exception
            ErrorLog.Log("Test tipo di oggetto GUI...", ex, False, "", True, True, False)
            ' Unlike the helpers that return a fallback, this one rethrows.
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Applica l'autosize per una colonna di un'UltraGrid
    ''' </summary>
    ''' <param name="control">Ultragrid da elaborare</param>
    ''' <param name="ColumnIndex">Indice di colonna</param>
    ''' <param name="rows">Righe da elaborare</param>
    ''' <returns>Larghezza della colonna in pixel</returns>
    Public Shared Function AutoSizeCol(ByVal control As Infragistics.Win.UltraWinGrid.UltraGridBase, _
                                       ByVal ColumnIndex As Integer, _
                                       Optional rows As Integer = -1 _
                                        , Optional alsoHeader As Boolean = True _
                                       ) As Integer
        Dim Mx As Single = 0
        Dim toR As Integer
        Dim g As Graphics
        Dim uApp As Infragistics.Win.AppearanceData

        Try
            ' The default of -1 measures every row. A value of 0 measures no cell, so only the
            ' header and ISIConstants.kWidth count. A value above Rows.Count makes Rows(i) throw, which
            ' is logged and rethrown.
            If rows > -1 Then
                toR = rows
            Else
                toR = control.Rows.Count
            End If
            ' The Graphics is disposed on both paths; the Catch disposes it before rethrowing.
            g = Graphics.FromHwnd(control.Handle)
            For i As Integer = 0 To toR - 1
                ' Each cell's own resolved font is used when it has one, otherwise the control's
                ' font. Cells with a larger or bold font therefore widen the column.
                uApp = New Infragistics.Win.AppearanceData()
                control.Rows(i).Cells(ColumnIndex).ResolveAppearance(uApp)
                If uApp.HasFontData Then
                    ' Values go straight to ToString here, so a cell holding Nothing throws. The
                    ' name overload passes values through Utils.NullToString instead.
                    Mx = Math.Max(Mx, MeasureGraphicsString(control.Rows(i).Cells(ColumnIndex).Value.ToString, g, uApp.FontData))
                Else
                    Mx = Math.Max(Mx, MeasureGraphicsString(control.Rows(i).Cells(ColumnIndex).Value.ToString, g, control.Font))
                End If
            Next

            If alsoHeader Then
                ' Header sizing always reads band 0, whatever band the rows belong to.
                uApp = New Infragistics.Win.AppearanceData()
                control.DisplayLayout.Bands.Item(0).Columns.Item(ColumnIndex).Header.ResolveAppearance(uApp)
                If uApp.HasFontData Then
                    ' ISIConstants.kWidth is added once, after taking the larger of the widest cell and
                    ' the header.
                    Mx = ISIConstants.kWidth + Math.Max(Mx, MeasureGraphicsString(control.DisplayLayout.Bands.Item(0).Columns.Item(ColumnIndex).Header.Caption, g, uApp.FontData))
                Else
                    Mx = ISIConstants.kWidth + Math.Max(Mx, MeasureGraphicsString(control.DisplayLayout.Bands.Item(0).Columns.Item(ColumnIndex).Header.Caption, g, control.Font))
                End If
            Else
                Mx = ISIConstants.kWidth + Mx
            End If

            g.Dispose()
            ' CInt rounds to the nearest integer, with halves going to even: 120.5 becomes 120 and
            ' 121.5 becomes 122.
            Return CInt(Mx)
        Catch ex As Exception
            ErrorLog.Log("Errore AutoSizeCol", ex, False, "", True, True, False)
            If Not IsNothing(g) Then g.Dispose()
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Applica l'autosize per una colonna di un'UltraGrid
    ''' </summary>
    ''' <param name="control">Ultragrid da elaborare</param>
    ''' <param name="ColumnName">Nome di colonna</param>
    ''' <param name="rows">Righe da elaborare</param>
    ''' <returns>Larghezza della colonna in pixel</returns>
    Public Shared Function AutoSizeCol(ByVal control As Infragistics.Win.UltraWinGrid.UltraGridBase, _
                                       ByVal ColumnName As String, _
                                       Optional rows As Integer = -1 _
                                        , Optional alsoHeader As Boolean = True _
                                       , Optional MaxWidth As Integer = 0 _
                                       ) As Integer
        Dim Mx As Single = 0
        Dim toR As Integer
        Dim g As Graphics
        Dim uApp As Infragistics.Win.AppearanceData
        Try
            If rows > -1 Then
                toR = rows
            Else
                toR = control.Rows.Count
            End If
            ' Disposed on both paths, as in the index overload.
            g = Graphics.FromHwnd(control.Handle)
            For i As Integer = 0 To toR - 1
                uApp = New Infragistics.Win.AppearanceData()
                control.Rows(i).Cells(ColumnName).ResolveAppearance(uApp)
                If uApp.HasFontData Then
                    Mx = Math.Max(Mx, MeasureGraphicsString(Utils.NullToString(control.Rows(i).Cells(ColumnName).Value, "").ToString, g, uApp.FontData))
                Else
                    Mx = Math.Max(Mx, MeasureGraphicsString(Utils.NullToString(control.Rows(i).Cells(ColumnName).Value, "").ToString, g, control.Font))
                End If
            Next

            If alsoHeader Then
                ' Header sizing reads band 0 only.
                uApp = New Infragistics.Win.AppearanceData()
                control.DisplayLayout.Bands.Item(0).Columns.Item(ColumnName).Header.ResolveAppearance(uApp)
                If uApp.HasFontData Then
                    Mx = ISIConstants.kWidth + Math.Max(Mx, MeasureGraphicsString(control.DisplayLayout.Bands.Item(0).Columns.Item(ColumnName).Header.Caption, g, uApp.FontData))
                Else
                    Mx = ISIConstants.kWidth + Math.Max(Mx, MeasureGraphicsString(control.DisplayLayout.Bands.Item(0).Columns.Item(ColumnName).Header.Caption, g, control.Font))
                End If
            Else
                Mx = ISIConstants.kWidth + Mx
            End If

            g.Dispose()
            ' A MaxWidth of 0 means no cap. Example: a measured 182.6 gives 183, and with MaxWidth
            ' 150 the result is 150.
            If MaxWidth = 0 Then
                Return CInt(Mx)
            ElseIf MaxWidth < CInt(Mx) Then
                Return MaxWidth
            Else
                Return CInt(Mx)
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore AutoSizeCol", ex, False, "", True, True, False)
            If Not IsNothing(g) Then g.Dispose()
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Serve per dimensionare le colonne della grid.
    ''' </summary>
    ''' <param name="st">Stringa da misurare</param>
    ''' <param name="g">Graphics element</param>
    ''' <param name="uFnt">Carattere contenente le caratteristiche.</param>
    ''' <returns>Larghezza della riga piu' lunga</returns>
    Public Shared Function MeasureGraphicsString(ByVal st As String, ByVal g As Graphics, ByVal uFnt As Infragistics.Win.FontData) As Single
        Dim Fnt As Font
        Dim FntStyle As System.Drawing.FontStyle

        Dim MSS() As String
        Dim MW As Single = 0

        Try
            ' Only an explicit True sets a style; Default and False both leave it off.
            If uFnt.Bold = Infragistics.Win.DefaultableBoolean.True Then FntStyle = FntStyle Or FontStyle.Bold
            If uFnt.Italic = Infragistics.Win.DefaultableBoolean.True Then FntStyle = FntStyle Or FontStyle.Italic
            If uFnt.Strikeout = Infragistics.Win.DefaultableBoolean.True Then FntStyle = FntStyle Or FontStyle.Strikeout
            If uFnt.Underline = Infragistics.Win.DefaultableBoolean.True Then FntStyle = FntStyle Or FontStyle.Underline
            Fnt = New Font(uFnt.Name, uFnt.SizeInPoints, FntStyle)

            ' Text is split on both CR and LF, so "ab" & vbCrLf & "c" gives "ab", "" and "c". The
            ' empty part measures 0, and only the widest line counts.
            MSS = st.Split(ControlChars.Cr, ControlChars.Lf)
            For i = 0 To MSS.Length - 1
                If g.MeasureString(MSS(i), Fnt).Width > MW Then MW = g.MeasureString(MSS(i), Fnt).Width
            Next
            Fnt.Dispose()
            Fnt = Nothing
            Return MW

        Catch ex As Exception
            ErrorLog.Log("Errore MeasureUltraFontString", ex, False, "", True, True, False)
            ' Any failure yields a fixed 100 instead of an exception, so one bad value does not
            ' stop autosizing.
            Return 100.0
        End Try

    End Function

    ''' <summary>
    ''' Serve per dimensionare le colonne della grid.
    ''' </summary>
    ''' <param name="st">Stringa da misurare</param>
    ''' <param name="g">Graphics element</param>
    ''' <param name="Fnt">Carattere contenente le caratteristiche.</param>
    ''' <returns>Larghezza della riga piu' lunga</returns>
    Public Shared Function MeasureGraphicsString(ByVal st As String, ByVal g As Graphics, ByVal Fnt As System.Drawing.Font) As Single

        Dim MSS() As String
        Dim MW As Single = 0

        Try
            ' Same split as the FontData overload: each CR or LF starts a new line, and the widest
            ' line is returned.
            MSS = st.Split(ControlChars.Cr, ControlChars.Lf)
            For i = 0 To MSS.Length - 1
                If g.MeasureString(MSS(i), Fnt).Width > MW Then MW = g.MeasureString(MSS(i), Fnt).Width
            Next
            Return MW
        Catch ex As Exception
            ErrorLog.Log("Errore MeasureStringFont", ex, False, "", True, True, False)
            ' Returns 100 on failure, as the FontData overload does.
            Return 100.0
        End Try


    End Function


    ''' <summary>
    ''' Applica la formattazione della colonna per gestire i formati degli euro-cent.
    ''' E' necessario selezionare la colonna in modo che le righe possano aggiornare i
    ''' valori accettati. Questo metodo setta anche l'allineamento del testo della colonna.
    ''' </summary>
    ''' <param name="Column">Colonna da formattare.</param>
    ''' <param name="ColulmWidth">Larghezza della colonna.</param>
    ''' <param name="TextAlign">Allineamento del testo della colonna</param>
    ''' <param name="DivideBy100BeforeShow">
    ''' Vale True se si presume che Ultragrid abbia come valore di una cella Colonna le centinaia di euro 
    ''' (tipo 102030), settare a False se su Colonna le centinaia non ci sono e bisogna direttamente 
    ''' visualizzare quello.
    ''' </param>
    Public Shared Sub SetupRenvoTecColumn(ByRef Column As UltraGridColumn, Optional ColulmWidth As Integer = 70, _
                                            Optional TextAlign As Infragistics.Win.HAlign = Infragistics.Win.HAlign.Right, Optional DivideBy100BeforeShow As [Boolean] = True)

        Try
            ' The culture's format is cloned, so the changes below stay on this copy and do not
            ' alter CurrentCulture for the rest of the program.
            Dim myClonedCustomNumberFormat As System.Globalization.NumberFormatInfo
            'Gestiamo lo spostamento delle virgole ragionando con L'Euro-Cent
            myClonedCustomNumberFormat = CType(Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)

            myClonedCustomNumberFormat.CurrencyDecimalDigits = 2
            myClonedCustomNumberFormat.CurrencySymbol = "€"

            ' A new editor is created on every call. The casts below rely on EditorComponent being
            ' this UltraCurrencyEditor, so it must be set first.
            Column.EditorComponent = New UltraCurrencyEditor

            Column.UseEditorMaskSettings = True
            CType(Column.EditorComponent, UltraCurrencyEditor).MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            ' The mask allows at most six integer digits and two decimals, for example 123456.78.
            CType(Column.EditorComponent, UltraCurrencyEditor).MaskInput = "€ nnnnnn.nn"

            ' MinValue 0 rejects negative amounts.
            CType(Column.EditorComponent, UltraCurrencyEditor).MinValue = 0D
            CType(Column.EditorComponent, UltraCurrencyEditor).MaxValue = 99999999D
            CType(Column.EditorComponent, UltraCurrencyEditor).FormatProvider = myClonedCustomNumberFormat
            ' Format "C" uses the cloned format: two decimals and the € symbol, with the culture's
            ' own separators.
            CType(Column.EditorComponent, UltraCurrencyEditor).FormatString = "C"

            '2 cases:
            '1) DivideBy100BeforeShow = True: Column ha le centinaia su Cell e deve visualizzare l'equivalente in euro-cent
            '(esempio: Column = 102030 deve essere visualizzato come 1020.30)
            '2) DivideBy100BeforeShow = False: Column ha gia' gli euro-cent su Cell e deve continuare a visualizzare quello
            '(esempio: Column = 1020.30 viene visualizzato come 1020.30)
            If DivideBy100BeforeShow Then
                ' Set only when the cell stores hundredths. When the flag is False the editor
                ' works on the stored value as it is.
                Column.Editor.ExpectedType = GetType(Decimal)
                Column.Editor.DataFilter = New DataFilters.EuroCentConversionDataFilter()
            End If

            'Imposta la dimensione della colonna. 
            Column.Width = ColulmWidth

            'Imposta l'allineamento del testo della colonna.
            Column.CellAppearance.TextHAlign = TextAlign

        Catch ex As Exception
            ErrorLog.Log("Errore SetupRenvoTecColumn", ex, False, "", True, True, False)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Questo metodo fornisce un conteggio righe di ultragrid.
    ''' </summary>
    ''' <param name="uGrid">Ultragrid da processare</param>
    ''' <returns>
    ''' Ritorna il seguente formato di stringa:<br></br>
    ''' - Se c'e` una riga selezionata: "Riga nn-riga di mm righe"<br></br>
    ''' - Se c'e` piu' di una riga: "Mm righe"<br></br>
    ''' - Se c'e` una riga: "Mm riga" <br></br>
    ''' - Se non c'e` nessuna riga in Ultragrid: ""<br></br>
    ''' </returns>
    Public Shared Function GetRowCounterString(ByVal uGrid As UltraGrid, Optional ByVal SelRowText As String = "Riga   ", _
                                                Optional ByVal SelOfText As String = "   di   ", _
                                                Optional ByVal SelRowsText As String = "", _
                                                Optional ByVal NoSelRowsText As String = "   Righe", _
                                                Optional ByVal NoSelRowText As String = "   Riga", _
                                                Optional ByVal ZeroRowText As String = ""
                                                ) As String

        Try
            Dim tmpInt As Integer

            'Con la riga dei filtri visibile il conteggio delle righe
            'visibili la include: va sottratta.
            If uGrid.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow Then
                tmpInt = -1
            Else
                tmpInt = 0
            End If

            ' Example with the filter row shown, 11 visible rows and the active row at visible
            ' index 3: the text is "Riga   3   di   10". An active row that is hidden falls
            ' through to the plain count.
            If Not IsNothing(uGrid.ActiveRow) AndAlso uGrid.Rows.VisibleRowCount >= 0 AndAlso uGrid.ActiveRow.VisibleIndex >= 0 AndAlso Not uGrid.ActiveRow.HiddenResolved Then
                Return SelRowText & (uGrid.ActiveRow.VisibleIndex + 1 + tmpInt).ToString() & SelOfText & (uGrid.Rows.VisibleRowCount + tmpInt).ToString() & SelRowsText

            ElseIf uGrid.Rows.VisibleRowCount > 1 Then
                Return (uGrid.Rows.VisibleRowCount + tmpInt).ToString() & NoSelRowsText

            ElseIf uGrid.Rows.VisibleRowCount > 0 Then
                Return (uGrid.Rows.VisibleRowCount + tmpInt).ToString() & NoSelRowText

            Else
                ' No visible rows gives ZeroRowText, which is empty by default.
                Return ZeroRowText
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore GetRowCounterString", ex, False, "", True, True, False)
            ' On error an empty string is returned, so the counter just goes blank.
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Setup completo della proprieta` ValueList per un UltraDropDown per
    ''' un colonna di una UltraGrid.
    ''' Permette di creare una dropdown-list associato ad un DataTable
    ''' </summary>
    ''' <param name="Column">Colonna di UltraGrid che deve visualizzare la dropdown-list.</param>
    ''' <param name="DataTable">DataTable di appoggio.</param>
    ''' <param name="DisplayMember">Proprieta` da vedere visualizzate nella dropdown list.</param>
    ''' <param name="ValueMember">Proprieta` NON visibili, ma accessibili via codice.</param>
    ''' <param name="DefaultSortingColumns">
    ''' Ordinamento dei controlli della drop down di default:
    ''' "(DisplayMember)" = proprieta` passata per DisplayMember; id est: "Descrizione"
    ''' "" = nessun ordinamento
    ''' Altro valore = stringa di ordinamento della DataView.
    ''' </param>
    ''' <param name="MinDropDownItems">Numero minimo di items visualizzati nella dropdown-list.</param>
    ''' <param name="MaxDropDownItems">Numero massimo di items visualizzati nella dropdown-list.</param>
    ''' <param name="AutoSizeColumn">True = autosize per le colonne.</param>
    ''' <param name="AutoSizeAlsoHeader">True: dimensiona anche in base all'intestazione colonna.</param>
    ''' <param name="HiddenColumn">Nome delle proprieta` da NON visualizzare nella dropdown-list.</param>
    ''' <param name="hideHeaders">True: non visualizza l'header della dropdown.</param>
    ''' <param name="DropColumnStyle">Stile di visualizzazione di Ultragrid.</param>
    ''' <param name="DataSourceFilter">
    ''' Filtro applicato al DataTable.
    ''' Valori possibili per questo campo di identificazione:
    ''' "" Non filtra niente.
    ''' "NomeColonnaBoolean = 1" o "NomeColonnaBoolean <> 0" Per visualizzare i valori pari a TRUE
    ''' "NomeColonnaBoolean = 0" o "NomeColonnaBoolean <> 1" Per visualizzare i valori pari a FALSE
    ''' </param>
    ''' <returns>UltraDropDown creato per distruggerlo in un secondo momento.</returns>
    ''' <remarks>
    '''     * Le righe del drop down sono ordinate per valore di DisplayMember. Per esempio
    '''       invece di una lista con voci tipo:
    ''' 
    ''' 1    In sospeso
    ''' 2    Confermato
    ''' 3    annullato
    ''' 
    '''       Si ottiene:
    ''' 
    ''' 2    Confermato
    ''' 3    annullato
    ''' 1    In sospeso
    ''' 
    '''</remarks>
    Public Shared Function SetupDropDownColumn(ByRef Column As UltraGridColumn, ByVal DataTable As DataTable, _
                                        ByVal DisplayMember As String, ByVal ValueMember As String, _
                                        Optional ByVal DefaultSortingColumns As String = "(DisplayMember)", _
                                        Optional ByVal MinDropDownItems As Integer = 20, _
                                        Optional ByVal MaxDropDownItems As Integer = 20, _
                                        Optional ByVal AutoSizeColumn As Boolean = True, _
                                        Optional ByVal AutoSizeAlsoHeader As Boolean = True, _
                                        Optional ByVal HiddenColumn() As String = Nothing, _
                                        Optional ByVal hideHeaders As Boolean = False, _
                                        Optional ByVal DropColumnStyle As ColumnStyle = ColumnStyle.DropDownList, _
                                        Optional ByVal DataSourceFilter As String = "" _
                                        ) As UltraDropDown


        Dim c, rws As Integer
        Dim Dropdown As New UltraDropDown

        Try

            ' The dropdown is added to the grid's parent container, which then owns it and
            ' disposes it along with itself. The caller can also dispose the returned control
            ' earlier.
            Column.Layout.Grid.Parent.Controls.Add(Dropdown)

            Dim dataview As DataView = New DataView(DataTable)
            ' An empty DataSourceFilter sets no filter.
            dataview.RowFilter = DataSourceFilter

            ' Option Compare Text makes this check case-insensitive, so "(displaymember)" also
            ' selects sorting by DisplayMember. An empty string leaves the view unsorted.
            If DefaultSortingColumns = "(DisplayMember)" Then
                dataview.Sort = DisplayMember
            ElseIf DefaultSortingColumns <> "" Then
                dataview.Sort = DefaultSortingColumns
            End If

            'Setup the DropDown control:
            Dropdown.DataSource = dataview
            Dropdown.DisplayMember = DisplayMember
            Dropdown.ValueMember = ValueMember
            Dropdown.MaxDropDownItems = MaxDropDownItems
            Dropdown.MinDropDownItems = MinDropDownItems
            Dropdown.DisplayLayout.ScrollStyle = ScrollStyle.Immediate 'come al solito...
            Dropdown.DisplayLayout.Override.RowAppearance.BackColor = Color.FromArgb(&HFF, &HFA, &HCD)
            Dropdown.DisplayLayout.Override.SelectedRowAppearance.BackColor = Color.FromArgb(&H0, &H87, &HFA)
            Dropdown.DisplayLayout.Override.HeaderAppearance.BackColor = Color.FromArgb(&HC8, &HC8, &HC8)

            If hideHeaders Then
                Dropdown.DisplayLayout.Bands(0).ColHeadersVisible = False
            End If

            If Not IsNothing(HiddenColumn) AndAlso HiddenColumn.Length > 0 Then
                For c = 0 To HiddenColumn.Length - 1
                    ' Every name must be a column of band 0. An unknown name throws, which is
                    ' logged and rethrown.
                    Dropdown.DisplayLayout.Bands(0).Columns(HiddenColumn(c)).Hidden = True
                Next
            End If

            If AutoSizeColumn Then
                ' The row count is passed explicitly, and hidden columns are sized as well.
                rws = Dropdown.Rows.Count
                For c = 0 To Dropdown.DisplayLayout.Bands.Item(0).Columns.Count - 1
                    Dropdown.DisplayLayout.Bands.Item(0).Columns.Item(c).Width = AutoSizeCol(Dropdown, c, rws, AutoSizeAlsoHeader)
                Next
            End If

            'Finally, set up the column with this list of values:
            Column.Style = DropColumnStyle
            Column.ValueList = Dropdown

            'Ritorno il drop down creato perche´ cosi si puo distruggerlo in un secondo momento.
            Return Dropdown

        Catch ex As Exception
            ErrorLog.Log("Errore SetupDropDownColumn", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Setup completo della proprietà ValueList per un UltraDropDown per
    ''' una cella di una UltraGrid.
    ''' Permette di creare una dropdown-list associato ad un DataTable
    ''' </summary>
    ''' <param name="Cell">Cella di UltraGrid che deve visualizzare la dropdown-list.</param>
    ''' <param name="DataTable">DataTable di appoggio.</param>
    ''' <param name="DisplayMember">Proprietà da vedere visualizzate nella dropdown list.</param>
    ''' <param name="ValueMember">Proprietà NON visibili, ma accessibili via codice.</param>
    ''' <param name="DefaultSortingColumns">
    ''' Ordinamento dei controlli della drop down di default:
    ''' "(DisplayMember)" = proprieta` passata per DisplayMember; id est: "Descrizione"
    ''' "" = nessun ordinamento
    ''' Altro valore = stringa di ordinamento della DataView.
    ''' </param>
    ''' <param name="MinDropDownItems">Numero minimo di items visualizzati nella dropdown-list.</param>
    ''' <param name="MaxDropDownItems">Numero massimo di items visualizzati nella dropdown-list.</param>
    ''' <param name="AutoSizeColumn">True = autosize per le colonne.</param>
    ''' <param name="AutoSizeAlsoHeader">True: dimensiona anche in base all'intestazione colonna.</param>
    ''' <param name="HiddenColumn">Nome delle proprieta` da NON visualizzare nella dropdown-list.</param>
    ''' <param name="hideHeaders">True: non visualizza l'header della dropdown.</param>
    ''' <param name="DropColumnStyle">Stile di visualizzazione di Ultragrid.</param>
    ''' <param name="DataSourceFilter">
    ''' Filtro applicato al DataTable.
    ''' Valori possibili per questo campo di identificazione:
    ''' "" Non filtra niente.
    ''' "NomeColonnaBoolean = 1" o "NomeColonnaBoolean <> 0" Per visualizzare i valori pari a TRUE
    ''' "NomeColonnaBoolean = 0" o "NomeColonnaBoolean <> 1" Per visualizzare i valori pari a FALSE
    ''' </param>
    ''' <returns>UltraDropDown creato per distruggerlo in un secondo momento.</returns>
    ''' <remarks>
    '''     * Le righe del drop down sono ordinate per valore di DisplayMember. Per esempio
    '''       invece di una lista con voci tipo:
    ''' 
    ''' 1    In sospeso
    ''' 2    Confermato
    ''' 3    annullato
    ''' 
    '''       Si ottiene:
    ''' 
    ''' 2    Confermato
    ''' 3    annullato
    ''' 1    In sospeso
    ''' 
    '''</remarks>
    Public Shared Function SetupDropDownCell(ByRef Cell As UltraGridCell, ByVal DataTable As DataTable, _
                                        ByVal DisplayMember As String, ByVal ValueMember As String, _
                                        Optional ByVal DefaultSortingColumns As String = "(DisplayMember)", _
                                        Optional ByVal MinDropDownItems As Integer = 20, _
                                        Optional ByVal MaxDropDownItems As Integer = 20, _
                                        Optional ByVal AutoSizeColumn As Boolean = True, _
                                        Optional ByVal AutoSizeAlsoHeader As Boolean = True, _
                                        Optional ByVal HiddenColumn() As String = Nothing, _
                                        Optional ByVal hideHeaders As Boolean = False, _
                                        Optional ByVal DropColumnStyle As ColumnStyle = ColumnStyle.DropDownList, _
                                        Optional ByVal DataSourceFilter As String = "" _
                                        ) As UltraDropDown


        Dim c, rws As Integer
        Dim Dropdown As New UltraDropDown

        Try

            ' The grid is reached through the first column of the cell's band, and the dropdown is
            ' added to that grid's parent as in SetupDropDownColumn.
            Cell.Row.Band.Columns(0).Layout.Grid.Parent.Controls.Add(Dropdown)

            Dim dataview As DataView = New DataView(DataTable)
            dataview.RowFilter = DataSourceFilter

            ' Case-insensitive under Option Compare Text, as in SetupDropDownColumn.
            If DefaultSortingColumns = "(DisplayMember)" Then
                dataview.Sort = DisplayMember
            ElseIf DefaultSortingColumns <> "" Then
                dataview.Sort = DefaultSortingColumns
            End If

            'Setup the DropDown control:
            Dropdown.DataSource = dataview
            Dropdown.DisplayMember = DisplayMember
            Dropdown.ValueMember = ValueMember
            Dropdown.MaxDropDownItems = MaxDropDownItems
            Dropdown.MinDropDownItems = MinDropDownItems
            Dropdown.DisplayLayout.ScrollStyle = ScrollStyle.Immediate 'come al solito...
            Dropdown.DisplayLayout.Override.RowAppearance.BackColor = Color.FromArgb(&HFF, &HFA, &HCD)
            Dropdown.DisplayLayout.Override.SelectedRowAppearance.BackColor = Color.FromArgb(&H0, &H87, &HFA)
            Dropdown.DisplayLayout.Override.HeaderAppearance.BackColor = Color.FromArgb(&HC8, &HC8, &HC8)

            If hideHeaders Then
                Dropdown.DisplayLayout.Bands(0).ColHeadersVisible = False
            End If

            If Not IsNothing(HiddenColumn) AndAlso HiddenColumn.Length > 0 Then
                For c = 0 To HiddenColumn.Length - 1
                    ' Every name must be a column of band 0, or the call throws.
                    Dropdown.DisplayLayout.Bands(0).Columns(HiddenColumn(c)).Hidden = True
                Next
            End If

            If AutoSizeColumn Then
                rws = Dropdown.Rows.Count
                For c = 0 To Dropdown.DisplayLayout.Bands.Item(0).Columns.Count - 1
                    Dropdown.DisplayLayout.Bands.Item(0).Columns.Item(c).Width = AutoSizeCol(Dropdown, c, rws, AutoSizeAlsoHeader)
                Next
            End If

            'Finally, set up the cell with this list of values:
            Cell.Style = DropColumnStyle
            ' Only this cell gets the list; other cells of the column keep their own ValueList.
            Cell.ValueList = Dropdown

            'Ritorno il drop down creato perche´ cosi si puo distruggerlo in un secondo momento.
            Return Dropdown

        Catch ex As Exception
            ErrorLog.Log("Errore SetupDropDownCell", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Setup completo della proprieta` ValueList per
    ''' un colonna di una UltraGrid.
    ''' Permette di creare una dropdown-list associato ad un DataTable.
    ''' </summary>
    ''' <param name="Column">Colonna di UltraGrid che deve visualizzare la dropdown-list.</param>
    ''' <param name="DataTable">DataTable di appoggio.</param>
    ''' <param name="DisplayMember">Proprieta` da vedere visualizzate nella dropdown list.</param>
    ''' <param name="ValueMember">Proprieta` NON visibili, ma accessibili via codice.</param>
    ''' <param name="DefaultSortingColumns">
    ''' Ordinamento dei controlli della drop down di default:
    ''' "(DisplayMember)" = proprieta` passata per DisplayMember; id est: "Descrizione"
    ''' "" = nessun ordinamento
    ''' Altro valore = stringa di ordinamento della DataView.
    ''' </param>
    ''' <param name="MaxDropDownItems">Numero massimo di items visualizzati nella dropdown-list.</param>
    ''' <param name="DropColumnStyle">Stile di visualizzazione di Ultragrid.</param>
    ''' <returns>ValueList creata per distruggerla in un secondo momento.</returns>
    Public Shared Function SetupDropDownColumnValueList(ByRef Column As UltraGridColumn, ByVal DataTable As DataTable,
                                                        ByVal DisplayMember As String, ByVal ValueMember As String,
                                                        Optional ByVal DefaultSortingColumns As String = "(DisplayMember)",
                                                        Optional ByVal MaxDropDownItems As Integer = 20,
                                                        Optional ByVal DropColumnStyle As ColumnStyle = ColumnStyle.DropDownList) As Infragistics.Win.ValueList
        Try
            ' The temporary view only feeds the items, which are copied into the ValueList, so it
            ' can be disposed right after. No row filter is applied.
            Dim dv As DataView = New DataView(DataTable)
            SetupDropDownColumnValueList = SetupDropDownColumnValueList(Column, dv, DisplayMember, ValueMember, DefaultSortingColumns, MaxDropDownItems, DropColumnStyle)
            dv.Dispose()
        Catch ex As Exception
            ErrorLog.Log("Errore SetupDropDownColumnValueList", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Setup completo della proprieta` ValueList per
    ''' un colonna di una UltraGrid.
    ''' Permette di creare una dropdown-list associato ad un DataView.
    ''' </summary>
    ''' <param name="Column">Colonna di UltraGrid che deve visualizzare la dropdown-list.</param>
    ''' <param name="dv">DataView di appoggio.</param>
    ''' <param name="DisplayMember">Proprieta` da vedere visualizzate nella dropdown list.</param>
    ''' <param name="ValueMember">Proprieta` NON visibili, ma accessibili via codice.</param>
    ''' <param name="DefaultSortingColumns">
    ''' Ordinamento dei controlli della drop down di default:
    ''' "(DisplayMember)" = proprieta` passata per DisplayMember; id est: "Descrizione"
    ''' "" = nessun ordinamento
    ''' Altro valore = stringa di ordinamento della DataView.
    ''' </param>
    ''' <param name="MaxDropDownItems">Numero massimo di items visualizzati nella dropdown-list.</param>
    ''' <param name="DropColumnStyle">Stile di visualizzazione di Ultragrid.</param>
    ''' <returns>ValueList creata per distruggerla in un secondo momento.</returns>
    Public Shared Function SetupDropDownColumnValueList(ByRef Column As UltraGridColumn, ByVal dv As DataView,
                                                        ByVal DisplayMember As String, ByVal ValueMember As String,
                                                        Optional ByVal DefaultSortingColumns As String = "(DisplayMember)",
                                                        Optional ByVal MaxDropDownItems As Integer = 20,
                                                        Optional ByVal DropColumnStyle As ColumnStyle = ColumnStyle.DropDownList) As Infragistics.Win.ValueList
        Dim vl As New Infragistics.Win.ValueList

        Try

            ' The Sort is set on the caller's view and stays set after return.
            If DefaultSortingColumns = "(DisplayMember)" Then
                dv.Sort = DisplayMember
            ElseIf DefaultSortingColumns <> "" Then
                dv.Sort = DefaultSortingColumns
            End If

            'Setup the ValueList:
            vl.Appearance.BackColor = Color.FromArgb(&HFF, &HFA, &HCD)
            vl.MaxDropDownItems = MaxDropDownItems

            For i As Integer = 0 To dv.Count - 1
                ' Each row gives one item: the ValueMember value as data and the DisplayMember
                ' text as display. A DBNull display value shows as an empty string.
                vl.ValueListItems.Add(dv.Item(i)(ValueMember), dv.Item(i)(DisplayMember).ToString)
            Next i

            'Finally, set up the column with this list of values:
            Column.Style = DropColumnStyle
            Column.ValueList = vl

            'Ritorno la lista creata perche´ cosi si puo distruggerla in un secondo momento.
            Return vl

        Catch ex As Exception
            ErrorLog.Log("Errore SetupDropDownColumnValueList", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Controlla il valore di una cella senza scatenare un ValueChanged o alcun evento.
    ''' </summary>
    ''' <param name="Cell">Cella da controllare</param>
    ''' <param name="ZeroLenghtString_Is_VALID_Value">Indica se il valore "" va considerato valido.</param>
    ''' <returns>a boolean</returns>
    Public Shared Function IsValidCellValue(ByVal Cell As UltraGridCell, Optional ByVal ZeroLenghtString_Is_VALID_Value As Boolean = True) As Boolean
        Try
            Dim tmpObj As Object

            ' While editing, the editor holds the typed value and Cell.Value still holds the
            ' committed one. An editor whose content is not valid falls back to Cell.Value.
            If Cell.IsInEditMode AndAlso Cell.EditorResolved.IsValid Then
                tmpObj = Cell.EditorResolved.Value

            Else
                tmpObj = Cell.Value

            End If

            ' Nothing and DBNull are invalid whatever the flag says.
            If Not IsNothing(tmpObj) AndAlso Not IsDBNull(tmpObj) Then
                If ZeroLenghtString_Is_VALID_Value Then
                    Return True
                Else
                    ' CStr must be able to convert the value; one that cannot throws, which is
                    ' logged and rethrown.
                    If CStr(tmpObj) <> "" Then Return True Else Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore IsValidCellValue", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Controlla che la cella abbia un testo valido.
    ''' Testa sulla proprita` TEXT quindi, NON tiene conto dello stato della Cella.
    ''' </summary>
    ''' <param name="Cell">Cella da controllare</param>
    ''' <param name="ZeroLenghtString_Is_VALID_Value">Indica se il valore "" va considerato valido.</param>
    ''' <returns>a boolean</returns>
    Public Shared Function IsValidCellText(ByVal Cell As UltraGridCell, Optional ByVal ZeroLenghtString_Is_VALID_Value As Boolean = True) As Boolean
        Try
            If Not IsNothing(Cell.Text) AndAlso Not IsDBNull(Cell.Text) Then
                If ZeroLenghtString_Is_VALID_Value Then
                    Return True
                Else
                    If Cell.Text <> "" Then Return True Else Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore IsValidCellText", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Metodo per ritornare il valore Corretto di una Cella, 
    ''' sia in modalita` EditMode che quando e` deselezionata. In automatico sceglie quello giusto
    ''' da ritornare.
    ''' </summary>
    ''' <param name="Cell">Cella da controllare</param>
    ''' <returns>Il valore dell'editor o la proprieta` Value della cella</returns>
    Public Shared Function GetCellValue(ByVal Cell As UltraGridCell) As Object
        Try
            ' The same choice as IsValidCellValue, so both read the same value.
            If Cell.IsInEditMode AndAlso Cell.EditorResolved.IsValid Then
                Return Cell.EditorResolved.Value


            Else
                Return Cell.Value

            End If
        Catch ex As Exception
            ErrorLog.Log("Errore GetCellValue", ex, False, " Cell.Column.Key = " & Cell.Column.Key, True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Verifica che almeno una riga di un ultragrid sia attiva e visibile
    ''' nello schermo.
    ''' </summary>
    ''' <param name="uGrid">Griglia da verificare.</param>
    ''' <param name="CheckExistenceOfActiveCell">True= controlla anche che ci sia una cella attiva, false no.</param>
    ''' <returns>Boolean.</returns>
    Public Shared Function ExistActiveAndVisibleRow(ByVal uGrid As UltraGrid, Optional ByVal CheckExistenceOfActiveCell As Boolean = False) As Boolean
        Try
            ' A Nothing grid returns False instead of throwing. The active cell is checked only
            ' after the row passes.
            If Not IsNothing(uGrid) AndAlso Not IsNothing(uGrid.ActiveRow) AndAlso uGrid.Rows.VisibleRowCount > 0 AndAlso Not uGrid.ActiveRow.HiddenResolved Then
                If CheckExistenceOfActiveCell Then
                    If Not IsNothing(uGrid.ActiveCell) Then Return True Else Return False
                Else
                    Return True
                End If
            Else
                Return False

            End If

        Catch ex As Exception
            ErrorLog.Log("Errore ExistActiveAndVisibleRow", ex, False, "", True, True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the whole sequence ran without error. Returns False when it failed or when
    ''' another call was already in progress.
    ''' </summary>
    Public Shared Function UpdateDb(ByVal uGrid As UltraGrid, ByVal ds As DataSet, ByVal daSpecific As OleDb.OleDbDataAdapter, ByVal tableName As String) As Boolean
        ' A Static local in a Shared method is one flag for the whole application, shared by every
        ' grid. A call made while another is still running, for example from an event raised
        ' inside UpdateData, returns False and does nothing.
        Static IsAlreadyBusy As Boolean = False
        If IsAlreadyBusy Then
            Return False
        Else
            'settiamo il lock:
            IsAlreadyBusy = True
            ' The order matters. Leaving edit mode commits the editor's value to the cell.
            ' UpdateData then pushes the grid's row changes into the DataSet, and only after that
            ' does the adapter see them.
            Try
                'Chiudiamo la cella di edit:
                uGrid.PerformAction(UltraGridAction.ExitEditMode)

                'Inviamo i dati di riga al db:
                uGrid.UpdateData()

                'Facciamo l'update se necessario:
                daSpecific.Update(ds, tableName)

            Catch ex As Exception
                ErrorLog.Log("Errore nell'update del DB", ex, False, "", True, True, False)
                ' The lock is released on failure too; otherwise every later call would return
                ' False.
                IsAlreadyBusy = False
                Return False
            End Try
            'Resettiamo il lock:
            IsAlreadyBusy = False
            Return True
        End If
    End Function

    ''' <summary>
    ''' Metodo per ripulire il filtro di una griglia Ultragrid.
    ''' </summary>
    ''' <param name="uGrid">
    ''' Griglia da ripulire il filtro; la griglia puo' essere o UltraGrid o una UltraGridBase. 
    ''' </param>
    ''' <param name="Band">Indice della band da ripulire; 0 di default</param>
    ''' <remarks>
    ''' <seealso cref="AddGridFilter"/>
    ''' </remarks>
    Public Shared Sub ClearGridFilters(ByVal uGrid As Object, Optional ByVal Band As Integer = 0)
        Try
            'Questo blocco di controllo DOBBIAMO
            'metterlo perche´ il parametro e` di tipo Object
            'e puo` essere una UltraGrid o una UltraDropDown
            Dim uGridBase As UltraGridBase

            If TypeOf uGrid Is UltraGridBase Then
                uGridBase = CType(uGrid, UltraGridBase)
            Else
                Throw New ArgumentException("Il parametro uGrid deve essere una classe di tipo UltraGridBase", "uGrid")
            End If

            ' Clears the filters of every column in that band only; other bands keep theirs.
            uGridBase.DisplayLayout.Bands(Band).ColumnFilters.ClearAllFilters()

        Catch ex As Exception
            ErrorLog.Log("Errore ClearGridFilter", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Metodo per aggiungere un filtro a una griglia Ultragrid.
    ''' </summary>
    ''' <param name="uGrid">
    ''' Griglia a cui aggiungere il filtro; la griglia puo' essere o UltraGrid o una UltraGridBase. 
    ''' </param>
    ''' <param name="ColumnKey">Nome della colonna su cui aggiungere il filtro.</param>
    ''' <param name="FilterCondition">Tipo di (operatore) condizione</param>
    ''' <param name="CompareValue">Valore di confronto</param>
    ''' <param name="Band">Indice della band sulla quale aggiungere il filtro; 0 per default.</param>
    ''' <param name="ColumnFilterLogicalOperator">
    ''' Se specificato con un valore, permette di specificare un'operazione logica AND 
    ''' od OR fra le condizioni di filtro da inserire.
    ''' </param>
    ''' <param name="ClearAllFilterBeforeAdd">
    ''' Se specificato ed impostato a "True", permette di ripulire TUTTI i filtri di ultragrid
    ''' prima di aggiungere il filtro.
    ''' </param>
    Public Shared Sub AddGridFilter(ByVal uGrid As Object, ByVal ColumnKey As String, ByVal FilterCondition As FilterComparisionOperator, ByVal CompareValue As Object, _
                                     Optional ByVal Band As Integer = 0, Optional ByVal ColumnFilterLogicalOperator As FilterLogicalOperator = FilterLogicalOperator.And, _
                                     Optional ByVal ClearAllFilterBeforeAdd As Boolean = False)
        Try
            'Questo blocco di controllo DOBBIAMO
            'metterlo perche´ il parametro e` di tipo Object
            'e puo` essere una UltraGrid o una UltraDropDown
            Dim uGridBase As UltraGridBase

            If TypeOf uGrid Is UltraGridBase Then
                uGridBase = CType(uGrid, UltraGridBase)
            Else
                Throw New ArgumentException("Il parametro uGrid deve essere una classe di tipo UltraGridBase", "uGrid")
            End If

            'Abbrevio la notazione.
            Dim CLfltrs As ColumnFiltersCollection = uGridBase.DisplayLayout.Bands(Band).ColumnFilters

            ' Clearing covers every column of the band, not only ColumnKey.
            If ClearAllFilterBeforeAdd Then CLfltrs.ClearAllFilters()

            'Configuro il filtro:
            CLfltrs.Item(ColumnKey).FilterConditions.Add(FilterCondition, CompareValue)
            ' Each call appends a condition. LogicalOperator applies to all conditions of this
            ' column, so a later call with Or turns earlier And conditions into Or as well.
            CLfltrs.Item(ColumnKey).LogicalOperator = ColumnFilterLogicalOperator

        Catch ex As Exception
            ErrorLog.Log("Errore AddGridFilter", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Metodo per aggiungere un filtro su un intervallo di date a una griglia Ultragrid.
    ''' </summary>
    ''' <param name="uGrid">
    ''' Griglia a cui aggiungere il filtro; la griglia puo' essere o UltraGrid o una UltraGridBase. 
    ''' </param>
    ''' <param name="ColumnKey">Nome della colonna su cui aggiungere il filtro.</param>
    ''' <param name="DataDa">Data estremo inferiore del filtro.</param>
    ''' <param name="DataA">Data estremo superiore del filtro. Se non specificato, viene presa uguale a DataDa.</param>
    ''' <param name="Band">Indice della band sulla quale aggiungere il filtro; 0 per default.</param>
    ''' <param name="ClearAllFilterBeforeAdd">
    ''' Se specificato ed impostato a "True", permette di ripulire TUTTI i filtri di ultragrid
    ''' prima di aggiungere il filtro.
    ''' </param>
    Public Shared Sub AddGridDateFilter(ByVal uGrid As Object, ByVal ColumnKey As String, ByVal DataDa As Date, _
                                            Optional ByVal DataA As Date = #12/31/0001#, _
                                            Optional ByVal Band As Integer = 0, _
                                            Optional ByVal ClearAllFilterBeforeAdd As Boolean = False
                                            )

        Try
            'Questo blocco di controllo DOBBIAMO
            'metterlo perche´ il parametro e` di tipo Object
            'e puo` essere una UltraGrid o una UltraDropDown
            Dim uGridBase As UltraGridBase

            If TypeOf uGrid Is UltraGridBase Then
                uGridBase = CType(uGrid, UltraGridBase)
            Else
                Throw New ArgumentException("Il parametro uGrid deve essere una classe di tipo UltraGridBase", "uGrid")
            End If

            'Abbrevio la notazione.
            Dim CLfltrs As ColumnFiltersCollection = uGridBase.DisplayLayout.Bands(Band).ColumnFilters

            ' Without clearing, the two date conditions join any conditions already on this
            ' column.
            If ClearAllFilterBeforeAdd Then CLfltrs.ClearAllFilters()

            'La data di partenza parte dalle 00.00 del giorno.
            Dim DtDa As New Date(DataDa.Year, DataDa.Month, DataDa.Day, 0, 0, 0)

            'Configuro il filtro sulla data di inizio:
            CLfltrs.Item(ColumnKey).FilterConditions.Add(FilterComparisionOperator.GreaterThanOrEqualTo, DtDa)

            'Calcolo la data di fine: le 23.59.59 del giorno.
            Dim DtA As Date
            ' #12/31/0001# marks an omitted DataA. Passing that date on purpose also gives a
            ' single-day filter.
            If DataA = #12/31/0001# Then
                DtA = New Date(DataDa.Year, DataDa.Month, DataDa.Day, 23, 59, 59)
            Else
                DtA = New Date(DataA.Year, DataA.Month, DataA.Day, 23, 59, 59)

            End If

            'Configuro il filtro sulla data di fine:
            CLfltrs.Item(ColumnKey).FilterConditions.Add(FilterComparisionOperator.LessThanOrEqualTo, DtA)
            ' Both bounds are inclusive, but a time after 23:59:59 within the last second of the
            ' day falls outside. A DataA earlier than DataDa matches no row.
            CLfltrs.Item(ColumnKey).LogicalOperator = FilterLogicalOperator.And

        Catch ex As Exception
            ErrorLog.Log("Errore AddGridDataFilter", ex, False, "", True, True, False)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Aggiorna un filtro di una griglia Ultragrid.
    ''' </summary>
    ''' <param name="uGrid">
    ''' Griglia di cui aggiornare il filtro; la griglia puo' essere o UltraGrid o una UltraGridBase. 
    ''' </param>
    ''' <param name="ColumnKey">Nome della colonna su cui aggiornare il filtro.</param>
    ''' <param name="FilterCondition">Tipo di (operatore) condizione</param>
    ''' <param name="CompareValue">Valore di confronto</param>
    ''' <param name="FilterIndex">Indice della condizione del filtro da aggiornare; 0 per default.</param>
    ''' <param name="Band">Indice della band sulla quale aggiornare il filtro; 0 per default.</param>
    ''' <param name="ColumnFilterLogicalOperator">
    ''' Se specificato con un valore, permette di specificare un'operazione logica AND 
    ''' od OR fra le condizioni di filtro.
    ''' </param>
    Public Shared Sub UpdateGridFilter(ByVal uGrid As Object, ByVal ColumnKey As String, ByVal FilterCondition As FilterComparisionOperator, ByVal CompareValue As Object, _
                                     Optional ByVal FilterIndex As Integer = 0, Optional ByVal Band As Integer = 0, _
                                     Optional ByVal ColumnFilterLogicalOperator As FilterLogicalOperator = FilterLogicalOperator.And)

        Try

            'Questo blocco di controllo DOBBIAMO
            'metterlo perche´ il parametro e` di tipo Object
            'e puo` essere una UltraGrid o una UltraDropDown
            Dim uGridBase As UltraGridBase

            If TypeOf uGrid Is UltraGridBase Then
                uGridBase = CType(uGrid, UltraGridBase)
            Else
                Throw New ArgumentException("Il parametro uGrid deve essere una classe di tipo UltraGridBase", "uGrid")
            End If

            'Abbrevio la notazione.
            Dim CLfltrs As ColumnFiltersCollection = uGridBase.DisplayLayout.Bands(Band).ColumnFilters

            'Configuro il filtro:
            CLfltrs.Item(ColumnKey).FilterConditions(FilterIndex).ComparisionOperator = FilterCondition
            ' The condition at FilterIndex must already exist; an index past the end throws, which
            ' is logged and rethrown. No condition is added.
            CLfltrs.Item(ColumnKey).FilterConditions(FilterIndex).CompareValue = CompareValue
            CLfltrs.Item(ColumnKey).LogicalOperator = ColumnFilterLogicalOperator

        Catch ex As Exception
            ErrorLog.Log("Errore AddGridFilter", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    Public Shared Sub RemoveFilteredOutRowFromDataTable(ByVal uGrid As UltraGrid, ByRef dt As DataTable, ByVal UltraGridKeyColumn As String, ByVal DataTableKeyColumn As String)
        Try

            Dim ArrT As New ArrayList

            'Carichiamo la lista dell'UltraGrid:
            For i As Integer = 0 To uGrid.Rows.Count - 1
                ' Only top-level rows are read, and keys are compared as strings, so an integer
                ' key 5 matches a text key "5". A table row whose key is not among the unfiltered
                ' grid rows is deleted, whatever the reason it is missing.
                If Not uGrid.Rows(i).IsFilteredOut Then ArrT.Add(CType(uGrid.Rows(i).Cells(UltraGridKeyColumn).Value, Object).ToString)
            Next

            ' The loop runs backwards because Delete on a row that was only added, and never
            ' accepted, removes it from the collection at once. That shifts the indexes of the
            ' rows after it.
            For k As Integer = dt.Rows.Count - 1 To 0 Step -1
                If Not ArrT.Contains(dt.Rows(k).Item(DataTableKeyColumn).ToString) Then
                    'Cancelliamo le righe escluse dal DataTable.
                    dt.Rows(k).Delete()
                End If
            Next k

            ' AcceptChanges commits every pending change in the table, not only these deletions. A
            ' data adapter run afterwards therefore sees no changes to send for any row.
            dt.AcceptChanges()

        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller gets no signal that the pruning
            ' stopped.
            ErrorLog.Log("Errore ", ex, False, "", False, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Legge il database e imposta l'ordine delle colonne della griglia utilizzando
    ''' le informazioni memorizzate sul database col nome pFormName 
    ''' </summary>
    ''' <param name="uGrid">Oggetto ugrid da inizializzare.</param>
    ''' <param name="pConn">Connessione su cui verra eseguita la lettura.</param>
    ''' <param name="pFormName">Nome della form dell'ultragrid</param>
    ''' <param name="pDefaultColumnOrder">Indica l'ordine naturale da dare alle colonne di UltraGrid</param>
    Public Shared Sub LoadColumnOrderFromDB(uGrid As UltraGrid,
                                            pConn As OleDb.OleDbConnection,
                                            pFormName As String,
                                            pDefaultColumnOrder() As String)

        Dim columnOrder As String
        Dim columnOrder2Array() As String

        Try
            columnOrder = DravolixConfig.GetFormOptionMemoValue(pConn, "", pFormName, "UltragridColumnOrder", "", False)

            If columnOrder.Trim <> "" Then
                ' Chr(129) is the separator written by SaveColumnOrderToDB.
                columnOrder2Array = columnOrder.Split(Chr(129))
            Else
                ' When nothing is stored the default order is used, so pDefaultColumnOrder must
                ' not be Nothing in that case.
                columnOrder2Array = pDefaultColumnOrder
            End If

            ' A list with a single name, or none, is not applied, and the grid keeps its current
            ' order.
            If columnOrder2Array.Length > 1 Then

                Dim loc_i As Integer
                Dim visPos As Integer = 0

                For loc_i = columnOrder2Array.GetLowerBound(0) To columnOrder2Array.GetUpperBound(0)

                    ' Empty entries, such as one after a trailing separator, are skipped and take
                    ' no position.
                    If columnOrder2Array(loc_i).Trim <> "" Then

                        ' Names no longer present in band 0 are skipped without using a position,
                        ' so positions stay contiguous. For example, stored A, X, B with X gone
                        ' gives A at 0 and B at 1. Columns not listed keep their current
                        ' VisiblePosition.
                        If uGrid.DisplayLayout.Bands(0).Columns.IndexOf(columnOrder2Array(loc_i)) >= 0 Then
                            uGrid.DisplayLayout.Bands(0).Columns(columnOrder2Array(loc_i)).Header.VisiblePosition = visPos
                            visPos = visPos + 1

                        End If

                    End If
                Next


            End If

        Catch ex As Exception
            ' Unlike SetColumnOrder, errors here are rethrown after logging.
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Legge il database e imposta l'ordine delle colonne della griglia utilizzando
    ''' le informazioni memorizzate sul database col nome pFormName 
    ''' </summary>
    ''' <param name="uGrid">Oggetto ugrid da inizializzare.</param>
    ''' <param name="pConn">Connessione su cui verra eseguita la lettura.</param>
    ''' <param name="pFormName">Nome della form dell'ultragrid</param>
    ''' <param name="pDefaultColumnOrder">Indica l'ordine naturale da dare alle colonne di UltraGrid</param>
    Public Shared Sub LoadColumnOrderFromDB(uGrid As UltraGrid,
                                            pConn As OleDb.OleDbConnection,
                                            pFormName As String,
                                            pDefaultColumnOrder As Generic.List(Of String))

        Dim columnOrder As String
        Dim columnOrder2Array() As String

        Try
            columnOrder = DravolixConfig.GetFormOptionMemoValue(pConn, "", pFormName, "UltragridColumnOrder", "", False)

            If columnOrder.Trim <> "" Then
                columnOrder2Array = columnOrder.Split(Chr(129))
            Else
                ' When nothing is stored the list is used, so pDefaultColumnOrder must not be
                ' Nothing in that case.
                columnOrder2Array = pDefaultColumnOrder.ToArray
            End If

            ' One name or none leaves the current order unchanged.
            If columnOrder2Array.Length > 1 Then

                Dim loc_i As Integer
                Dim visPos As Integer = 0

                For loc_i = columnOrder2Array.GetLowerBound(0) To columnOrder2Array.GetUpperBound(0)

                    If columnOrder2Array(loc_i).Trim <> "" Then

                        ' Unknown names are skipped and take no position, as in the array
                        ' overload.
                        If uGrid.DisplayLayout.Bands(0).Columns.IndexOf(columnOrder2Array(loc_i)) >= 0 Then
                            uGrid.DisplayLayout.Bands(0).Columns(columnOrder2Array(loc_i)).Header.VisiblePosition = visPos
                            visPos = visPos + 1

                        End If

                    End If
                Next

            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Salva l'ordine delle colonne della griglia 
    ''' sul database col nome pFormName  
    ''' </summary>
    ''' <param name="uGrid">Oggetto ugrid da elaborare.</param>
    ''' <param name="pConn">Connessione da utilizzare al database</param>
    ''' <param name="pFormName">Nome della form dell'ultragrid</param>
    ''' <param name="pDefaultColumnOrder">Indica l'ordine naturale da dare alle colonne di UltraGrid</param>
    Public Shared Sub SaveColumnOrderToDB(uGrid As UltraGrid, _
                                          pConn As OleDb.OleDbConnection, _
                                          pFormName As String,
                                          pDefaultColumnOrder() As String, _
                                          Optional saveAlsoHideColumns As Boolean = True)

        Try
            Dim columnOrder As String = ""
            Dim defaultOrder As String = ""
            Dim actualOrderArrayList As New SortedList
            Dim columnOrderAsINDB As String

            Dim enumCol As Infragistics.Win.UltraWinGrid.ColumnEnumerator = uGrid.DisplayLayout.Bands(0).Columns.GetEnumerator

            While enumCol.MoveNext
                If saveAlsoHideColumns Then
                    ' The SortedList is keyed by VisiblePosition, so the keys come out in visible
                    ' order. Two columns with the same position make Add throw, which is logged
                    ' and rethrown.
                    actualOrderArrayList.Add(enumCol.Current.Header.VisiblePosition, enumCol.Current.Key)
                Else
                    ' Hidden columns are left out, so on reload they keep whatever position they
                    ' already have.
                    If Not enumCol.Current.Hidden Then _
                                actualOrderArrayList.Add(enumCol.Current.Header.VisiblePosition, enumCol.Current.Key)
                End If
            End While


            For loc_i As Integer = 0 To actualOrderArrayList.Count - 1
                ' Keys are joined with Chr(129), the same separator LoadColumnOrderFromDB splits
                ' on.
                columnOrder = columnOrder & actualOrderArrayList.GetByIndex(loc_i).ToString & Chr(129)

            Next
            If columnOrder.Trim <> "" Then
                columnOrder = columnOrder.Remove(columnOrder.Length - 1, 1)
            End If

            For loc_i As Integer = pDefaultColumnOrder.GetLowerBound(0) To pDefaultColumnOrder.GetUpperBound(0)
                defaultOrder = defaultOrder & pDefaultColumnOrder(loc_i) & Chr(129)
            Next
            ' An empty default list leaves defaultOrder empty and makes this Remove throw, so at
            ' least one default name is required.
            defaultOrder = defaultOrder.Remove(defaultOrder.Length - 1, 1)

            columnOrderAsINDB = ""
            columnOrderAsINDB = DravolixConfig.GetFormOptionMemoValue(pConn, "", pFormName, "UltragridColumnOrder", "", False)

            ' Option Compare Text makes these comparisons case-insensitive, so a change only in
            ' the case of a column key triggers no write. The order is written when it differs
            ' from the default or from what is already stored.
            If ((columnOrder <> defaultOrder) Or (columnOrderAsINDB <> columnOrder)) Then
                DravolixConfig.SetFormOptionMemoValue(pConn, "", pFormName, "UltragridColumnOrder", columnOrder)
            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Salva l'ordine delle colonne della griglia 
    ''' sul database col nome pFormName  
    ''' </summary>
    ''' <param name="uGrid">Oggetto ugrid da elaborare.</param>
    ''' <param name="pConn">Connessione da utilizzare al database</param>
    ''' <param name="pFormName">Nome della form dell'ultragrid</param>
    ''' <param name="pDefaultColumnOrder">Indica l'ordine naturale da dare alle colonne di UltraGrid</param>
    Public Shared Sub SaveColumnOrderToDB(uGrid As UltraGrid,
                                          pConn As OleDb.OleDbConnection,
                                          pFormName As String,
                                          pDefaultColumnOrder As Generic.List(Of String),
                                          Optional saveAlsoHideColumns As Boolean = True)

        Try

            Dim columnOrder As String = ""
            Dim defaultOrder As String = ""
            Dim actualOrderArrayList As New SortedList
            Dim columnOrderAsINDB As String

            Dim enumCol As Infragistics.Win.UltraWinGrid.ColumnEnumerator = uGrid.DisplayLayout.Bands(0).Columns.GetEnumerator

            While enumCol.MoveNext
                If saveAlsoHideColumns Then
                    ' Keyed by VisiblePosition as in the array overload; duplicate positions make
                    ' Add throw.
                    actualOrderArrayList.Add(enumCol.Current.Header.VisiblePosition, enumCol.Current.Key)
                Else
                    If Not enumCol.Current.Hidden Then _
                               actualOrderArrayList.Add(enumCol.Current.Header.VisiblePosition, enumCol.Current.Key)
                End If
            End While


            For loc_i As Integer = 0 To actualOrderArrayList.Count - 1
                columnOrder = columnOrder & actualOrderArrayList.GetByIndex(loc_i).ToString & Chr(129)

            Next
            If columnOrder.Trim <> "" Then
                columnOrder = columnOrder.Remove(columnOrder.Length - 1, 1)
            End If

            For Each Col As String In pDefaultColumnOrder
                defaultOrder = defaultOrder & Col & Chr(129)
            Next
            ' An empty default list makes this Remove throw, so at least one default name is
            ' required.
            defaultOrder = defaultOrder.Remove(defaultOrder.Length - 1, 1)

            columnOrderAsINDB = ""
            columnOrderAsINDB = DravolixConfig.GetFormOptionMemoValue(pConn, "", pFormName, "UltragridColumnOrder", "", False)

            ' Case-insensitive under Option Compare Text. The order is written when it differs
            ' from the default or from the stored value.
            If ((columnOrder <> defaultOrder) Or (columnOrderAsINDB <> columnOrder)) Then
                DravolixConfig.SetFormOptionMemoValue(pConn, "", pFormName, "UltragridColumnOrder", columnOrder)
            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Imposta l'ordine delle colonne di un UltraGrid. Le colonne omesse mantengono
    ''' la posizione successiva a quelle indicate.
    ''' </summary>
    ''' <param name="uGrid">Griglia</param>
    ''' <param name="pColumnOrder">Array con l'ordine delle colonne.</param>
    Public Shared Sub SetColumnOrder(uGrid As Infragistics.Win.UltraWinGrid.UltraGridBase, ParamArray pColumnOrder() As String)
        Dim i As Integer

        Try
            Dim visPos As Integer = 0
            For i = pColumnOrder.GetLowerBound(0) To pColumnOrder.GetUpperBound(0)
                'Kill spaces.
                If pColumnOrder(i).Trim <> "" Then
                    ' Unknown names are skipped and take no position, as in LoadColumnOrderFromDB;
                    ' columns not listed keep their current position.
                    If uGrid.DisplayLayout.Bands(0).Columns.IndexOf(pColumnOrder(i)) >= 0 Then
                        uGrid.DisplayLayout.Bands(0).Columns(pColumnOrder(i)).Header.VisiblePosition = visPos
                        visPos = visPos + 1
                    End If
                End If
            Next

        Catch ex As Exception
            ' Errors are logged and not rethrown, unlike LoadColumnOrderFromDB.
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the overload above, but on the band at pBandIndex, which must exist.
    ''' </summary>
    Public Shared Sub SetColumnOrder(uGrid As Infragistics.Win.UltraWinGrid.UltraGridBase, pBandIndex As Integer, ParamArray pColumnOrder() As String)
        Dim i As Integer

        Try
            Dim visPos As Integer = 0
            For i = pColumnOrder.GetLowerBound(0) To pColumnOrder.GetUpperBound(0)
                'Kill spaces.
                If pColumnOrder(i).Trim <> "" Then
                    If uGrid.DisplayLayout.Bands(pBandIndex).Columns.IndexOf(pColumnOrder(i)) >= 0 Then
                        uGrid.DisplayLayout.Bands(pBandIndex).Columns(pColumnOrder(i)).Header.VisiblePosition = visPos
                        visPos = visPos + 1
                    End If
                End If
            Next

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub


    ''' <summary>
    ''' Metodo che permette di modificare la stringa built-in in lingua Inglese di UltraGrid. 
    ''' Il metodo è una patch e non può essere usato per il multilanguage.
    ''' </summary>
    Public Shared Sub SetupItalianMessageOnUltragrid()
        Try
            Dim r As Infragistics.Shared.ResourceCustomizer
            ' Resources.Customizer is a shared property, so these strings apply to every grid in
            ' the application, not to one instance.
            r = Infragistics.Win.UltraWinGrid.Resources.Customizer

            r.SetCustomizedString("DataErrorCellUpdateDateNotInMinMaxRange", _
                             "Data non valida: la data specificata non è compresa tra i valori massimi e minimi previsti.")
            ' {0} and {1} are placeholders the grid fills in, so they must stay in the translated
            ' text.
            r.SetCustomizedString("DataErrorCellUpdateEmptyValueNotAllowed", _
                             "E' necessario specificare un valore nella colonna {0}.")
            r.SetCustomizedString("DataErrorCellUpdateInvalidDataValue", _
                             "Valore non valido")
            r.SetCustomizedString("DataErrorCellUpdateInvalidDateFormat", _
                             "Formato della data non valido")
            r.SetCustomizedString("DataErrorCellUpdateUnableToConvert", _
                             "Impossibile convertire il dati di tipo '{0}' nel tipo '{1}'")
            r.SetCustomizedString("DataErrorCellUpdateUnableToUpdateValue", _
                             "Impossibile aggiornare il valore: {0}")
            r.SetCustomizedString("DataErrorDeleteRowUnableToDelete", _
                             "Impossibile eliminare la riga: {0}")
            r.SetCustomizedString("DataErrorMessageTitle", _
                             "Errore nei dati")
            r.SetCustomizedString("DataErrorRowAddMessage", _
                             "Impozzibile aggiungere la riga: {0}")
            r.SetCustomizedString("DataErrorRowUpdateUnableToUpdateRow", _
                             "Impossibile aggiornare i dati nella riga: {0}")
            r.SetCustomizedString("ErrMSgEditorValNotValid", _
                             "Il valore nell'editor non è valido.")
            r.SetCustomizedString("Error_Cell_ReadOnly", _
                             "La cella '{0}' è una cella di sola lettura.")
            r.SetCustomizedString("FilterClearButtonToolTip_FilterCell", _
                             "Clicca qui per togliere il filtro impostato su {0}.")
            r.SetCustomizedString("FilterClearButtonToolTip_RowSelector", _
                             "Clicca qui per togliere tutti i filtri impostati.")
            r.SetCustomizedString("FilterDialogAddConditionButtonText", _
                             "&Aggiungi una nuova specifica al filtro")
            r.SetCustomizedString("FilterDialogAndRadio_AccessibleDescription", _
                             "TUTTE le specifiche devono essere rispettate. (logica AND)")
            r.SetCustomizedString("FilterDialogAndRadioText", _
                             "Specifiche in AND")
            r.SetCustomizedString("FilterDialogCancelButtonText", _
                             "Ann&ulla")
            r.SetCustomizedString("FilterDialogDeleteButton_AccessibleDescription", _
                             "Elimina la specifica selezionata.")
            r.SetCustomizedString("FilterDialogDeleteButtonText", _
                             "Elimina Specifica")
            r.SetCustomizedString("FilterDialogOkButtonNoFiltersText", _
                             "&Nessun filtro")
            r.SetCustomizedString("FilterDialogOkButtonText", _
                             "&OK")
            r.SetCustomizedString("FilterDialogOrRadio_AccessibleDescription", _
                             "ALMENO UNA delle specifiche deve essere rispettata. (Logica OR)")
            r.SetCustomizedString("FilterDialogOrRadioText", _
                             "Sspecifiche in OR")
            r.SetCustomizedString("RowFilterDialogBlanksItem", _
                             "(Vuote)")
            r.SetCustomizedString("RowFilterDialogDBNullItem", _
                             "(Nulle)")
            r.SetCustomizedString("RowFilterDialogEmptyTextItem", _
                             "(testo vuoto)")
            r.SetCustomizedString("RowFilterDialogOperandHeaderCaption", _
                             "Tipo di confronto")
            r.SetCustomizedString("RowFilterDialogOperatorHeaderCaption", _
                             "Valore da confrontare")
            r.SetCustomizedString("RowFilterDialogTitlePrefix", _
                             "Inserire la specifica per")
            r.SetCustomizedString("RowFilterDropDown_Operator_Contains", _
                             "Contiene")
            r.SetCustomizedString("RowFilterDropDown_Operator_DoesNotContain", _
                             "Non contiene")
            r.SetCustomizedString("RowFilterDropDown_Operator_DoesNotEndWith", _
                             "Non finisce con")
            r.SetCustomizedString("RowFilterDropDown_Operator_DoesNotMatch", _
                             "Non combacia")
            r.SetCustomizedString("RowFilterDropDown_Operator_DoesNotStartWith", _
                             "Non inizia con")
            r.SetCustomizedString("RowFilterDropDown_Operator_EndsWith", _
                             "Finisce con")
            r.SetCustomizedString("RowFilterDropDown_Operator_Equals", _
                             "=")
            r.SetCustomizedString("RowFilterDropDown_Operator_GreaterThan", _
                             "> (maggiore di)")
            r.SetCustomizedString("RowFilterDropDown_Operator_GreaterThanOrEqualTo", _
                             ">= (maggiore od uguale a)")
            r.SetCustomizedString("RowFilterDropDown_Operator_LessThan", _
                             "< (minore di)")
            r.SetCustomizedString("RowFilterDropDown_Operator_LessThanOrEqualTo", _
                             "<= (minore od uguale a)")
            r.SetCustomizedString("RowFilterDropDown_Operator_Like", _
                             "Così")
            r.SetCustomizedString("RowFilterDropDown_Operator_Match", _
                             "Rispecchia")
            r.SetCustomizedString("RowFilterDropDown_Operator_NotEquals", _
                             "!= (Diverso da)")
            r.SetCustomizedString("RowFilterDropDown_Operator_NotLike", _
                             "Non così")
            r.SetCustomizedString("RowFilterDropDown_Operator_StartsWith", _
                             "Inizia con")
            r.SetCustomizedString("RowFilterDropDownAllItem", _
                             "(Tutto)")
            r.SetCustomizedString("RowFilterDropDownBlanksItem", _
                             "(Vuote)")
            r.SetCustomizedString("RowFilterDropDownCustomItem", _
                             "(Filtro personalizzato)")
            r.SetCustomizedString("RowFilterDropDownEquals", _
                             "Uguale")
            r.SetCustomizedString("RowFilterDropDownGreaterThan", _
                             "Maggiore di")
            r.SetCustomizedString("RowFilterDropDownGreaterThanOrEqualTo", _
                             "Maggiore od uguale a")
            r.SetCustomizedString("RowFilterDropDownLessThan", _
                             "Minore di")
            r.SetCustomizedString("RowFilterDropDownLessThanOrEqualTo", _
                             "Minore od uguale a")
            r.SetCustomizedString("RowFilterDropDownLike", _
                             "Così")
            r.SetCustomizedString("RowFilterDropDownMatch", _
                             "Rispecchia epressione regolare")
            r.SetCustomizedString("RowFilterDropDownNonBlanksItem", _
                             "(Non Vuote)")
            r.SetCustomizedString("RowFilterDropDownNotEquals", _
                             "Diverso da")
            r.SetCustomizedString("RowFilterLogicalOperator_And", _
                             "AND")
            r.SetCustomizedString("RowFilterLogicalOperator_Or", _
                             "OR")
            r.SetCustomizedString("RowFilterPatternCaption", _
                             "Filtro di ricerca non valido")
            r.SetCustomizedString("RowFilterPatternError", _
                             "Errore nella valutazione del filtro di ricerca {0}. Si prega di inserire un filtro di ricerca valido.")
            r.SetCustomizedString("RowFilterPatternException", _
                             "Filtro di ricerca non valido {0}.")
            r.SetCustomizedString("RowFilterRegexError", _
                             "Errore nella valutazione dell'espressione regolare {0}. Si prega di inserire un'espressione regolare valida.")
            r.SetCustomizedString("RowFilterRegexErrorCaption", _
                             "Espressione regolare non valida.")
            r.SetCustomizedString("RowFilterRegexException", _
                             "Espressione regolare non valida {0}.")

        Catch ex As Exception
            ' Errors are logged and not rethrown.
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

End Class
