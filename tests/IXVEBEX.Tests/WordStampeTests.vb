Imports interop_Office97_Word

''' <summary>ISIStampe's Word half on the shipped templates (001_IXVEBEX/src/Stampe) through Word's stand-in:
''' form fields filled from a row, fields created while editing, mail merge of a data file, data file to table.</summary>
Public Class WordStampeTests

    ''' <summary>
    ''' Each call makes a fresh folder with a "pers" subfolder and copies every file of the Stampe
    ''' folder beside the test assembly into it. It then points g.docPath and g.docPersPath at the
    ''' two. Both paths end in a separator because callers append file names directly.
    ''' </summary>
    Friend Shared Function Folder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ixvebex-stampe-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir & "pers")
        ' The location of the assembly that holds TrainingDatabase is what finds the shipped
        ' Stampe folder.
        For Each f In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(GetType(TrainingDatabase).Assembly.Location), "Stampe"))
            File.Copy(f, dir & Path.GetFileName(f))
        Next
        ' These are shared globals, so whichever test called Folder last decides where templates
        ' are looked up.
        g.docPath = dir
        g.docPersPath = dir & "pers" & Path.DirectorySeparatorChar
        ErrorLog.ShowDialogs = False
        Return dir
    End Function

    ''' <summary>
    ''' A single row. The last column has no field in the certificate template, which the edit test
    ''' relies on. titolo lets a test put a long value into TitoloEdizione.
    ''' </summary>
    Private Shared Function Iscritto(Optional titolo As String = "Sicurezza nei cantieri") As DataTable
        Dim dt As New DataTable
        For Each c In {"TitoloOn", "Nome", "Cognome", "CodEvForm", "TitoloEdizione", "Barcode", "NonNelModello"}
            dt.Columns.Add(c)
        Next
        dt.Rows.Add("Ing.", "Mario", "Rossi", "EV-42", titolo, "00004200001234", "x")
        Return dt
    End Function

    ''' <summary>
    ''' The tests read the saved document back as plain text, so every assertion below is a
    ''' substring or equality check on that text.
    ''' </summary>
    Friend Shared Function Saved(doc As Document, file As String) As String
        doc.SaveAs(file)
        Return IO.File.ReadAllText(file)
    End Function

    <Fact>
    Public Sub ApriStampaConWord_TheCertificateHoldsThePersonAndTheEvent()
        Dim dir = Folder()
        Dim col As Collection = Nothing
        ' col starts as Nothing and is passed by reference; ApriStampaConWord fills it. The check
        ' below expects it to map the field name Nome to 2.
        Dim doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", TipoAperturaStampa.Stampa, col)
        Assert.True(doc.ReadOnly)
        Assert.Equal(WdProtectionType.wdAllowOnlyFormFields, doc.ProtectionType)
        Assert.Equal(2, col.Item("Nome"))
        Assert.True(ISIStampe.InserisciFormFieldDaDataTable(Iscritto(), doc, Nothing, col, 1, False))
        Dim text = Saved(doc, dir & "attestato.txt")
        Assert.Contains("Si attesta che Ing. Mario Rossi", text)
        Assert.Contains("all'evento formativo EV-42 ""Sicurezza nei cantieri""", text)
        Assert.Contains("00004200001234", text)
        ' The field-code text is absent from the saved output, which shows the values were written
        ' in place of the raw form fields.
        Assert.DoesNotContain("FORMTEXT", text)
    End Sub

    <Fact>
    Public Sub InserisciFormField_AValueOver255CharactersGoesBeforeTheFieldOnceAndProtectionIsRestored()
        Dim dir = Folder()
        Dim col As Collection = Nothing
        Dim doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", TipoAperturaStampa.Stampa, col)
        ' 300 characters plus "FINE" makes 304 characters, past the 255 named in the test. "FINE"
        ' marks the end of the value so its occurrences can be counted.
        Dim lungo = New String("a"c, 300) & "FINE"
        ISIStampe.InserisciFormFieldDaDataTable(Iscritto(lungo), doc, Nothing, col, 1, False)
        Dim text = Saved(doc, dir & "attestato.txt")
        Assert.Contains("all'evento formativo EV-42 """ & lungo & """", text)
        ' Splitting on "FINE" gives one more piece than there are occurrences. A length of 2
        ' therefore means the long value appears exactly once, not both before the field and
        ' inside it.
        Assert.Equal(1, text.Split({"FINE"}, StringSplitOptions.None).Length - 1)
        Assert.Equal(WdProtectionType.wdAllowOnlyFormFields, doc.ProtectionType)
        ' a row with no data is refused
        Assert.False(ISIStampe.InserisciFormFieldDaDataTable(Iscritto().Clone(), doc, Nothing, col, 1, False))
    End Sub

    <Fact>
    Public Sub ModificaStampa_EditsThePersonalCopyAndCreatesMissingFieldsInTheNewDocument()
        Dim dir = Folder()
        Dim col As Collection = Nothing
        Dim nuovo As Document = Nothing
        ' ModificaStampa also returns the new document through nuovo. The template is first copied
        ' into docPersPath, and that copy opens writable and unprotected.
        Dim doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", TipoAperturaStampa.ModificaStampa, col, nuovo)
        Assert.True(File.Exists(g.docPersPath & "AttestatoIscrizione.doc"))
        Assert.False(doc.ReadOnly)
        Assert.Equal(WdProtectionType.wdNoProtection, doc.ProtectionType)
        Assert.True(ISIStampe.InserisciFormFieldDaDataTable(Iscritto(), doc, nuovo, col, 1, True))
        ' only the column the template lacks becomes a new field, named and showing its name; the template keeps its fields empty
        Assert.Equal("NonNelModello", nuovo.FormFields.Item(1).Name)
        Assert.Equal("NonNelModello", nuovo.FormFields.Item("NonNelModello").Result)
        ' Asking for a second field throws, so exactly one field was added: the one for the column
        ' the template lacks.
        Assert.Throws(Of ArgumentException)(Function() nuovo.FormFields.Item(2))
        Assert.DoesNotContain("Mario", Saved(doc, dir & "modello.txt"))
    End Sub

    <Fact>
    Public Sub ApriStampaWordMailMerge_OneCertificatePerRowOfTheDataFile()
        Dim dir = Folder()
        ' The data file is tab separated with CRLF line ends: a header and two records. "2,5" uses
        ' a decimal comma and is expected back exactly as written.
        File.WriteAllText(dir & "Attestato.too", "Nome" & vbTab & "Cognome" & vbTab & "NumAccrediti" & vbCrLf &
                          "Mario" & vbTab & "Rossi" & vbTab & "2,5" & vbCrLf & "Anna" & vbTab & "Bianchi" & vbTab & "4" & vbCrLf)
        Dim doc = ISIStampe.ApriStampaWordMailMerge("CertificatiCreditoFormativoMaster.doc", "Attestato.too", TipoAperturaStampa.Stampa)
        ' ChrW(12) is the form feed between merged records. Two pieces mean two certificates with
        ' no trailing break after the last one.
        Dim certificati = Saved(doc, dir & "certificati.txt").Split(ChrW(12))
        Assert.Equal(2, certificati.Length)
        Assert.Contains("Mario Rossi", certificati(0))
        Assert.Contains("ha conseguito 2,5 crediti", certificati(0))
        Assert.Contains("Anna Bianchi", certificati(1))
        ' no data file: nothing is opened
        Assert.Null(ISIStampe.ApriStampaWordMailMerge("CertificatiCreditoFormativoMaster.doc", "Manca.too", TipoAperturaStampa.Stampa))
    End Sub

    <Fact>
    Public Sub CreaFileWordConTabellaConteneteFileDiTesto_TheTextBecomesATableAndTheSourceIsRemoved()
        Dim dir = Folder()
        File.WriteAllText(dir & "dati.txt", "Nome" & vbTab & "Cognome" & vbCrLf & "Mario" & vbTab & "Rossi" & vbCrLf)
        ' The text file is turned into a table inside dati.doc and then deleted.
        ISIStampe.CreaFileWordConTabellaConteneteFileDiTesto(dir & "dati.txt", dir & "dati.doc", "pwd")
        Assert.False(File.Exists(dir & "dati.txt"))
        ' Each table row reads back as tab-separated cells ending in CRLF, and the extra CRLF at
        ' the end is the paragraph after the table.
        Assert.Equal("Nome" & vbTab & "Cognome" & vbCrLf & "Mario" & vbTab & "Rossi" & vbCrLf & vbCrLf, File.ReadAllText(dir & "dati.doc"))
    End Sub
End Class

''' <summary>FormazioneWord's letters, sheets and certificates on AlboDb's sample training data: edition 1 (SIC-AGG),
''' lesson 1 taught by Ferrari, enrolled Rossi, Bianchi and Verdi (booked); credits approved for Rossi, Bianchi, Ferrari.</summary>
Public Class FormazioneWordTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own database and folder.
    ''' Dispose releases only the database.
    ''' </summary>
    Private ReadOnly Db As New TrainingDatabase
    ''' <summary>
    ''' Initialising this field calls Folder, which also sets g.docPath, g.docPersPath and
    ''' ErrorLog.ShowDialogs before any test body runs.
    ''' </summary>
    Private ReadOnly Dir As String = WordStampeTests.Folder()

    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Dispose()
    End Sub

    Private Function Printed() As String
        ' Reads back whatever document Application.Latest returns. The tests call this after each
        ' print to see the document just produced.
        Return WordStampeTests.Saved(Application.Latest, Dir & "printed.txt")
    End Function

    <Fact>
    Public Sub AttestatoIscrizione_TheCertificateHoldsThePersonAndTheEdition()
        FormazioneWord.AttestatoIscrizione(1, 1, TipoAperturaStampa.Stampa, Db.Connection, "utente")
        Dim text = Printed()
        Assert.Contains("Si attesta che Ing. Mario Rossi (M)", text)
        Assert.Contains("codice fiscale RSSMRA80E12F205L", text)
        Assert.Contains("all'evento formativo SIC-AGG ""Aggiornamento coordinatori per la sicurezza nei cantieri""", text)
        Assert.Contains("edizione 1 (Corso), crediti 12.", text)
        Assert.Contains("euro 120 - codice ragioneria RAG-1", text)
        Assert.Contains("00000100000001", text)                ' barcode: edition then person, zero-padded
        ' a person not enrolled in the edition: the certificate keeps its fields empty and the failure is logged
        ErrorLog.AddLogFile(Dir & "errors.log")
        ' Person 5 is not enrolled in edition 1. The log file added just above collects the
        ' failure so the next lines can find it.
        FormazioneWord.AttestatoIscrizione(5, 1, TipoAperturaStampa.Stampa, Db.Connection, "utente")
        ' With the fields left empty, only the fixed spaces and parentheses of the sentence
        ' remain.
        Assert.Contains("Si attesta che    (),", Printed())
        Assert.Contains("InserisciFormFieldDaDataTable", File.ReadAllText(Dir & "errors.log"))
    End Sub

    ''' <summary>Runs job; the protocol number dialog it shows is answered with numero, or cancelled when numero is Nothing.</summary>
    Private Shared Sub Protocollo(numero As String, job As Action)
        ' The timer runs on the UI thread, so its ticks fire only while job pumps messages, that
        ' is while the modal dialog is open. It polls every 100 ms until the dialog appears, then
        ' stops so the dialog is answered only once.
        Using t As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim f = System.Windows.Forms.Application.OpenForms.OfType(Of frmNumProtocollo).FirstOrDefault()
                                   If f Is Nothing Then Return
                                   t.Stop()
                                   f.tbNumeroDiProtocollo.Text = numero
                                   ' Setting DialogResult on a modal form closes it: Nothing gives
                                   ' Cancel, any other value gives OK with that number typed in.
                                   f.DialogResult = If(numero Is Nothing, System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.OK)
                               End Sub
            t.Start()
            ' job runs synchronously inside the Using, so the timer is disposed only after the
            ' letter has been produced or refused.
            job()
        End Using
    End Sub

    <Fact>
    Public Sub LetteraIncaricoDocente_TheLetterHoldsTheTeacherTheLessonAndTheProtocolNumber()
        Protocollo("12/A dell'Ordine", Sub() FormazioneWord.LetteraIncaricoDocente(2, TipoAperturaStampa.Stampa, Db.Connection, "utente"))
        Dim text = Printed()
        Assert.Contains("Prot. n. 12/A dell'Ordine", text)
        Assert.Contains("Gent.ma Arch. Anna Ferrari" & vbCrLf & "Corso Francia 20" & vbCrLf & "10138 Torino (TO)", text)
        Assert.Contains("Gentilissima Architetto, Sig.ra", text)
        Assert.Contains("docenza ""Il piano di sicurezza e coordinamento"" nell'evento formativo SIC-AGG", text)
        ' The sample lesson is dated two days from today, so the expected date is built from Today
        ' and the test does not depend on when it runs.
        Assert.Contains("il giorno " & Today.AddDays(2).ToString("dd/MM/yyyy") & " dalle 09:00 alle 13:00, presso Sede dell'Ordine", text)
        Assert.Contains("Compenso lordo: euro 300.", text)       ' the fee is kept in hundredths
        ' cancelling the dialog opens no letter
        Dim shown = Application.Latest
        Protocollo(Nothing, Sub() FormazioneWord.LetteraIncaricoDocente(2, TipoAperturaStampa.Stampa, Db.Connection, "utente"))
        ' shown is taken before the cancelled run. Getting the same object back means no new
        ' document was opened.
        Assert.Same(shown, Application.Latest)
    End Sub

    <Fact>
    Public Sub FoglioPresenzeLezione_ListsTheParticipantsThenTheTeachersThenEmptyRows()
        ' The last argument is 2, and two numbered empty rows close the table (rows 8 and 9).
        FormazioneWord.FoglioPresenzeLezione(1, TipoAperturaStampa.Stampa, Db.Connection, "utente", 2)
        Dim doc = Application.Latest
        Assert.Equal(WdProtectionType.wdAllowOnlyFormFields, doc.ProtectionType)
        Assert.Equal("Anna Ferrari    ""Il coordinatore per la sicurezza in fase di esecuzione""", doc.FormFields.Item("Docenti").Result)
        Assert.Contains("Evento SIC-AGG ""Aggiornamento coordinatori per la sicurezza nei cantieri""", Printed())
        Assert.Contains("Lezione del " & Today.ToString("dd/MM/yyyy") & " dalle 00:00 alle 23:59 - crediti 4", Printed())
        Dim rows = doc.Tables.Item(1).Rows
        ' first(r) is the text of row r's first cell. A Word cell range ends with vbCr followed by
        ' ChrW(7), the end-of-cell mark seen in the expected strings.
        Dim first = Function(r As Integer) rows.Item(r).Cells.Item(1).Range.Text
        ' enrolled before booked, by surname; the teacher, enrolled too, only among the teachers after a blank row
        Assert.Equal(vbCr & "1." & vbTab & "Bianchi Laura" & vbCr & vbTab & "BNCLRA75S43A794N" & vbCr & vbTab & " (ISCRITTO)" & vbCr & vbCr & ChrW(7), first(3))
        Assert.StartsWith(vbCr & "2." & vbTab & "Rossi Mario", first(4))
        Assert.Contains(vbTab & " (PRENOTATO)", first(5))
        Assert.Equal(vbCr & vbCr & vbCr & ChrW(7), first(6))
        Assert.Contains("4." & vbTab & "Ferrari Anna" & vbCr & vbTab & "FRRNNA72D55L219X" & vbCr & vbTab & "(DOCENTE)", first(7))
        ' the empty rows' numbers count the blank row too
        Assert.StartsWith("6. ", first(8))
        Assert.StartsWith("7. ", first(9))
        ' Nine rows in all: two before the list, three participants at rows 3 to 5, the blank row
        ' 6, the teacher row 7 and two empty rows.
        Assert.Equal(9, rows.Count)
    End Sub

    <Fact>
    Public Sub CertificatiCreditoFormativoMaster_OneCertificatePerApprovedPersonPickedOnThisMachine()
        For Each id In {1, 2, 3, 6}
            ' Each row is tagged with this machine's name. That is how the selection of people to
            ' print is read for the current machine only.
            Db.Exec("INSERT INTO W_tmp_Stampe (ID, NomeMacchina) VALUES (?, ?)", id, Environment.MachineName)
        Next
        FormazioneWord.CertificatiCreditoFormativoMaster(1, TipoAperturaStampa.Stampa, Db.Connection, "utente", False)
        ' Verdi is not approved yet, Ferrari is a teacher: Bianchi and Rossi, by surname
        Dim certificati = Printed().Split(ChrW(12))
        Assert.Equal(2, certificati.Length)
        Assert.Contains("Ing. Laura Bianchi, nato/a a Bergamo (BG) il 03/11/1975", certificati(0))
        ' 8.5.ToString() uses the current culture, like the code under test, so the expected
        ' decimal separator matches on any machine.
        Assert.Contains("iscritto/a: Ingegneri di Bergamo, ha conseguito " & 8.5.ToString() & " crediti", certificati(0))
        Assert.Contains("Ing. Mario Rossi", certificati(1))
        Assert.Contains("ha conseguito 12 crediti", certificati(1))
        Assert.Contains("svolto a Bergamo anno " & Today.Year, certificati(1))

        ' With True as the last argument the teacher's certificate is printed instead.
        FormazioneWord.CertificatiCreditoFormativoMaster(1, TipoAperturaStampa.Stampa, Db.Connection, "utente", True)
        Assert.Contains("Arch. Anna Ferrari", Printed())
        ' No form feed means a single certificate was merged.
        Assert.DoesNotContain(vbFormFeed, Printed())
        ' edit mode: no data, one record naming each column, on the personal copy of the template
        FormazioneWord.CertificatiCreditoFormativoMaster(1, TipoAperturaStampa.ModificaStampa, Db.Connection, "utente", False)
        ' Path and Name together give the full file path, which must be the personal copy, not the
        ' shared template.
        Assert.Equal(g.docPersPath & "CertificatiCreditoFormativoMaster.doc", Path.Combine(Application.Latest.Path, Application.Latest.Name))
        ' Setting this to 0 shows merge results instead of field codes. The record's values are
        ' the column names wrapped in underscores, as the next line expects.
        Application.Latest.MailMerge.ViewMailMergeFieldCodes = 0
        Assert.Contains("_Nome_ _Cognome_", Printed())
    End Sub

    <Fact>
    Public Sub CertificatiCreditoFormativo_MergesTheRegisterAttendanceAndLessonHoursOfEachPerson()
        ' The test writes its own template into Dir with MERGEFIELD placeholders, so the exact
        ' merged text can be spelled out below.
        File.WriteAllText(Dir & "Crediti.doc", "{MERGEFIELD TitoloOn} {MERGEFIELD Cognome}, {MERGEFIELD OrdineEsteso} n. {MERGEFIELD NumIscrizione} ({MERGEFIELD SezioneSettore})" & vbCrLf &
                          "{MERGEFIELD CodiceUnivocoAccredito}: {MERGEFIELD NumAccrediti} crediti, {MERGEFIELD NumOrePresenzaConvalidate} ore su {MERGEFIELD DurataT}" & vbCrLf)
        For Each id In {1, 2, 3}
            Db.Exec("INSERT INTO W_tmp_Stampe (ID, NomeMacchina) VALUES (?, ?)", id, Environment.MachineName)
        Next
        FormazioneWord.CertificatiCreditoFormativo(1, TipoAperturaStampa.Stampa, Db.Connection, "utente", False, "Crediti.doc")
        Dim certificati = Printed().Split(ChrW(12))
        Assert.Equal(2, certificati.Length)
        Assert.Equal("Ing. Bianchi, Ordine degli Ingegneri della provincia di Bergamo n. A-2345 (Sezione A - settore civile e ambientale)" & vbCrLf &
                     "SIC-AGG-1-2: " & 8.5.ToString() & " crediti, " & 8.5.ToString("0.0") & " ore su 32h 29'" & vbCrLf, certificati(0))
        Assert.StartsWith("Ing. Rossi, Ordine degli Ingegneri della provincia di Bergamo n. A-1234", certificati(1))
        ' the data file it merged: a header row and one row per person
        Assert.Equal(3, File.ReadAllLines(Dir & "Attestato.too").Length)
    End Sub

    <Fact>
    Public Sub CreditoFormativo_TheSingleCertificatesHoldTheCreditsAndTheSpecificOnes()
        FormazioneWord.CreditoFormativoNonDocente(1, 1, TipoAperturaStampa.Stampa, Db.Connection, "utente")
        Assert.Contains("Ing. Mario Rossi", Printed())
        Assert.Contains("ha conseguito 12 crediti formativi (0 specifici)" & vbCrLf & "per l'evento SIC-AGG", Printed())
        FormazioneWord.CreditoFormativoPersonale(8, 21, TipoAperturaStampa.Stampa, Db.Connection, "utente")     ' Greco's ethics by FAD
        Assert.Contains("ha conseguito 8 crediti formativi (8 specifici)" & vbCrLf & "per ""Procedura penale e deontologia (FAD)"" - Formazione a distanza (FAD).", Printed())
    End Sub

    <Fact>
    Public Sub FoglioPresenzeLezione_EditModeOpensThePersonalCopyUnprotectedWithItsFields_TheMasterOneItsOwn()
        ' Passing Nothing as the connection shows that edit mode opens the template without
        ' touching the database.
        FormazioneWord.FoglioPresenzeLezione(1, TipoAperturaStampa.ModificaStampa, Nothing, "utente", 0)
        Dim doc = Application.Latest
        Assert.Equal(g.docPersPath & "FoglioPresenzeLezione.doc", Path.Combine(doc.Path, doc.Name))
        Assert.False(doc.ReadOnly)
        Assert.Equal(WdProtectionType.wdNoProtection, doc.ProtectionType)
        ' In edit mode the fields stay empty, with nothing filled from data.
        Assert.Equal("", doc.FormFields.Item("NumCreditiLezione").Result)
        Assert.Equal(4, doc.Tables.Item(1).Columns.Count)

        FormazioneWord.FoglioPresenzeLezioneMaster(1, 1, TipoAperturaStampa.ModificaStampa, Nothing, "utente")
        Assert.Equal(g.docPersPath & "FoglioPresenzeLezioneMaster.doc", Path.Combine(Application.Latest.Path, Application.Latest.Name))
    End Sub
End Class
