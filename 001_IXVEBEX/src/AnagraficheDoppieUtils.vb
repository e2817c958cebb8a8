''' <summary>
''' Supports merging and removing duplicate person records in an Access database over one shared
''' OleDb connection. The constructor runs Init, which takes a snapshot of how many rows each
''' IDPersona has in nine dependent tables, plus a map from fiscal code to IDPersona. IsOrphanRecord
''' and GetIDPersonaByCodFisc answer only from those snapshots. TransfertDataPerson re-points a
''' source person's dependent rows to a destination person, and DeletePerson removes a person with
''' its contact data; both write straight to the database and return a readable report rather than
''' throwing. Neither write refreshes the snapshots, so Init has to be called again before the
''' in-memory answers reflect the changes.
''' </summary>
Public Class AnagraficheDoppieUtils

    ''' <summary>
    ''' Per-table snapshots filled by Init. Each maps an IDPersona to the number of rows that person
    ''' has in the table of the same name, and a person with no rows in a table has no key in it.
    ''' IsOrphanRecord reads all nine of them.
    ''' </summary>
    Private mHtAccrediti As Hashtable
    Private mHtEdizioneIscritti As Hashtable
    Private mHtLezioneDocenti As Hashtable
    Private mHtLezioniPresenze As Hashtable
    Private mHtLezioniPresenzeDettaglio As Hashtable
    Private mHtMasterIscritti As Hashtable
    Private mHtPersoneEsenzioni As Hashtable
    Private mHtServiziIscritti As Hashtable
    Private mHtSpedizioniDestinatariMailFax As Hashtable

    ''' <summary>
    ''' Map from CodiceFiscale to IDPersona built from Persone by Init, read only by
    ''' GetIDPersonaByCodFisc.
    ''' </summary>
    Private mHtCf As Hashtable

    ''' <summary>
    ''' Shared by every query and command in the class. This class never opens, closes or disposes
    ''' it, so the caller owns its lifetime.
    ''' </summary>
    Private mCn As OleDb.OleDbConnection

    Public Sub New(ByVal pConn As OleDb.OleDbConnection)
        mCn = pConn
        ' Init runs inside the constructor and rethrows any failure, so a query that fails here
        ' makes construction itself throw, and no half-filled instance is returned.
        Init()
    End Sub

    ''' <summary>
    ''' Each query builds an IDPersona-to-row-count table. A failing query is logged and the
    ''' error is passed on to the caller. The queries
    ''' use Access SQL syntax.
    ''' </summary>
    Public Sub Init()
        ' All ten tables are rebuilt from scratch on each call, so calling Init again after
        ' TransfertDataPerson or DeletePerson is how the counts catch up with the database. Until
        ' then, every answer reflects the moment of the last call.
        Try
            Dim strSql As String
            'gestisco gli orfani, record non utilizzati su altre tabelle
            '  non devono essere eliminati, potrebbero avere al-tri-dati, indirizzi, ...
            strSql = "SELECT Accrediti.IDPersona, Count(Accrediti.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(Accrediti) GROUP BY Accrediti.IDPersona "
            Dim dtAccrediti As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtAccrediti = DataUtils.DataTable2HashTable(dtAccrediti, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT EdizioneIscritti.IDPersona, Count(EdizioneIscritti.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(EdizioneIscritti) GROUP BY EdizioneIscritti.IDPersona "
            Dim dtEdizioneIscritti As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtEdizioneIscritti = DataUtils.DataTable2HashTable(dtEdizioneIscritti, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT LezioneDocenti.IDPersona, Count(LezioneDocenti.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(LezioneDocenti) GROUP BY LezioneDocenti.IDPersona "
            Dim dtLezioneDocenti As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtLezioneDocenti = DataUtils.DataTable2HashTable(dtLezioneDocenti, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT LezioniPresenze.IDPersona, Count(LezioniPresenze.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(LezioniPresenze) GROUP BY LezioniPresenze.IDPersona "
            Dim dtLezioniPresenze As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtLezioniPresenze = DataUtils.DataTable2HashTable(dtLezioniPresenze, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT LezioniPresenzeDettaglio.IDPersona, Count(LezioniPresenzeDettaglio.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(LezioniPresenzeDettaglio) GROUP BY LezioniPresenzeDettaglio.IDPersona "
            Dim dtLezioniPresenzeDettaglio As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtLezioniPresenzeDettaglio = DataUtils.DataTable2HashTable(dtLezioniPresenzeDettaglio, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT MasterIscritti.IDPersona, Count(MasterIscritti.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(MasterIscritti) GROUP BY MasterIscritti.IDPersona "
            Dim dtMasterIscritti As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtMasterIscritti = DataUtils.DataTable2HashTable(dtMasterIscritti, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT PersoneEsenzioni.IDPersona, Count(PersoneEsenzioni.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(PersoneEsenzioni) GROUP BY PersoneEsenzioni.IDPersona "
            Dim dtPersoneEsenzioni As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtPersoneEsenzioni = DataUtils.DataTable2HashTable(dtPersoneEsenzioni, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT ServiziIscritti.IDPersona, Count(ServiziIscritti.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(ServiziIscritti) GROUP BY ServiziIscritti.IDPersona "
            Dim dtServiziIscritti As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtServiziIscritti = DataUtils.DataTable2HashTable(dtServiziIscritti, "IDPersona", "ConteggioDiIDPersona")

            strSql = "SELECT SpedizioniDestinatariMailFax.IDPersona, Count(SpedizioniDestinatariMailFax.IDPersona) AS ConteggioDiIDPersona" &
                " FROM(SpedizioniDestinatariMailFax) GROUP BY SpedizioniDestinatariMailFax.IDPersona "
            Dim dtSpedizioniDestinatariMailFax As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtSpedizioniDestinatariMailFax = DataUtils.DataTable2HashTable(dtSpedizioniDestinatariMailFax, "IDPersona", "ConteggioDiIDPersona")

            ' Reads every person, not only those that have a fiscal code, so the map is as large
            ' as the Persone table.
            strSql = "SELECT IDPersona, CodiceFiscale FROM Persone"
            Dim dtPersone As DataTable = DataUtils.LoadDataTable(mCn, strSql)
            mHtCf = DataUtils.DataTable2HashTable(dtPersone, "CodiceFiscale", "IDPersona", True)


        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A person counts as orphaned when none of the nine snapshot tables holds a row for them.
    ''' CategorieAppartenenzaPersone and Badges, which TransfertDataPerson also moves, are not among
    ''' the tables counted.
    ''' </summary>
    Public Function IsOrphanRecord(ByVal IDPerson As Integer) As Boolean
        Dim res As Boolean = False
        Dim cont As Integer = 0
        ' A Hashtable lookup yields Nothing for a key that is absent, which here means a person
        ' with no rows in that table; the default of 0 passed to NullToInteger covers that case.
        ' The boxed Integer key matches only when the stored key has the same type.
        cont += ISIVarie.NullToInteger(mHtAccrediti(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtEdizioneIscritti(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtLezioneDocenti(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtLezioniPresenze(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtLezioniPresenzeDettaglio(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtMasterIscritti(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtPersoneEsenzioni(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtServiziIscritti(IDPerson), 0)
        cont += ISIVarie.NullToInteger(mHtSpedizioniDestinatariMailFax(IDPerson), 0)
        ' Example: 2 Accrediti rows and 1 MasterIscritti row give cont = 3, so the result is
        ' False. Only a sum of exactly 0 returns True.
        res = (cont = 0)
        Return res
    End Function

    Public Function GetIDPersonaByCodFisc(ByVal codFisc As String) As Integer
        ' The argument is trimmed and upper-cased before the lookup, so it matches only map keys
        ' stored in that form, and -1 is returned when no key matches. A Nothing argument throws a
        ' NullReferenceException on Trim before any lookup.
        Return ISIVarie.NullToInteger(mHtCf(codFisc.Trim.ToUpper()), -1)
    End Function

    ''' <summary>
    ''' Each table is handled in its own Try block. A failing statement is written into the report
    ''' and the next table is still processed, while updates that already succeeded stay in place,
    ''' because no transaction wraps them. The returned text is the only sign of success or failure.
    ''' </summary>
    Public Function TransfertDataPerson(ByVal IDPersSource As Integer, ByVal IDPersDest As Integer, Optional ByVal alsoBadges As Boolean = False) As String
        Dim sb As New System.Text.StringBuilder
        Dim res As Integer
        Dim i As Integer
        sb.Append("")
        ' Header block of the report, naming both IDs so that reports for several merges can be
        ' concatenated and still read apart.
        sb.Append(vbCrLf & vbCrLf & "--------------------------" & vbCrLf & "Trasferimenti da IDPersona " & IDPersSource.ToString & " a IDPersona " & IDPersDest.ToString & vbCrLf & vbCrLf)

        Try
            ' Unconditional move. Every Accrediti row of the source person is given the
            ' destination ID, and the count returned by ExecSqlCommand is reported as the number
            ' of transfers.
            Dim strSql As String = "UPDATE Accrediti SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Crediti - Accrediti:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Crediti - Accrediti:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try


        Try
            ' S P E C I A L E
            ' Per le edizioni ora non devono esistere doppioni, 
            '   non è implementato il Crediti automatico 
            '   prima di iscrivere ad un master si iscrive necessariamente alla singola edizione
            Dim strSql As String = " UPDATE EdizioneIscritti SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString & " AND " &
                " IDEdizione IN (" &
                " SELECT EdizioneIscritti.IDEdizione " &
                " FROM EdizioneIscritti " &
                " WHERE EdizioneIscritti.IDPersona = " & IDPersDest.ToString &
                "   OR   EdizioneIscritti.IDPersona = " & IDPersSource.ToString &
                " GROUP BY EdizioneIscritti.IDEdizione " &
                " HAVING Count(EdizioneIscritti.IDEdizione) = 1 " &
                " )"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Iscrizioni alle edizioni:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)

            ' sono presenti duplicati per lo stesso id edizione
            strSql = " SELECT 'Data Edizione: ' & [DataInizio] & '   -   Titolo: ' & [TitoloEdizione] AS Descrizione " &
                " FROM (Edizioni INNER JOIN EdizioneIscritti ON Edizioni.IDEdizione = EdizioneIscritti.IDEdizione) INNER JOIN p_EdizioniDataInizio ON EdizioneIscritti.IDEdizione = p_EdizioniDataInizio.IDEdizione " &
                " WHERE  EdizioneIscritti.IDPersona = " & IDPersDest.ToString &
                "   OR   EdizioneIscritti.IDPersona = " & IDPersSource.ToString &
                " GROUP BY Edizioni.TitoloEdizione, p_EdizioniDataInizio.DataInizio, EdizioneIscritti.IDEdizione " &
                " HAVING Count(EdizioneIscritti.IDEdizione)>1 "
            Dim dt As New DataTable
            DataUtils.LoadSchemaAndData(mCn, dt, strSql)
            ' The section heading appears only when at least one such edition exists, and each
            ' line holds the single Descrizione column built in SQL.
            If dt.Rows.Count > 0 Then
                sb.Append("- Iscrizioni DOPPIE alle edizioni: QUESTE ISCRIZIONI VANNO SISTEMATE MANUALMENTE " & vbCrLf & vbCrLf)
                For i = 0 To dt.Rows.Count - 1
                    sb.Append("         " & dt.Rows(i)(0).ToString() & vbCrLf)
                Next
                sb.Append(vbCrLf)
            End If

        Catch ex As Exception
            sb.Append("- Iscrizioni alle edizioni:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try


        Try
            ' The same exactly-one rule as for editions, applied per IDLezione: an attendance
            ' moves only when the destination has no attendance of its own for that lesson.
            Dim strSql As String = "UPDATE LezioniPresenze SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString & " AND " &
                " IDLezione IN (" &
                " SELECT LezioniPresenze.IDLezione " &
                " FROM LezioniPresenze " &
                " WHERE LezioniPresenze.IDPersona = " & IDPersDest.ToString &
                "  OR  LezioniPresenze.IDPersona = " & IDPersSource.ToString &
                " GROUP BY LezioniPresenze.IDLezione " &
                " HAVING Count(LezioniPresenze.IDPersona) = 1 " &
                " )"

            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Presenze alle lezioni:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)

            ' sono presenti duplicati per lo stesso id lezione
            strSql = " SELECT 'Data Lezione: ' & [DataLezione] & '    -    Data Edizione: ' & [DataInizio] & '   -   Titolo Edizione: ' & [TitoloEdizione] AS Espr1 " &
                " FROM ((LezioniPresenze LEFT JOIN Lezioni ON LezioniPresenze.IDLezione = Lezioni.IDLezione) LEFT JOIN Edizioni ON Lezioni.IDEdizione = Edizioni.IDEdizione) LEFT JOIN p_EdizioniDataInizio ON Lezioni.IDEdizione = p_EdizioniDataInizio.IDEdizione " &
                " WHERE LezioniPresenze.IDPersona = " & IDPersDest.ToString &
                "  OR  LezioniPresenze.IDPersona = " & IDPersSource.ToString &
                " GROUP BY 'Data Lezione: ' & [DataLezione] & '    -    Data Edizione: ' & [DataInizio] & '   -   Titolo Edizione: ' & [TitoloEdizione], LezioniPresenze.IDLezione " &
                " HAVING Count(LezioniPresenze.IDLezione) > 1 "
            Dim dt As New DataTable
            DataUtils.LoadSchemaAndData(mCn, dt, strSql)
            If dt.Rows.Count > 0 Then
                sb.Append("- Presenze DOPPIE alle lezioni: QUESTE PRESENZE VANNO SISTEMATE MANUALMENTE " & vbCrLf & vbCrLf)
                For i = 0 To dt.Rows.Count - 1
                    sb.Append("         " & dt.Rows(i)(0).ToString() & vbCrLf)
                Next
                sb.Append(vbCrLf)
            End If

        Catch ex As Exception
            sb.Append("- Presenze alle lezioni:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' The same exactly-one rule, this time keyed by IDLezioneDettaglio. Unlike the two
            ' sections above, the subquery uses unqualified column names because it reads a single
            ' table.
            Dim strSql As String = "UPDATE LezioniPresenzeDettaglio SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString & " AND " &
                " IDLezioneDettaglio IN (" &
                " SELECT IDLezioneDettaglio " &
                " FROM   LezioniPresenzeDettaglio " &
                " WHERE  IDPersona = " & IDPersDest.ToString &
                "  OR  IDPersona = " & IDPersSource.ToString &
                " GROUP BY IDLezioneDettaglio " &
                " HAVING Count(IDPersona) = 1 " &
                " )"

            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Presenze dettaglio sulle lezioni:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)


            ' sono presenti duplicati per lo stesso id lezione dettaglio
            strSql = "   SELECT LezioniPresenzeDettaglio.IDLezioneDettaglio, Lezioni.DataLezione, Edizioni.NumAnno, Edizioni.TitoloEdizione" & vbCrLf &
                "                                                                       FROM (LezioniPresenzeDettaglio INNER JOIN Lezioni ON LezioniPresenzeDettaglio.IDLezione = Lezioni.IDLezione) INNER JOIN Edizioni ON LezioniPresenzeDettaglio.IDEdizione = Edizioni.IDEdizione" & vbCrLf &
                "                                                                       WHERE (((LezioniPresenzeDettaglio.IDPersona)= " & IDPersDest.ToString & "   Or (LezioniPresenzeDettaglio.IDPersona)=" & IDPersSource.ToString & "))" & vbCrLf &
                "                                                                       GROUP BY LezioniPresenzeDettaglio.IDLezioneDettaglio, Lezioni.DataLezione, Edizioni.NumAnno, Edizioni.TitoloEdizione" & vbCrLf &
                "                                                                       HAVING (((Count(LezioniPresenzeDettaglio.[IDPersona]))>1)) "
            Dim dt As New DataTable
            DataUtils.LoadSchemaAndData(mCn, dt, strSql)
            If dt.Rows.Count > 0 Then
                sb.Append("- Presenze-dettaglio DOPPIE alle lezioni: QUESTE PRESENZE-DETTAGLIO VANNO SISTEMATE MANUALMENTE " & vbCrLf & vbCrLf)
                For i = 0 To dt.Rows.Count - 1
                    With dt.Rows(i)
                        sb.Append("         IDLezioneDettaglio: " & ISIVarie.NullToString(.Item("IDLezioneDettaglio"), "") & "    DataLezione:" & ISIVarie.NullToString(.Item("DataLezione"), "") & "    NumAnno:" & ISIVarie.NullToString(.Item("NumAnno"), "") & "    TitoloEdizione:" & ISIVarie.NullToString(.Item("TitoloEdizione"), "") & vbCrLf)
                    End With
                Next
                sb.Append(vbCrLf)
            End If


        Catch ex As Exception
            sb.Append("- Presenze dettaglio alle lezioni:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' From here on, the tables are moved without any duplicate check, so after the update
            ' the destination may hold two rows for the same lesson, master, exemption, service,
            ' mailing or category.
            Dim strSql As String = "UPDATE LezioneDocenti SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Docenze alle lezioni:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Docenze alle lezioni:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            Dim strSql As String = "UPDATE MasterIscritti SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Iscrizioni ai master:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Iscrizioni ai master:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            Dim strSql As String = "UPDATE PersoneEsenzioni SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Esenzioni:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Esenzioni:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            Dim strSql As String = "UPDATE ServiziIscritti SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Iscrizioni ai servizi:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Iscrizioni ai servizi:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            Dim strSql As String = "UPDATE SpedizioniDestinatariMailFax SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Spedizioni Mail - Fax:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Spedizioni Mail - Fax:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' CategorieAppartenenzaPersone is moved here but is not counted by Init, so rows in it
            ' do not stop IsOrphanRecord from returning True.
            Dim strSql As String = "UPDATE CategorieAppartenenzaPersone SET IDPersona = " & IDPersDest.ToString &
                " WHERE IDPersona = " & IDPersSource.ToString
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("- Categoria di appartenenza:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("- Categoria di appartenenza:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        ' Badges move only when the caller passes alsoBadges = True. Otherwise they stay with the
        ' source person, and DeletePerson would later remove them.
        If alsoBadges Then
            Try
                Dim strSql As String = "UPDATE Badges SET IDPersona = " & IDPersDest.ToString &
                    " WHERE IDPersona = " & IDPersSource.ToString
                res = SQLUtils.ExecSqlCommand(strSql, mCn)
                sb.Append("- Badges:" & vbCrLf & res.ToString & " trasferimenti" & vbCrLf & vbCrLf)
            Catch ex As Exception
                sb.Append("- Badges:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
            End Try
        End If

        ' The report is returned even when every section failed, since exceptions were turned into
        ' text rather than rethrown.
        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Removes a person's own data and contact rows, one table per Try block, and reports a row
    ''' count or the exception text for each one. Rows in the nine tables counted by Init and in
    ''' CategorieAppartenenzaPersone are not deleted here.
    ''' </summary>
    Public Function DeletePerson(ByVal IDPerson As Integer) As String
        Dim sb As New System.Text.StringBuilder
        Dim res As Integer
        sb.Append("")
        sb.Append(vbCrLf & vbCrLf & "--------------------------" & "Eliminati i record relativi a IDPersona " & IDPerson.ToString & " dalle seguenti tabelle: " & vbCrLf & vbCrLf)

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM AltriDati WHERE (ID = " & IDPerson.ToString & ")"

            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella AltriDati " & res.ToString & " record." & vbCrLf & vbCrLf)

        Catch ex As Exception
            sb.Append("Tabella AltriDati:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM Badges WHERE (IDPersona = " & IDPerson.ToString & ")"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella Badges " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella Badges:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM EMail WHERE (ID = " & IDPerson.ToString & ")"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella EMail " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella EMail:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM Telefoni WHERE ID IN (SELECT Indirizzi.IDIndirizzo FROM Indirizzi WHERE (ID = " & IDPerson.ToString & "))"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella Telefoni " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella Telefoni:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM Indirizzi WHERE (ID = " & IDPerson.ToString & ")"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella Indirizzi " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella Indirizzi:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM Mailing WHERE (IDPersona = " & IDPerson.ToString & ")"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella Mailing " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella Mailing:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' S P E C I A L E
            Dim strSql As String = "DELETE * FROM PersonaAlbi WHERE (IDPersona = " & IDPerson.ToString & ")"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella PersonaAlbi  " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella PersonaAlbi:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        Try
            ' Persone is deleted last, after the rows that refer to it. If this delete fails, the
            ' error goes into the report, while the contact rows deleted above stay deleted.
            Dim strSql As String = "DELETE * FROM Persone WHERE (IDPersona = " & IDPerson.ToString & ")"
            res = SQLUtils.ExecSqlCommand(strSql, mCn)
            sb.Append("Eliminati da Tabella Persone " & res.ToString & " record." & vbCrLf & vbCrLf)
        Catch ex As Exception
            sb.Append("Tabella Persone:" & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
        End Try

        ' As in TransfertDataPerson, failures come back only as text inside the report, never as
        ' an exception.
        Return sb.ToString()
    End Function

End Class
