-- Stand-in for AlboDb, the remote database of the main training program (not part of this project): the tables
-- that RilevazionePresenze reads and writes there, with small made-up sample data. SQL for the Jet stand-in
-- (stubs/OleDb), where the .mdb file is an SQLite database. Create it with:  sqlite3 AlboDb.mdb < AlboDb.sql
-- The tables that the import copies have the same columns, in the same order, as their copies in
-- 002_RilevazionePresenze/src/Database/PresenzeDb.sql. Column types as there (Yes/No = -1/0, dates as
-- 'yyyy-MM-dd HH:mm:ss' text). Dates are relative to the day the file is created ("today").
--
-- Sample data:
--   Users: admin / admin (enabled), ospite / ospite (disabled). HashedPassword = Base64(SHA1(UTF-8 password)).
--   Order: ING-BG, engineers (ING) of Bergamo.
--   Persons (fiscal code, badge numero / cd_matr, card code CodiceTessera; EAN13 card barcode = 200000 + code + check):
--     1 Rossi Mario       RSSMRA80E12F205L  badge 1001 / 2345 delivered      000101 (2000000001012)
--     2 Bianchi Laura     BNCLRA75S43A794N  badge 1002 / 1876 delivered      000102 (2000000001029)
--     3 Verdi Giuseppe    VRDGPP68B28B157V  badge 1003 / 987 NOT delivered   000103 (2000000001036)
--     4 Russo Francesca   RSSFNC90L61H501M  no badge (other order: Roma)     000104 (2000000001043)
--     5 Esposito Luca     SPSLCU85P09F839P  badge 1005 / 3120 delivered      000105 (2000000001050)  NOT enrolled
--     6 Ferrari Anna      FRRNNA72D55L219X  no badge (architect, teacher)    000106 (2000000001067)
--   Edition 1 (course, paid, starts today): lessons 1 today 00:00-23:59 (all day, so a swipe fits at any hour),
--     2 in 2 days 09:00-13:00, 3 in 7 days 14:00-18:00 (StreamEdAula), 4 in 7 days 18:00-18:30 (final test,
--     flgVerificaFinale, not imported). Enrolled: Rossi (paid; application barcode 00000100000001), Bianchi (from
--     the portal, barcode 1000000002), Verdi (XML booking, waiting list, barcode 000001012345), Ferrari (teacher).
--   Edition 2 (seminar, free, started 3 days ago: listed under "Tutti"): lessons 5 three days ago 09:00-12:00,
--     6 today 00:00-23:59. Enrolled: Rossi (so a swipe today fits two lessons), Russo.
--   Edition 3 (FAD, streaming only, in 5 days): hidden from the import list; its lesson is not imported.
--   Teachers' fees (Compenso) in hundredths of euro. Letters and certificates: titles, Ferrari's address, credits
--   approved in edition 1 for Rossi (12) and Bianchi (8.5) and for the teacher Ferrari, Verdi's not yet approved
--   (IDAccredito 1-4); Rossi and Bianchi in section A of the register (PersonaAlbi 1 and 2, A-1234 and A-2345).
--   Option Formazione/ReadTesserinoSanitario = True: the import copies it, so health-card reads are on.
--   Training credits (read by the library's credit computation; at the end of the file): Rossi (ING, 2021-2023) and
--     7 Conti (ARC), 8 Greco (AVV), 9 Marino (COM, older and 2023 rules), 10 Costa (GEM, both rules), 11 Fontana
--     (ASS), with exemptions for Rossi and Marino; the special kinds of training and the constraints of the groups
--     of years 2014-2016 (1), 2017-2019 (2), the quinquennium of registration (3), 2020-2022 (10), 2023-2025 (11).
--   Order types (L_OrdineTipi) and full order names (Q_CodStatoPersona.IscrittoOrdineDi), registrations of 1, 2 and
--     7-11, default addresses (PersoneIndirizzi) of 1, 6 and 7-11.
--   Planned tasks 1-3: the library's administrative ones (types 1-3 of PlannedTasksType), nightly from today.

CREATE TABLE Persone (
    IDPersona INTEGER PRIMARY KEY AUTOINCREMENT,
    Cognome TEXT(50) COLLATE NOCASE,
    Nome TEXT(50) COLLATE NOCASE,
    CodiceFiscale TEXT(16) COLLATE NOCASE,
    Sesso TEXT(1) COLLATE NOCASE,
    DataNascita DATETIME,
    ComuneNascita TEXT(50) COLLATE NOCASE,
    ProvNascita TEXT(2) COLLATE NOCASE,
    cd_matr INT,
    CodiceTessera TEXT(20) COLLATE NOCASE,
    TitoloOn TEXT(20) COLLATE NOCASE,
    TitoloOnEsteso TEXT(50) COLLATE NOCASE,
    Appellativo TEXT(20) COLLATE NOCASE,
    AppellativoEsteso TEXT(50) COLLATE NOCASE,
    legge818 YESNO NOT NULL DEFAULT 0,
    requisiti818 TEXT(255) COLLATE NOCASE,
    dt_domanda818 DATETIME,
    dt_delibera818 DATETIME,
    dt_modifica818 DATETIME,
    DataUltimaModifica DATETIME
);

CREATE TABLE Q_CodStatoPersona (
    IDPersona INT NOT NULL PRIMARY KEY,
    CodStatoPersona TEXT(10) COLLATE NOCASE,
    StatoPersona TEXT(50) COLLATE NOCASE,
    flgInterno YESNO NOT NULL DEFAULT 0,
    CodTipoOrdine TEXT(10) COLLATE NOCASE,
    TipoOrdine TEXT(50) COLLATE NOCASE,
    ComuneOrdine TEXT(50) COLLATE NOCASE,
    IDPersonaAlbo INT,
    CodStatoPersona3 TEXT(3) COLLATE NOCASE,
    IscrittoOrdineDi TEXT(255) COLLATE NOCASE
);

CREATE TABLE EvForm (
    IDEvForm INTEGER PRIMARY KEY AUTOINCREMENT,
    CodEvForm TEXT(20) COLLATE NOCASE,
    TitoloEvForm TEXT(255) COLLATE NOCASE,
    NumAnno INT,
    flgMaster YESNO NOT NULL DEFAULT 0,
    flgIsAnagraficaMaster YESNO NOT NULL DEFAULT 0
);

CREATE TABLE Badges (
    IDBadge INTEGER PRIMARY KEY AUTOINCREMENT,
    cd_matr INT,
    IDPersona INT,
    numero INT,
    dt_tesserino DATETIME,
    fl_consegnato YESNO NOT NULL DEFAULT 0,
    fl_annullato YESNO NOT NULL DEFAULT 0,
    progressivo INT,
    password TEXT(20) COLLATE NOCASE
);

CREATE TABLE LezioneDocenti (
    IDLezioneDocente INTEGER PRIMARY KEY AUTOINCREMENT,
    IDLezione INT,
    IDPersona INT,
    TitoloLezioneDocente TEXT(255) COLLATE NOCASE,
    Compenso CURRENCY,
    OrarioInizio INT,
    OrarioFine INT
);

CREATE TABLE tb_clienti (
    cd_matr INT NOT NULL PRIMARY KEY,
    ds_cognome TEXT(50) COLLATE NOCASE,
    ds_nome TEXT(50) COLLATE NOCASE,
    cd_fiscale TEXT(16) COLLATE NOCASE,
    cd_tipo_ordine TEXT(10) COLLATE NOCASE
);

CREATE TABLE tb_tipi_ordine (
    cd_tipo_ordine TEXT(10) COLLATE NOCASE NOT NULL PRIMARY KEY,
    ds_tipo_ordine TEXT(50) COLLATE NOCASE
);

CREATE TABLE Z_Ordini (
    CodOrdine TEXT(10) COLLATE NOCASE NOT NULL PRIMARY KEY,
    CodTipoOrdine TEXT(10) COLLATE NOCASE,
    ComuneOrdine TEXT(50) COLLATE NOCASE
);

CREATE TABLE Edizioni (
    IDEdizione INTEGER PRIMARY KEY AUTOINCREMENT,
    IDEvForm INT,
    NumEdizione INT,
    NumAnno INT,
    TitoloEdizione TEXT(255) COLLATE NOCASE,
    TipoEdizione TEXT(50) COLLATE NOCASE,
    NumCrediti DOUBLE,
    NumOreDurata DOUBLE,
    Costo CURRENCY,
    CodModalitaGestioneEvento TEXT(1) COLLATE NOCASE,
    NumMaxPartecipanti INT,
    flgGratuito YESNO NOT NULL DEFAULT 0,
    flgSoloPagatiOccupanoPosto YESNO NOT NULL DEFAULT 0,
    flgGestioneListaAttesa YESNO NOT NULL DEFAULT 0,
    flgUsaPortale YESNO NOT NULL DEFAULT 0,
    flgEsportatoInRilevPres YESNO NOT NULL DEFAULT 0,
    CodEdizioneRag TEXT(20) COLLATE NOCASE,
    Dove TEXT(255) COLLATE NOCASE,
    Quando TEXT(255) COLLATE NOCASE,
    IDModuloMaster INT,
    CodiceMateria TEXT(10) COLLATE NOCASE,
    flgMaster YESNO NOT NULL DEFAULT 0
);

-- OrarioInizio and OrarioFine are minutes from midnight (570 = 09:30). TipoRilevazione and Tolleranza are set by
-- the export.
CREATE TABLE Lezioni (
    IDLezione INTEGER PRIMARY KEY AUTOINCREMENT,
    IDEdizione INT,
    DataLezione DATETIME,
    OrarioInizio INT,
    OrarioFine INT,
    LuogoLezione TEXT(255) COLLATE NOCASE,
    Materia TEXT(10) COLLATE NOCASE,
    NumCreditiLezione DOUBLE,
    CodTipoLezione TEXT(20) COLLATE NOCASE,
    flgVerificaFinale YESNO NOT NULL DEFAULT 0,
    TipoRilevazione TEXT(1) COLLATE NOCASE,
    Tolleranza INT
);

CREATE TABLE U_Utenti (
    IDUtente INTEGER PRIMARY KEY AUTOINCREMENT,
    NomeUtente TEXT(50) COLLATE NOCASE,
    HashedPassword TEXT(255) COLLATE NOCASE,
    DataPassword DATETIME,
    flgDisabilitato YESNO NOT NULL DEFAULT 0
);

-- The local copy has the columns up to flgDaXML; flgDaRilevPres marks the enrolments that the export adds.
CREATE TABLE EdizioneIscritti (
    IDEdizione INT,
    IDPersona INT,
    NumIscrizione INT,
    DataIscrizione DATETIME,
    flgPrenotazione YESNO NOT NULL DEFAULT 0,
    flgConfermaPagamento YESNO NOT NULL DEFAULT 0,
    flgDocente YESNO NOT NULL DEFAULT 0,
    flgTutor YESNO NOT NULL DEFAULT 0,
    Descrizione TEXT(255) COLLATE NOCASE,
    EuroQuotaIscrizione CURRENCY,
    flgStampaCertificato YESNO NOT NULL DEFAULT 0,
    DataStampaCertificato DATETIME,
    UtenteStampaCertificato TEXT(50) COLLATE NOCASE,
    NomeQuota TEXT(50) COLLATE NOCASE,
    flgImportato YESNO NOT NULL DEFAULT 0,
    flgDaPortale YESNO NOT NULL DEFAULT 0,
    PortaleIDIscrizione INT,
    flgCoordinatore YESNO NOT NULL DEFAULT 0,
    flgDaXML YESNO NOT NULL DEFAULT 0,
    flgDaRilevPres YESNO NOT NULL DEFAULT 0,
    flgEliminatoDalPortale YESNO NOT NULL DEFAULT 0
);

-- Attendances per lesson, written by the export (OraEntrata/OraUscita in minutes from midnight). A person has one
-- row per lesson.
CREATE TABLE LezioniPresenze (
    IDLezione INT NOT NULL,
    IDPersona INT NOT NULL,
    OraEntrata INT,
    OraUscita INT,
    NumMinutiPresenza INT,
    NumCrediti DOUBLE,
    flgPresente YESNO NOT NULL DEFAULT 0,
    flgCorrezioneManuale YESNO NOT NULL DEFAULT 0,
    NoteCorrezione MEMO COLLATE NOCASE,
    flgPresDaRilevPres YESNO NOT NULL DEFAULT 0,
    flgPresDaWebService YESNO NOT NULL DEFAULT 0,
    PRIMARY KEY (IDLezione, IDPersona)
);

CREATE TABLE Z_Opzioni (
    Gruppo TEXT(50) COLLATE NOCASE NOT NULL,
    Nome TEXT(100) COLLATE NOCASE NOT NULL,
    Descrizione TEXT(255) COLLATE NOCASE,
    Valore TEXT(255) COLLATE NOCASE,
    ValoreMemo MEMO COLLATE NOCASE,
    PRIMARY KEY (Gruppo, Nome)
);

-- What the library reads besides the import: the training credits that its credit computation reads (IXVEBEX
-- clsComputeCredits and its per-order versions, clsCreditsCache, clsPeople, the statement builders) and what its
-- letters and certificates read (FormazioneWord) --------------------------------------------------------------------

-- Order types: Nome & ' ' & ComuneOrdine names the order ("Ordine degli Ingegneri della provincia di Bergamo").
CREATE TABLE L_OrdineTipi (
    Codice TEXT(10) COLLATE NOCASE NOT NULL PRIMARY KEY,
    CodTipoOrdine TEXT(10) COLLATE NOCASE,
    Nome TEXT(100) COLLATE NOCASE
);

-- Sections and sectors of the register (albo).
CREATE TABLE L_SezioneSettore (
    IDSezioneSettore INTEGER PRIMARY KEY AUTOINCREMENT,
    Nome TEXT(100) COLLATE NOCASE,
    Ambito TEXT(100) COLLATE NOCASE,
    Sezione TEXT(10) COLLATE NOCASE,
    NomeSezione TEXT(100) COLLATE NOCASE,
    Settore TEXT(10) COLLATE NOCASE,
    NomeSettore TEXT(100) COLLATE NOCASE
);

-- A person's positions in the order's registers: Ambito A = albo, E = elenco speciale, P = praticanti; Stato I =
-- registered. DataMod is the last change of the row. Q_CodStatoPersona.IDPersonaAlbo points at a person's row.
CREATE TABLE PersonaAlbi (
    IDPersonaAlbo INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    Ambito TEXT(1) COLLATE NOCASE,
    Stato TEXT(1) COLLATE NOCASE,
    IDSezioneSettore INT,
    NumIscrizione TEXT(20) COLLATE NOCASE,
    DataIscrizione DATETIME,
    DataPrimaIscrizione DATETIME,
    DataAnzianita DATETIME,
    DataMod DATETIME
);

-- The current position of each registered person.
CREATE VIEW Q_Posizioni AS
SELECT IDPersona, Ambito, CASE Ambito WHEN 'A' THEN 'Albo' WHEN 'E' THEN 'Elenco speciale' ELSE 'Praticanti' END AS DescAmbitoOrdine,
       IDSezioneSettore, DataIscrizione, DataPrimaIscrizione, DataAnzianita
FROM PersonaAlbi WHERE Stato = 'I';

CREATE TABLE PersoneIndirizzi (
    IDIndirizzo INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    flgPredefinito YESNO NOT NULL DEFAULT 0,
    Presso TEXT(100) COLLATE NOCASE,
    Indirizzo TEXT(255) COLLATE NOCASE,
    Comune TEXT(50) COLLATE NOCASE,
    Localita TEXT(50) COLLATE NOCASE,
    Prov TEXT(2) COLLATE NOCASE,
    CAP TEXT(5) COLLATE NOCASE,
    CodStato TEXT(3) COLLATE NOCASE,
    Nazione TEXT(50) COLLATE NOCASE
);

-- Each person's default address (a saved query in AlboDb; Tabella: whose address); IndComplML is the address on two lines, as printed on a
-- letter, IndComplSL on one.
CREATE VIEW p_IndirizziPersonePredefiniti AS
SELECT IDPersona AS ID, 'Persone' AS Tabella, Presso, Indirizzo, Comune, Localita, Prov, CAP, CodStato, Nazione,
       Indirizzo || char(13, 10) || CAP || ' ' || Comune || ' (' || Prov || ')' AS IndComplML,
       Indirizzo || ' - ' || CAP || ' ' || Comune || ' (' || Prov || ')' AS IndComplSL
FROM PersoneIndirizzi WHERE flgPredefinito <> 0;

-- The bodies that organise the events a credit comes from.
CREATE TABLE Enti (
    IDEnte INTEGER PRIMARY KEY AUTOINCREMENT,
    NomeEnte TEXT(255) COLLATE NOCASE
);

-- Categories a person belongs to (1 = permanent disability, ISIConstants.IDCategoriaDisabilitaPermanente_ODCEC).
CREATE TABLE CategorieAppartenenzaPersone (
    IDPersona INT NOT NULL,
    IDCategoria INT NOT NULL,
    PRIMARY KEY (IDPersona, IDCategoria)
);

-- Exemptions: NumCreditiEsentati (of which NumCreditiEsentatiMatObl in the mandatory subjects) are whole credits
-- between DataInizioEsenzione and DataFineEsenzione, prorated by days when the period asked for cuts them.
-- IDEsenzione 1 = maternity (IDEsenzionePerMaternita_ODCEC), 6 = first year of registration.
CREATE TABLE PersoneEsenzioni (
    IDPersonaEsenzione INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    IDEsenzione INT,
    AnnoEsenzione INT,
    DataInizioEsenzione DATETIME,
    DataFineEsenzione DATETIME,
    DataParto DATETIME,
    NumCreditiEsentati DOUBLE,
    NumCreditiEsentatiMatObl DOUBLE,
    NoteEsenzione MEMO COLLATE NOCASE,
    DescrizioneEsenzione TEXT(255) COLLATE NOCASE,
    DataUltimaModifica DATETIME
);

-- Periods that change what is due (ODCEC): 1 = not practising, 2 = elenco speciale, 3 = pregnancy.
CREATE TABLE PersonePeriodiCondizionamentoCFP (
    IDPersonaPeriodoCondizionamentoCFP INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    IDTipoPeriodoCondizionamentoCFP INT,
    DataInizioPeriodo DATETIME,
    DataFinePeriodo DATETIME,
    DescrizionePeriodoCondizionamentoCFP TEXT(255) COLLATE NOCASE,
    NotePeriodo MEMO COLLATE NOCASE,
    flgModificabile YESNO NOT NULL DEFAULT 0,
    flgImportatoDaAlbo YESNO NOT NULL DEFAULT 0
);

CREATE TABLE LC_AccreditiTipiAnnullamenti (
    IDAnnullamento INTEGER PRIMARY KEY AUTOINCREMENT,
    NomeAnnullamento TEXT(100) COLLATE NOCASE,
    flgStampaInReport YESNO NOT NULL DEFAULT 0
);

-- Special kinds of training: MaxCrediti caps a kind's credits in a year, MaxCreditiGruppoAnni (ARC, AVV) in a
-- group of years, a parent (IDEvFormParticolarePadre) caps its children together. The calculators index arrays by
-- IDEvFormParticolare, so the ids run from 1 without gaps. 1 = FAD (IDEvFormParticolareFAD_AVV), 2 = FAD without
-- biometric identification (IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC).
CREATE TABLE L_EvFormParticolari (
    IDEvFormParticolare INT NOT NULL PRIMARY KEY,
    IDEvFormParticolarePadre INT,
    Descrizione TEXT(255) COLLATE NOCASE,
    NumCrediti DOUBLE,
    MaxCrediti DOUBLE,
    MaxCreditiGruppoAnni DOUBLE,
    flgValidoPerEventiInterni YESNO NOT NULL DEFAULT 0,
    flgValidoPerEventiNonInterni YESNO NOT NULL DEFAULT 0
);

-- A person's credits. NumCrediti is in tenths of a credit (15 = 1.5), NumCreditiSpecifici too (those of them in the
-- mandatory subjects, the single-credit certificates print both), NumMinutiPresenza the attendance it was
-- given for (flgDocente: as a teacher). A credit counts once approved
-- (DataApprovazione), unless cancelled (flgAnnullato, TipoAnnullamento) or disabled; flgCreditiSpecifici marks the
-- mandatory subjects (ethics), flgAutocertificato the self-certified ones. CodTipoAbilitazione..5 name the
-- qualifications a credit is valid for (CodTipoAbilitazione.vb), CodiceMateria..5 the subjects.
CREATE TABLE Accrediti (
    IDAccredito INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    IDEdizione INT,
    IDEnte INT,
    TitoloEdizione TEXT(255) COLLATE NOCASE,
    NumCrediti INT,
    NumCreditiSpecifici INT DEFAULT 0,
    NumMinutiPresenza INT,
    AnnoAccredito INT,
    CodQualitaEvForm TEXT(1) COLLATE NOCASE,
    DataEvento DATETIME,
    DataApprovazione DATETIME,
    IDEvFormParticolare INT,
    flgCreditiSpecifici YESNO NOT NULL DEFAULT 0,
    flgAutocertificato YESNO NOT NULL DEFAULT 0,
    flgAnnullato YESNO NOT NULL DEFAULT 0,
    flgDisabilitato YESNO NOT NULL DEFAULT 0,
    flgDocente YESNO NOT NULL DEFAULT 0,
    StampatoAttestato YESNO NOT NULL DEFAULT 0,
    TipoAnnullamento INT,
    CodTipoAbilitazione TEXT(50) COLLATE NOCASE,
    CodTipoAbilitazione2 TEXT(50) COLLATE NOCASE,
    CodTipoAbilitazione3 TEXT(50) COLLATE NOCASE,
    CodTipoAbilitazione4 TEXT(50) COLLATE NOCASE,
    CodTipoAbilitazione5 TEXT(50) COLLATE NOCASE,
    CodiceMateria TEXT(50) COLLATE NOCASE,
    CodiceMateria2 TEXT(50) COLLATE NOCASE,
    CodiceMateria3 TEXT(50) COLLATE NOCASE,
    CodiceMateria4 TEXT(50) COLLATE NOCASE,
    CodiceMateria5 TEXT(50) COLLATE NOCASE,
    CodiciMateriaMEF TEXT(255) COLLATE NOCASE,
    CodiceAccreditamentoEventoCN TEXT(50) COLLATE NOCASE,
    CodTipoOrdine TEXT(10) COLLATE NOCASE,
    ComuneOrdine TEXT(50) COLLATE NOCASE,
    AttPartCitta TEXT(50) COLLATE NOCASE,
    AttPartSedeUnivIstTecnico TEXT(255) COLLATE NOCASE,
    AttPartCorsoUniversitario TEXT(255) COLLATE NOCASE,
    AttPartTipoIncaricoContratto TEXT(255) COLLATE NOCASE,
    AttPartEsameSostenuto TEXT(255) COLLATE NOCASE,
    AttPartCFUConseguiti INT,
    AttPartCommissioneOrganismo TEXT(255) COLLATE NOCASE,
    AttPartDataRiunione DATETIME,
    AttPartNomeRivista TEXT(255) COLLATE NOCASE,
    AttPartTitoloPubblicazione TEXT(255) COLLATE NOCASE,
    AttPartNomeCuratore TEXT(255) COLLATE NOCASE,
    AttPartEditore TEXT(255) COLLATE NOCASE,
    AttPartAnnoPubblicazione INT,
    AttPartNumCart1500Battute INT,
    DataUltimaModifica DATETIME
);

