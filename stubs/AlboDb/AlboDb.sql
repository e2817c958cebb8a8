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
--   approved in edition 1 for Rossi (12) and Bianchi (8.5) and for the teacher Ferrari, Verdi's not yet approved;
--   Rossi and Bianchi in section A of the register (PersonaAlbi).
--   Option Formazione/ReadTesserinoSanitario = True: the import copies it, so health-card reads are on.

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
    dt_modifica818 DATETIME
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
    IscrittoOrdineDi TEXT(50) COLLATE NOCASE
);

CREATE TABLE EvForm (
    IDEvForm INTEGER PRIMARY KEY AUTOINCREMENT,
    CodEvForm TEXT(20) COLLATE NOCASE,
    TitoloEvForm TEXT(255) COLLATE NOCASE,
    NumAnno INT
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
    CodiceMateria TEXT(10) COLLATE NOCASE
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

-- Read by the library's letters and certificates (FormazioneWord): default addresses (a saved query in AlboDb),
-- approved credits (NumCrediti in tenths), the persons picked for printing on each machine, master modules.
CREATE TABLE p_IndirizziPersonePredefiniti (
    ID INT NOT NULL PRIMARY KEY,
    Tabella TEXT(20) COLLATE NOCASE,
    Indirizzo TEXT(255) COLLATE NOCASE,
    CAP TEXT(5) COLLATE NOCASE,
    Comune TEXT(50) COLLATE NOCASE,
    Prov TEXT(2) COLLATE NOCASE
);

CREATE TABLE Accrediti (
    IDAccredito INTEGER PRIMARY KEY AUTOINCREMENT,
    IDPersona INT,
    IDEdizione INT,
    NumCrediti INT,
    NumMinutiPresenza INT,
    DataApprovazione DATETIME,
    flgDocente YESNO NOT NULL DEFAULT 0,
    StampatoAttestato YESNO NOT NULL DEFAULT 0
);

CREATE TABLE W_tmp_Stampe (
    ID INT,
    NomeMacchina TEXT(50) COLLATE NOCASE
);

CREATE TABLE MasterModuli (
    IDModulo INTEGER PRIMARY KEY AUTOINCREMENT,
    NomeModulo TEXT(255) COLLATE NOCASE
);

-- Kinds of order, a person's registration in a section and sector of the register (albo).
CREATE TABLE L_OrdineTipi (
    Codice TEXT(10) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Nome TEXT(100) COLLATE NOCASE
);

CREATE TABLE PersonaAlbi (
    IDPersonaAlbo INTEGER PRIMARY KEY AUTOINCREMENT,
    IDSezioneSettore INT,
    NumIscrizione TEXT(20) COLLATE NOCASE
);

CREATE TABLE L_SezioneSettore (
    IDSezioneSettore INTEGER PRIMARY KEY AUTOINCREMENT,
    Nome TEXT(100) COLLATE NOCASE,
    Ambito TEXT(100) COLLATE NOCASE,
    Sezione TEXT(10) COLLATE NOCASE,
    NomeSezione TEXT(100) COLLATE NOCASE,
    Settore TEXT(10) COLLATE NOCASE,
    NomeSettore TEXT(100) COLLATE NOCASE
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

INSERT INTO p_IndirizziPersonePredefiniti (ID, Tabella, Indirizzo, CAP, Comune, Prov) VALUES
    (6, 'Persone', 'Corso Francia 20', '10138', 'Torino', 'TO');

INSERT INTO L_OrdineTipi (Codice, Nome) VALUES ('ING', 'Ordine degli Ingegneri'), ('ARC', 'Ordine degli Architetti');

INSERT INTO L_SezioneSettore (IDSezioneSettore, Nome, Ambito, Sezione, NomeSezione, Settore, NomeSettore) VALUES
    (1, 'Sezione A - settore civile e ambientale', 'Ingegneria', 'A', 'Sezione A', 'a', 'civile e ambientale');

INSERT INTO PersonaAlbi (IDPersonaAlbo, IDSezioneSettore, NumIscrizione) VALUES (1, 1, 'A-1234'), (2, 1, 'A-2345');
UPDATE Q_CodStatoPersona SET IDPersonaAlbo = IDPersona, IscrittoOrdineDi = ComuneOrdine WHERE IDPersona IN (1, 2);

INSERT INTO Accrediti (IDAccredito, IDPersona, IDEdizione, NumCrediti, NumMinutiPresenza, DataApprovazione, flgDocente, StampatoAttestato) VALUES
    (1, 1, 1, 120, 690, datetime('now', 'localtime', 'start of day', '-1 days'), 0, 0),
    (2, 2, 1, 85, 510, datetime('now', 'localtime', 'start of day', '-1 days'), 0, 0),
    (3, 3, 1, 40, 240, NULL, 0, 0),
    (4, 6, 1, 60, 360, datetime('now', 'localtime', 'start of day', '-1 days'), -1, 0);
