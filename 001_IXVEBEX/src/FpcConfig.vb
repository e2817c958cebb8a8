Imports System.Data.OleDb

''' <summary>
''' Configurazione della Formazione Professionale Continua: i dati dell'ordine cliente (Z_Ordini,
''' L_OrdineTipi), le opzioni generali e di maschera nella tabella Z_Opzioni (Gruppo, Nome,
''' Descrizione, Valore, ValoreMemo) e le chiavi di avvio nel registro.
''' </summary>
Public Class FpcConfig
    ''' <summary>
    ''' Every enOption setting is stored under this one Gruppo in Z_Opzioni. Form options use groups
    ''' that begin with "Form|" instead, so the two kinds of option never share a group.
    ''' </summary>
    Private Const GruppoOpzioni As String = "Formazione"

    ''' <summary>
    ''' The member's name, through ToString, is the Nome key in Z_Opzioni. Renaming a member
    ''' therefore changes the key, and rows saved under the old name are no longer found.
    ''' </summary>
    Public Enum enOption
        creditiComputabiliDuranteEsenzioneCNDCEC
        minCFPAnnoOver65_ODCEC
        minCFPTriennioOver65_ODCEC
        minCFPAnnoNonEsercitaProfessione_ODCEC
        minCFPTriennioNonEsercitaProfessione_ODCEC
        minCFPAnnoElencoSpeciale_ODCEC
        minCFPTriennioElencoSpeciale_ODCEC
        StampaEstrattoContoPrimaNomePoiCognome
        StampaEstrattoContoMarginUp
        StampaEstrattoContoMarginDown
        StampaEstrattoContoMarginLeft
        StampaEstrattoContoMarginRight
    End Enum

    ''' <summary>
    ''' GetISIKey maps only TipoDiAvvio to a registry value.
    ''' </summary>
    Public Enum IsiKey
        TipoDiAvvio
    End Enum

    '--- dati dell'ordine --------------------------------------------------------------------------
    Public Shared Function GetCodCliente(ByVal conn As OleDbConnection, Optional ByVal pShowErrorMessage As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As String
        ' The query has no WHERE clause, so this method and the other Z_Ordini readers below agree
        ' only while the table holds a single order row.
        Return NullToString(SQLUtils.ExecSqlScalar("SELECT CodOrdine FROM Z_Ordini", conn, "", pTrans, False, pShowErrorMessage))
    End Function

    Public Shared Function GetCodTipoOrdine(ByVal conn As OleDbConnection, Optional ByVal pShowErrorMessage As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As String
        Return NullToString(SQLUtils.ExecSqlScalar("SELECT CodTipoOrdine FROM Z_Ordini", conn, "", pTrans, False, pShowErrorMessage))
    End Function

    Public Shared Function GetComuneCliente(ByVal conn As OleDbConnection, Optional ByVal pShowErrorMessage As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As String
        Return NullToString(SQLUtils.ExecSqlScalar("SELECT ComuneOrdine FROM Z_Ordini", conn, "", pTrans, False, pShowErrorMessage))
    End Function

    ''' <summary>Nome del tipo d'ordine seguito dal comune, come nell'intestazione degli estratti conto.</summary>
    Public Shared Function GetTitoloOrdine(ByVal conn As OleDbConnection, Optional ByVal pShowErrorMessage As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As String
        ' The & operator joins the fields into one text, for example the type name, a space, then
        ' the town. Because of the INNER JOIN, an order whose CodTipoOrdine has no match in
        ' L_OrdineTipi gives no row.
        Return NullToString(SQLUtils.ExecSqlScalar("SELECT L_OrdineTipi.Nome & ' ' & Z_Ordini.ComuneOrdine FROM Z_Ordini INNER JOIN L_OrdineTipi ON Z_Ordini.CodTipoOrdine = L_OrdineTipi.Codice", conn, "", pTrans, False, pShowErrorMessage))
    End Function

    '--- opzioni ------------------------------------------------------------------------------------
    Public Shared Function GetOptionValue(ByVal conn As OleDbConnection, ByVal pOption As enOption, ByVal pDefault As Object, Optional ByVal pShowErrorMessage As Boolean = True) As Object
        ' pDefault is passed to NullToZero as the fallback. It is also the result after any error
        ' inside ReadOption.
        Return ReadOption(conn, GruppoOpzioni, pOption.ToString, "Valore", pDefault, pShowErrorMessage)
    End Function

    ''' <summary>
    ''' The UPDATE in WriteOption sets Descrizione and ValoreMemo as well, so leaving those
    ''' arguments out blanks any text already stored there.
    ''' </summary>
    Public Shared Sub SetOptionValue(ByVal conn As OleDbConnection, ByVal pOption As enOption, ByVal pValore As String, Optional ByVal pDescrizione As String = "", Optional ByVal pValoreMemo As String = "")
        WriteOption(conn, GruppoOpzioni, pOption.ToString, pDescrizione, pValore, pValoreMemo)
    End Sub

    ''' <summary>Opzione di una maschera per un utente (l'uno o l'altro può essere "").</summary>
    Public Shared Function GetFormOptionValue(ByVal conn As OleDbConnection, ByVal pUserName As String, ByVal pFormName As String, ByVal pOptionName As String, ByVal pDefault As Object, Optional ByVal pShowErrorMessage As Boolean = True) As Object
        ' The Gruppo is built from the user and the form, and the value is read from the Valore
        ' column.
        Return ReadOption(conn, FormGroup(pUserName, pFormName), pOptionName, "Valore", pDefault, pShowErrorMessage)
    End Function

    Public Shared Function GetFormOptionMemoValue(ByVal conn As OleDbConnection, ByVal pUserName As String, ByVal pFormName As String, ByVal pOptionName As String, ByVal pDefault As String, Optional ByVal pShowErrorMessage As Boolean = True) As String
        Return CStr(ReadOption(conn, FormGroup(pUserName, pFormName), pOptionName, "ValoreMemo", pDefault, pShowErrorMessage))
    End Function

    Public Shared Sub SetFormOptionMemoValue(ByVal conn As OleDbConnection, ByVal pUserName As String, ByVal pFormName As String, ByVal pOptionName As String, ByVal pValoreMemo As String)
        ' Descrizione and Valore are written as "", so only the memo text survives for this
        ' option.
        WriteOption(conn, FormGroup(pUserName, pFormName), pOptionName, "", "", pValoreMemo)
    End Sub

    '--- registro -----------------------------------------------------------------------------------
    Public Shared Function GetISIKey(ByVal pKey As IsiKey) As String
        Select Case pKey
            ' ISIRegistry.GetISIKey creates the Formazione subkey and an empty executionMode value
            ' when they are missing, so the first run returns "".
            Case IsiKey.TipoDiAvvio : Return ISIRegistry.GetISIKey(ISIRegistry.Chiavi.Formazione, ISIRegistry.vociReg.executionMode)
        End Select
        ' Any key without a case above ends here.
        Return ""
    End Function

    Private Shared Function FormGroup(ByVal pUserName As String, ByVal pFormName As String) As String
        ' For example, user "u1" and form "frmX" give "Form|u1|frmX". An empty user gives
        ' "Form||frmX".
        Return "Form|" & pUserName & "|" & pFormName
    End Function

    Private Shared Function ReadOption(ByVal conn As OleDbConnection, ByVal pGruppo As String, ByVal pNome As String, ByVal pColumn As String, ByVal pDefault As Object, ByVal pShowErrorMessage As Boolean) As Object
        Try
            ' pColumn is spliced into the SQL text, and callers here pass only Valore or
            ' ValoreMemo. Gruppo and Nome are bound to the ? placeholders by position, so the
            ' order of the Add calls must follow the placeholders.
            Using cmd As New OleDbCommand("SELECT " & pColumn & " FROM Z_Opzioni WHERE Gruppo = ? AND Nome = ?", conn)
                cmd.Parameters.AddWithValue("Gruppo", pGruppo)
                cmd.Parameters.AddWithValue("Nome", pNome)
                ' An open connection stays open afterwards, and closing it is left to the caller.
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar gives Nothing when no row matches and DBNull when the column is
                ' empty. Both cases reach NullToZero together with pDefault.
                Return NullToZero(cmd.ExecuteScalar(), pDefault)
            End Using
        Catch ex As Exception
            ' A failure is logged with the group and the name, and a dialog is shown only if
            ' pShowErrorMessage is True. pDefault is then returned, so callers never see the
            ' exception.
            ErrorLog.Log("Errore lettura opzione " & pGruppo & "/" & pNome, ex, False, "", True, pShowErrorMessage)
            Return pDefault
        End Try
    End Function

    Private Shared Sub WriteOption(ByVal conn As OleDbConnection, ByVal pGruppo As String, ByVal pNome As String, ByVal pDescrizione As String, ByVal pValore As String, ByVal pValoreMemo As String)
        ' One array feeds both statements. Its order matches the three SET columns followed by the
        ' two WHERE keys, and the INSERT column list is ordered the same way.
        Dim values As Object() = {pDescrizione, pValore, pValoreMemo, pGruppo, pNome}
        ' A result of 0 from the UPDATE is taken to mean that no row exists for this Gruppo and
        ' Nome, and only then is a row inserted.
        If SQLUtils.ExecSqlCommand("UPDATE Z_Opzioni SET Descrizione = ?, Valore = ?, ValoreMemo = ? WHERE Gruppo = ? AND Nome = ?", conn, 0, Nothing, False, True, Params(values)) = 0 Then
            SQLUtils.ExecSqlCommand("INSERT INTO Z_Opzioni (Descrizione, Valore, ValoreMemo, Gruppo, Nome) VALUES (?, ?, ?, ?, ?)", conn, 0, Nothing, False, True, Params(values))
        End If
    End Sub

    Private Shared Function Params(ByVal values As Object()) As List(Of OleDbParameter)
        ' A fresh list of parameters is built for each statement, because an OleDbParameter cannot
        ' belong to two commands' collections at once. OleDb binds by position, so every parameter
        ' is named "?".
        Return values.Select(Function(v) New OleDbParameter("?", v)).ToList
    End Function
End Class