-- What is due: a group of years (NumMinCrediti, of which NumMinCreditiObl in the mandatory subjects) and its single
-- years. A group's years are calendar years, except in GEM's older quinquennium whose years are 1 to 5 (the year
-- of registration in the quinquennium). A calendar year belongs to one group only. Groups from 11 on are ODCEC's
-- rules from 2023, with particular minimums (CodiceVincoloParticolare OVER_65) for the group and for each year.
CREATE TABLE LM_VincoliGruppoAnni (
    IDVincolo INTEGER PRIMARY KEY AUTOINCREMENT,
    DescrizioneVincolo TEXT(100) COLLATE NOCASE,
    IDRegolamento INT,
    NumMinCrediti DOUBLE,
    NumMinCreditiObl DOUBLE
);

CREATE TABLE LM_VincoliSingoloAnno (
    IDVincolo INTEGER PRIMARY KEY AUTOINCREMENT,
    IDVincoloGruppoAnni INT,
    IDRegolamento INT,
    Anno INT,
    NumMinCrediti DOUBLE,
    NumMinCreditiObl DOUBLE,
    NumMinCreditiTeorici DOUBLE
);

CREATE TABLE LM_VincoliParticolariGruppoAnni (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    IDRegolamento INT,
    IDVincoloGruppoAnni INT,
    CodiceVincoloParticolare TEXT(50) COLLATE NOCASE,
    NumMinimoCrediti DOUBLE,
    NumMinimoCreditiObbl DOUBLE
);

