Imports System.Data.OleDb
Imports System.Windows.Forms

''' <summary>
''' Statements ("estratti conto") printed and published through clsECPrint and clsECToWeb: the order of the
''' training database picks the builder, whose rows land in the temporary database of the statements, made here
''' with the tables of dsEstrattiConto (and the counter keys the statement builders read back).
''' </summary>
Public Class StatementOutputTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so each test gets its own training
    ''' database, temporary file and form.
    ''' </summary>
    Private ReadOnly db As New TrainingDatabase
    ''' <summary>
    ''' A new GUID in the file name keeps each test's statements database apart from the others.
    ''' </summary>
    Private ReadOnly tempFile As String = Path.Combine(Path.GetTempPath(), "ec-" & Guid.NewGuid.ToString("N") & ".mdb")
    Private ReadOnly temp As OleDbConnection
    Private ReadOnly form As New Form

    Public Sub New()
        ' The empty file exists at the path before the Jet connection opens it.
        File.WriteAllBytes(tempFile, New Byte() {})
        temp = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tempFile)
        temp.Open()
        For Each t As DataTable In New dsEstrattiConto().Tables
            ' The counter key is IDProcesso for ProcessiEC, IDEC for PersoneEC and ID for every
            ' other table. Statements() later fills these keys into the typed tables by name.
            Dim key As String = If(t.TableName = "ProcessiEC", "IDProcesso", If(t.TableName = "PersoneEC", "IDEC", "ID"))
            ' Each typed column becomes a column of the same name, with its type mapped by
            ' JetType.
            Dim columns = t.Columns.Cast(Of DataColumn).Select(Function(c) "[" & c.ColumnName & "] " & JetType(c))
            ' Each table gets an autonumber key as its primary key, followed by the typed data
            ' set's columns.
            SQLUtils.ExecSqlCommand("CREATE TABLE [" & t.TableName & "] ([" & key & "] COUNTER, " & String.Join(", ", columns) & ", CONSTRAINT [pk] PRIMARY KEY ([" & key & "]))", temp)
        Next
    End Sub

    ''' <summary>
    ''' Int32 and Int64 map to INTEGER, Double and Decimal to DOUBLE, Boolean to YESNO and DateTime
    ''' to DATETIME. Every other type, strings included, falls to TEXT(255): for example Tentativi
    ''' (Int64) gets INTEGER and NomeCompleto gets TEXT(255).
    ''' </summary>
    Private Shared Function JetType(ByVal c As DataColumn) As String
        Select Case Type.GetTypeCode(c.DataType)
            Case TypeCode.Int32, TypeCode.Int64 : Return "INTEGER"
            Case TypeCode.Double, TypeCode.Decimal : Return "DOUBLE"
            Case TypeCode.Boolean : Return "YESNO"
            Case TypeCode.DateTime : Return "DATETIME"
            Case Else : Return "TEXT(255)"
        End Select
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The connection is closed before the file is deleted, so the delete does not hit an open
        ' file.
        temp.Dispose()
        File.Delete(tempFile)
        ' Disposing the training database last also restores the thread's culture.
        db.Dispose()
    End Sub

    ''' <summary>The temporary database read back into the typed statement data set.</summary>
    Private Function Statements() As dsEstrattiConto
        Dim ds As New dsEstrattiConto
        ' Constraints are off because the tables are filled one at a time, in any order, from a
        ' database that keeps none of the typed keys or relations.
        ds.EnforceConstraints = False
        For Each t As DataTable In ds.Tables
            ' Fill matches the result columns to the typed table's columns by name.
            Using da As New OleDbDataAdapter("SELECT * FROM [" & t.TableName & "]", temp)
                da.Fill(t)
            End Using
        Next
        Return ds
    End Function

    <Fact>
    Public Sub Engineer_PrintedStatement_HoldsThePersonTotalsCreditsAndChecks()
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #3/15/2021#, 120)
        db.AddCredit(p, #2/20/2022#, 200, kind:=1)
        db.AddCredit(p, #11/3/2022#, 30, kind:=3, selfCertified:=True)
        db.AddCredit(p, #12/1/2022#, 60, cancelled:=True)
        ' The statement covers 2021 and 2022. The temporary connection is where the builder writes
        ' its rows.
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2021#, #12/31/2022#, "prova")
        print.PrintEC()

        Dim ds = Statements()
        Assert.Equal(1, ds.ProcessiEC.Count)
        Dim person = ds.PersoneEC.Single()
        Assert.Equal(p, person.IDPersona)
        ' AddPerson stores Cognome "Prova" and Nome equal to the order code, which gives "Prova
        ' ING".
        Assert.Equal("Prova ING", person.NomeCompleto)
        Dim totals = ds.DatiEcConteggiComplessivi.Single()
        Assert.Equal("2021-2022", totals.Periodo)
        ' 35 is (120 + 200 + 30) / 10. The cancelled 60 tenths are left out.
        Assert.Equal(35, totals.ConteggioCreditiTotali)
        Assert.Equal(30, totals.ConteggioCreditiComputabili)
        ' 3 is the 30 self-certified tenths.
        Assert.Equal(3, totals.ConteggioCreditiAutocertificati)
        Assert.Equal(1, ds.DatiEcDettaglioCreditiAnnullati.Count)
        ' 6 is the 60 cancelled tenths.
        Assert.Equal(6, ds.DatiEcDettaglioCreditiAnnullati(0).Crediti)
        ' Rows with flgTotali set are totals and are skipped. The detail row holds the 200 tenths
        ' of kind 1, which are 20 credits.
        Assert.Equal(20, ds.DatiEcDettaglioCreditiCertificatiEvParticolari.First(Function(r) Not r.flgTotali).Crediti)
        ' one check a year from 2013, the first year of the obligation, to this year
        Assert.Equal(18, ds.DatiEcVerifiche.Single(Function(r) r.Periodo = "anno 2022").ConteggioCreditiComputabili)
        ' For example, in 2025 this is 2025 - 2013 + 1 = 13 yearly checks.
        Assert.Equal(Now.Year - 2013 + 1, ds.DatiEcVerifiche.Count)
    End Sub

    <Fact>
    Public Sub Engineer_CancelledCreditWithoutATitle_IsListedAndTheStatementMade()
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #3/15/2021#, 120)
        db.AddCredit(p, #12/1/2021#, 60, cancelled:=True)
        ' Only the cancelled credit loses its title, since flgAnnullato is non-zero only on that
        ' row.
        db.Exec("UPDATE Accrediti SET TitoloEdizione = NULL WHERE IDPersona = ? AND flgAnnullato <> 0", p)
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2021#, #12/31/2022#, "prova")
        print.PrintEC()

        Dim ds = Statements()
        Assert.Equal(1, ds.PersoneEC.Count)
        ' 6 is the 60 cancelled tenths, still listed although the credit has no title.
        Assert.Equal(6, ds.DatiEcDettaglioCreditiAnnullati.Single().Crediti)
    End Sub

    <Fact>
    Public Sub Engineer_ACancelledFirstCreditOfAYear_StillOpensThatYear()
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #3/15/2021#, 120)
        ' The first credit of 2022 is cancelled, yet 2022 must still appear with the later 80
        ' tenths.
        db.AddCredit(p, #1/10/2022#, 50, cancelled:=True)
        db.AddCredit(p, #2/20/2022#, 80)
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2021#, #12/31/2022#, "prova")
        print.PrintEC()

        Dim years = Statements().DatiEcConteggiAnnuali
        ' 12 is 120 tenths in 2021, and 8 is the 80 tenths of 2022 without the cancelled 50.
        Assert.Equal(12, years.Single(Function(r) r.Anno = "2021").ConteggioCreditiTotali)
        Assert.Equal(8, years.Single(Function(r) r.Anno = "2022").ConteggioCreditiTotali)
    End Sub

    <Fact>
    Public Sub GentileAndMale_TakesTheMasculineArticle()
        Dim p = db.AddPerson("ING")
        ' AddPerson always stores Sesso 'M', so the person is a man with the appellation Gentile.
        db.Exec("UPDATE Persone SET AppellativoEsteso = 'Gentile' WHERE IDPersona = ?", p)
        db.AddCredit(p, #3/15/2021#, 120)
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2021#, #12/31/2022#, "prova")
        print.PrintEC()

        Assert.StartsWith("Il", Statements().PersoneEC.Single().ArticoloTitoloCompleto)
    End Sub

    <Fact>
    Public Sub PrintedStatement_StartsTheJobManager()
        ' The path ends with a separator because file names are appended to it directly.
        g.exePath = Path.GetDirectoryName(GetType(TrainingDatabase).Assembly.Location) & Path.DirectorySeparatorChar
        ' The old log is removed, so the check below sees only what this run wrote.
        File.Delete(g.exePath & "FpcJobManager.log")
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #3/15/2021#, 120)
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2021#, #12/31/2022#, "prova")
        print.PrintEC()
        print.StartPrintProcess()
        ' Passes only if the job manager's log has a "started" entry.
        Assert.True(PlannedTasksTests.Logged(g.exePath & "FpcJobManager.log", "started"))
    End Sub

    <Fact>
    Public Sub Architect_PrintedStatement_ChecksEachYearOfTheGroup()
        ' The training database's order becomes an architects' order, which selects its
        ' calculator.
        db.Exec("UPDATE Z_Ordini SET CodOrdine = 'ARC-TO', CodTipoOrdine = 'ARC', ComuneOrdine = 'Torino'")
        Dim p = db.AddPerson("ARC")
        db.AddCredit(p, #2/1/2018#, 180, kind:=1)
        db.AddCredit(p, #6/6/2019#, 120, kind:=4, selfCertified:=True)
        ' The period spans 2017 to 2019. The last two arguments go beyond those of the engineers'
        ' statements.
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2017#, #12/31/2019#, "prova", 2, True)
        print.PrintEC()

        Dim checks = Statements().DatiEcVerifiche
        ' The four checks are 2017, 2018 and 2019 in that order, then the group of years.
        Assert.Equal(4, checks.Count)
        Assert.Equal(15, checks(1).ConteggioCreditiComputabili)     ' 2018: FAD 18 counted 15
        Assert.Equal(10, checks(2).ConteggioCreditiComputabili)     ' 2019: teaching 12 counted 10
        Assert.Equal("Triennio 2017-2019", checks(3).Periodo)
        ' 25 is the 15 counted for 2018 plus the 10 counted for 2019.
        Assert.Equal(25, checks(3).ConteggioCreditiComputabili)
        Assert.False(checks(3).flgPeriodoOk)
    End Sub

    <Fact>
    Public Sub Lawyer_PrintedStatement_IsMadeAndListsTheCancelledCredits()
        db.Exec("UPDATE Z_Ordini SET CodOrdine = 'AVV-BG', CodTipoOrdine = 'AVV'")
        Dim p = db.AddPerson("AVV")
        ' The person's state is changed from the 'ISC' that AddPerson stores.
        db.Exec("UPDATE Q_CodStatoPersona SET CodStatoPersona = 'PI' WHERE IDPersona = ?", p)
        db.Exec("INSERT INTO PersonaAlbi (IDPersona, Ambito, Stato, DataPrimaIscrizione) VALUES (?, 'A', 'I', ?)", p, #1/10/2005#)
        db.AddCredit(p, #3/1/2018#, 160)
        db.AddCredit(p, #4/1/2018#, 40, cancelled:=True)
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2017#, #12/31/2019#, "prova", 2)
        print.PrintEC()

        ' 4 is the 40 cancelled tenths.
        Assert.Equal(4, Statements().DatiEcDettaglioCreditiAnnullati.Single().Crediti)
    End Sub

    <Fact>
    Public Sub Accountant_PublishedStatement_HoldsTheYearsAndTheGroupOfYears()
        db.Exec("UPDATE Z_Ordini SET CodOrdine = 'COM-RM', CodTipoOrdine = 'COM', ComuneOrdine = 'Roma'")
        Dim p = db.AddPerson("COM")
        ' 200 tenths carrying the RLG group A qualification.
        db.AddCredit(p, #3/3/2023#, 200, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoA)
        db.AddCredit(p, #5/5/2024#, 250)
        db.AddCredit(p, #9/9/2025#, 30, mandatory:=True)
        ' The web export writes a single publish process, not a print.
        Dim web As New clsECToWeb(form, p, db.Connection, temp, #1/1/2023#, #12/31/2025#, "prova", 11, True, 2)
        web.ExportToWebEC()

        Dim ds = Statements()
        Dim process = ds.ProcessiEC.Single()
        ' TipoProcesso is stored as a number and cast back to the job kind to compare.
        Assert.Equal(ISIConstants.enJobKind.eSinglePubblishEC, CType(process.TipoProcesso, ISIConstants.enJobKind))
        Assert.Equal("dall'Ordine dei Dottori Commercialisti e degli Esperti Contabili di Roma", process.ECtitoloOrdineConArticolo)
        Dim totals = ds.DatiEcConteggiComplessivi.Single()
        ' 48 is (200 + 250 + 30) / 10.
        Assert.Equal(48, totals.ConteggioCreditiComputabili)
        ' 3 is the 30 tenths marked mandatory.
        Assert.Equal(3, totals.ConteggioCreditiObbligatori)
        ' 20 is the 200 tenths with the RLG group A qualification in 2023.
        Assert.Equal(20, ds.DatiEcConteggiAnnuali.Single(Function(r) r.Anno = "2023").ConteggioCreditiAbilitantiRLGruppoA)
        Assert.Equal({"2023", "2024", "2025", "Triennio 2023-2025"}, ds.DatiEcVerifiche.Select(Function(r) r.Periodo))
        Assert.False(ds.DatiEcVerifiche(2).flgPeriodoOk)            ' 3 of 20 in 2025
        Assert.Equal(48, ds.DatiEcVerifiche(3).ConteggioCreditiComputabili)
        Assert.False(ds.DatiEcVerifiche(3).flgPeriodoOk)            ' 48 of 90
    End Sub

    <Fact>
    Public Sub OrderWithoutACalculator_PrintsNoStatement()
        db.Exec("UPDATE Z_Ordini SET CodOrdine = 'CDL-BG', CodTipoOrdine = 'CDL'")
        Dim p = db.AddPerson("CDL")
        db.AddCredit(p, #3/3/2023#, 200)
        Dim print As New clsECPrint(form, p, db.Connection, temp, #1/1/2023#, #12/31/2023#, "prova")
        print.PrintEC()
        print.StartPrintProcess()          ' nothing to hand to the job manager
        Dim ds = Statements()
        ' With no calculator for CDL, no process or person row reaches the temporary database.
        Assert.Equal(0, ds.ProcessiEC.Count)
        Assert.Equal(0, ds.PersoneEC.Count)
    End Sub
End Class

