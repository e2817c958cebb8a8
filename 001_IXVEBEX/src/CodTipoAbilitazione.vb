' Holds the fixed set of qualification codes used for credits, grouped by professional order (COM,
' ING, GEM, ARC), and turns them into pick lists and display text. GetDtCodTipoAbilitazione builds
' a two-column table of codes for one order and calls GetDesc for each row's text. A new code
' therefore appears correctly only when it has a row in its order's Case branch and its own Case
' in GetDesc. The Is* predicates at the end group codes of the same kind across the three
' technical orders. Because of Option Compare Text, every string comparison here, Select Case
' included, ignores case.
Option Compare Text

''' <summary>
''' Has only shared members and no instance state. The codes are Shared ReadOnly strings rather than
''' Const, which VB still accepts as Select Case expressions in GetDesc.
''' </summary>
Public Class CodTipoAbilitazione

    ''' <summary>
    ''' These are the column names of the table that GetDtCodTipoAbilitazione returns. The first
    ''' column holds the code value and the second holds the text from GetDesc, so any code that
    ''' reads rows by column name depends on these exact strings.
    ''' </summary>
    Public Const cColNameValue As String = "CodTipoAbilitazione"
    Public Const cColNameDisplay As String = "Description"

    '*****************************************************************************
    '
    ' NOTA BENE: ogni volta occorre aggiornare MODULO...solamente per quel modulo
    '   Ogni aggiornamento implica modifiche sul DataModel di MODULO
    '
    ' Effettuare anche modifiche su Jupiter: tabella T_CodTipoAbilitazione
    '*****************************************************************************

    ' -------------------------
    ' AREA ORDINI PROFESSIONALI
    ' -------------------------

    ' --- ORDINE COMMERCIALISTI
    ' Conteggiato ai fini delle graduatorie per gli elenchi dei Revisori Enti Locali
    Public Shared ReadOnly cAbilCOM_RevEntiLocali As String = "COM-RevEntLoc"
    ' Crediti validi per FPC Revisori Legali
    Public Shared ReadOnly cAbilRLG_MaterieGruppoA As String = "RL/A-MaterieGruppoA"
    Public Shared ReadOnly cAbilRLG_MaterieGruppoB As String = "RL/B-MaterieGruppoB"
    Public Shared ReadOnly cAbilRLG_MaterieGruppoC As String = "RL/C-MaterieGruppoC"
    Public Shared ReadOnly cAbilRLG_MaterieGruppoD As String = "RL/D-MaterieGruppoD"
    ''' <summary>
    ''' The combined B-and-C code is a value of its own. Nothing in this class treats it as matching
    ''' RL/B or RL/C, and GetDesc gives it its own "RLnc" text.
    ''' </summary>
    Public Shared ReadOnly cAbilRLG_MaterieGruppoBeC As String = "RL/B-RL/C-MaterieGruppoBC"

    ' --- Abilitazioni da corsi di alta formazione
    Public Shared ReadOnly cCFPCorsi_SAF As String = "Corsi-SAF"

    ' --- Abilitazioni dell'Organismo di Composizione della Crisi da sovraindebitamento
    Public Shared ReadOnly cCFPCorsi_OCC As String = "Corsi-OCC"

    ' --- ORDINE INGEGNERI
    ' Corsi di aggiornamento obbligatori PREV. INCENDI
    Public Shared ReadOnly cAbilING_DL_818_84 As String = "ING-PREV_INCENDI"

    ' ING - AREA SICUREZZA
    ' Corsi per CSP/CSE
    Public Shared ReadOnly cAbilING_DL_81_08 As String = "ING-CSP/CSE"

    ' Corsi per ASPP/RSPP
    Public Shared ReadOnly cAbilING_DL_81_08_RSPP As String = "ING-ASPP/RSPP"

    ' Corsi per ASPP/RSPP - CSP/CSE
    Public Shared ReadOnly cAbilING_DL_81_08_RSPP_CSPCSE As String = "ING-ASPP/RSPP-CSP/CSE"


    ' ING - CONSULENTE TECNICO
    Public Shared ReadOnly cAbilING_TecnicoValutatore As String = "ING-TecnicoValutatore"
    ''' <summary>
    ''' ING, GEM and ARC each have the same five consultant codes under their own prefix. GetDesc
    ''' returns identical text for the three copies, and the Is* role predicates at the bottom match
    ''' all three.
    ''' </summary>
    Public Shared ReadOnly cAbilING_AmministratoreCondominiale As String = "ING-AmministratoreCondominiale"
    Public Shared ReadOnly cAbilING_TecnicoSismica As String = "ING-TecnicoSismica"
    Public Shared ReadOnly cAbilING_CertificatoreEnergetico As String = "ING-CertificatoreEnergetico"
    Public Shared ReadOnly cAbilING_TecnicoCompetenteInAcustica As String = "ING-TecnicoCompetenteInAcustica"


    ' --- ORDINE GEOMETRI
    ' Corsi di aggiornamento obbligatori PREV. INCENDI
    Public Shared ReadOnly cAbilGEM_DL_818_84 As String = "GEM-DL_818/84"

    ' Corsi di aggiornamento obbligatori CSP/CSE
    Public Shared ReadOnly cAbilGEM_DL_81_08 As String = "GEM-DL_81/08"
    ' Corsi DM.180/10 (Fondi rustici)
    Public Shared ReadOnly cAbilGEM_DM_180_10 As String = "GEM-DM_180/10"

    ' GEM - CONSULENTE TECNICO
    Public Shared ReadOnly cAbilGEM_TecnicoValutatore As String = "GEM-TecnicoValutatore"
    Public Shared ReadOnly cAbilGEM_AmministratoreCondominiale As String = "GEM-AmministratoreCondominiale"
    Public Shared ReadOnly cAbilGEM_TecnicoSismica As String = "GEM-TecnicoSismica"
    Public Shared ReadOnly cAbilGEM_CertificatoreEnergetico As String = "GEM-CertificatoreEnergetico"
    Public Shared ReadOnly cAbilGEM_TecnicoCompetenteInAcustica As String = "GEM-TecnicoCompetenteInAcustica"


    ' --- ORDINE Architetti Pianificatori Paesaggisti e Conservatori (ARC)
    ' Corsi di aggiornamento obbligatori PREV. INCENDI
    Public Shared ReadOnly cAbilARC_DL_818_84 As String = "ARC-DL_818/84"
    ' Corsi di aggiornamento obbligatori ALL. IV CSP/CSE
    Public Shared ReadOnly cAbilARC_DL_81_08 As String = "ARC-DL_81/08"
    ' Corsi di aggiornamento obbligatori ALL. IV ASPP/RSPP
    Public Shared ReadOnly cAbilARC_DL_81_08_RSPP As String = "ARC-DL_81/08_RSPP"
    ' Corsi DM.180/10 (Fondi rustici)
    Public Shared ReadOnly cAbilARC_DM_180_10 As String = "ARC-DM_180/10"

    ' ARC - CONSULENTE TECNICO
    Public Shared ReadOnly cAbilARC_TecnicoValutatore As String = "ARC-TecnicoValutatore"
    Public Shared ReadOnly cAbilARC_AmministratoreCondominiale As String = "ARC-AmministratoreCondominiale"
    Public Shared ReadOnly cAbilARC_TecnicoSismica As String = "ARC-TecnicoSismica"
    Public Shared ReadOnly cAbilARC_CertificatoreEnergetico As String = "ARC-CertificatoreEnergetico"
    Public Shared ReadOnly cAbilARC_TecnicoCompetenteInAcustica As String = "ARC-TecnicoCompetenteInAcustica"


    ' -------------------
    ' FUNZIONI STATICHE
    ' -------------------

    ' -------------------------------------------------
    ' Restituisce un datatable di CodTipoAbilitazione
    '  PER IL MODULO PASSATO
    ' -------------------------------------------------
    Public Shared Function GetDtCodTipoAbilitazione(ByVal pCodTipoOrdine As String,
                                                      ByVal pAddEmptyRow As Boolean,
                                                      Optional ByVal pEmptyRowValue As String = "",
                                                      Optional ByVal pEmptyRowDisplayText As String = "") As DataTable
        ' A new table is built on every call, so a caller can add, remove or sort rows without
        ' affecting later calls.
        Dim dt As New DataTable
        dt.Columns.Add(cColNameValue, GetType(String))
        dt.Columns.Add(cColNameDisplay, GetType(String))

        ' When requested, the blank row is added before any code rows, so it is always row 0. With
        ' the default arguments, both its value and its text are empty strings.
        If pAddEmptyRow Then
            dt.Rows.Add(New Object() {pEmptyRowValue, pEmptyRowDisplayText})
        End If
        ' Under Option Compare Text the order code matches regardless of case, so "gem" selects
        ' the GEM branch. An unknown order code, or Nothing, matches no Case, so the result holds
        ' only the optional blank row, or no rows at all.
        Select Case pCodTipoOrdine
            Case "COM"
                ' COM gets the local-authority auditor code, the five legal-auditor subject groups
                ' and the two course codes, which is 8 rows in all.
                dt.Rows.Add(New Object() {cAbilCOM_RevEntiLocali, GetDesc(cAbilCOM_RevEntiLocali)})
                ' --- Crediti validi per FPC Revisori Legali
                dt.Rows.Add(New Object() {cAbilRLG_MaterieGruppoA, GetDesc(cAbilRLG_MaterieGruppoA)})
                dt.Rows.Add(New Object() {cAbilRLG_MaterieGruppoB, GetDesc(cAbilRLG_MaterieGruppoB)})
                dt.Rows.Add(New Object() {cAbilRLG_MaterieGruppoC, GetDesc(cAbilRLG_MaterieGruppoC)})
                dt.Rows.Add(New Object() {cAbilRLG_MaterieGruppoD, GetDesc(cAbilRLG_MaterieGruppoD)})
                dt.Rows.Add(New Object() {cAbilRLG_MaterieGruppoBeC, GetDesc(cAbilRLG_MaterieGruppoBeC)})

                dt.Rows.Add(New Object() {cCFPCorsi_SAF, GetDesc(cCFPCorsi_SAF)})
                dt.Rows.Add(New Object() {cCFPCorsi_OCC, GetDesc(cCFPCorsi_OCC)})

            Case "ING"
                ' ING lists its three safety codes before fire prevention, while GEM and ARC put
                ' fire prevention first. Row order here is the order callers receive, so
                ' GetDtCodTipoAbilitazione("ING", False) returns 9 rows starting with ING-CSP/CSE.
                dt.Rows.Add(New Object() {cAbilING_DL_81_08, GetDesc(cAbilING_DL_81_08)})
                dt.Rows.Add(New Object() {cAbilING_DL_81_08_RSPP, GetDesc(cAbilING_DL_81_08_RSPP)})
                dt.Rows.Add(New Object() {cAbilING_DL_81_08_RSPP_CSPCSE, GetDesc(cAbilING_DL_81_08_RSPP_CSPCSE)})
                ' The value of the ING fire-prevention code is "ING-PREV_INCENDI", not the
                ' DL_818/84 pattern used by GEM and ARC. Matching is done on the value, not on the
                ' field name.
                dt.Rows.Add(New Object() {cAbilING_DL_818_84, GetDesc(cAbilING_DL_818_84)})
                ' --- Consulente tecnico
                dt.Rows.Add(New Object() {cAbilING_TecnicoValutatore, GetDesc(cAbilING_TecnicoValutatore)})
                dt.Rows.Add(New Object() {cAbilING_AmministratoreCondominiale, GetDesc(cAbilING_AmministratoreCondominiale)})
                dt.Rows.Add(New Object() {cAbilING_TecnicoSismica, GetDesc(cAbilING_TecnicoSismica)})
                dt.Rows.Add(New Object() {cAbilING_CertificatoreEnergetico, GetDesc(cAbilING_CertificatoreEnergetico)})
                dt.Rows.Add(New Object() {cAbilING_TecnicoCompetenteInAcustica, GetDesc(cAbilING_TecnicoCompetenteInAcustica)})
            ' GEM has three codes of its own plus the five consultant codes. For example,
            ' GetDtCodTipoAbilitazione("GEM", True) returns 1 blank row + 8 = 9 rows.
            Case "GEM"
                dt.Rows.Add(New Object() {cAbilGEM_DL_818_84, GetDesc(cAbilGEM_DL_818_84)})
                dt.Rows.Add(New Object() {cAbilGEM_DL_81_08, GetDesc(cAbilGEM_DL_81_08)})
                dt.Rows.Add(New Object() {cAbilGEM_DM_180_10, GetDesc(cAbilGEM_DM_180_10)})
                ' --- Consulente tecnico
                dt.Rows.Add(New Object() {cAbilGEM_TecnicoValutatore, GetDesc(cAbilGEM_TecnicoValutatore)})
                dt.Rows.Add(New Object() {cAbilGEM_AmministratoreCondominiale, GetDesc(cAbilGEM_AmministratoreCondominiale)})
                dt.Rows.Add(New Object() {cAbilGEM_TecnicoSismica, GetDesc(cAbilGEM_TecnicoSismica)})
                dt.Rows.Add(New Object() {cAbilGEM_CertificatoreEnergetico, GetDesc(cAbilGEM_CertificatoreEnergetico)})
                dt.Rows.Add(New Object() {cAbilGEM_TecnicoCompetenteInAcustica, GetDesc(cAbilGEM_TecnicoCompetenteInAcustica)})

            ' ARC has separate CSP/CSE and ASPP/RSPP codes but, unlike ING, no combined code, so
            ' it also yields 9 rows.
            Case "ARC"
                dt.Rows.Add(New Object() {cAbilARC_DL_818_84, GetDesc(cAbilARC_DL_818_84)})
                dt.Rows.Add(New Object() {cAbilARC_DL_81_08, GetDesc(cAbilARC_DL_81_08)})
                dt.Rows.Add(New Object() {cAbilARC_DL_81_08_RSPP, GetDesc(cAbilARC_DL_81_08_RSPP)})
                dt.Rows.Add(New Object() {cAbilARC_DM_180_10, GetDesc(cAbilARC_DM_180_10)})
                ' --- Consulente tecnico
                dt.Rows.Add(New Object() {cAbilARC_TecnicoValutatore, GetDesc(cAbilARC_TecnicoValutatore)})
                dt.Rows.Add(New Object() {cAbilARC_AmministratoreCondominiale, GetDesc(cAbilARC_AmministratoreCondominiale)})
                dt.Rows.Add(New Object() {cAbilARC_TecnicoSismica, GetDesc(cAbilARC_TecnicoSismica)})
                dt.Rows.Add(New Object() {cAbilARC_CertificatoreEnergetico, GetDesc(cAbilARC_CertificatoreEnergetico)})
                dt.Rows.Add(New Object() {cAbilARC_TecnicoCompetenteInAcustica, GetDesc(cAbilARC_TecnicoCompetenteInAcustica)})
        End Select
        ' The rows were added without a call to AcceptChanges, so each one keeps the Added row
        ' state.
        Return dt
    End Function

    ''' <summary>
    ''' Maps a code to its display text with one Select Case; matching ignores case. An unknown
    ''' code, or Nothing, falls to Case Else and returns an empty string instead of raising an
    ''' error. Several codes from different orders share the same text, so a description cannot be
    ''' mapped back to a single code.
    ''' </summary>
    Public Shared Function GetDesc(ByVal pCodTipoAbilitazione As String) As String
        '   ATTENZIONE: vengono visualizzate su CFP_Gestione, 
        '               e ricordarsi di modificare anche le label dei CFP caricati gestionalmente su MODULO

        ' ----- ORDINI PROFESSIONALI
        Select Case pCodTipoAbilitazione
            ' commercialisti
            Case cAbilCOM_RevEntiLocali
                ' This is the only description that starts with the code itself, giving
                ' "COM-RevEntLoc - Credito conteggiato ai fini delle graduatorie per gli elenchi
                ' dei Revisori Enti Locali".
                Return cAbilCOM_RevEntiLocali & " - Credito conteggiato ai fini delle graduatorie per gli elenchi dei Revisori Enti Locali"
            Case cAbilING_DL_81_08
                Return "DL.81/08 - Corsi di aggiornamento obbligatori CSP/CSE"
            Case cAbilING_DL_81_08_RSPP
                Return "DL.81/08, RSPP - Corsi di aggiornamento obbligatori ASPP/RSPP"
            Case cAbilING_DL_81_08_RSPP_CSPCSE
                Return "DL.81/08 ASPP/RSPP, CSP/CSE - Corsi di aggiornamento obbligatori ASPP/RSPP e Corsi di aggiornamento obbligatori CSP/CSE"
            Case cAbilING_DL_818_84
                ' The fire-prevention codes of ING, GEM and ARC all return this same text, even
                ' though their code values differ.
                Return "DL.139/06-DM.5/8/2011 - Corsi di aggiornamento obbligatori PREV. INCENDI"

            Case cAbilING_TecnicoValutatore
                Return "Corsi di aggiornamento Tecnico Valutatore Immobiliare"
            Case cAbilING_AmministratoreCondominiale
                Return "Corsi di aggiornamento Amministratore Condominiale"
            Case cAbilING_TecnicoSismica
                Return "Corsi di aggiornamento Tecnico-Sismica"
            Case cAbilING_CertificatoreEnergetico
                Return "Corsi per certificatore energetico"
            Case cAbilING_TecnicoCompetenteInAcustica
                Return "Corsi per tecnico competente in acustica"

            Case cAbilGEM_DL_818_84
                Return "DL.139/06-DM.5/8/2011 - Corsi di aggiornamento obbligatori PREV. INCENDI"
            Case cAbilGEM_DL_81_08
                ' The GEM and ARC safety codes share this shorter text, which lacks the CSP/CSE
                ' wording of the ING code.
                Return "DL.81/08 - Corsi di aggiornamento obbligatori"
            Case cAbilGEM_DM_180_10
                Return "DM.180/10 - Corsi di aggiornamento"
            Case cAbilGEM_TecnicoValutatore
                Return "Corsi di aggiornamento Tecnico Valutatore Immobiliare"
            Case cAbilGEM_AmministratoreCondominiale
                Return "Corsi di aggiornamento Amministratore Condominiale"
            Case cAbilGEM_TecnicoSismica
                Return "Corsi di aggiornamento Tecnico-Sismica"
            Case cAbilGEM_CertificatoreEnergetico
                Return "Corsi per certificatore energetico"
            Case cAbilGEM_TecnicoCompetenteInAcustica
                Return "Corsi per tecnico competente in acustica"

            Case cAbilARC_DL_818_84
                Return "DL.139/06-DM.5/8/2011 - Corsi di aggiornamento obbligatori PREV. INCENDI"
            Case cAbilARC_DL_81_08
                Return "DL.81/08 - Corsi di aggiornamento obbligatori"
            Case cAbilARC_DL_81_08_RSPP
                Return "DL.81/08, RSPP - Corsi di aggiornamento obbligatori ASPP/RSPP"
            Case cAbilARC_DM_180_10
                Return "DM.180/10 - Corsi di aggiornamento"
            Case cAbilARC_TecnicoValutatore
                Return "Corsi di aggiornamento Tecnico Valutatore Immobiliare"
            Case cAbilARC_AmministratoreCondominiale
                Return "Corsi di aggiornamento Amministratore Condominiale"
            Case cAbilARC_TecnicoSismica
                Return "Corsi di aggiornamento Tecnico-Sismica"
            Case cAbilARC_CertificatoreEnergetico
                Return "Corsi per certificatore energetico"
            Case cAbilARC_TecnicoCompetenteInAcustica
                Return "Corsi per tecnico competente in acustica"


            Case cAbilRLG_MaterieGruppoA
                Return "RL/A - Crediti validi per FPC Revisori Legali, Materie Gruppo A (caratterizzanti)"
            Case cAbilRLG_MaterieGruppoB
                Return "RL/B - Crediti validi per FPC Revisori Legali, Materie Gruppo B (non caratterizzanti)"
            Case cAbilRLG_MaterieGruppoC
                Return "RL/C - Crediti validi per FPC Revisori Legali, Materie Gruppo C (non caratterizzanti)"
            Case cAbilRLG_MaterieGruppoD
                Return "RL/D - Crediti validi per FPC Revisori Legali - Della Sostenibilità, Materie Gruppo D (non caratterizzanti)"
            Case cAbilRLG_MaterieGruppoBeC
                ' Unlike the other RL group texts, this one does not start with its own code
                ' value: it uses the label "RLnc".
                Return "RLnc - Crediti validi per FPC Revisori Legali, non caratterizzanti (materie gruppo B e/o C)"

            Case cCFPCorsi_SAF
                Return "Crediti da corsi di alta formazione (SAF)"
            Case cCFPCorsi_OCC
                Return "Crediti da corsi dell'Organismo di Composizione della Crisi da sovraindebitamento"

            ' Reached by any value not listed above, including codes that differ from a known one
            ' only by spaces or punctuation. Callers get an empty description rather than a
            ' failure.
            Case Else
                Return ""
        End Select


    End Function

    ''' <summary>
    ''' True for each safety code of ING and ARC and for the single GEM safety code, RSPP variants
    ''' included. As a result, every code for which IsRSPP returns True also passes this test. The
    ''' comparison ignores case, so "ing-csp/cse" returns True.
    ''' </summary>
    Public Shared Function IsDlgs_81_08(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilGEM_DL_81_08) _
            OrElse (pCodTipoAbilitazione = cAbilING_DL_81_08) _
            OrElse (pCodTipoAbilitazione = cAbilING_DL_81_08_RSPP) _
            OrElse (pCodTipoAbilitazione = cAbilING_DL_81_08_RSPP_CSPCSE) _
            OrElse (pCodTipoAbilitazione = cAbilARC_DL_81_08) _
            OrElse (pCodTipoAbilitazione = cAbilARC_DL_81_08_RSPP)
    End Function
    ''' <summary>
    ''' Only ING and ARC have RSPP codes, so no GEM code ever returns True here. The ING code that
    ''' combines ASPP/RSPP with CSP/CSE counts as RSPP as well.
    ''' </summary>
    Public Shared Function IsRSPP(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilARC_DL_81_08_RSPP) _
            OrElse (pCodTipoAbilitazione = cAbilING_DL_81_08_RSPP) _
            OrElse (pCodTipoAbilitazione = cAbilING_DL_81_08_RSPP_CSPCSE)
    End Function
    ''' <summary>
    ''' Each role predicate from here on matches the same consultant role across the ING, GEM and
    ''' ARC prefixes, so a caller can test the role without knowing the order. An unknown code, or
    ''' Nothing, returns False.
    ''' </summary>
    Public Shared Function IsTecnicoValutatore(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilGEM_TecnicoValutatore) _
            OrElse (pCodTipoAbilitazione = cAbilARC_TecnicoValutatore) _
            OrElse (pCodTipoAbilitazione = cAbilING_TecnicoValutatore)
    End Function
    ''' <summary>
    ''' For example, "ARC-AmministratoreCondominiale" and "arc-amministratorecondominiale" both
    ''' return True, while the code of any other role returns False.
    ''' </summary>
    Public Shared Function IsAmministratoreCondominiale(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilGEM_AmministratoreCondominiale) _
            OrElse (pCodTipoAbilitazione = cAbilARC_AmministratoreCondominiale) _
            OrElse (pCodTipoAbilitazione = cAbilING_AmministratoreCondominiale)
    End Function
    ''' <summary>
    ''' Matches only the three Tecnico-Sismica codes. GetDesc gives all three the same text, so this
    ''' predicate, not the description, is how to tell the role apart.
    ''' </summary>
    Public Shared Function IsTecnicoSismica(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilGEM_TecnicoSismica) _
            OrElse (pCodTipoAbilitazione = cAbilING_TecnicoSismica) _
            OrElse (pCodTipoAbilitazione = cAbilARC_TecnicoSismica)
    End Function
    ''' <summary>
    ''' Matches only the three energy-certifier codes, one per technical order. COM codes never
    ''' match any of these role predicates.
    ''' </summary>
    Public Shared Function IsCertificatoreEnergetico(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilGEM_CertificatoreEnergetico) _
            OrElse (pCodTipoAbilitazione = cAbilING_CertificatoreEnergetico) _
            OrElse (pCodTipoAbilitazione = cAbilARC_CertificatoreEnergetico)
    End Function
    ''' <summary>
    ''' This is the last role predicate. If another order gains consultant codes, each of these five
    ''' functions needs a new clause, and GetDesc and GetDtCodTipoAbilitazione each need matching
    ''' entries.
    ''' </summary>
    Public Shared Function IsTecnicoCompetenteInAcustica(ByVal pCodTipoAbilitazione As String) As Boolean
        Return (pCodTipoAbilitazione = cAbilGEM_TecnicoCompetenteInAcustica) _
            OrElse (pCodTipoAbilitazione = cAbilING_TecnicoCompetenteInAcustica) _
            OrElse (pCodTipoAbilitazione = cAbilARC_TecnicoCompetenteInAcustica)
    End Function
End Class
