-- PresenzeDb: the program's local attendance database, in SQL for the Jet stand-in (stubs/OleDb), where the .mdb
-- file is an SQLite database. Create it with:  sqlite3 PresenzeDb.mdb < PresenzeDb.sql
-- Column types are the ones the stand-in gives Jet's types, so values read back with Jet's .NET types:
-- COUNTER = INTEGER PRIMARY KEY AUTOINCREMENT, Long = INT, Yes/No = YESNO (-1/0), dates = DATETIME
-- ('yyyy-MM-dd HH:mm:ss' text), text = TEXT(n)/MEMO COLLATE NOCASE, Currency = CURRENCY, Double = DOUBLE.
-- Saved queries are views. The tables the import copies from AlboDb (frmImportazione) have AlboDb's columns in
-- AlboDb's order (stubs/AlboDb/AlboDb.sql), because the copy is INSERT INTO t SELECT * FROM the remote t.
-- Everything starts empty: the import fills the copies, the recorder the attendances, the option readers fall back
-- to their defaults until an option is saved.

-- Copied from AlboDb by the import -------------------------------------------------------------------------------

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

-- OrarioInizio and OrarioFine are minutes from midnight (570 = 09:30).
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

-- Only the columns the import names (frmImportazione's anagraficaCamposelect), in that order.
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
    flgDaXML YESNO NOT NULL DEFAULT 0
);

-- The program's own tables ---------------------------------------------------------------------------------------

-- One row per swipe accepted for a lesson; Ora is minutes from midnight.
CREATE TABLE EdizionePresenze (
    IDEdizionePresenze INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    IDLezione INT,
    Ora INT,
    Data DATETIME
);

-- The identification log; the columns of the table that Principale creates when it is missing.
CREATE TABLE EdizionePresenzeExtra (
    IDEdizionePresenze INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    IDLezione INT,
    Ora INT,
    Data DATETIME,
    flgIn YESNO NOT NULL DEFAULT 0,
    flgOut YESNO NOT NULL DEFAULT 0
);

CREATE TABLE Z_EdizioniImportate (
    IDEdizione INT NOT NULL PRIMARY KEY,
    Descrizione TEXT(255) COLLATE NOCASE
);

-- Lessons exported to AlboDb (or hidden by Nascondi Lezioni Vecchie, with no date).
CREATE TABLE Z_LezioniEsportate (
    IDEdizione INT NOT NULL,
    IDLezione INT NOT NULL,
    DataEsportazione DATETIME,
    PRIMARY KEY (IDEdizione, IDLezione)
);

-- Subjects named by Lezioni.Materia, joined into the lesson lists.
CREATE TABLE L_EvFormMaterie (
    CodMateria TEXT(10) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Nome TEXT(255) COLLATE NOCASE
);

-- Options (ISIADOLibs.ISIOpzioni): Gruppo is the section; long values are kept in ValoreMemo.
CREATE TABLE Z_Opzioni (
    Gruppo TEXT(50) COLLATE NOCASE NOT NULL,
    Nome TEXT(100) COLLATE NOCASE NOT NULL,
    Descrizione TEXT(255) COLLATE NOCASE,
    Valore TEXT(255) COLLATE NOCASE,
    ValoreMemo MEMO COLLATE NOCASE,
    PRIMARY KEY (Gruppo, Nome)
);

-- Saved queries ------------------------------------------------------------------------------------------------

-- An edition's first lesson day. DataInizio is the lesson's own column (not an aggregate), so it keeps the
-- DATETIME type and reads back as a date.
CREATE VIEW p_EdizioniDataInizio AS
SELECT DISTINCT Lezioni.IDEdizione, Lezioni.DataLezione AS DataInizio
FROM Lezioni
WHERE Lezioni.DataLezione = (SELECT Min(L.DataLezione) FROM Lezioni AS L WHERE L.IDEdizione = Lezioni.IDEdizione);

CREATE VIEW p_NumLezioniLezioni AS
SELECT Lezioni.IDEdizione, Count(Lezioni.IDLezione) AS NumLezioni
FROM Lezioni
GROUP BY Lezioni.IDEdizione;

CREATE VIEW p_NumLezioniZLezioniEsportate AS
SELECT Z_LezioniEsportate.IDEdizione, Count(Z_LezioniEsportate.IDLezione) AS NumLezioni
FROM Z_LezioniEsportate
GROUP BY Z_LezioniEsportate.IDEdizione;

-- First and last swipe of each person in each lesson. The forms that use them rebuild them for one lesson
-- (CREATE PROCEDURE); p_MaxOra keeps only persons with more than one swipe.
CREATE VIEW p_MinOra AS
SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Min(EdizionePresenze.Ora) AS MinOra
FROM EdizionePresenze
GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione;

CREATE VIEW p_MaxOra AS
SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Max(EdizionePresenze.Ora) AS MaxOra,
       Count(EdizionePresenze.IDPersona) AS ConteggioDiIDPersona
FROM EdizionePresenze
GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione
HAVING Count(EdizionePresenze.IDPersona) > 1;