CREATE TABLE LM_VincoliParticolariSingoloAnno (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    IDRegolamento INT,
    IDVincoloGruppoAnni INT,
    Anno INT,
    CodiceVincoloParticolare TEXT(50) COLLATE NOCASE,
    NumMinimoCrediti DOUBLE,
    NumMinimoCreditiObbl DOUBLE
);

-- ODCEC from 2023: the CNDCEC subjects that the MEF groups cap per year (LimiteNrCFP credits for the whole group
-- CodiceGruppoMaterieMEF, when perLimiteNrCFP).
CREATE TABLE L_CNDCEC_MEF_limiti_cfp_materie (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    AnnoCompetenza INT,
    CodiceMateriaCNDCEC TEXT(20) COLLATE NOCASE,
    CodiceGruppoMaterieMEF TEXT(10) COLLATE NOCASE,
    LimiteNrCFP DOUBLE,
    perLimiteNrCFP YESNO NOT NULL DEFAULT 0
);

-- The persons picked for printing on each machine, master modules (FormazioneWord).
CREATE TABLE W_tmp_Stampe (
    ID INT,
    NomeMacchina TEXT(50) COLLATE NOCASE
);

CREATE TABLE MasterModuli (
    IDModulo INTEGER PRIMARY KEY AUTOINCREMENT,
    NomeModulo TEXT(255) COLLATE NOCASE
);

