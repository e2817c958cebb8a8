Imports interop_Office97_Word

''' <summary>ISIStampe's Word half on the shipped templates (001_IXVEBEX/src/Stampe) through Word's stand-in:
''' form fields filled from a row, fields created while editing, mail merge of a data file, data file to table.</summary>
Public Class WordStampeTests

    Private Shared Function Folder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ixvebex-stampe-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir & "pers")
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Stampe"))
            File.Copy(f, dir & Path.GetFileName(f))
        Next
        g.docPath = dir
        g.docPersPath = dir & "pers" & Path.DirectorySeparatorChar
        ErrorLog.ShowDialogs = False
        Return dir
    End Function

    Private Shared Function Iscritto(Optional titolo As String = "Sicurezza nei cantieri") As DataTable
        Dim dt As New DataTable
        For Each c In {"TitoloOn", "Nome", "Cognome", "CodEvForm", "TitoloEdizione", "Barcode", "NonNelModello"}
            dt.Columns.Add(c)
        Next
        dt.Rows.Add("Ing.", "Mario", "Rossi", "EV-42", titolo, "00004200001234", "x")
        Return dt
    End Function

    Private Shared Function Saved(doc As Document, file As String) As String
        doc.SaveAs(file)
        Return IO.File.ReadAllText(file)
    End Function

    <Fact>
    Public Sub ApriStampaConWord_TheCertificateHoldsThePersonAndTheEvent()
        Dim dir = Folder()
        Dim col As Collection = Nothing
        Dim doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", TipoAperturaStampa.Stampa, col)
        Assert.True(doc.ReadOnly)
        Assert.Equal(WdProtectionType.wdAllowOnlyFormFields, doc.ProtectionType)
        Assert.Equal(2, col.Item("Nome"))
        Assert.True(ISIStampe.InserisciFormFieldDaDataTable(Iscritto(), doc, Nothing, col, 1, False))
        Dim text = Saved(doc, dir & "attestato.txt")
        Assert.Contains("Si attesta che Ing. Mario Rossi", text)
        Assert.Contains("all'evento formativo EV-42 ""Sicurezza nei cantieri""", text)
        Assert.Contains("00004200001234", text)
        Assert.DoesNotContain("FORMTEXT", text)
    End Sub

    <Fact>
    Public Sub InserisciFormField_AValueOver255CharactersGoesBeforeTheFieldOnceAndProtectionIsRestored()
        Dim dir = Folder()
        Dim col As Collection = Nothing
        Dim doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", TipoAperturaStampa.Stampa, col)
        Dim lungo = New String("a"c, 300) & "FINE"
        ISIStampe.InserisciFormFieldDaDataTable(Iscritto(lungo), doc, Nothing, col, 1, False)
        Dim text = Saved(doc, dir & "attestato.txt")
        Assert.Contains("all'evento formativo EV-42 """ & lungo & """", text)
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
        Dim doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", TipoAperturaStampa.ModificaStampa, col, nuovo)
        Assert.True(File.Exists(g.docPersPath & "AttestatoIscrizione.doc"))
        Assert.False(doc.ReadOnly)
        Assert.Equal(WdProtectionType.wdNoProtection, doc.ProtectionType)
        Assert.True(ISIStampe.InserisciFormFieldDaDataTable(Iscritto(), doc, nuovo, col, 1, True))
        ' only the column the template lacks becomes a new field, named and showing its name; the template keeps its fields empty
        Assert.Equal("NonNelModello", nuovo.FormFields.Item(1).Name)
        Assert.Equal("NonNelModello", nuovo.FormFields.Item("NonNelModello").Result)
        Assert.Throws(Of ArgumentException)(Function() nuovo.FormFields.Item(2))
        Assert.DoesNotContain("Mario", Saved(doc, dir & "modello.txt"))
    End Sub

    <Fact>
    Public Sub ApriStampaWordMailMerge_OneCertificatePerRowOfTheDataFile()
        Dim dir = Folder()
        File.WriteAllText(dir & "Attestato.too", "Nome" & vbTab & "Cognome" & vbTab & "NumAccrediti" & vbCrLf &
                          "Mario" & vbTab & "Rossi" & vbTab & "2,5" & vbCrLf & "Anna" & vbTab & "Bianchi" & vbTab & "4" & vbCrLf)
        Dim doc = ISIStampe.ApriStampaWordMailMerge("CertificatiCreditoFormativoMaster.doc", "Attestato.too", TipoAperturaStampa.Stampa)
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
        ISIStampe.CreaFileWordConTabellaConteneteFileDiTesto(dir & "dati.txt", dir & "dati.doc", "pwd")
        Assert.False(File.Exists(dir & "dati.txt"))
        Assert.Equal("Nome" & vbTab & "Cognome" & vbCrLf & "Mario" & vbTab & "Rossi" & vbCrLf & vbCrLf, File.ReadAllText(dir & "dati.doc"))
    End Sub
End Class

''' <summary>FormazioneWord's jobs that need no database.</summary>
Public Class FormazioneWordTests

    <Fact>
    Public Sub FoglioPresenzeLezione_EditModeOpensThePersonalCopyUnprotectedWithItsFields()
        g.docPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Stampe") & Path.DirectorySeparatorChar
        g.docPersPath = Path.Combine(Path.GetTempPath(), "ixvebex-pers-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(g.docPersPath)
        ErrorLog.ShowDialogs = False
        FormazioneWord.FoglioPresenzeLezione(1, TipoAperturaStampa.ModificaStampa, Nothing, "utente", 0)
        Dim doc = Application.Latest
        Assert.Equal(g.docPersPath & "FoglioPresenzeLezione.doc", Path.Combine(doc.Path, doc.Name))
        Assert.False(doc.ReadOnly)
        Assert.Equal(WdProtectionType.wdNoProtection, doc.ProtectionType)
        Assert.Equal("", doc.FormFields.Item("NumCreditiLezione").Result)
        Assert.Equal(4, doc.Tables.Item(1).Columns.Count)
    End Sub
End Class
