Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Schema

''' <summary>
''' The statement data sets without a database: dsEstrattiConto, which the statement builders
''' (clsComputeCreditsOut and its per-order versions) fill by table and column name, and the
''' report's ReportEstrattiContoXSD.
''' </summary>
Public Class StatementDatasetTests

    ''' <summary>Fills one PersoneEC row by column name, as clsComputeCreditsOut.FillPersonDataDTable does.</summary>
    Private Shared Sub AddPersonAsTheBuilderDoes(ByVal ds As DataSet)
        ' Each value is set by column name, so a renamed or retyped column in dsEstrattiConto
        ' fails here and not only in the builder.
        Dim row As DataRow = ds.Tables("PersoneEC").NewRow
        row("IDProcesso") = 7
        row("IDPersona") = 42
        row("ArticoloTitoloCompleto") = "L'Egregio Ing."
        row("TitoloCompleto") = "Egregio Ing."
        row("TitoloProfessionale") = "Ingegnere"
        row("NomeCompleto") = "Rossi Mario"
        row("IndirizzoCompleto") = "Via Roma 1 - 00100 Roma (RM)"
        ' An empty string is a value, not DBNull, so the typed getter for EnteAppartenenza would
        ' return "" without throwing.
        row("EnteAppartenenza") = ""
        ' DataDa and DataA bound the period of the statement, 2020 to 2022.
        row("DataDa") = New Date(2020, 1, 1)
        row("DataA") = New Date(2022, 12, 31)
        row("Titolo") = "Ing."
        row("Appellativo") = "Egregio"
        row("Nome") = "Mario"
        row("Cognome") = "Rossi"
        row("DataNascita") = New Date(1970, 5, 4)
        row("Sesso") = "M"
        row("CodiceFiscale") = "RSSMRA70E04H501X"
        row("Indirizzo") = "Via Roma 1"
        row("Comune") = "Roma"
        row("Prov") = "RM"
        row("CAP") = "00100"
        row("flgStampato") = False
        row("flgPubblicato") = False
        row("flgErrore") = False
        row("Tentativi") = 0
        row("over65ODCEC") = ""
        ds.Tables("PersoneEC").Rows.Add(row)
    End Sub

    <Fact>
    Public Sub PersoneEC_WhatTheBuilderWritesByNameReadsBackThroughTheTypedRow()
        Dim ds As New dsEstrattiConto
        ' The count catches a table added to or dropped from the data set.
        Assert.Equal(13, ds.Tables.Count)
        AddPersonAsTheBuilderDoes(ds)

        Assert.Equal(1, ds.PersoneEC.Count)
        Dim p As dsEstrattiConto.PersoneECRow = ds.PersoneEC(0)
        Assert.Equal(42, p.IDPersona)
        Assert.Equal("Rossi Mario", p.NomeCompleto)
        Assert.Equal(New Date(2022, 12, 31), p.DataA)
        Assert.Equal(0L, p.Tentativi)
        Assert.False(p.flgStampato)
        ' columns the builder leaves alone stay null, and the typed getter says so
        Assert.True(p.IsPressoNull)
        ' Presso was never set, so it holds DBNull, and the generated getter throws
        ' StrongTypingException instead of returning a value.
        Assert.Throws(Of StrongTypingException)(Function() p.Presso)
        ' the generated MaxLength of the fiscal code holds
        Assert.Throws(Of ArgumentException)(Sub() p.CodiceFiscale = New String("X"c, 17))
    End Sub

    <Fact>
    Public Sub Statement_SurvivesSerializationAndCloneWithItsTypedTables()
        Dim ds As New dsEstrattiConto
        AddPersonAsTheBuilderDoes(ds)
        ' The arguments follow the column order of ProcessiEC.
        ds.ProcessiEC.AddProcessiECRow("Stampa EC", 1, False, New Date(2023, 1, 2), New Date(2020, 1, 1), New Date(2022, 12, 31), "Roma, 2/1/2023", "dall'Ordine", "Ordine", -1, "")

        Dim copy As dsEstrattiConto
        Using ms As New MemoryStream
            ' BinaryFormatter goes through the typed data set's serialization path, so the copy
            ' must rebuild its typed tables and column fields.
            Dim bf As New BinaryFormatter
            bf.Serialize(ms, ds)
            ms.Position = 0
            copy = CType(bf.Deserialize(ms), dsEstrattiConto)
        End Using
        Assert.Equal("Rossi Mario", copy.PersoneEC(0).NomeCompleto)
        Assert.Equal("Stampa EC", copy.ProcessiEC(0).Descrizione)
        ' After deserialization the typed column field must be the same object as the column found
        ' by name; otherwise typed getters would read a stale column.
        Assert.Same(copy.PersoneEC.Columns("IDPersona"), copy.PersoneEC.IDPersonaColumn)

        ' a clone keeps the schema without the rows, its typed columns bound to its own table
        Dim empty As dsEstrattiConto = CType(ds.Clone(), dsEstrattiConto)
        Assert.Equal(0, empty.PersoneEC.Count)
        ' The typed column must belong to the clone's table, not to the table of ds.
        Assert.Same(empty.PersoneEC, empty.PersoneEC.over65ODCECColumn.Table)
    End Sub

    <Fact>
    Public Sub ProcessiEC_TypedTableSchemaNamesTheTableAndAddsTheDataSetSchemaOnce()
        Dim xs As New XmlSchemaSet
        ' The method is Shared: it adds the data set's schema to xs and returns a complex type
        ' describing one table.
        Dim type As XmlSchemaComplexType = dsEstrattiConto.ProcessiECDataTable.GetTypedTableSchema(xs)
        ' ToDictionary throws on a duplicate attribute name, so each attribute name must appear
        ' only once.
        Dim names = type.Attributes.Cast(Of XmlSchemaAttribute).ToDictionary(Function(a) a.Name, Function(a) a.FixedValue)
        Assert.Equal("ProcessiECDataTable", names("tableTypeName"))
        Assert.Equal("http://tempuri.org/dsEstrattiConto.xsd", names("namespace"))
        ' The first call adds exactly one schema, the dsEstrattiConto one.
        Assert.Equal(1, xs.Count)
        ' a second call finds the same schema already in the set and does not add it again
        dsEstrattiConto.ProcessiECDataTable.GetTypedTableSchema(xs)
        Assert.Equal(1, xs.Count)
    End Sub

    <Fact>
    Public Sub ReportDataSet_HasTheTablesTheReportLoadsAndKeepsTypedRowsThroughXml()
        Dim ds As New ReportEstrattiContoXSD
        For Each name In {"MasterTable_Anagrafiche", "Punto1_ListaRiassuntiva", "Punto2_Esenzioni", "Punto3_CredCert", "Punto4_CredCertEvPart",
                          "Punto5_CredAutocert", "Punto6_CredAutocertEvPart", "Punto7_CredMaster", "Punto8_CredAnn", "Punto9_VerificaVincoliAnni", "L_EvFormParticolari"}
            Assert.True(ds.Tables.Contains(name), name)
            ' Every table except L_EvFormParticolari must carry IDPersona, the column that links
            ' the rows to a person.
            Assert.True(name = "L_EvFormParticolari" OrElse ds.Tables(name).Columns.Contains("IDPersona"), name)
        Next
        ' one row of the summary list, by the names of the report's SELECT
        Dim r As DataRow = ds.Tables("Punto1_ListaRiassuntiva").NewRow
        ' Several assignments share one line through the colon separator. Each column is set by
        ' the name the report's SELECT uses.
        r("IDPersona") = 42 : r("AnnoEvento") = 2021 : r("IDEvFormParticolare") = -9999 : r("Tipo") = "Partecipazione ad Eventi"
        r("CreditiCertificati") = 12.5 : r("TotaleCreditiComputabili") = 15
        ds.Tables("Punto1_ListaRiassuntiva").Rows.Add(r)
        ds.L_EvFormParticolari.AddL_EvFormParticolariRow(3, "Pubblicazioni", 0, 5)

        Dim back As New ReportEstrattiContoXSD
        Using sw As New StringWriter
            ' WriteSchema writes the schema with the data, so ReadXml into the typed data set
            ' keeps the column types: 12.5 comes back as a Double.
            ds.WriteXml(sw, XmlWriteMode.WriteSchema)
            back.ReadXml(New StringReader(sw.ToString))
        End Using
        Dim p1 As ReportEstrattiContoXSD.Punto1_ListaRiassuntivaRow = back.Punto1_ListaRiassuntiva(0)
        Assert.Equal(12.5, p1.CreditiCertificati)
        Assert.Equal(-9999, p1.IDEvFormParticolare)
        ' CreditiAnnullati was never set, so after the round trip it is still null.
        Assert.True(p1.IsCreditiAnnullatiNull)
        Assert.Equal(5, back.L_EvFormParticolari(0).MaxCrediti)
    End Sub

    <Fact>
    Public Sub Creator_AnOrderWithoutACalculatorAndAnUnknownOneGiveNothing()
        ' CDL has no calculator; the choice is made before any database access
        Assert.Null(clsComputeCreditsCreator.Instance.CreateComputeCredits("CDL", Nothing, 42, New Date(2020, 1, 1), New Date(2022, 12, 31)))
        ' An order code no calculator knows also gives Nothing, without needing a connection.
        Assert.Null(clsComputeCreditsCreator.Instance.CreateComputeCredits("XYZ", Nothing, 42, New Date(2020, 1, 1), New Date(2022, 12, 31)))
    End Sub
End Class