-- What the library's merge of a person's duplicates (AnagraficheDoppieUtils) counts, moves and deletes besides the
-- tables above, with the columns it names: a person's rows by IDPersona; other data, e-mails and addresses by ID (the
-- person), the telephones by ID (the address).
CREATE TABLE LezioniPresenzeDettaglio (
    IDLezioneDettaglio INT,
    IDLezione INT,
    IDEdizione INT,
    IDPersona INT
);
CREATE TABLE MasterIscritti (IDPersona INT);
CREATE TABLE ServiziIscritti (IDPersona INT);
CREATE TABLE SpedizioniDestinatariMailFax (IDPersona INT);
CREATE TABLE Mailing (IDPersona INT);
CREATE TABLE AltriDati (ID INT);
CREATE TABLE EMail (ID INT);
CREATE TABLE Indirizzi (IDIndirizzo INTEGER PRIMARY KEY AUTOINCREMENT, ID INT);
CREATE TABLE Telefoni (ID INT);

-- The library's planned tasks (clsAdminPlannedTasks): PlannedTaskType is the name of a PlannedTasksType member, the
-- start time a time of day (on Jet's day 0, 1899-12-30). Each run is recorded in PlannedTaskPerformed, and
-- FlgExecutionFailure set when the caller finds that it failed.
CREATE TABLE PlannedTasks (
    IDPlannedTask INTEGER PRIMARY KEY AUTOINCREMENT,
    PlannedTaskName TEXT(255) COLLATE NOCASE,
    PlannedTaskType TEXT(100) COLLATE NOCASE,
    StartDatePlannedTask DATETIME,
    StartTimePlannedTask DATETIME
);
CREATE TABLE PlannedTaskPerformed (
    IDPlannedTaskPerformed INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPlannedTask INT,
    DateExecution DATETIME,
    TimeExecution DATETIME,
    ExecutionLog MEMO COLLATE NOCASE,
    ExecutionDataResult BLOB,
    FlgExecutionFailure YESNO NOT NULL DEFAULT 0
);

-- A person's attendance in an edition, as hours and minutes (750 minutes = 12h 30').
CREATE VIEW p_ContPresenzeEdizione AS
SELECT Lezioni.IDEdizione, LezioniPresenze.IDPersona,
       (Sum(LezioniPresenze.NumMinutiPresenza) / 60) || 'h ' || printf('%02d', Sum(LezioniPresenze.NumMinutiPresenza) % 60) || '''' AS SommaOrePresenzeT
FROM LezioniPresenze INNER JOIN Lezioni ON LezioniPresenze.IDLezione = Lezioni.IDLezione
GROUP BY Lezioni.IDEdizione, LezioniPresenze.IDPersona;

-- An edition's first lesson day (the import lists the editions by it) and its last.
CREATE VIEW p_EdizioniDataInizio AS
SELECT DISTINCT Lezioni.IDEdizione, Lezioni.DataLezione AS DataInizio,
       (SELECT Max(L.DataLezione) FROM Lezioni AS L WHERE L.IDEdizione = Lezioni.IDEdizione) AS DataFine
FROM Lezioni
WHERE Lezioni.DataLezione = (SELECT Min(L.DataLezione) FROM Lezioni AS L WHERE L.IDEdizione = Lezioni.IDEdizione);

-- Sample data ---------------------------------------------------------------------------------------------------

INSERT INTO U_Utenti (IDUtente, NomeUtente, HashedPassword, DataPassword, flgDisabilitato) VALUES
    (1, 'admin', '0DPiKuNIrrVmD8IUCuw1hQxNqZc=', datetime('now', 'localtime', 'start of day', '-30 days'), 0),
    (2, 'ospite', 'k9t/4k+wmPSFt9HHqOl3HnOJSiY=', datetime('now', 'localtime', 'start of day', '-30 days'), -1);

INSERT INTO Z_Ordini (CodOrdine, CodTipoOrdine, ComuneOrdine) VALUES ('ING-BG', 'ING', 'Bergamo');

INSERT INTO tb_tipi_ordine (cd_tipo_ordine, ds_tipo_ordine) VALUES ('ING', 'Ingegneri'), ('ARC', 'Architetti');

INSERT INTO Z_Opzioni (Gruppo, Nome, Descrizione, Valore, ValoreMemo) VALUES
    ('Formazione', 'ReadTesserinoSanitario', 'Legge il codice fiscale dal tesserino sanitario', 'True', NULL);

INSERT INTO Persone (IDPersona, Cognome, Nome, CodiceFiscale, Sesso, DataNascita, ComuneNascita, ProvNascita, cd_matr, CodiceTessera) VALUES
    (1, 'Rossi', 'Mario', 'RSSMRA80E12F205L', 'M', '1980-05-12 00:00:00', 'Milano', 'MI', 2345, '000101'),
    (2, 'Bianchi', 'Laura', 'BNCLRA75S43A794N', 'F', '1975-11-03 00:00:00', 'Bergamo', 'BG', 1876, '000102'),
    (3, 'Verdi', 'Giuseppe', 'VRDGPP68B28B157V', 'M', '1968-02-28 00:00:00', 'Brescia', 'BS', 987, '000103'),
    (4, 'Russo', 'Francesca', 'RSSFNC90L61H501M', 'F', '1990-07-21 00:00:00', 'Roma', 'RM', NULL, '000104'),
    (5, 'Esposito', 'Luca', 'SPSLCU85P09F839P', 'M', '1985-09-09 00:00:00', 'Napoli', 'NA', 3120, '000105'),
    (6, 'Ferrari', 'Anna', 'FRRNNA72D55L219X', 'F', '1972-04-15 00:00:00', 'Torino', 'TO', NULL, '000106');

INSERT INTO Q_CodStatoPersona (IDPersona, CodStatoPersona, StatoPersona, flgInterno, CodTipoOrdine, TipoOrdine, ComuneOrdine) VALUES
    (1, 'ISC', 'Iscritto', -1, 'ING', 'Ingegneri', 'Bergamo'),
    (2, 'ISC', 'Iscritto', -1, 'ING', 'Ingegneri', 'Bergamo'),
    (3, 'ISC', 'Iscritto', -1, 'ING', 'Ingegneri', 'Bergamo'),
    (4, 'EST', 'Iscritto ad altro Ordine', 0, 'ING', 'Ingegneri', 'Roma'),
    (5, 'ISC', 'Iscritto', -1, 'ING', 'Ingegneri', 'Bergamo'),
    (6, 'EST', 'Esterno', 0, 'ARC', 'Architetti', 'Torino');

INSERT INTO tb_clienti (cd_matr, ds_cognome, ds_nome, cd_fiscale, cd_tipo_ordine) VALUES
    (2345, 'Rossi', 'Mario', 'RSSMRA80E12F205L', 'ING'),
    (1876, 'Bianchi', 'Laura', 'BNCLRA75S43A794N', 'ING'),
    (987, 'Verdi', 'Giuseppe', 'VRDGPP68B28B157V', 'ING'),
    (3120, 'Esposito', 'Luca', 'SPSLCU85P09F839P', 'ING');

INSERT INTO Badges (IDBadge, cd_matr, IDPersona, numero, dt_tesserino, fl_consegnato, fl_annullato, progressivo, password) VALUES
    (1, 2345, 1, 1001, datetime('now', 'localtime', 'start of day', '-400 days'), -1, 0, 1, NULL),
    (2, 1876, 2, 1002, datetime('now', 'localtime', 'start of day', '-400 days'), -1, 0, 1, NULL),
    (3, 987, 3, 1003, datetime('now', 'localtime', 'start of day', '-10 days'), 0, 0, 1, NULL),
    (4, 3120, 5, 1005, datetime('now', 'localtime', 'start of day', '-200 days'), -1, 0, 1, NULL);

INSERT INTO EvForm (IDEvForm, CodEvForm, TitoloEvForm, NumAnno) VALUES
    (1, 'SIC-AGG', 'Aggiornamento coordinatori per la sicurezza nei cantieri', CAST(strftime('%Y', 'now', 'localtime') AS INTEGER)),
    (2, 'SEM-BIM', 'Il BIM negli appalti pubblici', CAST(strftime('%Y', 'now', 'localtime') AS INTEGER)),
    (3, 'FAD-DEO', 'Deontologia e compensi professionali', CAST(strftime('%Y', 'now', 'localtime') AS INTEGER));

INSERT INTO Edizioni (IDEdizione, IDEvForm, NumEdizione, NumAnno, TitoloEdizione, TipoEdizione, NumCrediti, NumOreDurata, Costo,
                      CodModalitaGestioneEvento, NumMaxPartecipanti, flgGratuito, flgSoloPagatiOccupanoPosto, flgGestioneListaAttesa, flgUsaPortale, flgEsportatoInRilevPres) VALUES
    (1, 1, 1, CAST(strftime('%Y', 'now', 'localtime') AS INTEGER), 'Aggiornamento coordinatori per la sicurezza nei cantieri', 'Corso', 12, 12, 120, 'L', 30, 0, 0, -1, -1, 0),
    (2, 2, 1, CAST(strftime('%Y', 'now', 'localtime') AS INTEGER), 'Il BIM negli appalti pubblici', 'Seminario', 6, 6, 0, 'L', 50, -1, 0, 0, 0, 0),
    (3, 3, 1, CAST(strftime('%Y', 'now', 'localtime') AS INTEGER), 'Deontologia e compensi professionali (FAD)', 'FAD', 2, 2, 0, 'L', 500, -1, 0, 0, 0, 0);

INSERT INTO Lezioni (IDLezione, IDEdizione, DataLezione, OrarioInizio, OrarioFine, LuogoLezione, Materia, NumCreditiLezione, CodTipoLezione, flgVerificaFinale, TipoRilevazione, Tolleranza) VALUES
    (1, 1, date('now', 'localtime') || ' 00:00:00', 0, 1439, 'Sede dell''Ordine, via Roma 10, Bergamo - Sala A', 'SIC', 4, 'Aula', 0, NULL, NULL),
    (2, 1, date('now', 'localtime', '+2 days') || ' 00:00:00', 540, 780, 'Sede dell''Ordine, via Roma 10, Bergamo - Sala A', 'SIC', 4, 'Aula', 0, NULL, NULL),
    (3, 1, date('now', 'localtime', '+7 days') || ' 00:00:00', 840, 1080, 'Sede dell''Ordine, via Roma 10, Bergamo - Sala A', 'SIC', 4, 'StreamEdAula', 0, NULL, NULL),
    (4, 1, date('now', 'localtime', '+7 days') || ' 00:00:00', 1080, 1110, 'Sede dell''Ordine, via Roma 10, Bergamo - Sala A', 'SIC', 0, 'Aula', -1, NULL, NULL),
    (5, 2, date('now', 'localtime', '-3 days') || ' 00:00:00', 540, 720, 'Centro congressi, viale Papa Giovanni XXIII 106, Bergamo', 'BIM', 3, 'Aula', 0, NULL, NULL),
    (6, 2, date('now', 'localtime') || ' 00:00:00', 0, 1439, 'Centro congressi, viale Papa Giovanni XXIII 106, Bergamo', 'BIM', 3, 'Aula', 0, NULL, NULL),
    (7, 3, date('now', 'localtime', '+5 days') || ' 00:00:00', 600, 720, 'Piattaforma FAD', 'DEO', 2, 'STREAM', 0, NULL, NULL);

INSERT INTO LezioneDocenti (IDLezioneDocente, IDLezione, IDPersona, TitoloLezioneDocente, Compenso) VALUES
    (1, 1, 6, 'Il coordinatore per la sicurezza in fase di esecuzione', 30000),
    (2, 2, 6, 'Il piano di sicurezza e coordinamento', 30000),
    (3, 3, 6, 'Casi pratici e giurisprudenza', 30000),
    (4, 5, 6, 'Il BIM nel codice dei contratti pubblici', 0),
    (5, 6, 6, 'Modelli informativi e capitolati', 0);

INSERT INTO EdizioneIscritti (IDEdizione, IDPersona, NumIscrizione, DataIscrizione, flgPrenotazione, flgConfermaPagamento, flgDocente, EuroQuotaIscrizione, NomeQuota,
                              flgDaPortale, PortaleIDIscrizione, flgDaXML) VALUES
    (1, 1, 1, datetime('now', 'localtime', 'start of day', '-20 days', '+9 hours'), 0, -1, 0, 120, 'Quota intera', 0, NULL, 0),
    (1, 2, 2, datetime('now', 'localtime', 'start of day', '-15 days', '+11 hours'), 0, 0, 0, 120, 'Quota intera', -1, 1000000002, 0),
    (1, 3, 3, datetime('now', 'localtime', 'start of day', '-5 days', '+16 hours'), -1, 0, 0, 120, 'Quota intera', 0, 12345, -1),
    (1, 6, 4, datetime('now', 'localtime', 'start of day', '-30 days', '+10 hours'), 0, 0, -1, 0, NULL, 0, NULL, 0),
    (2, 1, 1, datetime('now', 'localtime', 'start of day', '-12 days', '+9 hours'), 0, 0, 0, 0, NULL, 0, NULL, 0),
    (2, 4, 2, datetime('now', 'localtime', 'start of day', '-10 days', '+18 hours'), 0, 0, 0, 0, NULL, 0, NULL, 0);

UPDATE Persone SET TitoloOn = 'Ing.', TitoloOnEsteso = 'Ingegnere', Appellativo = 'Egr.', AppellativoEsteso = 'Egregio' WHERE IDPersona IN (1, 3, 5);
UPDATE Persone SET TitoloOn = 'Ing.', TitoloOnEsteso = 'Ingegnere', Appellativo = 'Gent.ma', AppellativoEsteso = 'Gentilissima' WHERE IDPersona IN (2, 4);
UPDATE Persone SET TitoloOn = 'Arch.', TitoloOnEsteso = 'Architetto', Appellativo = 'Gent.ma', AppellativoEsteso = 'Gentilissima' WHERE IDPersona = 6;
UPDATE LezioneDocenti SET OrarioInizio = (SELECT L.OrarioInizio FROM Lezioni AS L WHERE L.IDLezione = LezioneDocenti.IDLezione),
    OrarioFine = (SELECT L.OrarioFine FROM Lezioni AS L WHERE L.IDLezione = LezioneDocenti.IDLezione);
UPDATE Edizioni SET CodEdizioneRag = 'RAG-' || IDEdizione, Dove = 'Bergamo', Quando = 'anno ' || NumAnno, CodiceMateria = 'SIC';

-- Training credits (read by the library's credit computation) ----------------------------------------------------

INSERT INTO L_OrdineTipi (Codice, CodTipoOrdine, Nome) VALUES
    ('ARC', 'ARC', 'Ordine degli Architetti P.P.C. della provincia di'),
    ('ASS', 'ASS', 'Ordine degli Assistenti Sociali della regione'),
    ('AVV', 'AVV', 'Ordine degli Avvocati di'),
    ('CDL', 'CDL', 'Ordine dei Consulenti del Lavoro della provincia di'),
    ('COM', 'COM', 'Ordine dei Dottori Commercialisti e degli Esperti Contabili di'),
    ('GEM', 'GEM', 'Collegio dei Geometri e Geometri Laureati della provincia di'),
    ('ING', 'ING', 'Ordine degli Ingegneri della provincia di');

INSERT INTO L_SezioneSettore (IDSezioneSettore, Nome, Ambito, Sezione, NomeSezione, Settore, NomeSettore) VALUES
    (1, 'Sezione A - settore civile e ambientale', 'Ingegneria', 'A', 'Sezione A', 'a', 'civile e ambientale');
INSERT INTO L_SezioneSettore (IDSezioneSettore, Nome) VALUES
    (2, 'Architetto'), (3, 'Avvocato'), (4, 'Dottore commercialista'), (5, 'Geometra'), (6, 'Assistente sociale');

INSERT INTO LC_AccreditiTipiAnnullamenti (IDAnnullamento, NomeAnnullamento, flgStampaInReport) VALUES
    (1, 'Presenza non sufficiente', -1), (2, 'Evento annullato dall''ente', -1);

INSERT INTO L_EvFormParticolari (IDEvFormParticolare, IDEvFormParticolarePadre, Descrizione, NumCrediti, MaxCrediti, MaxCreditiGruppoAnni,
                                 flgValidoPerEventiInterni, flgValidoPerEventiNonInterni) VALUES
    (1, NULL, 'Formazione a distanza (FAD)', 0, 15, 30, -1, -1),
    (2, NULL, 'FAD senza identificazione biometrica', 0, 10, 20, -1, -1),
    (3, 5, 'Pubblicazioni e articoli', 2, 5, 10, 0, -1),
    (4, 5, 'Docenze e relazioni in eventi formativi', 1, 10, 20, -1, -1),
    (5, NULL, 'Attività professionali particolari', 0, 20, 25, 0, -1);

INSERT INTO LM_VincoliGruppoAnni (IDVincolo, DescrizioneVincolo, IDRegolamento, NumMinCrediti, NumMinCreditiObl) VALUES
    (1, 'Triennio 2014-2016', 1, 60, 12),
    (2, 'Triennio 2017-2019', 1, 60, 12),
    (3, 'Quinquennio di iscrizione', 1, 50, 0),
    (10, 'Triennio 2020-2022', 1, 90, 9),
    (11, 'Triennio 2023-2025', 2, 90, 9);

INSERT INTO LM_VincoliSingoloAnno (IDVincoloGruppoAnni, IDRegolamento, Anno, NumMinCrediti, NumMinCreditiObl, NumMinCreditiTeorici) VALUES
    (1, 1, 2014, 20, 4, 20), (1, 1, 2015, 20, 4, 20), (1, 1, 2016, 20, 4, 20),
    (2, 1, 2017, 20, 4, 20), (2, 1, 2018, 20, 4, 20), (2, 1, 2019, 20, 4, 20),
    (3, 1, 1, 10, 0, 10), (3, 1, 2, 10, 0, 10), (3, 1, 3, 10, 0, 10), (3, 1, 4, 10, 0, 10), (3, 1, 5, 10, 0, 10),
    (10, 1, 2020, 20, 3, 30), (10, 1, 2021, 20, 3, 30), (10, 1, 2022, 20, 3, 30),
    (11, 2, 2023, 20, 3, 30), (11, 2, 2024, 20, 3, 30), (11, 2, 2025, 20, 3, 30);

INSERT INTO LM_VincoliParticolariGruppoAnni (IDRegolamento, IDVincoloGruppoAnni, CodiceVincoloParticolare, NumMinimoCrediti, NumMinimoCreditiObbl) VALUES
    (2, 11, 'OVER_65', 45, 6);

INSERT INTO LM_VincoliParticolariSingoloAnno (IDRegolamento, IDVincoloGruppoAnni, Anno, CodiceVincoloParticolare, NumMinimoCrediti, NumMinimoCreditiObbl) VALUES
    (2, 11, 2023, 'OVER_65', 10, 2), (2, 11, 2024, 'OVER_65', 10, 2), (2, 11, 2025, 'OVER_65', 10, 2);

INSERT INTO L_CNDCEC_MEF_limiti_cfp_materie (AnnoCompetenza, CodiceMateriaCNDCEC, CodiceGruppoMaterieMEF, LimiteNrCFP, perLimiteNrCFP) VALUES
    (2023, 'C.4.1', 'C4', 5, -1), (2023, 'C.4.2', 'C4', 5, -1), (2023, 'B.6.1', 'B6', 4, -1),
    (2024, 'C.4.1', 'C4', 5, -1), (2024, 'C.4.2', 'C4', 5, -1), (2024, 'B.6.1', 'B6', 4, -1),
    (2025, 'C.4.1', 'C4', 5, -1), (2025, 'C.4.2', 'C4', 5, -1), (2025, 'B.6.1', 'B6', 4, -1);

INSERT INTO Persone (IDPersona, Cognome, Nome, CodiceFiscale, Sesso, DataNascita, ComuneNascita, ProvNascita, cd_matr, CodiceTessera, AppellativoEsteso, TitoloOnEsteso) VALUES
    (7, 'Conti', 'Paolo', 'CNTPLA70C10L219K', 'M', '1970-03-10 00:00:00', 'Torino', 'TO', NULL, '000107', 'Egregio', 'Arch.'),
    (8, 'Greco', 'Elena', 'GRCLNE82H55A794R', 'F', '1982-06-15 00:00:00', 'Bergamo', 'BG', NULL, '000108', 'Gentile', 'Avv.'),
    (9, 'Marino', 'Luigi', 'MRNLGU75M02H501T', 'M', '1975-08-02 00:00:00', 'Roma', 'RM', NULL, '000109', 'Egregio', 'Dott.'),
    (10, 'Costa', 'Marco', 'CSTMRC78D20B157Q', 'M', '1978-04-20 00:00:00', 'Brescia', 'BS', NULL, '000110', 'Egregio', 'Geom.'),
    (11, 'Fontana', 'Giulia', 'FNTGLI85T41F205W', 'F', '1985-12-01 00:00:00', 'Milano', 'MI', NULL, '000111', 'Gentile', 'Dott.ssa');
UPDATE Persone SET Appellativo = substr(AppellativoEsteso, 1, 3) || '.', TitoloOn = TitoloOnEsteso WHERE IDPersona >= 7;

INSERT INTO Enti (IDEnte, NomeEnte) VALUES (1, 'Fondazione dell''Ordine degli Ingegneri di Bergamo');

INSERT INTO Q_CodStatoPersona (IDPersona, CodStatoPersona, StatoPersona, flgInterno, CodTipoOrdine, TipoOrdine, ComuneOrdine, CodStatoPersona3, IscrittoOrdineDi) VALUES
    (7, 'EST', 'Iscritto ad altro Ordine', 0, 'ARC', 'Architetti', 'Torino', 'EST', 'Ordine degli Architetti P.P.C. della provincia di Torino'),
    (8, 'EST', 'Iscritto ad altro Ordine', 0, 'AVV', 'Avvocati', 'Bergamo', 'EST', 'Ordine degli Avvocati di Bergamo'),
    (9, 'EST', 'Iscritto ad altro Ordine', 0, 'COM', 'Commercialisti', 'Roma', 'EST', 'Ordine dei Dottori Commercialisti e degli Esperti Contabili di Roma'),
    (10, 'EST', 'Iscritto ad altro Ordine', 0, 'GEM', 'Geometri', 'Brescia', 'EST', 'Collegio dei Geometri e Geometri Laureati della provincia di Brescia'),
    (11, 'EST', 'Iscritto ad altro Ordine', 0, 'ASS', 'Assistenti sociali', 'Lombardia', 'EST', 'Ordine degli Assistenti Sociali della regione Lombardia');
UPDATE Q_CodStatoPersona SET CodStatoPersona3 = CodStatoPersona,
    IscrittoOrdineDi = (SELECT L_OrdineTipi.Nome FROM L_OrdineTipi WHERE L_OrdineTipi.Codice = Q_CodStatoPersona.CodTipoOrdine) || ' ' || ComuneOrdine WHERE IDPersona <= 6;

INSERT INTO PersonaAlbi (IDPersonaAlbo, IDPersona, Ambito, Stato, IDSezioneSettore, NumIscrizione, DataIscrizione, DataPrimaIscrizione, DataAnzianita, DataMod) VALUES
    (1, 1, 'A', 'I', 1, 'A-1234', '2008-03-01 00:00:00', '2008-03-01 00:00:00', '2008-03-01 00:00:00', '2020-01-10 00:00:00'),
    (2, 2, 'A', 'I', 1, 'A-2345', '2002-10-15 00:00:00', '2002-10-15 00:00:00', '2002-10-15 00:00:00', '2020-01-10 00:00:00');
INSERT INTO PersonaAlbi (IDPersona, Ambito, Stato, IDSezioneSettore, DataIscrizione, DataPrimaIscrizione, DataAnzianita, DataMod) VALUES
    (7, 'A', 'I', 2, '1998-09-15 00:00:00', '1998-09-15 00:00:00', '1998-09-15 00:00:00', '2020-01-10 00:00:00'),
    (8, 'A', 'I', 3, '2010-01-20 00:00:00', '2010-01-20 00:00:00', '2010-01-20 00:00:00', '2020-01-10 00:00:00'),
    (9, 'A', 'I', 4, '2003-05-05 00:00:00', '2003-05-05 00:00:00', '2003-05-05 00:00:00', '2020-01-10 00:00:00'),
    (10, 'A', 'I', 5, '2006-01-01 00:00:00', '2006-01-01 00:00:00', '2006-01-01 00:00:00', '2020-01-10 00:00:00'),
    (11, 'A', 'I', 6, '2021-01-01 00:00:00', '2021-01-01 00:00:00', '2021-01-01 00:00:00', '2021-01-10 00:00:00');
UPDATE Q_CodStatoPersona SET IDPersonaAlbo = (SELECT PersonaAlbi.IDPersonaAlbo FROM PersonaAlbi WHERE PersonaAlbi.IDPersona = Q_CodStatoPersona.IDPersona);

INSERT INTO PersoneIndirizzi (IDPersona, flgPredefinito, Presso, Indirizzo, Comune, Localita, Prov, CAP, CodStato, Nazione) VALUES
    (1, -1, NULL, 'Via Roma 12', 'Bergamo', NULL, 'BG', '24121', 'ITA', 'Italia'),
    (6, -1, NULL, 'Corso Francia 20', 'Torino', NULL, 'TO', '10138', 'ITA', 'Italia'),
    (7, -1, NULL, 'Corso Francia 40', 'Torino', NULL, 'TO', '10138', 'ITA', 'Italia'),
    (8, -1, 'Studio legale Greco', 'Via XX Settembre 8', 'Bergamo', NULL, 'BG', '24122', 'ITA', 'Italia'),
    (9, -1, NULL, 'Via Nazionale 150', 'Roma', NULL, 'RM', '00184', 'ITA', 'Italia'),
    (10, -1, NULL, 'Via Milano 3', 'Brescia', NULL, 'BS', '25126', 'ITA', 'Italia'),
    (11, -1, NULL, 'Viale Monza 77', 'Milano', 'Gorla', 'MI', '20127', 'ITA', 'Italia');

-- Credits (NumCrediti in tenths), by person: in edition 1 (this year) Rossi 12, Bianchi 8.5 and the teacher Ferrari 6
-- approved yesterday, Verdi 4 not yet approved (IDAccredito 1-4, read by the certificates); then
--   1 Rossi (ING) 2021-2023: 12 + 4 ordinary, 20 FAD (15 a year count), 5 ethics, 3 self-certified (article), 6
--     cancelled, 8 ordinary; 15 credits exempted (illness, first half of 2023).
--   7 Conti (ARC) 2017-2019, 8 Greco (AVV) 2017-2019, 9 Marino (COM) 2020-2022 (older rules) and 2023-2025,
--   10 Costa (GEM) 2010-2013 (quinquennium of registration) and 2017-2019, 11 Fontana (ASS) 2021-2024.
INSERT INTO Accrediti (IDAccredito, IDPersona, IDEdizione, NumCrediti, NumMinutiPresenza, DataApprovazione, flgDocente, StampatoAttestato) VALUES
    (1, 1, 1, 120, 690, datetime('now', 'localtime', 'start of day', '-1 days'), 0, 0),
    (2, 2, 1, 85, 510, datetime('now', 'localtime', 'start of day', '-1 days'), 0, 0),
    (3, 3, 1, 40, 240, NULL, 0, 0),
    (4, 6, 1, 60, 360, datetime('now', 'localtime', 'start of day', '-1 days'), -1, 0);
UPDATE Accrediti SET TitoloEdizione = (SELECT E.TitoloEdizione FROM Edizioni AS E WHERE E.IDEdizione = Accrediti.IDEdizione),
    AnnoAccredito = (SELECT E.NumAnno FROM Edizioni AS E WHERE E.IDEdizione = Accrediti.IDEdizione), CodQualitaEvForm = 'F',
    DataEvento = date('now', 'localtime') || ' 00:00:00',
    CodTipoOrdine = (SELECT Q.CodTipoOrdine FROM Q_CodStatoPersona AS Q WHERE Q.IDPersona = Accrediti.IDPersona),
    ComuneOrdine = (SELECT Q.ComuneOrdine FROM Q_CodStatoPersona AS Q WHERE Q.IDPersona = Accrediti.IDPersona);
INSERT INTO Accrediti (IDPersona, TitoloEdizione, NumCrediti, AnnoAccredito, CodQualitaEvForm, DataEvento, DataApprovazione, IDEvFormParticolare,
                       flgCreditiSpecifici, flgAutocertificato, flgAnnullato, TipoAnnullamento, CodTipoAbilitazione, CodiceMateria, CodTipoOrdine, ComuneOrdine) VALUES
    (1, 'Aggiornamento sulla sicurezza nei cantieri', 120, 2021, 'F', '2021-03-15 00:00:00', '2021-04-01 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'ING', 'Bergamo'),
    (1, 'Seminario BIM e appalti', 40, 2021, 'F', '2021-06-10 00:00:00', '2021-06-30 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'ING', 'Bergamo'),
    (1, 'Normativa antincendio (FAD)', 200, 2022, 'F', '2022-02-20 00:00:00', '2022-03-01 00:00:00', 1, 0, 0, 0, NULL, NULL, NULL, 'ING', 'Bergamo'),
    (1, 'Etica e deontologia professionale', 50, 2022, 'F', '2022-05-12 00:00:00', '2022-05-20 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'ING', 'Bergamo'),
    (1, 'Articolo su rivista tecnica', 30, 2022, 'F', '2022-11-03 00:00:00', '2022-12-01 00:00:00', 3, 0, -1, 0, NULL, NULL, NULL, 'ING', 'Bergamo'),
    (1, 'Convegno sulle strutture in legno', 60, 2023, 'F', '2023-04-14 00:00:00', '2023-04-20 00:00:00', NULL, 0, 0, -1, 1, NULL, NULL, 'ING', 'Bergamo'),
    (1, 'Convegno sull''efficienza energetica', 80, 2023, 'F', '2023-09-21 00:00:00', '2023-10-01 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'ING', 'Bergamo'),
    (7, 'Corso di aggiornamento professionale', 150, 2017, 'F', '2017-03-10 00:00:00', '2017-03-20 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'ARC', 'Torino'),
    (7, 'Deontologia e compensi professionali', 40, 2017, 'F', '2017-05-05 00:00:00', '2017-05-15 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'ARC', 'Torino'),
    (7, 'Progettazione accessibile (FAD)', 180, 2018, 'F', '2018-02-01 00:00:00', '2018-02-10 00:00:00', 1, 0, 0, 0, NULL, NULL, NULL, 'ARC', 'Torino'),
    (7, 'Articoli su rivista di architettura', 80, 2018, 'F', '2018-10-10 00:00:00', '2018-11-10 00:00:00', 3, 0, -1, 0, NULL, NULL, NULL, 'ARC', 'Torino'),
    (7, 'Docenza al corso di restauro', 120, 2019, 'F', '2019-06-06 00:00:00', '2019-06-16 00:00:00', 4, 0, -1, 0, NULL, NULL, NULL, 'ARC', 'Torino'),
    (7, 'Seminario di urbanistica', 100, 2019, 'F', '2019-09-09 00:00:00', '2019-09-19 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'ARC', 'Torino'),
    (8, 'Corso di diritto processuale civile', 120, 2017, 'F', '2017-04-04 00:00:00', '2017-04-14 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'AVV', 'Bergamo'),
    (8, 'Deontologia forense', 30, 2017, 'F', '2017-11-11 00:00:00', '2017-11-21 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'AVV', 'Bergamo'),
    (8, 'Diritto di famiglia (FAD)', 100, 2018, 'F', '2018-03-03 00:00:00', '2018-03-13 00:00:00', 1, 0, 0, 0, NULL, NULL, NULL, 'AVV', 'Bergamo'),
    (8, 'Procedura penale e deontologia (FAD)', 80, 2018, 'F', '2018-09-09 00:00:00', '2018-09-19 00:00:00', 1, -1, 0, 0, NULL, NULL, NULL, 'AVV', 'Bergamo'),
    (8, 'Relazione al convegno forense', 60, 2019, 'F', '2019-05-05 00:00:00', '2019-05-15 00:00:00', 4, 0, -1, 0, NULL, NULL, NULL, 'AVV', 'Bergamo'),
    (8, 'Convegno sulla riforma del processo', 90, 2019, 'F', '2019-10-10 00:00:00', '2019-10-20 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'AVV', 'Bergamo'),
    (9, 'Revisione degli enti locali', 100, 2020, 'F', '2020-03-03 00:00:00', '2020-03-13 00:00:00', NULL, 0, 0, 0, NULL, 'COM-RevEntLoc', NULL, 'COM', 'Roma'),
    (9, 'Deontologia professionale', 30, 2020, 'F', '2020-06-06 00:00:00', '2020-06-16 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'COM', 'Roma'),
    (9, 'Bilancio e principi contabili', 200, 2021, 'F', '2021-02-02 00:00:00', '2021-02-12 00:00:00', NULL, 0, 0, 0, NULL, 'RL/A-MaterieGruppoA', 'A.1.1', 'COM', 'Roma'),
    (9, 'Fiscalità internazionale (FAD)', 150, 2021, 'F', '2021-09-09 00:00:00', '2021-09-19 00:00:00', 2, 0, 0, 0, NULL, NULL, NULL, 'COM', 'Roma'),
    (9, 'Crisi d''impresa e sovraindebitamento', 120, 2022, 'F', '2022-04-04 00:00:00', '2022-04-14 00:00:00', NULL, 0, 0, 0, NULL, 'Corsi-OCC', NULL, 'COM', 'Roma'),
    (9, 'Principi di revisione ISA', 100, 2023, 'F', '2023-03-03 00:00:00', '2023-03-13 00:00:00', NULL, 0, 0, 0, NULL, 'RL/A-MaterieGruppoA', 'A.2.1', 'COM', 'Roma'),
    (9, 'Diritto tributario', 60, 2023, 'F', '2023-05-05 00:00:00', '2023-05-15 00:00:00', NULL, 0, 0, 0, NULL, 'RL/B-MaterieGruppoB', 'B.6.1', 'COM', 'Roma'),
    (9, 'Deontologia e ordinamento professionale', 30, 2023, 'F', '2023-10-10 00:00:00', '2023-10-20 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'COM', 'Roma'),
    (9, 'Sistemi informativi aziendali', 80, 2024, 'F', '2024-02-02 00:00:00', '2024-02-12 00:00:00', NULL, 0, 0, 0, NULL, 'RL/C-MaterieGruppoC', 'C.4.1', 'COM', 'Roma'),
    (9, 'Scuola di alta formazione (SAF)', 120, 2024, 'F', '2024-06-06 00:00:00', '2024-06-16 00:00:00', NULL, 0, 0, 0, NULL, 'Corsi-SAF', NULL, 'COM', 'Roma'),
    (9, 'Tecnica professionale', 150, 2025, 'F', '2025-01-15 00:00:00', '2025-01-25 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'COM', 'Roma'),
    (10, 'Catasto e topografia', 100, 2010, 'F', '2010-05-05 00:00:00', '2010-05-15 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (10, 'Sicurezza nei cantieri', 80, 2011, 'F', '2011-04-04 00:00:00', '2011-04-14 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (10, 'Estimo immobiliare (FAD)', 120, 2012, 'F', '2012-03-03 00:00:00', '2012-03-13 00:00:00', 1, 0, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (10, 'Deontologia professionale', 20, 2013, 'F', '2013-10-10 00:00:00', '2013-10-20 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (10, 'Rilievo con laser scanner', 150, 2017, 'F', '2017-06-06 00:00:00', '2017-06-16 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (10, 'Certificazione energetica (FAD)', 200, 2018, 'F', '2018-04-04 00:00:00', '2018-04-14 00:00:00', 1, 0, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (10, 'Deontologia e regolamento', 30, 2019, 'F', '2019-02-02 00:00:00', '2019-02-12 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'GEM', 'Brescia'),
    (11, 'Etica e deontologia del servizio sociale', 50, 2021, 'F', '2021-03-03 00:00:00', '2021-03-13 00:00:00', NULL, -1, 0, 0, NULL, NULL, NULL, 'ASS', 'Lombardia'),
    (11, 'Supervisione professionale', 100, 2022, 'F', '2022-05-05 00:00:00', '2022-05-15 00:00:00', NULL, 0, 0, 0, NULL, NULL, NULL, 'ASS', 'Lombardia'),
    (11, 'Tutela dei minori (FAD)', 80, 2023, 'F', '2023-09-09 00:00:00', '2023-09-19 00:00:00', 1, 0, 0, 0, NULL, NULL, NULL, 'ASS', 'Lombardia'),
    (11, 'Pubblicazione su rivista di servizio sociale', 30, 2024, 'F', '2024-01-20 00:00:00', '2024-02-20 00:00:00', 3, 0, -1, 0, NULL, NULL, NULL, 'ASS', 'Lombardia');

UPDATE Accrediti SET IDEnte = 1 WHERE CodTipoOrdine = 'ING';
UPDATE Accrediti SET NumCreditiSpecifici = NumCrediti WHERE flgCreditiSpecifici <> 0;

INSERT INTO PersoneEsenzioni (IDPersona, IDEsenzione, AnnoEsenzione, DataInizioEsenzione, DataFineEsenzione, NumCreditiEsentati, NumCreditiEsentatiMatObl, DescrizioneEsenzione) VALUES
    (1, 2, 2023, '2023-01-01 00:00:00', '2023-06-30 00:00:00', 15, 0, 'Esonero per malattia'),
    (9, 2, 2025, '2025-02-01 00:00:00', '2025-05-31 00:00:00', 10, 1, 'Esonero per grave malattia');

-- The library's three administrative planned tasks, each nightly from today.
INSERT INTO PlannedTasks (PlannedTaskName, PlannedTaskType, StartDatePlannedTask, StartTimePlannedTask) VALUES
    ('AggiornaFPCeDBeSito', 'AdmBLISIAggiornaFPCeDBeSitoPoiEsci', date('now', 'localtime') || ' 00:00:00', '1899-12-30 22:30:00'),
    ('AggiornaDbEsito', 'AdmBLISIAggiornaDbEsitoPoiEsci', date('now', 'localtime') || ' 00:00:00', '1899-12-30 23:00:00'),
    ('AggiornaDBeSitoAncheInISI', 'AdmBLISIAggiornaDBeSitoPoiEsciAncheInISI', date('now', 'localtime') || ' 00:00:00', '1899-12-30 23:30:00');
