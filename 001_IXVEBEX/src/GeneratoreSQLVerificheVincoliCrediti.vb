' Builds the Access-style SQL (IIf, TRANSFORM…PIVOT) that checks accredited credits against a
' group-of-years constraint and its single-year constraints. Approved, non-annulled, enabled
' Accrediti rows are grouped per person and year, capped per special training type, padded with
' zero rows for every constraint year, adjusted for exemptions (including ones spread back over
' earlier years) and compared with each year's minimums. The per-year results are then summed per
' person and checked against the group minimums. Each stage is embedded as a derived table in the
' next, so the strings must be built in this order. The last step returns either flat rows for
' printing or a crosstab pivoted on the year label.
Imports IXVEBEX.DataUtils
Imports System.Data.OleDb

''' <summary>
''' Both members are Shared and keep no state, so each call rebuilds every query string from its own
''' arguments.
''' </summary>
Public Class GeneratoreSQLVerificheVincoliCrediti

    ''' <summary>
    ''' IDVincoloGruppoAnni selects the group constraint and its single-year rows and is
    ''' concatenated into the SQL as an integer. An ID with no single-year rows gives an empty
    ''' person-year grid, so the query returns no rows. IDPersona at its default of -1, or any
    ''' negative value, includes every person; 0 or above limits both the credits and the grid to
    ''' that person. VerificaSoloSingoliAnni leaves out the three-year rows, and GetQueryForPrint
    ''' chooses flat rows over the pivot.
    ''' </summary>
    Public Shared Function MakeQueryControlliTriennio(ByVal IDVincoloGruppoAnni As Integer, ByVal VerificaSoloSingoliAnni As Boolean, ByVal GetQueryForPrint As Boolean, _
                                                   Optional ByVal IDPersona As Integer = -1, Optional ByVal DBConn As OleDbConnection = Nothing) As String
        ' Both constraint queries filter on IDVincoloGruppoAnni. The group query LEFT JOINs the
        ' single-year rows and counts them, so a group with no single-year rows still appears with
        ' NumeroVincoliSingoloAnno = 0. Its filter sits in HAVING, after the grouping. The
        ' single-year query renames NumMinCreditiTeorici to NumCrediti, the theoretical yearly
        ' amount. Later steps subtract exemptions from NumCrediti and scale the yearly minimums
        ' from it.
        Try

            ' RecordsetStr receives whichever query the flags select at the end. The first credit
            ' query keeps Accrediti rows that have an event date and an approval date, are not
            ' annulled, and have flgDisabilitato False or Null. It groups them by person, event
            ' year and special training type. The sum is split on flgCreditiSpecifici into
            ' Cred1_Normali (False) and Cred1_MatObblig (anything else, Null included), so each
            ' row's credits land in exactly one of the two. Rows with no matching special type
            ' group under a Null IDEvFormParticolare.
            Dim RecordsetStr As String

            ' VincoliGruppoAnni
            Dim SQLSelVincoloGruppoAnni = " SELECT " & _
        "         LM_VincoliGruppoAnni.IDVincolo, " & _
        "         LM_VincoliGruppoAnni.DescrizioneVincolo AS DescrizioneVinc, " & _
        "         LM_VincoliGruppoAnni.NumMinCrediti, " & _
        "         LM_VincoliGruppoAnni.NumMinCreditiObl, " & _
        "         Count(LM_VincoliSingoloAnno.IDVincolo) AS NumeroVincoliSingoloAnno " & _
        " FROM LM_VincoliGruppoAnni " & _
        " LEFT JOIN " & _
        "         LM_VincoliSingoloAnno " & _
        "         ON LM_VincoliGruppoAnni.IDVincolo = LM_VincoliSingoloAnno.IDVincoloGruppoAnni " & _
        " GROUP BY LM_VincoliGruppoAnni.IDVincolo, " & _
        "         LM_VincoliGruppoAnni.DescrizioneVincolo, " & _
        "         LM_VincoliGruppoAnni.NumMinCrediti, " & _
        "         LM_VincoliGruppoAnni.NumMinCreditiObl " & _
        " HAVING LM_VincoliGruppoAnni.IDVincolo = " & IDVincoloGruppoAnni.ToString & " "

            ' ' Annidate
            Dim SqlsVincoliSingoloAnno = " SELECT " & _
        "         LM_VincoliSingoloAnno.Anno, " & _
        "         LM_VincoliSingoloAnno.NumMinCreditiTeorici AS NumCrediti, " & _
        "         LM_VincoliSingoloAnno.NumMinCrediti, " & _
        "         LM_VincoliSingoloAnno.NumMinCreditiObl, " & _
        "         LM_VincoliSingoloAnno.IDVincoloGruppoAnni " & _
        " FROM LM_VincoliSingoloAnno " & _
        " WHERE LM_VincoliSingoloAnno.IDVincoloGruppoAnni = " & IDVincoloGruppoAnni.ToString & " "

            ' ' Crediti Raggruppati x FormParticolare

            Dim SQLSqlCred1_CreditiPersona = " SELECT " & _
         "         Accrediti.IDPersona, " & _
         "         Year([DataEvento]) AS AnnoCredito, " & _
         "         L_EvFormParticolari.IDEvFormParticolare, " & _
         "         Sum(Accrediti.NumCrediti) AS CreditiTotali, " & _
         "         Sum(IIf([flgCreditiSpecifici]=False,accrediti.NumCrediti,0)) AS Cred1_Normali, " & _
         "         Sum(IIf([flgCreditiSpecifici]=False,0,accrediti.NumCrediti)) AS Cred1_MatObblig " & _
         " FROM Accrediti " & _
         " LEFT JOIN " & _
         "         L_EvFormParticolari  " & _
         "         ON Accrediti.IDEvFormParticolare = L_EvFormParticolari.IDEvFormParticolare " & _
         " WHERE ( (Not Accrediti.DataEvento Is Null) " & _
         "       AND  " & _
         "         ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato Is Null ))  " & _
         "         AND  " & _
         "         (Accrediti.flgAnnullato = False)      " & _
         "          ) " & CStr(IIf(IDPersona > -1, "  AND  IDPersona = " & IDPersona.ToString & " ", " ")) & _
         " GROUP BY Accrediti.IDPersona, " & _
         "         Year([DataEvento]), " & _
         "         L_EvFormParticolari.IDEvFormParticolare "

            ' Applies the per-type cap. When the group matched an L_EvFormParticolari row,
            ' CreditiComputabili is CreditiTotali limited to MaxCrediti*10; when
            ' IDEvFormParticolare is Null, every credit counts. For example, CreditiTotali 80 with
            ' MaxCrediti 5 gives min(80, 50) = 50, while 40 stays 40. The factor 10 pairs with the
            ' /10 applied later, when amounts are brought to the scale of the constraint tables.
            ' The cap works on each person-year-type group separately and never across years.
            Dim SQLSqlCred2_CreditiComputabili = " SELECT " & _
         "         [_QVCred01-CreditiPerTipologia].IDPersona, " & _
         "         [_QVCred01-CreditiPerTipologia].AnnoCredito, " & _
         "         [_QVCred01-CreditiPerTipologia].IDEvFormParticolare, " & _
         "         [_QVCred01-CreditiPerTipologia].CreditiTotali, " & _
         "         IIf(L_EvFormParticolari.IDEvFormParticolare Is Null,[CreditiTotali],IIf([CreditiTotali]>([MaxCrediti]*10),([MaxCrediti]*10),[CreditiTotali])) AS CreditiComputabili, " & _
         "         [_QVCred01-CreditiPerTipologia].Cred1_Normali, " & _
         "         [_QVCred01-CreditiPerTipologia].Cred1_MatObblig " & _
         " FROM (" & SQLSqlCred1_CreditiPersona & ") AS [_QVCred01-CreditiPerTipologia] " & _
         " LEFT JOIN " & _
         "         L_EvFormParticolari " & _
         "         ON [_QVCred01-CreditiPerTipologia].IDEvFormParticolare = L_EvFormParticolari.IDEvFormParticolare "

            ' Collapses the types into one row per person and event year, summing total,
            ' computable, normal and specific credits. The next step builds a grid of every person
            ' and every constraint year: Persone is cross-joined with the single-year rows, since
            ' both are listed in FROM with no join condition. This result is then RIGHT JOINed
            ' onto that grid, and missing sums are replaced with 0. A person with credits in only
            ' one of three constraint years still gets three rows, two of them zero. Credit years
            ' outside the constraint have no grid row and drop out.
            Dim SQLSqlCred3_1_CreditiTotaliPerAnno = " SELECT " & _
         "         [_QVCred02-CreditiComputabili].IDPersona, " & _
         "         [_QVCred02-CreditiComputabili].AnnoCredito, " & _
         "         Sum([_QVCred02-CreditiComputabili].CreditiTotali) AS TTCreditiTotali, " & _
         "         Sum([_QVCred02-CreditiComputabili].CreditiComputabili) AS TTCreditiComputabili, " & _
         "         Sum([_QVCred02-CreditiComputabili].Cred1_Normali) AS TTCred1_Normali, " & _
         "         Sum([_QVCred02-CreditiComputabili].Cred1_MatObblig) AS TTCred1_MatObblig " & _
         " FROM (" & SQLSqlCred2_CreditiComputabili & ") AS [_QVCred02-CreditiComputabili] " & _
         " GROUP BY [_QVCred02-CreditiComputabili].IDPersona, " & _
         "         [_QVCred02-CreditiComputabili].AnnoCredito "

            ' ==========================================
            ' Aggiunta di Anni alle Persone anche quelli senza crediti (faccio RIGHT JOIN con la tab qui sotto)
            ' ==========================================
            Dim SQLSelPersoneAnni = " SELECT Persone.IDPersona, " & _
                                    " [_QVVinc01-VincoliAnniSingoli].Anno " & _
                                    " FROM Persone, " & _
                                    "(" & SqlsVincoliSingoloAnno & ") AS [_QVVinc01-VincoliAnniSingoli] " & _
                                    CStr(IIf(IDPersona > -1, " WHERE  IDPersona = " & IDPersona.ToString & " ", " "))
            ' ==========================================

            Dim SQLSqlCred3_2_CreditiTotaliPerAnnoTutti = " SELECT " & _
         "         [_QVCred03_2-PersoneAnniTutti].IDPersona, " & _
         "         [_QVCred03_2-PersoneAnniTutti].Anno, " & _
         "         IIF([_QVCred03_1-CreditiTotaliPerAnno].TTCreditiTotali is null, 0, [_QVCred03_1-CreditiTotaliPerAnno].TTCreditiTotali) AS TCreditiTotali, " & _
         "         IIF([_QVCred03_1-CreditiTotaliPerAnno].TTCreditiComputabili is null, 0, [_QVCred03_1-CreditiTotaliPerAnno].TTCreditiComputabili) AS TCreditiComputabili, " & _
         "         IIF([_QVCred03_1-CreditiTotaliPerAnno].TTCred1_Normali is null, 0, [_QVCred03_1-CreditiTotaliPerAnno].TTCred1_Normali) AS TCred1_Normali, " & _
         "         IIF([_QVCred03_1-CreditiTotaliPerAnno].TTCred1_MatObblig is null, 0, [_QVCred03_1-CreditiTotaliPerAnno].TTCred1_MatObblig) AS TCred1_MatObblig " & _
         " FROM (" & SQLSqlCred3_1_CreditiTotaliPerAnno & ") AS [_QVCred03_1-CreditiTotaliPerAnno] " & _
         " RIGHT JOIN " & _
         "         (" & SQLSelPersoneAnni & ") AS [_QVCred03_2-PersoneAnniTutti] " & _
         "         ON ([_QVCred03_1-CreditiTotaliPerAnno].AnnoCredito = [_QVCred03_2-PersoneAnniTutti].Anno) " & _
         "         AND ([_QVCred03_1-CreditiTotaliPerAnno].IDPersona = [_QVCred03_2-PersoneAnniTutti].IDPersona) "

            ' Attaches the exemption the person has for that same year. Esentato is True only when
            ' a PersoneEsenzioni row matched; otherwise CreditiEsentati stays Null and is turned
            ' into 0 later. Rows whose IDEsenzione is 6 are flagged EsenzionePrimoAnno and carry
            ' AnnoEsenzione in AnnoEsenzionePrimoAnno; all other rows carry 0, which lets later
            ' sums and maxima recover that year. Two exemption rows for the same person and year
            ' yield two rows for that year.
            Dim SQLSqlCred4_1_CreditiTotaliPerAnnoConEsenzioni = " SELECT " & _
         "         [_QVCred03_3-CreditiTotaliPerAnnoTutti].IDPersona, " & _
         "         [_QVCred03_3-CreditiTotaliPerAnnoTutti].Anno AS AnnoCredito, " & _
         "         IIF(PersoneEsenzioni.IDPersona is null, False, True) AS Esentato, " & _
         "         PersoneEsenzioni.NumCreditiEsentati AS CreditiEsentati, " & _
         "         ([IDEsenzione]=6) AS EsenzionePrimoAnno, " & _
         "         IIf([EsenzionePrimoAnno],[AnnoEsenzione],0) AS AnnoEsenzionePrimoAnno, " & _
         "         [_QVCred03_3-CreditiTotaliPerAnnoTutti].TCreditiTotali, " & _
         "         [_QVCred03_3-CreditiTotaliPerAnnoTutti].TCreditiComputabili, " & _
         "         [_QVCred03_3-CreditiTotaliPerAnnoTutti].TCred1_Normali, " & _
         "         [_QVCred03_3-CreditiTotaliPerAnnoTutti].TCred1_MatObblig " & _
         " FROM (" & SQLSqlCred3_2_CreditiTotaliPerAnnoTutti & ") AS [_QVCred03_3-CreditiTotaliPerAnnoTutti] " & _
         " LEFT JOIN " & _
         "         PersoneEsenzioni " & _
         "         ON ([_QVCred03_3-CreditiTotaliPerAnnoTutti].Anno = PersoneEsenzioni.AnnoEsenzione) " & _
         "         AND ([_QVCred03_3-CreditiTotaliPerAnnoTutti].IDPersona = PersoneEsenzioni.IDPersona) "

            ' Esenzioni avute Nei Precedenti Anni, ma virtuali, perché portati fuori corso e trasformati in esenzione via lavoro
            ' L'anno di questa esenzione non è indicato, viene considerata come se i crediti fossero stati dati a tutti gli anni prima
            Dim SqlCred4_2_EsenzioniAirtualiPerAnniPrecedentiAlPrimoDiscrizione = " SELECT " & _
                 "         PersoneEsenzioni.IDPersona, " & _
                 "         [SqlCred3_2_PersoneAnniTutti].Anno, " & _
                 "         PersoneEsenzioni.NumCreditiEsentati As CreditiEsentatiVirtualiPerAnniPrecedentiQuelloDiscrizione " & _
                 " FROM (" & SQLSelPersoneAnni & ") AS [SqlCred3_2_PersoneAnniTutti] INNER JOIN PersoneEsenzioni ON ([SqlCred3_2_PersoneAnniTutti].IDPersona = PersoneEsenzioni.IDPersona) AND ([SqlCred3_2_PersoneAnniTutti].Anno < PersoneEsenzioni.AnnoEsenzione) " & _
                 " WHERE PersoneEsenzioni.IDEsenzione = 6 "

            ' The virtual-exemption query above pairs each exemption with IDEsenzione 6 with every
            ' constraint year strictly before its AnnoEsenzione, repeating the full
            ' NumCreditiEsentati on each. With constraint years Y1 < Y2 < Y3 and such an exemption
            ' in Y3, Y1 and Y2 each get the amount and Y3 gets none. This select left-joins those
            ' amounts onto the per-year rows, leaving Null where none apply. It renames
            ' TCreditiComputabili to TTTCreditiComputabili so the next step can reuse the name for
            ' a value forced to 0 under a complete exemption.
            Dim SQLSqlCred4_3_CreditiTotaliPerAnnoConEsenzioniVirtuali = " SELECT " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].IDPersona, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].AnnoCredito, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].Esentato, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].CreditiEsentati, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].EsenzionePrimoAnno, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].AnnoEsenzionePrimoAnno, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].TCreditiTotali, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].TCreditiComputabili AS TTTCreditiComputabili, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].TCred1_Normali, " & _
                 "         [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].TCred1_MatObblig, " & _
                 "         [SqlCred4_2_EsenzioniAirtualiPerAnniPrecedentiAlPrimoDiscrizione].CreditiEsentatiVirtualiPerAnniPrecedentiQuelloDiscrizione " & _
                 " FROM (" & SQLSqlCred4_1_CreditiTotaliPerAnnoConEsenzioni & ") AS [SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni] " & _
                 " LEFT JOIN " & _
                 "         (" & SqlCred4_2_EsenzioniAirtualiPerAnniPrecedentiAlPrimoDiscrizione & ") AS [SqlCred4_2_EsenzioniAirtualiPerAnniPrecedentiAlPrimoDiscrizione] " & _
                 "         ON ([SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].IDPersona = [SqlCred4_2_EsenzioniAirtualiPerAnniPrecedentiAlPrimoDiscrizione].IDPersona) " & _
                 "         AND ([SqlCred4_1_CreditiTotaliPerAnnoConEsenzioni].AnnoCredito = [SqlCred4_2_EsenzioniAirtualiPerAnniPrecedentiAlPrimoDiscrizione].Anno) "

            ' Per-year check, joined to the year's constraint on Anno. The net theoretical amount
            ' is NumCrediti minus real and virtual exempt credits, floored at 0, and the minimum
            ' and specific shares scale with it. Shortfalls are measured against those shares
            ' times 10 and floored at 0. Example: NumCrediti 20, NumMinCrediti 15,
            ' NumMinCreditiObl 3, CredEsent 5 gives net 15, minimum 11.25 and specific 2.25. With
            ' 100 computable and 30 specific credits, the shortfalls are 12.5 and 0, the general
            ' shortfall is 12.5, and the year fails. A complete exemption makes all three OK flags
            ' True.
            Dim SQLSqlCred5_CreditiTotaliPerAnnoConEsenzioniOK = " SELECT " & _
                "         [_QVVinc01-VincoliAnniSingoli].IDVincoloGruppoAnni, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].IDPersona, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].AnnoCredito, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].Esentato, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].EsenzionePrimoAnno, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].AnnoEsenzionePrimoAnno, " & _
                "         IIf([CreditiEsentati] Is Null,0,[CreditiEsentati]) AS CredEsent, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].TCreditiTotali, " & _
                "         IIF([EsenzioneCompleta], 0 , [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].TTTCreditiComputabili) AS TCreditiComputabili, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].TCred1_Normali, " & _
                "         [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].TCred1_MatObblig, " & _
                "         IIf([SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].CreditiEsentatiVirtualiPerAnniPrecedentiQuelloDiscrizione is null, 0, [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].CreditiEsentatiVirtualiPerAnniPrecedentiQuelloDiscrizione)  AS CredEsentVirtuali, " & _
                "         IIf((([CredEsent]=[NumCrediti])  AND  ([CredEsent]>0)   OR   ([CredEsentVirtuali]=[NumCrediti])  AND  ([CredEsentVirtuali]>0)),True,False) AS EsenzioneCompleta, " & _
                "         IIf(([CredEsent]<[NumCrediti])  AND  ([CredEsent]>0),True,False) AS EsenzioneParziale, " & _
                "         IIf([NumCrediti] - ([CredEsent] + [CredEsentVirtuali])>0,[NumCrediti] - ([CredEsent] + [CredEsentVirtuali]),0) AS CreditiTeoriciAnnuiAnettoEsenzioni, " & _
                "         [CreditiTeoriciAnnuiAnettoEsenzioni]*(IIf([NumMinCrediti]<>[NumCrediti],[NumMinCrediti]/[NumCrediti],1)) AS CreditiMiminiAnnuiAnettoEsenzioni, " & _
                "         IIF(NumCrediti<>0,([NumMinCreditiObl]*CreditiTeoriciAnnuiAnettoEsenzioni)/NumCrediti,NumMinCreditiObl) AS CreditiObbligatoriAnnuiAnettoEsenzioni, " & _
                "         IIF( [TCreditiComputabili] < ([CreditiMiminiAnnuiAnettoEsenzioni]*10), ([CreditiMiminiAnnuiAnettoEsenzioni]*10) - [TCreditiComputabili] , 0) AS CreditiComputabiliMancantiRispettoAlVincolo, " & _
                "         IIF( [TCred1_MatObblig] < ([CreditiObbligatoriAnnuiAnettoEsenzioni]*10), ([CreditiObbligatoriAnnuiAnettoEsenzioni]*10) - [TCred1_MatObblig] , 0) AS CreditiObbligatoriMancantiRispettoAlVincolo, " & _
                "         IIF( [CreditiComputabiliMancantiRispettoAlVincolo] > [CreditiObbligatoriMancantiRispettoAlVincolo] , [CreditiComputabiliMancantiRispettoAlVincolo] , [CreditiObbligatoriMancantiRispettoAlVincolo] ) As CreditiMancantiRispettoAlVincoloInGenerale, " & _
                "         ([EsenzioneCompleta]  OR  ([TCreditiComputabili]>=([CreditiMiminiAnnuiAnettoEsenzioni]*10))) AS OkVincoloCreditiComputabili, " & _
                "         ([EsenzioneCompleta]  OR  ([TCred1_MatObblig]>=([CreditiObbligatoriAnnuiAnettoEsenzioni]*10))) AS OkVincoloCreditiObbligatori, " & _
                "         ([EsenzioneCompleta]  OR  ([OkVincoloCreditiComputabili]  AND  [OkVincoloCreditiObbligatori])) AS OkVincoloAnno " & _
                " FROM (" & SQLSqlCred4_3_CreditiTotaliPerAnnoConEsenzioniVirtuali & ") AS [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK] " & _
                " INNER JOIN " & _
                "         (" & SqlsVincoliSingoloAnno & ") AS [_QVVinc01-VincoliAnniSingoli] " & _
                "         ON [SqlCred5_CreditiTotaliPerAnnoConEsenzioniOK].AnnoCredito = [_QVVinc01-VincoliAnniSingoli].Anno "

            ' Vincoli 3-Annidate - Calcolo Creditidi Dettaglio
            Dim SQL_QVCredVinc01_CreditiCaonDatiVincoliSingoloAnno = " SELECT " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].IDVincoloGruppoAnni, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].IDPersona, " & _
    "         ' ' & CStr([AnnoCredito]) AS AnnoCreditoStr, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].Esentato, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].EsenzionePrimoAnno, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].AnnoEsenzionePrimoAnno, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CredEsent, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CredEsentVirtuali, " & _
    "         [TCreditiTotali]/10 AS CreditiTotali, " & _
    "         [TCreditiComputabili]/10 AS CreditiComputabili, " & _
    "         [TCred1_Normali]/10 AS Crediti1Normali, " & _
    "         [TCred1_MatObblig]/10 AS Crediti1MaterieObbligatorie, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].EsenzioneCompleta, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].EsenzioneParziale, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CreditiMiminiAnnuiAnettoEsenzioni, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CreditiObbligatoriAnnuiAnettoEsenzioni, " & _
    "         IIF([EsenzioneCompleta], 0, [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CreditiComputabiliMancantiRispettoAlVincolo/10.0) AS CredCompMancantiRispettoAlVincolo, " & _
    "         IIF([EsenzioneCompleta], 0, [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CreditiObbligatoriMancantiRispettoAlVincolo/10.0) AS CredObblMancantiRispettoAlVincolo, " & _
    "         IIF([EsenzioneCompleta], 0, [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].CreditiMancantiRispettoAlVincoloInGenerale/10.0) AS CredMancantiRispettoAlVincoloInGenerale, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].OkVincoloCreditiComputabili, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].OkVincoloCreditiObbligatori, " & _
    "         [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno].OkVincoloAnno " & _
    " FROM (" & SQLSqlCred5_CreditiTotaliPerAnnoConEsenzioniOK & ") AS [_QVCredVinc01-CreditiCaonDatiVincoliSingoloAnno] "

            ' The select above divides every credit amount and shortfall by 10, forcing shortfalls
            ' to 0 under a complete exemption. It also turns the year into AnnoCreditoStr, a
            ' string with a leading space that serves as sort key and pivot column label. This
            ' select reshapes those rows into the per-year layout shared with the three-year rows
            ' of the final UNION ALL. Constant 0 and False fill the columns that only three-year
            ' rows carry, AnnoEsenzionePerPrimoAnnoIscrizione is fixed at 0, and rows are ordered
            ' by constraint, person and year label.
            Dim SQL_QVCredVinc02_VincoliCalcolatiSuSingoloAnno = " SELECT " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDVincoloGruppoAnni, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDPersona, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].Esentato, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].AnnoCreditoStr, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].EsenzionePrimoAnno AS EsenzionePrimoAnnoIscrizione, " & _
                    "         0 AS AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredEsent, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredEsentVirtuali, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CreditiTotali, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CreditiComputabili, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].Crediti1Normali, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].Crediti1MaterieObbligatorie, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].EsenzioneCompleta, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredMancantiRispettoAlVincoloInGenerale As CredMancantiRispettoAlVincoloSingoloAnnoInGenerale, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredObblMancantiRispettoAlVincolo As CredObblMancantiRispettoAlVincoloSingoloAnno, " & _
                    "         0 As CredMancantiRispettoAlTriennioInGenerale, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].OkVincoloCreditiComputabili AS CreditiComputabiliOk, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].OkVincoloCreditiObbligatori AS CreditiObbligatoriOk, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].OkVincoloAnno AS VincoloRigaOk, " & _
                    "         False AS TriennioOk " & _
                    " FROM (" & SQL_QVCredVinc01_CreditiCaonDatiVincoliSingoloAnno & ") AS [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno] " & _
                    " ORDER BY [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDVincoloGruppoAnni, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDPersona, " & _
                    "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].AnnoCreditoStr "

            ' Vincoli 3-Annuali
            Dim SqlsVincolo3Anni1 = " SELECT " & _
                     "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDVincoloGruppoAnni, " & _
                     "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDPersona, " & _
                     "         IIf(Sum(IIf([EsenzionePrimoAnno],1,0))>0,True,False) AS EsenzionePrimoAnnoIscrizione, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].AnnoEsenzionePrimoAnno) AS AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredEsent) AS CredEsent, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredEsentVirtuali) AS CredEsentVirtuali, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CreditiTotali) AS CreditiTotali, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CreditiComputabili) AS CreditiComputabili, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].Crediti1Normali) AS Crediti1Normali, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].Crediti1MaterieObbligatorie) AS Crediti1MaterieObbligatorie, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredCompMancantiRispettoAlVincolo) AS CredCompMancantiRispettoAlVincolo, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredObblMancantiRispettoAlVincolo) AS CredObblMancantiRispettoAlVincolo, " & _
                     "         Sum([_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].CredMancantiRispettoAlVincoloInGenerale) AS CredMancantiRispettoAlVincoliSingoliAnniInGenerale, " & _
                     "         Sum(IIf([EsenzioneCompleta],1,0)) AS ConteggioEsenzioniComplete, " & _
                     "         Sum(IIf([OkVincoloAnno],1,0)) AS ConteggioVincoliOKsuSingoloAnno " & _
                     " FROM (" & SQL_QVCredVinc01_CreditiCaonDatiVincoliSingoloAnno & ") AS [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno] " & _
                     " GROUP BY [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDVincoloGruppoAnni, " & _
                     "         [_QVCredVinc02-VincoliCalcolatiSuSingoloAnno].IDPersona "

            ' The aggregate above sums each person's per-year rows for the constraint.
            ' EsenzionePrimoAnnoIscrizione is True if any year carries the flag, and
            ' AnnoEsenzionePrimoAnno sums to the flagged year because every other year adds 0. Two
            ' counters record complete exemptions and passed years. This select joins those sums
            ' to the group constraint. EsenzioneTotaleGruppo requires the count of complete
            ' exemptions to equal NumeroVincoliSingoloAnno. The specific minimum NumMinCreditiObl
            ' is compared without deducting exemptions. OKTUTTO requires either a total exemption,
            ' or every year passed together with both group minimums met.
            Dim SqlsVincolo3Anni2 = " SELECT " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].IDVincoloGruppoAnni, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].IDPersona, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].EsenzionePrimoAnnoIscrizione, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                     "         [_QVVinc02-VincoliTrienni].DescrizioneVinc, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CredEsent, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CredEsentVirtuali, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CreditiTotali, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CreditiComputabili, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].Crediti1Normali, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].Crediti1MaterieObbligatorie, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].ConteggioEsenzioniComplete, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].ConteggioVincoliOKsuSingoloAnno, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CredCompMancantiRispettoAlVincolo, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CredObblMancantiRispettoAlVincolo, " & _
                     "         [_QVCredVinc11-SommePerVincoliTriennio].CredMancantiRispettoAlVincoliSingoliAnniInGenerale, " & _
                     "         [_QVVinc02-VincoliTrienni].NumMinCrediti, " & _
                     "         [_QVVinc02-VincoliTrienni].NumMinCreditiObl, " & _
                     "         [_QVVinc02-VincoliTrienni].NumeroVincoliSingoloAnno, " & _
                     "         IIF([NumMinCrediti] - ([CredEsent]+[CredEsentVirtuali])>0, [NumMinCrediti] - ([CredEsent]+[CredEsentVirtuali]),0) As NumMinCreditiComputabiliTriennio, " & _
                     "         IIF( [NumMinCreditiComputabiliTriennio] > [CreditiComputabili] , [NumMinCreditiComputabiliTriennio] - [CreditiComputabili], 0 ) As CredCompMancantiRispettoAlVincoloTriennio, " & _
                     "         IIF( [CredCompMancantiRispettoAlVincoloTriennio] > [CredMancantiRispettoAlVincoliSingoliAnniInGenerale] , [CredCompMancantiRispettoAlVincoloTriennio], [CredMancantiRispettoAlVincoliSingoliAnniInGenerale] ) As CreditiMancantiRispettoAlTriennioInGenerale, " & _
                     "         ([ConteggioEsenzioniComplete]=[NumeroVincoliSingoloAnno]) AS EsenzioneTotaleGruppo, " & _
                     "         ([EsenzioneTotaleGruppo]  OR  ([CreditiComputabili]>=([NumMinCrediti]-([CredEsent]+[CredEsentVirtuali])))) AS OkVincoloCreditiComputabiliGruppo, " & _
                     "         ([EsenzioneTotaleGruppo]  OR  ([Crediti1MaterieObbligatorie]>=[NumMinCreditiObl])) AS OkVincoloCreditiObbligatoriGruppo, " & _
                     "         ([EsenzioneTotaleGruppo]  OR  ([OkVincoloCreditiComputabiliGruppo]  AND  [OkVincoloCreditiObbligatoriGruppo])) AS OkVincoloGruppo, " & _
                     "         ([NumeroVincoliSingoloAnno]=[ConteggioVincoliOKsuSingoloAnno]) AS OkTuttiVincoliSingoloAnno, " & _
                     "         ([EsenzioneTotaleGruppo]  OR  ([OkTuttiVincoliSingoloAnno]  AND  [OkVincoloGruppo])) AS OKTUTTO " & _
                     " FROM (" & SqlsVincolo3Anni1 & ") AS [_QVCredVinc11-SommePerVincoliTriennio]  " & _
                     " INNER JOIN " & _
                     "         (" & SQLSelVincoloGruppoAnni & ") AS [_QVVinc02-VincoliTrienni] " & _
                     "         ON [_QVCredVinc11-SommePerVincoliTriennio].IDVincoloGruppoAnni = [_QVVinc02-VincoliTrienni].IDVincolo "

            ' Example of the group check above: NumMinCrediti 60, CredEsent 10 and no virtual
            ' credits require 50 computable credits. With CreditiComputabili 45, the three-year
            ' shortfall is 5; if the summed single-year shortfalls are 7, the general shortfall is
            ' max(5, 7) = 7. This final three-year select forces both shortfalls to 0 under a
            ' total group exemption. It puts 0 in the single-year shortfall column so its columns
            ' line up with the per-year rows.
            Dim SqlsVincolo3Anni = " SELECT " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].IDVincoloGruppoAnni, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].IDPersona, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].EsenzioneTotaleGruppo, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].DescrizioneVinc, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].EsenzionePrimoAnnoIscrizione, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].CredEsent, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].CredEsentVirtuali, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].CreditiTotali, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].CreditiComputabili, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].Crediti1Normali, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].Crediti1MaterieObbligatorie, " & _
                    "         0 AS CredMancantiRispettoAlVincoloSingoloAnnoInGenerale, " & _
                    "         IIF([EsenzioneTotaleGruppo], 0, [_QVCredVinc12-VerificaVincoliTriennio].CreditiMancantiRispettoAlTriennioInGenerale) AS CredMancantiRispettoAlTriennioInGenerale, " & _
                    "         IIF([EsenzioneTotaleGruppo], 0, [_QVCredVinc12-VerificaVincoliTriennio].CredObblMancantiRispettoAlVincolo) AS CredObblMancantiRispettoAlTriennio, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].OkVincoloCreditiComputabiliGruppo AS CreditiComputabiliGruppoOk, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].OkVincoloCreditiObbligatoriGruppo AS CreditiObbligatoriGruppoOk, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].OkVincoloGruppo, " & _
                    "         [_QVCredVinc12-VerificaVincoliTriennio].OKTUTTO " & _
                    " FROM (" & SqlsVincolo3Anni2 & ") AS [_QVCredVinc12-VerificaVincoliTriennio] "

            ' Union di Vincoli Signolo Anni Con Vincoli 3-Anni
            Dim Sqls_Recordset_UnionFinale = " SELECT " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].IDVincoloGruppoAnni, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].IDPersona, " & _
                 "         TRUE As VincoloSingoloAnno, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].AnnoCreditoStr, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].Esentato, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].EsenzionePrimoAnnoIscrizione, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CredEsent, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CredEsentVirtuali, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CreditiTotali, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CreditiComputabili, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].Crediti1Normali, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].Crediti1MaterieObbligatorie, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CredMancantiRispettoAlVincoloSingoloAnnoInGenerale, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CredMancantiRispettoAlTriennioInGenerale, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CredObblMancantiRispettoAlVincoloSingoloAnno, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CreditiComputabiliOk, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].CreditiObbligatoriOk, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].VincoloRigaOk, " & _
                 "         [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale].TriennioOk " & _
                 " FROM (" & SQL_QVCredVinc02_VincoliCalcolatiSuSingoloAnno & ") AS [_QVCredVinc03-VincoliSingoliAnniPerUnionFinale] " & _
                 " UNION ALL " & _
                 " SELECT " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].IDVincoloGruppoAnni, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].IDPersona, " & _
                 "         FALSE As VincoloSingoloAnno, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].DescrizioneVinc, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].EsenzioneTotaleGruppo, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].EsenzionePrimoAnnoIscrizione, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CredEsent, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CredEsentVirtuali, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CreditiTotali, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CreditiComputabili, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].Crediti1Normali, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].Crediti1MaterieObbligatorie, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CredMancantiRispettoAlVincoloSingoloAnnoInGenerale, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CredMancantiRispettoAlTriennioInGenerale, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CredObblMancantiRispettoAlTriennio, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CreditiComputabiliGruppoOk, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].CreditiObbligatoriGruppoOk, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].OkVincoloGruppo, " & _
                 "         [_QVCredVinc13-VincoliTriennioPerUnionFinale].OKTUTTO " & _
                 " FROM (" & SqlsVincolo3Anni & ") AS [_QVCredVinc13-VincoliTriennioPerUnionFinale] "

            ' Union di Vincoli Singolo Anni Con Vincoli 3-Anni
            Dim SQLrecordset_UnionFinale = " SELECT " & _
                  "         [_QVCredVinc21-UnionFinale].IDVincoloGruppoAnni, " & _
                  "         [_QVCredVinc21-UnionFinale].IDPersona, " & _
                  "         [_QVCredVinc21-UnionFinale].VincoloSingoloAnno, " & _
                  "         [_QVCredVinc21-UnionFinale].AnnoCreditoStr, " & _
                  "         [_QVCredVinc21-UnionFinale].Esentato, " & _
                  "         [_QVCredVinc21-UnionFinale].EsenzionePrimoAnnoIscrizione, " & _
                  "         [_QVCredVinc21-UnionFinale].AnnoEsenzionePerPrimoAnnoIscrizione, " & _
                  "         [_QVCredVinc21-UnionFinale].CredEsent, " & _
                  "         [_QVCredVinc21-UnionFinale].CredEsentVirtuali, " & _
                  "         [_QVCredVinc21-UnionFinale].CreditiTotali, " & _
                  "         [_QVCredVinc21-UnionFinale].CreditiComputabili, " & _
                  "         [_QVCredVinc21-UnionFinale].Crediti1Normali, " & _
                  "         [_QVCredVinc21-UnionFinale].Crediti1MaterieObbligatorie, " & _
                  "         [_QVCredVinc21-UnionFinale].CredMancantiRispettoAlVincoloSingoloAnnoInGenerale, " & _
                  "         [_QVCredVinc21-UnionFinale].CredMancantiRispettoAlTriennioInGenerale, " & _
                  "         [_QVCredVinc21-UnionFinale].CredObblMancantiRispettoAlVincoloSingoloAnno, " & _
                  "         [_QVCredVinc21-UnionFinale].CreditiComputabiliOk, " & _
                  "         [_QVCredVinc21-UnionFinale].CreditiObbligatoriOk, " & _
                  "         [_QVCredVinc21-UnionFinale].VincoloRigaOk, " & _
                  "         [_QVCredVinc21-UnionFinale].TriennioOk " & _
                  " FROM (" & Sqls_Recordset_UnionFinale & ") AS [_QVCredVinc21-UnionFinale] " & _
                  " ORDER BY [_QVCredVinc21-UnionFinale].IDVincoloGruppoAnni, " & _
                  "         [_QVCredVinc21-UnionFinale].IDPersona, " & _
                  "         [_QVCredVinc21-UnionFinale].AnnoCreditoStr "

            ' The union above uses UNION ALL, which matches columns by position. In three-year
            ' rows, the AnnoCreditoStr column holds DescrizioneVinc, Esentato holds
            ' EsenzioneTotaleGruppo, VincoloRigaOk holds OkVincoloGruppo and TriennioOk holds
            ' OKTUTTO. VincoloSingoloAnno, True or False, tells the two kinds apart. Adding or
            ' moving a column in one branch needs the same change in the other. The outer select
            ' orders the rows by constraint, person and AnnoCreditoStr.
            If GetQueryForPrint Then
                ' Single-year mode returns only the per-year rows, already ordered, with no
                ' three-year rows.
                If VerificaSoloSingoliAnni Then
                    RecordsetStr = SQL_QVCredVinc02_VincoliCalcolatiSuSingoloAnno
                Else
                    ' Otherwise each person's per-year rows and their three-year row come back
                    ' together, grouped under the constraint.
                    RecordsetStr = SQLrecordset_UnionFinale
                End If
            Else
                ' The pivot gives one row per person, with a column for each distinct
                ' AnnoCreditoStr value holding the Sum of VincoloRigaOk, Null counted as False.
                ' Access stores True as -1, so a single passed row shows -1 and a failed one shows
                ' 0.
                Dim RecordsetPivotStr As String
                ' Single-year mode fills OkSuTuttoIlTriennio and
                ' CredMancantiRispettoAlTriennioInGenerale with Sum(null). Because
                ' AnnoEsenzionePerPrimoAnnoIscrizione is 0 in every per-year row,
                ' AnnoEsenzionePerIscrizioneOrdine is always '' in this mode. In full mode the
                ' three-year row adds a pivot column labelled with DescrizioneVinc. There,
                ' CreditiComputabiliPerVerifica takes computable credits from that row alone.
                If VerificaSoloSingoliAnni Then
                    ' Pivot
                    RecordsetPivotStr = " TRANSFORM Sum(IIf([VincoloRigaOk] Is Null,False,[VincoloRigaOk])) AS VinvoloOk " & _
                        " SELECT " & _
                        "         [_QVCredVinc22-Ordinata].IDPersona, " & _
                        "         Sum(null) AS OkSuTuttoIlTriennio, " & _
                        "         Sum(null) AS CredMancantiRispettoAlTriennioInGenerale, " & _
                        "         IIf(Max([AnnoEsenzionePerPrimoAnnoIscrizione])=0,'',Max([AnnoEsenzionePerPrimoAnnoIscrizione])) AS AnnoEsenzionePerIscrizioneOrdine " & _
                        " FROM (" & SQL_QVCredVinc02_VincoliCalcolatiSuSingoloAnno & ") AS [_QVCredVinc22-Ordinata] " & _
                        " GROUP BY [_QVCredVinc22-Ordinata].IDPersona " & _
                        " PIVOT [_QVCredVinc22-Ordinata].AnnoCreditoStr "
                Else
                    ' Pivot
                    RecordsetPivotStr = " TRANSFORM Sum(IIf([VincoloRigaOk] Is Null,False,[VincoloRigaOk])) AS VinvoloOk " & _
                        " SELECT " & _
                        "         [_QVCredVinc22-Ordinata].IDPersona, " & _
                        "         Sum([_QVCredVinc22-Ordinata].TriennioOk) AS OkSuTuttoIlTriennio, " & _
                        "         Sum([_QVCredVinc22-Ordinata].CredMancantiRispettoAlTriennioInGenerale) AS CredMancantiRispettoAlTriennioInGenerale, " & _
                        "         IIf(Max([AnnoEsenzionePerPrimoAnnoIscrizione])=0,'',Max([AnnoEsenzionePerPrimoAnnoIscrizione])) AS AnnoEsenzionePerIscrizioneOrdine, " & _
                        "         Sum(IIf(VincoloSingoloAnno=False,CreditiComputabili,0)) AS CreditiComputabiliPerVerifica " & _
                        " FROM (" & SQLrecordset_UnionFinale & ") AS [_QVCredVinc22-Ordinata] " & _
                        " GROUP BY [_QVCredVinc22-Ordinata].IDPersona " & _
                        " PIVOT [_QVCredVinc22-Ordinata].AnnoCreditoStr "
                End If
                ' Both pivot variants come out as the single text returned.
                RecordsetStr = RecordsetPivotStr
            End If

            ' Nothing is executed here; the caller gets only the assembled SQL text.
            Return RecordsetStr
        Catch ex As Exception
            ' Logs the exception; the Throw that follows rethrows it unchanged, so the caller
            ' still sees the original exception and stack trace.
            ErrorLog.Log("Errore nella generazione dell'SQL per le verifiche del " & "triennio", ex, , , True)
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Passes the connection, a new DataTable and the SQL to LoadSchemaAndData, then opens the
    ''' result in a grid form titled Title.
    ''' </summary>
    Private Shared Sub ShowData(ByVal connection As OleDbConnection, ByVal Title As String, ByVal sql As String)
        Try
            RuntimeForm.CrateNewDataGridForm(Title, LoadSchemaAndData(connection, New DataTable, sql))
        Catch ex As Exception
            ' Unlike MakeQueryControlliTriennio, this handler logs under the given title and
            ' swallows the exception, so the caller is never told the load failed.
            ErrorLog.Log("Errore in " & Title, ex)
        End Try
        Exit Sub
    End Sub
End Class
