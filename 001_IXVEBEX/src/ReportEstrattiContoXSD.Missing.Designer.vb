Option Strict Off
Option Explicit On

' The parts of the typed dataset ReportEstrattiContoXSD that no other piece holds, in the generator's style:
' the data set's own members and, per table, what its DataTable, DataRow and event classes still lack.
' Columns of the tables without an InitClass follow the SELECTs of ReportEstrattiConto.GetSqlReportByPoints.
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("ReportEstrattiContoXSD")>  _
Partial Public Class ReportEstrattiContoXSD
    Inherits Global.System.Data.DataSet
    
    Private tableMasterTable_Anagrafiche As MasterTable_AnagraficheDataTable
    
    Private tablePunto1_ListaRiassuntiva As Punto1_ListaRiassuntivaDataTable
    
    Private tablePunto2_Esenzioni As Punto2_EsenzioniDataTable
    
    Private tablePunto3_CredCert As Punto3_CredCertDataTable
    
    Private tablePunto4_CredCertEvPart As Punto4_CredCertEvPartDataTable
    
    Private tablePunto5_CredAutocert As Punto5_CredAutocertDataTable
    
    Private tablePunto6_CredAutocertEvPart As Punto6_CredAutocertEvPartDataTable
    
    Private tablePunto7_CredMaster As Punto7_CredMasterDataTable
    
    Private tablePunto8_CredAnn As Punto8_CredAnnDataTable
    
    Private tablePunto9_VerificaVincoliAnni As Punto9_VerificaVincoliAnniDataTable
    
    Private tableL_EvFormParticolari As L_EvFormParticolariDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("MasterTable_Anagrafiche")) Is Nothing) Then
                MyBase.Tables.Add(New MasterTable_AnagraficheDataTable(ds.Tables("MasterTable_Anagrafiche")))
            End If
            If (Not (ds.Tables("Punto1_ListaRiassuntiva")) Is Nothing) Then
                MyBase.Tables.Add(New Punto1_ListaRiassuntivaDataTable(ds.Tables("Punto1_ListaRiassuntiva")))
            End If
            If (Not (ds.Tables("Punto2_Esenzioni")) Is Nothing) Then
                MyBase.Tables.Add(New Punto2_EsenzioniDataTable(ds.Tables("Punto2_Esenzioni")))
            End If
            If (Not (ds.Tables("Punto3_CredCert")) Is Nothing) Then
                MyBase.Tables.Add(New Punto3_CredCertDataTable(ds.Tables("Punto3_CredCert")))
            End If
            If (Not (ds.Tables("Punto4_CredCertEvPart")) Is Nothing) Then
                MyBase.Tables.Add(New Punto4_CredCertEvPartDataTable(ds.Tables("Punto4_CredCertEvPart")))
            End If
            If (Not (ds.Tables("Punto5_CredAutocert")) Is Nothing) Then
                MyBase.Tables.Add(New Punto5_CredAutocertDataTable(ds.Tables("Punto5_CredAutocert")))
            End If
            If (Not (ds.Tables("Punto6_CredAutocertEvPart")) Is Nothing) Then
                MyBase.Tables.Add(New Punto6_CredAutocertEvPartDataTable(ds.Tables("Punto6_CredAutocertEvPart")))
            End If
            If (Not (ds.Tables("Punto7_CredMaster")) Is Nothing) Then
                MyBase.Tables.Add(New Punto7_CredMasterDataTable(ds.Tables("Punto7_CredMaster")))
            End If
            If (Not (ds.Tables("Punto8_CredAnn")) Is Nothing) Then
                MyBase.Tables.Add(New Punto8_CredAnnDataTable(ds.Tables("Punto8_CredAnn")))
            End If
            If (Not (ds.Tables("Punto9_VerificaVincoliAnni")) Is Nothing) Then
                MyBase.Tables.Add(New Punto9_VerificaVincoliAnniDataTable(ds.Tables("Punto9_VerificaVincoliAnni")))
            End If
            If (Not (ds.Tables("L_EvFormParticolari")) Is Nothing) Then
                MyBase.Tables.Add(New L_EvFormParticolariDataTable(ds.Tables("L_EvFormParticolari")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MasterTable_Anagrafiche() As MasterTable_AnagraficheDataTable
        Get
            Return Me.tableMasterTable_Anagrafiche
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto1_ListaRiassuntiva() As Punto1_ListaRiassuntivaDataTable
        Get
            Return Me.tablePunto1_ListaRiassuntiva
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto2_Esenzioni() As Punto2_EsenzioniDataTable
        Get
            Return Me.tablePunto2_Esenzioni
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto3_CredCert() As Punto3_CredCertDataTable
        Get
            Return Me.tablePunto3_CredCert
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto4_CredCertEvPart() As Punto4_CredCertEvPartDataTable
        Get
            Return Me.tablePunto4_CredCertEvPart
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto5_CredAutocert() As Punto5_CredAutocertDataTable
        Get
            Return Me.tablePunto5_CredAutocert
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto6_CredAutocertEvPart() As Punto6_CredAutocertEvPartDataTable
        Get
            Return Me.tablePunto6_CredAutocertEvPart
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto7_CredMaster() As Punto7_CredMasterDataTable
        Get
            Return Me.tablePunto7_CredMaster
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto8_CredAnn() As Punto8_CredAnnDataTable
        Get
            Return Me.tablePunto8_CredAnn
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Punto9_VerificaVincoliAnni() As Punto9_VerificaVincoliAnniDataTable
        Get
            Return Me.tablePunto9_VerificaVincoliAnni
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property L_EvFormParticolari() As L_EvFormParticolariDataTable
        Get
            Return Me.tableL_EvFormParticolari
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As ReportEstrattiContoXSD = CType(MyBase.Clone,ReportEstrattiContoXSD)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("MasterTable_Anagrafiche")) Is Nothing) Then
                MyBase.Tables.Add(New MasterTable_AnagraficheDataTable(ds.Tables("MasterTable_Anagrafiche")))
            End If
            If (Not (ds.Tables("Punto1_ListaRiassuntiva")) Is Nothing) Then
                MyBase.Tables.Add(New Punto1_ListaRiassuntivaDataTable(ds.Tables("Punto1_ListaRiassuntiva")))
            End If
            If (Not (ds.Tables("Punto2_Esenzioni")) Is Nothing) Then
                MyBase.Tables.Add(New Punto2_EsenzioniDataTable(ds.Tables("Punto2_Esenzioni")))
            End If
            If (Not (ds.Tables("Punto3_CredCert")) Is Nothing) Then
                MyBase.Tables.Add(New Punto3_CredCertDataTable(ds.Tables("Punto3_CredCert")))
            End If
            If (Not (ds.Tables("Punto4_CredCertEvPart")) Is Nothing) Then
                MyBase.Tables.Add(New Punto4_CredCertEvPartDataTable(ds.Tables("Punto4_CredCertEvPart")))
            End If
            If (Not (ds.Tables("Punto5_CredAutocert")) Is Nothing) Then
                MyBase.Tables.Add(New Punto5_CredAutocertDataTable(ds.Tables("Punto5_CredAutocert")))
            End If
            If (Not (ds.Tables("Punto6_CredAutocertEvPart")) Is Nothing) Then
                MyBase.Tables.Add(New Punto6_CredAutocertEvPartDataTable(ds.Tables("Punto6_CredAutocertEvPart")))
            End If
            If (Not (ds.Tables("Punto7_CredMaster")) Is Nothing) Then
                MyBase.Tables.Add(New Punto7_CredMasterDataTable(ds.Tables("Punto7_CredMaster")))
            End If
            If (Not (ds.Tables("Punto8_CredAnn")) Is Nothing) Then
                MyBase.Tables.Add(New Punto8_CredAnnDataTable(ds.Tables("Punto8_CredAnn")))
            End If
            If (Not (ds.Tables("Punto9_VerificaVincoliAnni")) Is Nothing) Then
                MyBase.Tables.Add(New Punto9_VerificaVincoliAnniDataTable(ds.Tables("Punto9_VerificaVincoliAnni")))
            End If
            If (Not (ds.Tables("L_EvFormParticolari")) Is Nothing) Then
                MyBase.Tables.Add(New L_EvFormParticolariDataTable(ds.Tables("L_EvFormParticolari")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableMasterTable_Anagrafiche = CType(MyBase.Tables("MasterTable_Anagrafiche"),MasterTable_AnagraficheDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMasterTable_Anagrafiche) Is Nothing) Then
                Me.tableMasterTable_Anagrafiche.InitVars
            End If
        End If
        Me.tablePunto1_ListaRiassuntiva = CType(MyBase.Tables("Punto1_ListaRiassuntiva"),Punto1_ListaRiassuntivaDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto1_ListaRiassuntiva) Is Nothing) Then
                Me.tablePunto1_ListaRiassuntiva.InitVars
            End If
        End If
        Me.tablePunto2_Esenzioni = CType(MyBase.Tables("Punto2_Esenzioni"),Punto2_EsenzioniDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto2_Esenzioni) Is Nothing) Then
                Me.tablePunto2_Esenzioni.InitVars
            End If
        End If
        Me.tablePunto3_CredCert = CType(MyBase.Tables("Punto3_CredCert"),Punto3_CredCertDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto3_CredCert) Is Nothing) Then
                Me.tablePunto3_CredCert.InitVars
            End If
        End If
        Me.tablePunto4_CredCertEvPart = CType(MyBase.Tables("Punto4_CredCertEvPart"),Punto4_CredCertEvPartDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto4_CredCertEvPart) Is Nothing) Then
                Me.tablePunto4_CredCertEvPart.InitVars
            End If
        End If
        Me.tablePunto5_CredAutocert = CType(MyBase.Tables("Punto5_CredAutocert"),Punto5_CredAutocertDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto5_CredAutocert) Is Nothing) Then
                Me.tablePunto5_CredAutocert.InitVars
            End If
        End If
        Me.tablePunto6_CredAutocertEvPart = CType(MyBase.Tables("Punto6_CredAutocertEvPart"),Punto6_CredAutocertEvPartDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto6_CredAutocertEvPart) Is Nothing) Then
                Me.tablePunto6_CredAutocertEvPart.InitVars
            End If
        End If
        Me.tablePunto7_CredMaster = CType(MyBase.Tables("Punto7_CredMaster"),Punto7_CredMasterDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto7_CredMaster) Is Nothing) Then
                Me.tablePunto7_CredMaster.InitVars
            End If
        End If
        Me.tablePunto8_CredAnn = CType(MyBase.Tables("Punto8_CredAnn"),Punto8_CredAnnDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto8_CredAnn) Is Nothing) Then
                Me.tablePunto8_CredAnn.InitVars
            End If
        End If
        Me.tablePunto9_VerificaVincoliAnni = CType(MyBase.Tables("Punto9_VerificaVincoliAnni"),Punto9_VerificaVincoliAnniDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePunto9_VerificaVincoliAnni) Is Nothing) Then
                Me.tablePunto9_VerificaVincoliAnni.InitVars
            End If
        End If
        Me.tableL_EvFormParticolari = CType(MyBase.Tables("L_EvFormParticolari"),L_EvFormParticolariDataTable)
        If (initTable = true) Then
            If (Not (Me.tableL_EvFormParticolari) Is Nothing) Then
                Me.tableL_EvFormParticolari.InitVars
            End If
        End If
    End Sub
    
    Private Sub InitClass()
        Me.DataSetName = "ReportEstrattiContoXSD"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ReportEstrattiContoXSD.xsd"
        Me.Locale = New Global.System.Globalization.CultureInfo("en-US")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableMasterTable_Anagrafiche = New MasterTable_AnagraficheDataTable()
        MyBase.Tables.Add(Me.tableMasterTable_Anagrafiche)
        Me.tablePunto1_ListaRiassuntiva = New Punto1_ListaRiassuntivaDataTable()
        MyBase.Tables.Add(Me.tablePunto1_ListaRiassuntiva)
        Me.tablePunto2_Esenzioni = New Punto2_EsenzioniDataTable()
        MyBase.Tables.Add(Me.tablePunto2_Esenzioni)
        Me.tablePunto3_CredCert = New Punto3_CredCertDataTable()
        MyBase.Tables.Add(Me.tablePunto3_CredCert)
        Me.tablePunto4_CredCertEvPart = New Punto4_CredCertEvPartDataTable()
        MyBase.Tables.Add(Me.tablePunto4_CredCertEvPart)
        Me.tablePunto5_CredAutocert = New Punto5_CredAutocertDataTable()
        MyBase.Tables.Add(Me.tablePunto5_CredAutocert)
        Me.tablePunto6_CredAutocertEvPart = New Punto6_CredAutocertEvPartDataTable()
        MyBase.Tables.Add(Me.tablePunto6_CredAutocertEvPart)
        Me.tablePunto7_CredMaster = New Punto7_CredMasterDataTable()
        MyBase.Tables.Add(Me.tablePunto7_CredMaster)
        Me.tablePunto8_CredAnn = New Punto8_CredAnnDataTable()
        MyBase.Tables.Add(Me.tablePunto8_CredAnn)
        Me.tablePunto9_VerificaVincoliAnni = New Punto9_VerificaVincoliAnniDataTable()
        MyBase.Tables.Add(Me.tablePunto9_VerificaVincoliAnni)
        Me.tableL_EvFormParticolari = New L_EvFormParticolariDataTable()
        MyBase.Tables.Add(Me.tableL_EvFormParticolari)
    End Sub
    
    Private Function ShouldSerializeMasterTable_Anagrafiche() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto1_ListaRiassuntiva() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto2_Esenzioni() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto3_CredCert() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto4_CredCertEvPart() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto5_CredAutocert() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto6_CredAutocertEvPart() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto7_CredMaster() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto8_CredAnn() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializePunto9_VerificaVincoliAnni() As Boolean
        Return false
    End Function
    
    Private Function ShouldSerializeL_EvFormParticolari() As Boolean
        Return false
    End Function
    
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    Partial Public Class MasterTable_AnagraficheDataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "MasterTable_Anagrafiche"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property AppellativoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppellativo
            End Get
        End Property
        
        Public ReadOnly Property AppellativoEstesoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppellativoEsteso
            End Get
        End Property
        
        Public ReadOnly Property TitoloOnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloOn
            End Get
        End Property
        
        Public ReadOnly Property TitoloOnEstesoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloOnEsteso
            End Get
        End Property
        
        Public ReadOnly Property CognomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCognome
            End Get
        End Property
        
        Public ReadOnly Property NomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNome
            End Get
        End Property
        
        Public ReadOnly Property DataNascitaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataNascita
            End Get
        End Property
        
        Public ReadOnly Property CodiceFiscaleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodiceFiscale
            End Get
        End Property
        
        Public ReadOnly Property SessoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSesso
            End Get
        End Property
        
        Public ReadOnly Property IscrittoOrdineDiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIscrittoOrdineDi
            End Get
        End Property
        
        Public ReadOnly Property PressoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPresso
            End Get
        End Property
        
        Public ReadOnly Property IndirizzoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIndirizzo
            End Get
        End Property
        
        Public ReadOnly Property ComuneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComune
            End Get
        End Property
        
        Public ReadOnly Property LocalitaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocalita
            End Get
        End Property
        
        Public ReadOnly Property ProvColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProv
            End Get
        End Property
        
        Public ReadOnly Property CAPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCAP
            End Get
        End Property
        
        Public ReadOnly Property CodStatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodStato
            End Get
        End Property
        
        Public ReadOnly Property NazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNazione
            End Get
        End Property
        
        Public ReadOnly Property IndComplMLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIndComplML
            End Get
        End Property
        
        Public ReadOnly Property IndComplSLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIndComplSL
            End Get
        End Property
        
        Public ReadOnly Property NessunAccreditoAnnullatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNessunAccreditoAnnullato
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As MasterTable_AnagraficheRow
            Get
                Return CType(Me.Rows(index),MasterTable_AnagraficheRow)
            End Get
        End Property
        
        Public Overloads Sub AddMasterTable_AnagraficheRow(ByVal row As MasterTable_AnagraficheRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddMasterTable_AnagraficheRow(ByVal IDPersona As Integer, ByVal Appellativo As String, ByVal AppellativoEsteso As String, ByVal TitoloOn As String, ByVal TitoloOnEsteso As String, ByVal Cognome As String, ByVal Nome As String, ByVal DataNascita As Date, ByVal CodiceFiscale As String, ByVal Sesso As String, ByVal IscrittoOrdineDi As String, ByVal Presso As String, ByVal Indirizzo As String, ByVal Comune As String, ByVal Localita As String, ByVal Prov As String, ByVal CAP As String, ByVal CodStato As String, ByVal Nazione As String, ByVal IndComplML As String, ByVal IndComplSL As String, ByVal NessunAccreditoAnnullato As Short) As MasterTable_AnagraficheRow
            Dim rowMasterTable_AnagraficheRow As MasterTable_AnagraficheRow = CType(Me.NewRow,MasterTable_AnagraficheRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, Appellativo, AppellativoEsteso, TitoloOn, TitoloOnEsteso, Cognome, Nome, DataNascita, CodiceFiscale, Sesso, IscrittoOrdineDi, Presso, Indirizzo, Comune, Localita, Prov, CAP, CodStato, Nazione, IndComplML, IndComplSL, NessunAccreditoAnnullato}
            rowMasterTable_AnagraficheRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowMasterTable_AnagraficheRow)
            Return rowMasterTable_AnagraficheRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As MasterTable_AnagraficheDataTable = CType(MyBase.Clone,MasterTable_AnagraficheDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New MasterTable_AnagraficheDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnAppellativo = MyBase.Columns("Appellativo")
            Me.columnAppellativoEsteso = MyBase.Columns("AppellativoEsteso")
            Me.columnTitoloOn = MyBase.Columns("TitoloOn")
            Me.columnTitoloOnEsteso = MyBase.Columns("TitoloOnEsteso")
            Me.columnCognome = MyBase.Columns("Cognome")
            Me.columnNome = MyBase.Columns("Nome")
            Me.columnDataNascita = MyBase.Columns("DataNascita")
            Me.columnCodiceFiscale = MyBase.Columns("CodiceFiscale")
            Me.columnSesso = MyBase.Columns("Sesso")
            Me.columnIscrittoOrdineDi = MyBase.Columns("IscrittoOrdineDi")
            Me.columnPresso = MyBase.Columns("Presso")
            Me.columnIndirizzo = MyBase.Columns("Indirizzo")
            Me.columnComune = MyBase.Columns("Comune")
            Me.columnLocalita = MyBase.Columns("Localita")
            Me.columnProv = MyBase.Columns("Prov")
            Me.columnCAP = MyBase.Columns("CAP")
            Me.columnCodStato = MyBase.Columns("CodStato")
            Me.columnNazione = MyBase.Columns("Nazione")
            Me.columnIndComplML = MyBase.Columns("IndComplML")
            Me.columnIndComplSL = MyBase.Columns("IndComplSL")
            Me.columnNessunAccreditoAnnullato = MyBase.Columns("NessunAccreditoAnnullato")
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class Punto1_ListaRiassuntivaDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnAnnoEvento As Global.System.Data.DataColumn
        
        Private columnIDEvFormParticolare As Global.System.Data.DataColumn
        
        Private columnTipo As Global.System.Data.DataColumn
        
        Private columnCreditiCertificati As Global.System.Data.DataColumn
        
        Private columnCreditiAutocertificati As Global.System.Data.DataColumn
        
        Private columnTotaleCrediti As Global.System.Data.DataColumn
        
        Private columnCreditiMatObbl As Global.System.Data.DataColumn
        
        Private columnCreditiAnnullati As Global.System.Data.DataColumn
        
        Private columnTotaleCreditiComputabili As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto1_ListaRiassuntiva"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property AnnoEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnnoEvento
            End Get
        End Property
        
        Public ReadOnly Property IDEvFormParticolareColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEvFormParticolare
            End Get
        End Property
        
        Public ReadOnly Property TipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipo
            End Get
        End Property
        
        Public ReadOnly Property CreditiCertificatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiCertificati
            End Get
        End Property
        
        Public ReadOnly Property CreditiAutocertificatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiAutocertificati
            End Get
        End Property
        
        Public ReadOnly Property TotaleCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotaleCrediti
            End Get
        End Property
        
        Public ReadOnly Property CreditiMatObblColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiMatObbl
            End Get
        End Property
        
        Public ReadOnly Property CreditiAnnullatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiAnnullati
            End Get
        End Property
        
        Public ReadOnly Property TotaleCreditiComputabiliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotaleCreditiComputabili
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto1_ListaRiassuntivaRow
            Get
                Return CType(Me.Rows(index),Punto1_ListaRiassuntivaRow)
            End Get
        End Property
        
        Public Event Punto1_ListaRiassuntivaRowChanging As Punto1_ListaRiassuntivaRowChangeEventHandler
        
        Public Event Punto1_ListaRiassuntivaRowChanged As Punto1_ListaRiassuntivaRowChangeEventHandler
        
        Public Event Punto1_ListaRiassuntivaRowDeleting As Punto1_ListaRiassuntivaRowChangeEventHandler
        
        Public Event Punto1_ListaRiassuntivaRowDeleted As Punto1_ListaRiassuntivaRowChangeEventHandler
        
        Public Overloads Sub AddPunto1_ListaRiassuntivaRow(ByVal row As Punto1_ListaRiassuntivaRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto1_ListaRiassuntivaRow(ByVal IDPersona As Integer, ByVal AnnoEvento As Integer, ByVal IDEvFormParticolare As Integer, ByVal Tipo As String, ByVal CreditiCertificati As Double, ByVal CreditiAutocertificati As Double, ByVal TotaleCrediti As Double, ByVal CreditiMatObbl As Double, ByVal CreditiAnnullati As Double, ByVal TotaleCreditiComputabili As Double) As Punto1_ListaRiassuntivaRow
            Dim rowPunto1_ListaRiassuntivaRow As Punto1_ListaRiassuntivaRow = CType(Me.NewRow,Punto1_ListaRiassuntivaRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, AnnoEvento, IDEvFormParticolare, Tipo, CreditiCertificati, CreditiAutocertificati, TotaleCrediti, CreditiMatObbl, CreditiAnnullati, TotaleCreditiComputabili}
            rowPunto1_ListaRiassuntivaRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto1_ListaRiassuntivaRow)
            Return rowPunto1_ListaRiassuntivaRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto1_ListaRiassuntivaDataTable = CType(MyBase.Clone,Punto1_ListaRiassuntivaDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto1_ListaRiassuntivaDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnAnnoEvento = MyBase.Columns("AnnoEvento")
            Me.columnIDEvFormParticolare = MyBase.Columns("IDEvFormParticolare")
            Me.columnTipo = MyBase.Columns("Tipo")
            Me.columnCreditiCertificati = MyBase.Columns("CreditiCertificati")
            Me.columnCreditiAutocertificati = MyBase.Columns("CreditiAutocertificati")
            Me.columnTotaleCrediti = MyBase.Columns("TotaleCrediti")
            Me.columnCreditiMatObbl = MyBase.Columns("CreditiMatObbl")
            Me.columnCreditiAnnullati = MyBase.Columns("CreditiAnnullati")
            Me.columnTotaleCreditiComputabili = MyBase.Columns("TotaleCreditiComputabili")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnAnnoEvento = New Global.System.Data.DataColumn("AnnoEvento", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnnoEvento)
            Me.columnIDEvFormParticolare = New Global.System.Data.DataColumn("IDEvFormParticolare", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEvFormParticolare)
            Me.columnTipo = New Global.System.Data.DataColumn("Tipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipo)
            Me.columnCreditiCertificati = New Global.System.Data.DataColumn("CreditiCertificati", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiCertificati)
            Me.columnCreditiAutocertificati = New Global.System.Data.DataColumn("CreditiAutocertificati", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiAutocertificati)
            Me.columnTotaleCrediti = New Global.System.Data.DataColumn("TotaleCrediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotaleCrediti)
            Me.columnCreditiMatObbl = New Global.System.Data.DataColumn("CreditiMatObbl", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiMatObbl)
            Me.columnCreditiAnnullati = New Global.System.Data.DataColumn("CreditiAnnullati", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiAnnullati)
            Me.columnTotaleCreditiComputabili = New Global.System.Data.DataColumn("TotaleCreditiComputabili", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotaleCreditiComputabili)
        End Sub
        
        Public Function NewPunto1_ListaRiassuntivaRow() As Punto1_ListaRiassuntivaRow
            Return CType(Me.NewRow,Punto1_ListaRiassuntivaRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto1_ListaRiassuntivaRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto1_ListaRiassuntivaRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto1_ListaRiassuntivaRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto1_ListaRiassuntivaRowChanged(Me, New Punto1_ListaRiassuntivaRowChangeEvent(CType(e.Row,Punto1_ListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto1_ListaRiassuntivaRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto1_ListaRiassuntivaRowChanging(Me, New Punto1_ListaRiassuntivaRowChangeEvent(CType(e.Row,Punto1_ListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto1_ListaRiassuntivaRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto1_ListaRiassuntivaRowDeleted(Me, New Punto1_ListaRiassuntivaRowChangeEvent(CType(e.Row,Punto1_ListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto1_ListaRiassuntivaRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto1_ListaRiassuntivaRowDeleting(Me, New Punto1_ListaRiassuntivaRowChangeEvent(CType(e.Row,Punto1_ListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto1_ListaRiassuntivaRow(ByVal row As Punto1_ListaRiassuntivaRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto1_ListaRiassuntivaRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto1_ListaRiassuntiva As Punto1_ListaRiassuntivaDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto1_ListaRiassuntiva = CType(Me.Table,Punto1_ListaRiassuntivaDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property AnnoEvento() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.AnnoEventoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.AnnoEventoColumn) = value
            End Set
        End Property
        
        Public Property IDEvFormParticolare() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.IDEvFormParticolareColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.IDEvFormParticolareColumn) = value
            End Set
        End Property
        
        Public Property Tipo() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.TipoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.TipoColumn) = value
            End Set
        End Property
        
        Public Property CreditiCertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.CreditiCertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.CreditiCertificatiColumn) = value
            End Set
        End Property
        
        Public Property CreditiAutocertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.CreditiAutocertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.CreditiAutocertificatiColumn) = value
            End Set
        End Property
        
        Public Property TotaleCrediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiColumn) = value
            End Set
        End Property
        
        Public Property CreditiMatObbl() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.CreditiMatObblColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.CreditiMatObblColumn) = value
            End Set
        End Property
        
        Public Property CreditiAnnullati() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.CreditiAnnullatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.CreditiAnnullatiColumn) = value
            End Set
        End Property
        
        Public Property TotaleCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiComputabiliColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto1_ListaRiassuntiva.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAnnoEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.AnnoEventoColumn)
        End Function
        
        Public Sub SetAnnoEventoNull()
            Me(Me.tablePunto1_ListaRiassuntiva.AnnoEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEvFormParticolareNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.IDEvFormParticolareColumn)
        End Function
        
        Public Sub SetIDEvFormParticolareNull()
            Me(Me.tablePunto1_ListaRiassuntiva.IDEvFormParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTipoNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.TipoColumn)
        End Function
        
        Public Sub SetTipoNull()
            Me(Me.tablePunto1_ListaRiassuntiva.TipoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiCertificatiNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.CreditiCertificatiColumn)
        End Function
        
        Public Sub SetCreditiCertificatiNull()
            Me(Me.tablePunto1_ListaRiassuntiva.CreditiCertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiAutocertificatiNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.CreditiAutocertificatiColumn)
        End Function
        
        Public Sub SetCreditiAutocertificatiNull()
            Me(Me.tablePunto1_ListaRiassuntiva.CreditiAutocertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTotaleCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiColumn)
        End Function
        
        Public Sub SetTotaleCreditiNull()
            Me(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiMatObblNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.CreditiMatObblColumn)
        End Function
        
        Public Sub SetCreditiMatObblNull()
            Me(Me.tablePunto1_ListaRiassuntiva.CreditiMatObblColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiAnnullatiNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.CreditiAnnullatiColumn)
        End Function
        
        Public Sub SetCreditiAnnullatiNull()
            Me(Me.tablePunto1_ListaRiassuntiva.CreditiAnnullatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTotaleCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiComputabiliColumn)
        End Function
        
        Public Sub SetTotaleCreditiComputabiliNull()
            Me(Me.tablePunto1_ListaRiassuntiva.TotaleCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto1_ListaRiassuntivaRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto1_ListaRiassuntivaRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto1_ListaRiassuntivaRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto1_ListaRiassuntivaRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class Punto2_EsenzioniDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnAnnoEsenzione As Global.System.Data.DataColumn
        
        Private columnNumCreditiEsentati As Global.System.Data.DataColumn
        
        Private columnNoteEsenzione As Global.System.Data.DataColumn
        
        Private columnDescrizioneEsenzione As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto2_Esenzioni"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property AnnoEsenzioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnnoEsenzione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiEsentatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCreditiEsentati
            End Get
        End Property
        
        Public ReadOnly Property NoteEsenzioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNoteEsenzione
            End Get
        End Property
        
        Public ReadOnly Property DescrizioneEsenzioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescrizioneEsenzione
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto2_EsenzioniRow
            Get
                Return CType(Me.Rows(index),Punto2_EsenzioniRow)
            End Get
        End Property
        
        Public Event Punto2_EsenzioniRowChanging As Punto2_EsenzioniRowChangeEventHandler
        
        Public Event Punto2_EsenzioniRowChanged As Punto2_EsenzioniRowChangeEventHandler
        
        Public Event Punto2_EsenzioniRowDeleting As Punto2_EsenzioniRowChangeEventHandler
        
        Public Event Punto2_EsenzioniRowDeleted As Punto2_EsenzioniRowChangeEventHandler
        
        Public Overloads Sub AddPunto2_EsenzioniRow(ByVal row As Punto2_EsenzioniRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto2_EsenzioniRow(ByVal IDPersona As Integer, ByVal AnnoEsenzione As Integer, ByVal NumCreditiEsentati As Integer, ByVal NoteEsenzione As String, ByVal DescrizioneEsenzione As String) As Punto2_EsenzioniRow
            Dim rowPunto2_EsenzioniRow As Punto2_EsenzioniRow = CType(Me.NewRow,Punto2_EsenzioniRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, AnnoEsenzione, NumCreditiEsentati, NoteEsenzione, DescrizioneEsenzione}
            rowPunto2_EsenzioniRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto2_EsenzioniRow)
            Return rowPunto2_EsenzioniRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto2_EsenzioniDataTable = CType(MyBase.Clone,Punto2_EsenzioniDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto2_EsenzioniDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnAnnoEsenzione = MyBase.Columns("AnnoEsenzione")
            Me.columnNumCreditiEsentati = MyBase.Columns("NumCreditiEsentati")
            Me.columnNoteEsenzione = MyBase.Columns("NoteEsenzione")
            Me.columnDescrizioneEsenzione = MyBase.Columns("DescrizioneEsenzione")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnAnnoEsenzione = New Global.System.Data.DataColumn("AnnoEsenzione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnnoEsenzione)
            Me.columnNumCreditiEsentati = New Global.System.Data.DataColumn("NumCreditiEsentati", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCreditiEsentati)
            Me.columnNoteEsenzione = New Global.System.Data.DataColumn("NoteEsenzione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNoteEsenzione)
            Me.columnDescrizioneEsenzione = New Global.System.Data.DataColumn("DescrizioneEsenzione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescrizioneEsenzione)
        End Sub
        
        Public Function NewPunto2_EsenzioniRow() As Punto2_EsenzioniRow
            Return CType(Me.NewRow,Punto2_EsenzioniRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto2_EsenzioniRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto2_EsenzioniRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto2_EsenzioniRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto2_EsenzioniRowChanged(Me, New Punto2_EsenzioniRowChangeEvent(CType(e.Row,Punto2_EsenzioniRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto2_EsenzioniRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto2_EsenzioniRowChanging(Me, New Punto2_EsenzioniRowChangeEvent(CType(e.Row,Punto2_EsenzioniRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto2_EsenzioniRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto2_EsenzioniRowDeleted(Me, New Punto2_EsenzioniRowChangeEvent(CType(e.Row,Punto2_EsenzioniRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto2_EsenzioniRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto2_EsenzioniRowDeleting(Me, New Punto2_EsenzioniRowChangeEvent(CType(e.Row,Punto2_EsenzioniRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto2_EsenzioniRow(ByVal row As Punto2_EsenzioniRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto2_EsenzioniRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto2_Esenzioni As Punto2_EsenzioniDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto2_Esenzioni = CType(Me.Table,Punto2_EsenzioniDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto2_Esenzioni.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto2_Esenzioni.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property AnnoEsenzione() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto2_Esenzioni.AnnoEsenzioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto2_Esenzioni.AnnoEsenzioneColumn) = value
            End Set
        End Property
        
        Public Property NumCreditiEsentati() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto2_Esenzioni.NumCreditiEsentatiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto2_Esenzioni.NumCreditiEsentatiColumn) = value
            End Set
        End Property
        
        Public Property NoteEsenzione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto2_Esenzioni.NoteEsenzioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto2_Esenzioni.NoteEsenzioneColumn) = value
            End Set
        End Property
        
        Public Property DescrizioneEsenzione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto2_Esenzioni.DescrizioneEsenzioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto2_Esenzioni.DescrizioneEsenzioneColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto2_Esenzioni.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto2_Esenzioni.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAnnoEsenzioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto2_Esenzioni.AnnoEsenzioneColumn)
        End Function
        
        Public Sub SetAnnoEsenzioneNull()
            Me(Me.tablePunto2_Esenzioni.AnnoEsenzioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiEsentatiNull() As Boolean
            Return Me.IsNull(Me.tablePunto2_Esenzioni.NumCreditiEsentatiColumn)
        End Function
        
        Public Sub SetNumCreditiEsentatiNull()
            Me(Me.tablePunto2_Esenzioni.NumCreditiEsentatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNoteEsenzioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto2_Esenzioni.NoteEsenzioneColumn)
        End Function
        
        Public Sub SetNoteEsenzioneNull()
            Me(Me.tablePunto2_Esenzioni.NoteEsenzioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDescrizioneEsenzioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto2_Esenzioni.DescrizioneEsenzioneColumn)
        End Function
        
        Public Sub SetDescrizioneEsenzioneNull()
            Me(Me.tablePunto2_Esenzioni.DescrizioneEsenzioneColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto2_EsenzioniRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto2_EsenzioniRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto2_EsenzioniRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto2_EsenzioniRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class Punto3_CredCertDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnIDEdizione As Global.System.Data.DataColumn
        
        Private columnTipoEdizione As Global.System.Data.DataColumn
        
        Private columnTitoloEdizione As Global.System.Data.DataColumn
        
        Private columnNumCrediti As Global.System.Data.DataColumn
        
        Private columnDataEvento As Global.System.Data.DataColumn
        
        Private columnflgCreditiSpecifici As Global.System.Data.DataColumn
        
        Private columnNomeEnte As Global.System.Data.DataColumn
        
        Private columnCodTipoOrdine As Global.System.Data.DataColumn
        
        Private columnComuneOrdine As Global.System.Data.DataColumn
        
        Private columnNome As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto3_CredCert"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property IDEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEdizione
            End Get
        End Property
        
        Public ReadOnly Property TipoEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipoEdizione
            End Get
        End Property
        
        Public ReadOnly Property TitoloEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloEdizione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCrediti
            End Get
        End Property
        
        Public ReadOnly Property DataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataEvento
            End Get
        End Property
        
        Public ReadOnly Property flgCreditiSpecificiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiSpecifici
            End Get
        End Property
        
        Public ReadOnly Property NomeEnteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeEnte
            End Get
        End Property
        
        Public ReadOnly Property CodTipoOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoOrdine
            End Get
        End Property
        
        Public ReadOnly Property ComuneOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComuneOrdine
            End Get
        End Property
        
        Public ReadOnly Property NomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNome
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto3_CredCertRow
            Get
                Return CType(Me.Rows(index),Punto3_CredCertRow)
            End Get
        End Property
        
        Public Event Punto3_CredCertRowChanging As Punto3_CredCertRowChangeEventHandler
        
        Public Event Punto3_CredCertRowChanged As Punto3_CredCertRowChangeEventHandler
        
        Public Event Punto3_CredCertRowDeleting As Punto3_CredCertRowChangeEventHandler
        
        Public Event Punto3_CredCertRowDeleted As Punto3_CredCertRowChangeEventHandler
        
        Public Overloads Sub AddPunto3_CredCertRow(ByVal row As Punto3_CredCertRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto3_CredCertRow(ByVal IDPersona As Integer, ByVal IDEdizione As Integer, ByVal TipoEdizione As String, ByVal TitoloEdizione As String, ByVal NumCrediti As Double, ByVal DataEvento As Date, ByVal flgCreditiSpecifici As Boolean, ByVal NomeEnte As String, ByVal CodTipoOrdine As String, ByVal ComuneOrdine As String, ByVal Nome As String) As Punto3_CredCertRow
            Dim rowPunto3_CredCertRow As Punto3_CredCertRow = CType(Me.NewRow,Punto3_CredCertRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, IDEdizione, TipoEdizione, TitoloEdizione, NumCrediti, DataEvento, flgCreditiSpecifici, NomeEnte, CodTipoOrdine, ComuneOrdine, Nome}
            rowPunto3_CredCertRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto3_CredCertRow)
            Return rowPunto3_CredCertRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto3_CredCertDataTable = CType(MyBase.Clone,Punto3_CredCertDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto3_CredCertDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnIDEdizione = MyBase.Columns("IDEdizione")
            Me.columnTipoEdizione = MyBase.Columns("TipoEdizione")
            Me.columnTitoloEdizione = MyBase.Columns("TitoloEdizione")
            Me.columnNumCrediti = MyBase.Columns("NumCrediti")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnflgCreditiSpecifici = MyBase.Columns("flgCreditiSpecifici")
            Me.columnNomeEnte = MyBase.Columns("NomeEnte")
            Me.columnCodTipoOrdine = MyBase.Columns("CodTipoOrdine")
            Me.columnComuneOrdine = MyBase.Columns("ComuneOrdine")
            Me.columnNome = MyBase.Columns("Nome")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnIDEdizione = New Global.System.Data.DataColumn("IDEdizione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEdizione)
            Me.columnTipoEdizione = New Global.System.Data.DataColumn("TipoEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoEdizione)
            Me.columnTitoloEdizione = New Global.System.Data.DataColumn("TitoloEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloEdizione)
            Me.columnNumCrediti = New Global.System.Data.DataColumn("NumCrediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCrediti)
            Me.columnDataEvento = New Global.System.Data.DataColumn("DataEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDataEvento)
            Me.columnflgCreditiSpecifici = New Global.System.Data.DataColumn("flgCreditiSpecifici", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiSpecifici)
            Me.columnNomeEnte = New Global.System.Data.DataColumn("NomeEnte", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNomeEnte)
            Me.columnCodTipoOrdine = New Global.System.Data.DataColumn("CodTipoOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoOrdine)
            Me.columnComuneOrdine = New Global.System.Data.DataColumn("ComuneOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComuneOrdine)
            Me.columnNome = New Global.System.Data.DataColumn("Nome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNome)
        End Sub
        
        Public Function NewPunto3_CredCertRow() As Punto3_CredCertRow
            Return CType(Me.NewRow,Punto3_CredCertRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto3_CredCertRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto3_CredCertRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto3_CredCertRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto3_CredCertRowChanged(Me, New Punto3_CredCertRowChangeEvent(CType(e.Row,Punto3_CredCertRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto3_CredCertRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto3_CredCertRowChanging(Me, New Punto3_CredCertRowChangeEvent(CType(e.Row,Punto3_CredCertRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto3_CredCertRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto3_CredCertRowDeleted(Me, New Punto3_CredCertRowChangeEvent(CType(e.Row,Punto3_CredCertRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto3_CredCertRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto3_CredCertRowDeleting(Me, New Punto3_CredCertRowChangeEvent(CType(e.Row,Punto3_CredCertRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto3_CredCertRow(ByVal row As Punto3_CredCertRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto3_CredCertRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto3_CredCert As Punto3_CredCertDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto3_CredCert = CType(Me.Table,Punto3_CredCertDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property IDEdizione() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.IDEdizioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.IDEdizioneColumn) = value
            End Set
        End Property
        
        Public Property TipoEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.TipoEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.TipoEdizioneColumn) = value
            End Set
        End Property
        
        Public Property TitoloEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.TitoloEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.TitoloEdizioneColumn) = value
            End Set
        End Property
        
        Public Property NumCrediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.NumCreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.NumCreditiColumn) = value
            End Set
        End Property
        
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.DataEventoColumn) = value
            End Set
        End Property
        
        Public Property flgCreditiSpecifici() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.flgCreditiSpecificiColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.flgCreditiSpecificiColumn) = value
            End Set
        End Property
        
        Public Property NomeEnte() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.NomeEnteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.NomeEnteColumn) = value
            End Set
        End Property
        
        Public Property CodTipoOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.CodTipoOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.CodTipoOrdineColumn) = value
            End Set
        End Property
        
        Public Property ComuneOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.ComuneOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.ComuneOrdineColumn) = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto3_CredCert.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto3_CredCert.NomeColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto3_CredCert.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.IDEdizioneColumn)
        End Function
        
        Public Sub SetIDEdizioneNull()
            Me(Me.tablePunto3_CredCert.IDEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTipoEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.TipoEdizioneColumn)
        End Function
        
        Public Sub SetTipoEdizioneNull()
            Me(Me.tablePunto3_CredCert.TipoEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.TitoloEdizioneColumn)
        End Function
        
        Public Sub SetTitoloEdizioneNull()
            Me(Me.tablePunto3_CredCert.TitoloEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.NumCreditiColumn)
        End Function
        
        Public Sub SetNumCreditiNull()
            Me(Me.tablePunto3_CredCert.NumCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.DataEventoColumn)
        End Function
        
        Public Sub SetDataEventoNull()
            Me(Me.tablePunto3_CredCert.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsflgCreditiSpecificiNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.flgCreditiSpecificiColumn)
        End Function
        
        Public Sub SetflgCreditiSpecificiNull()
            Me(Me.tablePunto3_CredCert.flgCreditiSpecificiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeEnteNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.NomeEnteColumn)
        End Function
        
        Public Sub SetNomeEnteNull()
            Me(Me.tablePunto3_CredCert.NomeEnteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodTipoOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.CodTipoOrdineColumn)
        End Function
        
        Public Sub SetCodTipoOrdineNull()
            Me(Me.tablePunto3_CredCert.CodTipoOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsComuneOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.ComuneOrdineColumn)
        End Function
        
        Public Sub SetComuneOrdineNull()
            Me(Me.tablePunto3_CredCert.ComuneOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tablePunto3_CredCert.NomeColumn)
        End Function
        
        Public Sub SetNomeNull()
            Me(Me.tablePunto3_CredCert.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto3_CredCertRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto3_CredCertRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto3_CredCertRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto3_CredCertRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Partial Public Class Punto4_CredCertEvPartDataTable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnIDEvFormParticolare As Global.System.Data.DataColumn
        
        Private columnTitoloEdizione As Global.System.Data.DataColumn
        
        Private columnNumCrediti As Global.System.Data.DataColumn
        
        Private columnDataEvento As Global.System.Data.DataColumn
        
        Private columnflgCreditiSpecifici As Global.System.Data.DataColumn
        
        Private columnNome As Global.System.Data.DataColumn
        
        Private columnComuneOrdine As Global.System.Data.DataColumn
        
        Private columnAttPartCitta As Global.System.Data.DataColumn
        
        Private columnAttPartTipoIncaricoContratto As Global.System.Data.DataColumn
        
        Private columnAttPartSedeUnivIstTecnico As Global.System.Data.DataColumn
        
        Private columnAttPartCommissioneOrganismo As Global.System.Data.DataColumn
        
        Private columnAttPartDataRiunione As Global.System.Data.DataColumn
        
        Private columnAttPartTitoloPubblicazione As Global.System.Data.DataColumn
        
        Private columnAttPartEditore As Global.System.Data.DataColumn
        
        Private columnAttPartNumCart1500Battute As Global.System.Data.DataColumn
        
        Private columnAttPartNomeRivista As Global.System.Data.DataColumn
        
        Private columnAttPartNomeCuratore As Global.System.Data.DataColumn
        
        Private columnAttPartAnnoPubblicazione As Global.System.Data.DataColumn
        
        Private columnAttPartEsameSostenuto As Global.System.Data.DataColumn
        
        Private columnAttPartCFUConseguiti As Global.System.Data.DataColumn
        
        Private columnAttPartCorsoUniversitario As Global.System.Data.DataColumn
        
        Private columnNomeEnte As Global.System.Data.DataColumn
        
        Private columnCodTipoOrdine As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto4_CredCertEvPart"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property IDEvFormParticolareColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEvFormParticolare
            End Get
        End Property
        
        Public ReadOnly Property TitoloEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloEdizione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCrediti
            End Get
        End Property
        
        Public ReadOnly Property DataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataEvento
            End Get
        End Property
        
        Public ReadOnly Property flgCreditiSpecificiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiSpecifici
            End Get
        End Property
        
        Public ReadOnly Property NomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNome
            End Get
        End Property
        
        Public ReadOnly Property ComuneOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComuneOrdine
            End Get
        End Property
        
        Public ReadOnly Property AttPartCittaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCitta
            End Get
        End Property
        
        Public ReadOnly Property AttPartTipoIncaricoContrattoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartTipoIncaricoContratto
            End Get
        End Property
        
        Public ReadOnly Property AttPartSedeUnivIstTecnicoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartSedeUnivIstTecnico
            End Get
        End Property
        
        Public ReadOnly Property AttPartCommissioneOrganismoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCommissioneOrganismo
            End Get
        End Property
        
        Public ReadOnly Property AttPartDataRiunioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartDataRiunione
            End Get
        End Property
        
        Public ReadOnly Property AttPartTitoloPubblicazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartTitoloPubblicazione
            End Get
        End Property
        
        Public ReadOnly Property AttPartEditoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartEditore
            End Get
        End Property
        
        Public ReadOnly Property AttPartNumCart1500BattuteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNumCart1500Battute
            End Get
        End Property
        
        Public ReadOnly Property AttPartNomeRivistaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNomeRivista
            End Get
        End Property
        
        Public ReadOnly Property AttPartNomeCuratoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNomeCuratore
            End Get
        End Property
        
        Public ReadOnly Property AttPartAnnoPubblicazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartAnnoPubblicazione
            End Get
        End Property
        
        Public ReadOnly Property AttPartEsameSostenutoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartEsameSostenuto
            End Get
        End Property
        
        Public ReadOnly Property AttPartCFUConseguitiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCFUConseguiti
            End Get
        End Property
        
        Public ReadOnly Property AttPartCorsoUniversitarioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCorsoUniversitario
            End Get
        End Property
        
        Public ReadOnly Property NomeEnteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeEnte
            End Get
        End Property
        
        Public ReadOnly Property CodTipoOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoOrdine
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto4_CredCertEvPartRow
            Get
                Return CType(Me.Rows(index),Punto4_CredCertEvPartRow)
            End Get
        End Property
        
        Public Event Punto4_CredCertEvPartRowChanging As Punto4_CredCertEvPartRowChangeEventHandler
        
        Public Event Punto4_CredCertEvPartRowChanged As Punto4_CredCertEvPartRowChangeEventHandler
        
        Public Event Punto4_CredCertEvPartRowDeleting As Punto4_CredCertEvPartRowChangeEventHandler
        
        Public Event Punto4_CredCertEvPartRowDeleted As Punto4_CredCertEvPartRowChangeEventHandler
        
        Public Overloads Sub AddPunto4_CredCertEvPartRow(ByVal row As Punto4_CredCertEvPartRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto4_CredCertEvPartRow(ByVal IDPersona As Integer, ByVal IDEvFormParticolare As Byte, ByVal TitoloEdizione As String, ByVal NumCrediti As Double, ByVal DataEvento As Date, ByVal flgCreditiSpecifici As Boolean, ByVal Nome As String, ByVal ComuneOrdine As String, ByVal AttPartCitta As String, ByVal AttPartTipoIncaricoContratto As String, ByVal AttPartSedeUnivIstTecnico As String, ByVal AttPartCommissioneOrganismo As String, ByVal AttPartDataRiunione As String, ByVal AttPartTitoloPubblicazione As String, ByVal AttPartEditore As String, ByVal AttPartNumCart1500Battute As Integer, ByVal AttPartNomeRivista As String, ByVal AttPartNomeCuratore As String, ByVal AttPartAnnoPubblicazione As Integer, ByVal AttPartEsameSostenuto As String, ByVal AttPartCFUConseguiti As Integer, ByVal AttPartCorsoUniversitario As String, ByVal NomeEnte As String, ByVal CodTipoOrdine As String) As Punto4_CredCertEvPartRow
            Dim rowPunto4_CredCertEvPartRow As Punto4_CredCertEvPartRow = CType(Me.NewRow,Punto4_CredCertEvPartRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, IDEvFormParticolare, TitoloEdizione, NumCrediti, DataEvento, flgCreditiSpecifici, Nome, ComuneOrdine, AttPartCitta, AttPartTipoIncaricoContratto, AttPartSedeUnivIstTecnico, AttPartCommissioneOrganismo, AttPartDataRiunione, AttPartTitoloPubblicazione, AttPartEditore, AttPartNumCart1500Battute, AttPartNomeRivista, AttPartNomeCuratore, AttPartAnnoPubblicazione, AttPartEsameSostenuto, AttPartCFUConseguiti, AttPartCorsoUniversitario, NomeEnte, CodTipoOrdine}
            rowPunto4_CredCertEvPartRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto4_CredCertEvPartRow)
            Return rowPunto4_CredCertEvPartRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto4_CredCertEvPartDataTable = CType(MyBase.Clone,Punto4_CredCertEvPartDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto4_CredCertEvPartDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnIDEvFormParticolare = MyBase.Columns("IDEvFormParticolare")
            Me.columnTitoloEdizione = MyBase.Columns("TitoloEdizione")
            Me.columnNumCrediti = MyBase.Columns("NumCrediti")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnflgCreditiSpecifici = MyBase.Columns("flgCreditiSpecifici")
            Me.columnNome = MyBase.Columns("Nome")
            Me.columnComuneOrdine = MyBase.Columns("ComuneOrdine")
            Me.columnAttPartCitta = MyBase.Columns("AttPartCitta")
            Me.columnAttPartTipoIncaricoContratto = MyBase.Columns("AttPartTipoIncaricoContratto")
            Me.columnAttPartSedeUnivIstTecnico = MyBase.Columns("AttPartSedeUnivIstTecnico")
            Me.columnAttPartCommissioneOrganismo = MyBase.Columns("AttPartCommissioneOrganismo")
            Me.columnAttPartDataRiunione = MyBase.Columns("AttPartDataRiunione")
            Me.columnAttPartTitoloPubblicazione = MyBase.Columns("AttPartTitoloPubblicazione")
            Me.columnAttPartEditore = MyBase.Columns("AttPartEditore")
            Me.columnAttPartNumCart1500Battute = MyBase.Columns("AttPartNumCart1500Battute")
            Me.columnAttPartNomeRivista = MyBase.Columns("AttPartNomeRivista")
            Me.columnAttPartNomeCuratore = MyBase.Columns("AttPartNomeCuratore")
            Me.columnAttPartAnnoPubblicazione = MyBase.Columns("AttPartAnnoPubblicazione")
            Me.columnAttPartEsameSostenuto = MyBase.Columns("AttPartEsameSostenuto")
            Me.columnAttPartCFUConseguiti = MyBase.Columns("AttPartCFUConseguiti")
            Me.columnAttPartCorsoUniversitario = MyBase.Columns("AttPartCorsoUniversitario")
            Me.columnNomeEnte = MyBase.Columns("NomeEnte")
            Me.columnCodTipoOrdine = MyBase.Columns("CodTipoOrdine")
        End Sub
        
    End Class
    
    Partial Public Class Punto4_CredCertEvPartRow
        
        Public Sub SetAttPartNomeCuratoreNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartNomeCuratoreColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartAnnoPubblicazioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartAnnoPubblicazioneColumn)
        End Function
        
        Public Sub SetAttPartAnnoPubblicazioneNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartAnnoPubblicazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartEsameSostenutoNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartEsameSostenutoColumn)
        End Function
        
        Public Sub SetAttPartEsameSostenutoNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartEsameSostenutoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCFUConseguitiNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartCFUConseguitiColumn)
        End Function
        
        Public Sub SetAttPartCFUConseguitiNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartCFUConseguitiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCorsoUniversitarioNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartCorsoUniversitarioColumn)
        End Function
        
        Public Sub SetAttPartCorsoUniversitarioNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartCorsoUniversitarioColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeEnteNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.NomeEnteColumn)
        End Function
        
        Public Sub SetNomeEnteNull()
            Me(Me.tablePunto4_CredCertEvPart.NomeEnteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodTipoOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.CodTipoOrdineColumn)
        End Function
        
        Public Sub SetCodTipoOrdineNull()
            Me(Me.tablePunto4_CredCertEvPart.CodTipoOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto4_CredCertEvPartRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto4_CredCertEvPartRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto4_CredCertEvPartRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto4_CredCertEvPartRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class Punto5_CredAutocertDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnIDEdizione As Global.System.Data.DataColumn
        
        Private columnTipoEdizione As Global.System.Data.DataColumn
        
        Private columnTitoloEdizione As Global.System.Data.DataColumn
        
        Private columnNumCrediti As Global.System.Data.DataColumn
        
        Private columnDataEvento As Global.System.Data.DataColumn
        
        Private columnflgCreditiSpecifici As Global.System.Data.DataColumn
        
        Private columnNomeEnte As Global.System.Data.DataColumn
        
        Private columnCodTipoOrdine As Global.System.Data.DataColumn
        
        Private columnComuneOrdine As Global.System.Data.DataColumn
        
        Private columnNome As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto5_CredAutocert"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property IDEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEdizione
            End Get
        End Property
        
        Public ReadOnly Property TipoEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipoEdizione
            End Get
        End Property
        
        Public ReadOnly Property TitoloEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloEdizione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCrediti
            End Get
        End Property
        
        Public ReadOnly Property DataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataEvento
            End Get
        End Property
        
        Public ReadOnly Property flgCreditiSpecificiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiSpecifici
            End Get
        End Property
        
        Public ReadOnly Property NomeEnteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeEnte
            End Get
        End Property
        
        Public ReadOnly Property CodTipoOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoOrdine
            End Get
        End Property
        
        Public ReadOnly Property ComuneOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComuneOrdine
            End Get
        End Property
        
        Public ReadOnly Property NomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNome
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto5_CredAutocertRow
            Get
                Return CType(Me.Rows(index),Punto5_CredAutocertRow)
            End Get
        End Property
        
        Public Event Punto5_CredAutocertRowChanging As Punto5_CredAutocertRowChangeEventHandler
        
        Public Event Punto5_CredAutocertRowChanged As Punto5_CredAutocertRowChangeEventHandler
        
        Public Event Punto5_CredAutocertRowDeleting As Punto5_CredAutocertRowChangeEventHandler
        
        Public Event Punto5_CredAutocertRowDeleted As Punto5_CredAutocertRowChangeEventHandler
        
        Public Overloads Sub AddPunto5_CredAutocertRow(ByVal row As Punto5_CredAutocertRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto5_CredAutocertRow(ByVal IDPersona As Integer, ByVal IDEdizione As Integer, ByVal TipoEdizione As String, ByVal TitoloEdizione As String, ByVal NumCrediti As Double, ByVal DataEvento As Date, ByVal flgCreditiSpecifici As Boolean, ByVal NomeEnte As String, ByVal CodTipoOrdine As String, ByVal ComuneOrdine As String, ByVal Nome As String) As Punto5_CredAutocertRow
            Dim rowPunto5_CredAutocertRow As Punto5_CredAutocertRow = CType(Me.NewRow,Punto5_CredAutocertRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, IDEdizione, TipoEdizione, TitoloEdizione, NumCrediti, DataEvento, flgCreditiSpecifici, NomeEnte, CodTipoOrdine, ComuneOrdine, Nome}
            rowPunto5_CredAutocertRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto5_CredAutocertRow)
            Return rowPunto5_CredAutocertRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto5_CredAutocertDataTable = CType(MyBase.Clone,Punto5_CredAutocertDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto5_CredAutocertDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnIDEdizione = MyBase.Columns("IDEdizione")
            Me.columnTipoEdizione = MyBase.Columns("TipoEdizione")
            Me.columnTitoloEdizione = MyBase.Columns("TitoloEdizione")
            Me.columnNumCrediti = MyBase.Columns("NumCrediti")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnflgCreditiSpecifici = MyBase.Columns("flgCreditiSpecifici")
            Me.columnNomeEnte = MyBase.Columns("NomeEnte")
            Me.columnCodTipoOrdine = MyBase.Columns("CodTipoOrdine")
            Me.columnComuneOrdine = MyBase.Columns("ComuneOrdine")
            Me.columnNome = MyBase.Columns("Nome")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnIDEdizione = New Global.System.Data.DataColumn("IDEdizione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEdizione)
            Me.columnTipoEdizione = New Global.System.Data.DataColumn("TipoEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoEdizione)
            Me.columnTitoloEdizione = New Global.System.Data.DataColumn("TitoloEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloEdizione)
            Me.columnNumCrediti = New Global.System.Data.DataColumn("NumCrediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCrediti)
            Me.columnDataEvento = New Global.System.Data.DataColumn("DataEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDataEvento)
            Me.columnflgCreditiSpecifici = New Global.System.Data.DataColumn("flgCreditiSpecifici", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiSpecifici)
            Me.columnNomeEnte = New Global.System.Data.DataColumn("NomeEnte", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNomeEnte)
            Me.columnCodTipoOrdine = New Global.System.Data.DataColumn("CodTipoOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoOrdine)
            Me.columnComuneOrdine = New Global.System.Data.DataColumn("ComuneOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComuneOrdine)
            Me.columnNome = New Global.System.Data.DataColumn("Nome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNome)
        End Sub
        
        Public Function NewPunto5_CredAutocertRow() As Punto5_CredAutocertRow
            Return CType(Me.NewRow,Punto5_CredAutocertRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto5_CredAutocertRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto5_CredAutocertRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto5_CredAutocertRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto5_CredAutocertRowChanged(Me, New Punto5_CredAutocertRowChangeEvent(CType(e.Row,Punto5_CredAutocertRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto5_CredAutocertRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto5_CredAutocertRowChanging(Me, New Punto5_CredAutocertRowChangeEvent(CType(e.Row,Punto5_CredAutocertRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto5_CredAutocertRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto5_CredAutocertRowDeleted(Me, New Punto5_CredAutocertRowChangeEvent(CType(e.Row,Punto5_CredAutocertRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto5_CredAutocertRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto5_CredAutocertRowDeleting(Me, New Punto5_CredAutocertRowChangeEvent(CType(e.Row,Punto5_CredAutocertRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto5_CredAutocertRow(ByVal row As Punto5_CredAutocertRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto5_CredAutocertRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto5_CredAutocert As Punto5_CredAutocertDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto5_CredAutocert = CType(Me.Table,Punto5_CredAutocertDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property IDEdizione() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.IDEdizioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.IDEdizioneColumn) = value
            End Set
        End Property
        
        Public Property TipoEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.TipoEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.TipoEdizioneColumn) = value
            End Set
        End Property
        
        Public Property TitoloEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.TitoloEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.TitoloEdizioneColumn) = value
            End Set
        End Property
        
        Public Property NumCrediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.NumCreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.NumCreditiColumn) = value
            End Set
        End Property
        
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.DataEventoColumn) = value
            End Set
        End Property
        
        Public Property flgCreditiSpecifici() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.flgCreditiSpecificiColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.flgCreditiSpecificiColumn) = value
            End Set
        End Property
        
        Public Property NomeEnte() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.NomeEnteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.NomeEnteColumn) = value
            End Set
        End Property
        
        Public Property CodTipoOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.CodTipoOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.CodTipoOrdineColumn) = value
            End Set
        End Property
        
        Public Property ComuneOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.ComuneOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.ComuneOrdineColumn) = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto5_CredAutocert.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto5_CredAutocert.NomeColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto5_CredAutocert.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.IDEdizioneColumn)
        End Function
        
        Public Sub SetIDEdizioneNull()
            Me(Me.tablePunto5_CredAutocert.IDEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTipoEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.TipoEdizioneColumn)
        End Function
        
        Public Sub SetTipoEdizioneNull()
            Me(Me.tablePunto5_CredAutocert.TipoEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.TitoloEdizioneColumn)
        End Function
        
        Public Sub SetTitoloEdizioneNull()
            Me(Me.tablePunto5_CredAutocert.TitoloEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.NumCreditiColumn)
        End Function
        
        Public Sub SetNumCreditiNull()
            Me(Me.tablePunto5_CredAutocert.NumCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.DataEventoColumn)
        End Function
        
        Public Sub SetDataEventoNull()
            Me(Me.tablePunto5_CredAutocert.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsflgCreditiSpecificiNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.flgCreditiSpecificiColumn)
        End Function
        
        Public Sub SetflgCreditiSpecificiNull()
            Me(Me.tablePunto5_CredAutocert.flgCreditiSpecificiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeEnteNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.NomeEnteColumn)
        End Function
        
        Public Sub SetNomeEnteNull()
            Me(Me.tablePunto5_CredAutocert.NomeEnteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodTipoOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.CodTipoOrdineColumn)
        End Function
        
        Public Sub SetCodTipoOrdineNull()
            Me(Me.tablePunto5_CredAutocert.CodTipoOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsComuneOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.ComuneOrdineColumn)
        End Function
        
        Public Sub SetComuneOrdineNull()
            Me(Me.tablePunto5_CredAutocert.ComuneOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tablePunto5_CredAutocert.NomeColumn)
        End Function
        
        Public Sub SetNomeNull()
            Me(Me.tablePunto5_CredAutocert.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto5_CredAutocertRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto5_CredAutocertRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto5_CredAutocertRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto5_CredAutocertRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class Punto6_CredAutocertEvPartDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnIDEvFormParticolare As Global.System.Data.DataColumn
        
        Private columnTitoloEdizione As Global.System.Data.DataColumn
        
        Private columnNumCrediti As Global.System.Data.DataColumn
        
        Private columnDataEvento As Global.System.Data.DataColumn
        
        Private columnflgCreditiSpecifici As Global.System.Data.DataColumn
        
        Private columnNome As Global.System.Data.DataColumn
        
        Private columnComuneOrdine As Global.System.Data.DataColumn
        
        Private columnAttPartCitta As Global.System.Data.DataColumn
        
        Private columnAttPartTipoIncaricoContratto As Global.System.Data.DataColumn
        
        Private columnAttPartSedeUnivIstTecnico As Global.System.Data.DataColumn
        
        Private columnAttPartCommissioneOrganismo As Global.System.Data.DataColumn
        
        Private columnAttPartDataRiunione As Global.System.Data.DataColumn
        
        Private columnAttPartTitoloPubblicazione As Global.System.Data.DataColumn
        
        Private columnAttPartEditore As Global.System.Data.DataColumn
        
        Private columnAttPartNumCart1500Battute As Global.System.Data.DataColumn
        
        Private columnAttPartNomeRivista As Global.System.Data.DataColumn
        
        Private columnAttPartNomeCuratore As Global.System.Data.DataColumn
        
        Private columnAttPartAnnoPubblicazione As Global.System.Data.DataColumn
        
        Private columnAttPartEsameSostenuto As Global.System.Data.DataColumn
        
        Private columnAttPartCFUConseguiti As Global.System.Data.DataColumn
        
        Private columnAttPartCorsoUniversitario As Global.System.Data.DataColumn
        
        Private columnNomeEnte As Global.System.Data.DataColumn
        
        Private columnCodTipoOrdine As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto6_CredAutocertEvPart"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property IDEvFormParticolareColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEvFormParticolare
            End Get
        End Property
        
        Public ReadOnly Property TitoloEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloEdizione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCrediti
            End Get
        End Property
        
        Public ReadOnly Property DataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataEvento
            End Get
        End Property
        
        Public ReadOnly Property flgCreditiSpecificiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiSpecifici
            End Get
        End Property
        
        Public ReadOnly Property NomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNome
            End Get
        End Property
        
        Public ReadOnly Property ComuneOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComuneOrdine
            End Get
        End Property
        
        Public ReadOnly Property AttPartCittaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCitta
            End Get
        End Property
        
        Public ReadOnly Property AttPartTipoIncaricoContrattoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartTipoIncaricoContratto
            End Get
        End Property
        
        Public ReadOnly Property AttPartSedeUnivIstTecnicoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartSedeUnivIstTecnico
            End Get
        End Property
        
        Public ReadOnly Property AttPartCommissioneOrganismoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCommissioneOrganismo
            End Get
        End Property
        
        Public ReadOnly Property AttPartDataRiunioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartDataRiunione
            End Get
        End Property
        
        Public ReadOnly Property AttPartTitoloPubblicazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartTitoloPubblicazione
            End Get
        End Property
        
        Public ReadOnly Property AttPartEditoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartEditore
            End Get
        End Property
        
        Public ReadOnly Property AttPartNumCart1500BattuteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNumCart1500Battute
            End Get
        End Property
        
        Public ReadOnly Property AttPartNomeRivistaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNomeRivista
            End Get
        End Property
        
        Public ReadOnly Property AttPartNomeCuratoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNomeCuratore
            End Get
        End Property
        
        Public ReadOnly Property AttPartAnnoPubblicazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartAnnoPubblicazione
            End Get
        End Property
        
        Public ReadOnly Property AttPartEsameSostenutoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartEsameSostenuto
            End Get
        End Property
        
        Public ReadOnly Property AttPartCFUConseguitiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCFUConseguiti
            End Get
        End Property
        
        Public ReadOnly Property AttPartCorsoUniversitarioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCorsoUniversitario
            End Get
        End Property
        
        Public ReadOnly Property NomeEnteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeEnte
            End Get
        End Property
        
        Public ReadOnly Property CodTipoOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoOrdine
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto6_CredAutocertEvPartRow
            Get
                Return CType(Me.Rows(index),Punto6_CredAutocertEvPartRow)
            End Get
        End Property
        
        Public Event Punto6_CredAutocertEvPartRowChanging As Punto6_CredAutocertEvPartRowChangeEventHandler
        
        Public Event Punto6_CredAutocertEvPartRowChanged As Punto6_CredAutocertEvPartRowChangeEventHandler
        
        Public Event Punto6_CredAutocertEvPartRowDeleting As Punto6_CredAutocertEvPartRowChangeEventHandler
        
        Public Event Punto6_CredAutocertEvPartRowDeleted As Punto6_CredAutocertEvPartRowChangeEventHandler
        
        Public Overloads Sub AddPunto6_CredAutocertEvPartRow(ByVal row As Punto6_CredAutocertEvPartRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto6_CredAutocertEvPartRow(ByVal IDPersona As Integer, ByVal IDEvFormParticolare As Byte, ByVal TitoloEdizione As String, ByVal NumCrediti As Double, ByVal DataEvento As Date, ByVal flgCreditiSpecifici As Boolean, ByVal Nome As String, ByVal ComuneOrdine As String, ByVal AttPartCitta As String, ByVal AttPartTipoIncaricoContratto As String, ByVal AttPartSedeUnivIstTecnico As String, ByVal AttPartCommissioneOrganismo As String, ByVal AttPartDataRiunione As String, ByVal AttPartTitoloPubblicazione As String, ByVal AttPartEditore As String, ByVal AttPartNumCart1500Battute As Integer, ByVal AttPartNomeRivista As String, ByVal AttPartNomeCuratore As String, ByVal AttPartAnnoPubblicazione As Integer, ByVal AttPartEsameSostenuto As String, ByVal AttPartCFUConseguiti As Integer, ByVal AttPartCorsoUniversitario As String, ByVal NomeEnte As String, ByVal CodTipoOrdine As String) As Punto6_CredAutocertEvPartRow
            Dim rowPunto6_CredAutocertEvPartRow As Punto6_CredAutocertEvPartRow = CType(Me.NewRow,Punto6_CredAutocertEvPartRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, IDEvFormParticolare, TitoloEdizione, NumCrediti, DataEvento, flgCreditiSpecifici, Nome, ComuneOrdine, AttPartCitta, AttPartTipoIncaricoContratto, AttPartSedeUnivIstTecnico, AttPartCommissioneOrganismo, AttPartDataRiunione, AttPartTitoloPubblicazione, AttPartEditore, AttPartNumCart1500Battute, AttPartNomeRivista, AttPartNomeCuratore, AttPartAnnoPubblicazione, AttPartEsameSostenuto, AttPartCFUConseguiti, AttPartCorsoUniversitario, NomeEnte, CodTipoOrdine}
            rowPunto6_CredAutocertEvPartRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto6_CredAutocertEvPartRow)
            Return rowPunto6_CredAutocertEvPartRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto6_CredAutocertEvPartDataTable = CType(MyBase.Clone,Punto6_CredAutocertEvPartDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto6_CredAutocertEvPartDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnIDEvFormParticolare = MyBase.Columns("IDEvFormParticolare")
            Me.columnTitoloEdizione = MyBase.Columns("TitoloEdizione")
            Me.columnNumCrediti = MyBase.Columns("NumCrediti")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnflgCreditiSpecifici = MyBase.Columns("flgCreditiSpecifici")
            Me.columnNome = MyBase.Columns("Nome")
            Me.columnComuneOrdine = MyBase.Columns("ComuneOrdine")
            Me.columnAttPartCitta = MyBase.Columns("AttPartCitta")
            Me.columnAttPartTipoIncaricoContratto = MyBase.Columns("AttPartTipoIncaricoContratto")
            Me.columnAttPartSedeUnivIstTecnico = MyBase.Columns("AttPartSedeUnivIstTecnico")
            Me.columnAttPartCommissioneOrganismo = MyBase.Columns("AttPartCommissioneOrganismo")
            Me.columnAttPartDataRiunione = MyBase.Columns("AttPartDataRiunione")
            Me.columnAttPartTitoloPubblicazione = MyBase.Columns("AttPartTitoloPubblicazione")
            Me.columnAttPartEditore = MyBase.Columns("AttPartEditore")
            Me.columnAttPartNumCart1500Battute = MyBase.Columns("AttPartNumCart1500Battute")
            Me.columnAttPartNomeRivista = MyBase.Columns("AttPartNomeRivista")
            Me.columnAttPartNomeCuratore = MyBase.Columns("AttPartNomeCuratore")
            Me.columnAttPartAnnoPubblicazione = MyBase.Columns("AttPartAnnoPubblicazione")
            Me.columnAttPartEsameSostenuto = MyBase.Columns("AttPartEsameSostenuto")
            Me.columnAttPartCFUConseguiti = MyBase.Columns("AttPartCFUConseguiti")
            Me.columnAttPartCorsoUniversitario = MyBase.Columns("AttPartCorsoUniversitario")
            Me.columnNomeEnte = MyBase.Columns("NomeEnte")
            Me.columnCodTipoOrdine = MyBase.Columns("CodTipoOrdine")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnIDEvFormParticolare = New Global.System.Data.DataColumn("IDEvFormParticolare", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEvFormParticolare)
            Me.columnTitoloEdizione = New Global.System.Data.DataColumn("TitoloEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloEdizione)
            Me.columnNumCrediti = New Global.System.Data.DataColumn("NumCrediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCrediti)
            Me.columnDataEvento = New Global.System.Data.DataColumn("DataEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDataEvento)
            Me.columnflgCreditiSpecifici = New Global.System.Data.DataColumn("flgCreditiSpecifici", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiSpecifici)
            Me.columnNome = New Global.System.Data.DataColumn("Nome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNome)
            Me.columnComuneOrdine = New Global.System.Data.DataColumn("ComuneOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComuneOrdine)
            Me.columnAttPartCitta = New Global.System.Data.DataColumn("AttPartCitta", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCitta)
            Me.columnAttPartTipoIncaricoContratto = New Global.System.Data.DataColumn("AttPartTipoIncaricoContratto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartTipoIncaricoContratto)
            Me.columnAttPartSedeUnivIstTecnico = New Global.System.Data.DataColumn("AttPartSedeUnivIstTecnico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartSedeUnivIstTecnico)
            Me.columnAttPartCommissioneOrganismo = New Global.System.Data.DataColumn("AttPartCommissioneOrganismo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCommissioneOrganismo)
            Me.columnAttPartDataRiunione = New Global.System.Data.DataColumn("AttPartDataRiunione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartDataRiunione)
            Me.columnAttPartTitoloPubblicazione = New Global.System.Data.DataColumn("AttPartTitoloPubblicazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartTitoloPubblicazione)
            Me.columnAttPartEditore = New Global.System.Data.DataColumn("AttPartEditore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartEditore)
            Me.columnAttPartNumCart1500Battute = New Global.System.Data.DataColumn("AttPartNumCart1500Battute", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartNumCart1500Battute)
            Me.columnAttPartNomeRivista = New Global.System.Data.DataColumn("AttPartNomeRivista", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartNomeRivista)
            Me.columnAttPartNomeCuratore = New Global.System.Data.DataColumn("AttPartNomeCuratore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartNomeCuratore)
            Me.columnAttPartAnnoPubblicazione = New Global.System.Data.DataColumn("AttPartAnnoPubblicazione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartAnnoPubblicazione)
            Me.columnAttPartEsameSostenuto = New Global.System.Data.DataColumn("AttPartEsameSostenuto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartEsameSostenuto)
            Me.columnAttPartCFUConseguiti = New Global.System.Data.DataColumn("AttPartCFUConseguiti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCFUConseguiti)
            Me.columnAttPartCorsoUniversitario = New Global.System.Data.DataColumn("AttPartCorsoUniversitario", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCorsoUniversitario)
            Me.columnNomeEnte = New Global.System.Data.DataColumn("NomeEnte", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNomeEnte)
            Me.columnCodTipoOrdine = New Global.System.Data.DataColumn("CodTipoOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoOrdine)
        End Sub
        
        Public Function NewPunto6_CredAutocertEvPartRow() As Punto6_CredAutocertEvPartRow
            Return CType(Me.NewRow,Punto6_CredAutocertEvPartRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto6_CredAutocertEvPartRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto6_CredAutocertEvPartRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto6_CredAutocertEvPartRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto6_CredAutocertEvPartRowChanged(Me, New Punto6_CredAutocertEvPartRowChangeEvent(CType(e.Row,Punto6_CredAutocertEvPartRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto6_CredAutocertEvPartRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto6_CredAutocertEvPartRowChanging(Me, New Punto6_CredAutocertEvPartRowChangeEvent(CType(e.Row,Punto6_CredAutocertEvPartRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto6_CredAutocertEvPartRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto6_CredAutocertEvPartRowDeleted(Me, New Punto6_CredAutocertEvPartRowChangeEvent(CType(e.Row,Punto6_CredAutocertEvPartRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto6_CredAutocertEvPartRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto6_CredAutocertEvPartRowDeleting(Me, New Punto6_CredAutocertEvPartRowChangeEvent(CType(e.Row,Punto6_CredAutocertEvPartRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto6_CredAutocertEvPartRow(ByVal row As Punto6_CredAutocertEvPartRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto6_CredAutocertEvPartRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto6_CredAutocertEvPart As Punto6_CredAutocertEvPartDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto6_CredAutocertEvPart = CType(Me.Table,Punto6_CredAutocertEvPartDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property IDEvFormParticolare() As Byte
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.IDEvFormParticolareColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.IDEvFormParticolareColumn) = value
            End Set
        End Property
        
        Public Property TitoloEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.TitoloEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.TitoloEdizioneColumn) = value
            End Set
        End Property
        
        Public Property NumCrediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.NumCreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.NumCreditiColumn) = value
            End Set
        End Property
        
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.DataEventoColumn) = value
            End Set
        End Property
        
        Public Property flgCreditiSpecifici() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.flgCreditiSpecificiColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.flgCreditiSpecificiColumn) = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.NomeColumn) = value
            End Set
        End Property
        
        Public Property ComuneOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.ComuneOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.ComuneOrdineColumn) = value
            End Set
        End Property
        
        Public Property AttPartCitta() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartCittaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartCittaColumn) = value
            End Set
        End Property
        
        Public Property AttPartTipoIncaricoContratto() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartTipoIncaricoContrattoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartTipoIncaricoContrattoColumn) = value
            End Set
        End Property
        
        Public Property AttPartSedeUnivIstTecnico() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartSedeUnivIstTecnicoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartSedeUnivIstTecnicoColumn) = value
            End Set
        End Property
        
        Public Property AttPartCommissioneOrganismo() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartCommissioneOrganismoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartCommissioneOrganismoColumn) = value
            End Set
        End Property
        
        Public Property AttPartDataRiunione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartDataRiunioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartDataRiunioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartTitoloPubblicazione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartTitoloPubblicazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartTitoloPubblicazioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartEditore() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartEditoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartEditoreColumn) = value
            End Set
        End Property
        
        Public Property AttPartNumCart1500Battute() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartNumCart1500BattuteColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartNumCart1500BattuteColumn) = value
            End Set
        End Property
        
        Public Property AttPartNomeRivista() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartNomeRivistaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartNomeRivistaColumn) = value
            End Set
        End Property
        
        Public Property AttPartNomeCuratore() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartNomeCuratoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartNomeCuratoreColumn) = value
            End Set
        End Property
        
        Public Property AttPartAnnoPubblicazione() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartAnnoPubblicazioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartAnnoPubblicazioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartEsameSostenuto() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartEsameSostenutoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartEsameSostenutoColumn) = value
            End Set
        End Property
        
        Public Property AttPartCFUConseguiti() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartCFUConseguitiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartCFUConseguitiColumn) = value
            End Set
        End Property
        
        Public Property AttPartCorsoUniversitario() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.AttPartCorsoUniversitarioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.AttPartCorsoUniversitarioColumn) = value
            End Set
        End Property
        
        Public Property NomeEnte() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.NomeEnteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.NomeEnteColumn) = value
            End Set
        End Property
        
        Public Property CodTipoOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto6_CredAutocertEvPart.CodTipoOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto6_CredAutocertEvPart.CodTipoOrdineColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto6_CredAutocertEvPart.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEvFormParticolareNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.IDEvFormParticolareColumn)
        End Function
        
        Public Sub SetIDEvFormParticolareNull()
            Me(Me.tablePunto6_CredAutocertEvPart.IDEvFormParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.TitoloEdizioneColumn)
        End Function
        
        Public Sub SetTitoloEdizioneNull()
            Me(Me.tablePunto6_CredAutocertEvPart.TitoloEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.NumCreditiColumn)
        End Function
        
        Public Sub SetNumCreditiNull()
            Me(Me.tablePunto6_CredAutocertEvPart.NumCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.DataEventoColumn)
        End Function
        
        Public Sub SetDataEventoNull()
            Me(Me.tablePunto6_CredAutocertEvPart.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsflgCreditiSpecificiNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.flgCreditiSpecificiColumn)
        End Function
        
        Public Sub SetflgCreditiSpecificiNull()
            Me(Me.tablePunto6_CredAutocertEvPart.flgCreditiSpecificiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.NomeColumn)
        End Function
        
        Public Sub SetNomeNull()
            Me(Me.tablePunto6_CredAutocertEvPart.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsComuneOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.ComuneOrdineColumn)
        End Function
        
        Public Sub SetComuneOrdineNull()
            Me(Me.tablePunto6_CredAutocertEvPart.ComuneOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCittaNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartCittaColumn)
        End Function
        
        Public Sub SetAttPartCittaNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartCittaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartTipoIncaricoContrattoNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartTipoIncaricoContrattoColumn)
        End Function
        
        Public Sub SetAttPartTipoIncaricoContrattoNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartTipoIncaricoContrattoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartSedeUnivIstTecnicoNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartSedeUnivIstTecnicoColumn)
        End Function
        
        Public Sub SetAttPartSedeUnivIstTecnicoNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartSedeUnivIstTecnicoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCommissioneOrganismoNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartCommissioneOrganismoColumn)
        End Function
        
        Public Sub SetAttPartCommissioneOrganismoNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartCommissioneOrganismoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartDataRiunioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartDataRiunioneColumn)
        End Function
        
        Public Sub SetAttPartDataRiunioneNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartDataRiunioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartTitoloPubblicazioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartTitoloPubblicazioneColumn)
        End Function
        
        Public Sub SetAttPartTitoloPubblicazioneNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartTitoloPubblicazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartEditoreNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartEditoreColumn)
        End Function
        
        Public Sub SetAttPartEditoreNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartEditoreColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNumCart1500BattuteNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartNumCart1500BattuteColumn)
        End Function
        
        Public Sub SetAttPartNumCart1500BattuteNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartNumCart1500BattuteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNomeRivistaNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartNomeRivistaColumn)
        End Function
        
        Public Sub SetAttPartNomeRivistaNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartNomeRivistaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNomeCuratoreNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartNomeCuratoreColumn)
        End Function
        
        Public Sub SetAttPartNomeCuratoreNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartNomeCuratoreColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartAnnoPubblicazioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartAnnoPubblicazioneColumn)
        End Function
        
        Public Sub SetAttPartAnnoPubblicazioneNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartAnnoPubblicazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartEsameSostenutoNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartEsameSostenutoColumn)
        End Function
        
        Public Sub SetAttPartEsameSostenutoNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartEsameSostenutoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCFUConseguitiNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartCFUConseguitiColumn)
        End Function
        
        Public Sub SetAttPartCFUConseguitiNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartCFUConseguitiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCorsoUniversitarioNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.AttPartCorsoUniversitarioColumn)
        End Function
        
        Public Sub SetAttPartCorsoUniversitarioNull()
            Me(Me.tablePunto6_CredAutocertEvPart.AttPartCorsoUniversitarioColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeEnteNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.NomeEnteColumn)
        End Function
        
        Public Sub SetNomeEnteNull()
            Me(Me.tablePunto6_CredAutocertEvPart.NomeEnteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodTipoOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto6_CredAutocertEvPart.CodTipoOrdineColumn)
        End Function
        
        Public Sub SetCodTipoOrdineNull()
            Me(Me.tablePunto6_CredAutocertEvPart.CodTipoOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto6_CredAutocertEvPartRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto6_CredAutocertEvPartRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto6_CredAutocertEvPartRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto6_CredAutocertEvPartRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class Punto7_CredMasterDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnTotaleCrediti As Global.System.Data.DataColumn
        
        Private columnMinDataEvento As Global.System.Data.DataColumn
        
        Private columnCreditiMatObbl As Global.System.Data.DataColumn
        
        Private columnTitoloEvForm As Global.System.Data.DataColumn
        
        Private columnIDEvForm As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto7_CredMaster"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property TotaleCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotaleCrediti
            End Get
        End Property
        
        Public ReadOnly Property MinDataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMinDataEvento
            End Get
        End Property
        
        Public ReadOnly Property CreditiMatObblColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiMatObbl
            End Get
        End Property
        
        Public ReadOnly Property TitoloEvFormColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloEvForm
            End Get
        End Property
        
        Public ReadOnly Property IDEvFormColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEvForm
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto7_CredMasterRow
            Get
                Return CType(Me.Rows(index),Punto7_CredMasterRow)
            End Get
        End Property
        
        Public Event Punto7_CredMasterRowChanging As Punto7_CredMasterRowChangeEventHandler
        
        Public Event Punto7_CredMasterRowChanged As Punto7_CredMasterRowChangeEventHandler
        
        Public Event Punto7_CredMasterRowDeleting As Punto7_CredMasterRowChangeEventHandler
        
        Public Event Punto7_CredMasterRowDeleted As Punto7_CredMasterRowChangeEventHandler
        
        Public Overloads Sub AddPunto7_CredMasterRow(ByVal row As Punto7_CredMasterRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto7_CredMasterRow(ByVal IDPersona As Integer, ByVal TotaleCrediti As Double, ByVal MinDataEvento As Date, ByVal CreditiMatObbl As Double, ByVal TitoloEvForm As String, ByVal IDEvForm As Integer) As Punto7_CredMasterRow
            Dim rowPunto7_CredMasterRow As Punto7_CredMasterRow = CType(Me.NewRow,Punto7_CredMasterRow)
            Dim columnValuesArray() As Object = New Object() {IDPersona, TotaleCrediti, MinDataEvento, CreditiMatObbl, TitoloEvForm, IDEvForm}
            rowPunto7_CredMasterRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPunto7_CredMasterRow)
            Return rowPunto7_CredMasterRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto7_CredMasterDataTable = CType(MyBase.Clone,Punto7_CredMasterDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto7_CredMasterDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnTotaleCrediti = MyBase.Columns("TotaleCrediti")
            Me.columnMinDataEvento = MyBase.Columns("MinDataEvento")
            Me.columnCreditiMatObbl = MyBase.Columns("CreditiMatObbl")
            Me.columnTitoloEvForm = MyBase.Columns("TitoloEvForm")
            Me.columnIDEvForm = MyBase.Columns("IDEvForm")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnTotaleCrediti = New Global.System.Data.DataColumn("TotaleCrediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotaleCrediti)
            Me.columnMinDataEvento = New Global.System.Data.DataColumn("MinDataEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMinDataEvento)
            Me.columnCreditiMatObbl = New Global.System.Data.DataColumn("CreditiMatObbl", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiMatObbl)
            Me.columnTitoloEvForm = New Global.System.Data.DataColumn("TitoloEvForm", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloEvForm)
            Me.columnIDEvForm = New Global.System.Data.DataColumn("IDEvForm", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEvForm)
        End Sub
        
        Public Function NewPunto7_CredMasterRow() As Punto7_CredMasterRow
            Return CType(Me.NewRow,Punto7_CredMasterRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto7_CredMasterRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto7_CredMasterRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto7_CredMasterRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto7_CredMasterRowChanged(Me, New Punto7_CredMasterRowChangeEvent(CType(e.Row,Punto7_CredMasterRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto7_CredMasterRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto7_CredMasterRowChanging(Me, New Punto7_CredMasterRowChangeEvent(CType(e.Row,Punto7_CredMasterRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto7_CredMasterRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto7_CredMasterRowDeleted(Me, New Punto7_CredMasterRowChangeEvent(CType(e.Row,Punto7_CredMasterRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto7_CredMasterRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto7_CredMasterRowDeleting(Me, New Punto7_CredMasterRowChangeEvent(CType(e.Row,Punto7_CredMasterRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto7_CredMasterRow(ByVal row As Punto7_CredMasterRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto7_CredMasterRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto7_CredMaster As Punto7_CredMasterDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto7_CredMaster = CType(Me.Table,Punto7_CredMasterDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto7_CredMaster.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto7_CredMaster.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property TotaleCrediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto7_CredMaster.TotaleCreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto7_CredMaster.TotaleCreditiColumn) = value
            End Set
        End Property
        
        Public Property MinDataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePunto7_CredMaster.MinDataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto7_CredMaster.MinDataEventoColumn) = value
            End Set
        End Property
        
        Public Property CreditiMatObbl() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto7_CredMaster.CreditiMatObblColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto7_CredMaster.CreditiMatObblColumn) = value
            End Set
        End Property
        
        Public Property TitoloEvForm() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto7_CredMaster.TitoloEvFormColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto7_CredMaster.TitoloEvFormColumn) = value
            End Set
        End Property
        
        Public Property IDEvForm() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto7_CredMaster.IDEvFormColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto7_CredMaster.IDEvFormColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto7_CredMaster.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto7_CredMaster.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTotaleCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto7_CredMaster.TotaleCreditiColumn)
        End Function
        
        Public Sub SetTotaleCreditiNull()
            Me(Me.tablePunto7_CredMaster.TotaleCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMinDataEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto7_CredMaster.MinDataEventoColumn)
        End Function
        
        Public Sub SetMinDataEventoNull()
            Me(Me.tablePunto7_CredMaster.MinDataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiMatObblNull() As Boolean
            Return Me.IsNull(Me.tablePunto7_CredMaster.CreditiMatObblColumn)
        End Function
        
        Public Sub SetCreditiMatObblNull()
            Me(Me.tablePunto7_CredMaster.CreditiMatObblColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloEvFormNull() As Boolean
            Return Me.IsNull(Me.tablePunto7_CredMaster.TitoloEvFormColumn)
        End Function
        
        Public Sub SetTitoloEvFormNull()
            Me(Me.tablePunto7_CredMaster.TitoloEvFormColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEvFormNull() As Boolean
            Return Me.IsNull(Me.tablePunto7_CredMaster.IDEvFormColumn)
        End Function
        
        Public Sub SetIDEvFormNull()
            Me(Me.tablePunto7_CredMaster.IDEvFormColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto7_CredMasterRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto7_CredMasterRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto7_CredMasterRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto7_CredMasterRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Partial Public Class Punto8_CredAnnDataTable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnIDEvFormParticolare As Global.System.Data.DataColumn
        
        Private columnNomeAnnullamento As Global.System.Data.DataColumn
        
        Private columnTipoEdizione As Global.System.Data.DataColumn
        
        Private columnDescEvFormPart As Global.System.Data.DataColumn
        
        Private columnTitoloEdizione As Global.System.Data.DataColumn
        
        Private columnNumCrediti As Global.System.Data.DataColumn
        
        Private columnDataEvento As Global.System.Data.DataColumn
        
        Private columnflgCreditiSpecifici As Global.System.Data.DataColumn
        
        Private columnNome As Global.System.Data.DataColumn
        
        Private columnComuneOrdine As Global.System.Data.DataColumn
        
        Private columnAttPartCitta As Global.System.Data.DataColumn
        
        Private columnAttPartTipoIncaricoContratto As Global.System.Data.DataColumn
        
        Private columnAttPartSedeUnivIstTecnico As Global.System.Data.DataColumn
        
        Private columnAttPartCommissioneOrganismo As Global.System.Data.DataColumn
        
        Private columnAttPartDataRiunione As Global.System.Data.DataColumn
        
        Private columnAttPartTitoloPubblicazione As Global.System.Data.DataColumn
        
        Private columnAttPartEditore As Global.System.Data.DataColumn
        
        Private columnAttPartNumCart1500Battute As Global.System.Data.DataColumn
        
        Private columnAttPartNomeRivista As Global.System.Data.DataColumn
        
        Private columnAttPartNomeCuratore As Global.System.Data.DataColumn
        
        Private columnAttPartAnnoPubblicazione As Global.System.Data.DataColumn
        
        Private columnAttPartEsameSostenuto As Global.System.Data.DataColumn
        
        Private columnAttPartCFUConseguiti As Global.System.Data.DataColumn
        
        Private columnAttPartCorsoUniversitario As Global.System.Data.DataColumn
        
        Private columnNomeEnte As Global.System.Data.DataColumn
        
        Private columnCodTipoOrdine As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto8_CredAnn"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property IDEvFormParticolareColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEvFormParticolare
            End Get
        End Property
        
        Public ReadOnly Property NomeAnnullamentoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeAnnullamento
            End Get
        End Property
        
        Public ReadOnly Property TipoEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipoEdizione
            End Get
        End Property
        
        Public ReadOnly Property DescEvFormPartColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescEvFormPart
            End Get
        End Property
        
        Public ReadOnly Property TitoloEdizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitoloEdizione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCrediti
            End Get
        End Property
        
        Public ReadOnly Property DataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataEvento
            End Get
        End Property
        
        Public ReadOnly Property flgCreditiSpecificiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiSpecifici
            End Get
        End Property
        
        Public ReadOnly Property NomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNome
            End Get
        End Property
        
        Public ReadOnly Property ComuneOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComuneOrdine
            End Get
        End Property
        
        Public ReadOnly Property AttPartCittaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCitta
            End Get
        End Property
        
        Public ReadOnly Property AttPartTipoIncaricoContrattoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartTipoIncaricoContratto
            End Get
        End Property
        
        Public ReadOnly Property AttPartSedeUnivIstTecnicoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartSedeUnivIstTecnico
            End Get
        End Property
        
        Public ReadOnly Property AttPartCommissioneOrganismoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCommissioneOrganismo
            End Get
        End Property
        
        Public ReadOnly Property AttPartDataRiunioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartDataRiunione
            End Get
        End Property
        
        Public ReadOnly Property AttPartTitoloPubblicazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartTitoloPubblicazione
            End Get
        End Property
        
        Public ReadOnly Property AttPartEditoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartEditore
            End Get
        End Property
        
        Public ReadOnly Property AttPartNumCart1500BattuteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNumCart1500Battute
            End Get
        End Property
        
        Public ReadOnly Property AttPartNomeRivistaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNomeRivista
            End Get
        End Property
        
        Public ReadOnly Property AttPartNomeCuratoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartNomeCuratore
            End Get
        End Property
        
        Public ReadOnly Property AttPartAnnoPubblicazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartAnnoPubblicazione
            End Get
        End Property
        
        Public ReadOnly Property AttPartEsameSostenutoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartEsameSostenuto
            End Get
        End Property
        
        Public ReadOnly Property AttPartCFUConseguitiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCFUConseguiti
            End Get
        End Property
        
        Public ReadOnly Property AttPartCorsoUniversitarioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAttPartCorsoUniversitario
            End Get
        End Property
        
        Public ReadOnly Property NomeEnteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeEnte
            End Get
        End Property
        
        Public ReadOnly Property CodTipoOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoOrdine
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto8_CredAnnRow
            Get
                Return CType(Me.Rows(index),Punto8_CredAnnRow)
            End Get
        End Property
        
        Public Event Punto8_CredAnnRowChanging As Punto8_CredAnnRowChangeEventHandler
        
        Public Event Punto8_CredAnnRowChanged As Punto8_CredAnnRowChangeEventHandler
        
    End Class
    
    Partial Public Class Punto8_CredAnnRow
        
        Public Property AttPartEsameSostenuto() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartEsameSostenutoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartEsameSostenutoColumn) = value
            End Set
        End Property
        
        Public Property AttPartCFUConseguiti() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartCFUConseguitiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartCFUConseguitiColumn) = value
            End Set
        End Property
        
        Public Property AttPartCorsoUniversitario() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartCorsoUniversitarioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartCorsoUniversitarioColumn) = value
            End Set
        End Property
        
        Public Property NomeEnte() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.NomeEnteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.NomeEnteColumn) = value
            End Set
        End Property
        
        Public Property CodTipoOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.CodTipoOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.CodTipoOrdineColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto8_CredAnn.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEvFormParticolareNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.IDEvFormParticolareColumn)
        End Function
        
        Public Sub SetIDEvFormParticolareNull()
            Me(Me.tablePunto8_CredAnn.IDEvFormParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeAnnullamentoNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.NomeAnnullamentoColumn)
        End Function
        
        Public Sub SetNomeAnnullamentoNull()
            Me(Me.tablePunto8_CredAnn.NomeAnnullamentoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTipoEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.TipoEdizioneColumn)
        End Function
        
        Public Sub SetTipoEdizioneNull()
            Me(Me.tablePunto8_CredAnn.TipoEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDescEvFormPartNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.DescEvFormPartColumn)
        End Function
        
        Public Sub SetDescEvFormPartNull()
            Me(Me.tablePunto8_CredAnn.DescEvFormPartColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.TitoloEdizioneColumn)
        End Function
        
        Public Sub SetTitoloEdizioneNull()
            Me(Me.tablePunto8_CredAnn.TitoloEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.NumCreditiColumn)
        End Function
        
        Public Sub SetNumCreditiNull()
            Me(Me.tablePunto8_CredAnn.NumCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.DataEventoColumn)
        End Function
        
        Public Sub SetDataEventoNull()
            Me(Me.tablePunto8_CredAnn.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsflgCreditiSpecificiNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.flgCreditiSpecificiColumn)
        End Function
        
        Public Sub SetflgCreditiSpecificiNull()
            Me(Me.tablePunto8_CredAnn.flgCreditiSpecificiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.NomeColumn)
        End Function
        
        Public Sub SetNomeNull()
            Me(Me.tablePunto8_CredAnn.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsComuneOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.ComuneOrdineColumn)
        End Function
        
        Public Sub SetComuneOrdineNull()
            Me(Me.tablePunto8_CredAnn.ComuneOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCittaNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartCittaColumn)
        End Function
        
        Public Sub SetAttPartCittaNull()
            Me(Me.tablePunto8_CredAnn.AttPartCittaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartTipoIncaricoContrattoNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartTipoIncaricoContrattoColumn)
        End Function
        
        Public Sub SetAttPartTipoIncaricoContrattoNull()
            Me(Me.tablePunto8_CredAnn.AttPartTipoIncaricoContrattoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartSedeUnivIstTecnicoNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartSedeUnivIstTecnicoColumn)
        End Function
        
        Public Sub SetAttPartSedeUnivIstTecnicoNull()
            Me(Me.tablePunto8_CredAnn.AttPartSedeUnivIstTecnicoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCommissioneOrganismoNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartCommissioneOrganismoColumn)
        End Function
        
        Public Sub SetAttPartCommissioneOrganismoNull()
            Me(Me.tablePunto8_CredAnn.AttPartCommissioneOrganismoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartDataRiunioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartDataRiunioneColumn)
        End Function
        
        Public Sub SetAttPartDataRiunioneNull()
            Me(Me.tablePunto8_CredAnn.AttPartDataRiunioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartTitoloPubblicazioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartTitoloPubblicazioneColumn)
        End Function
        
        Public Sub SetAttPartTitoloPubblicazioneNull()
            Me(Me.tablePunto8_CredAnn.AttPartTitoloPubblicazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartEditoreNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartEditoreColumn)
        End Function
        
        Public Sub SetAttPartEditoreNull()
            Me(Me.tablePunto8_CredAnn.AttPartEditoreColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNumCart1500BattuteNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartNumCart1500BattuteColumn)
        End Function
        
        Public Sub SetAttPartNumCart1500BattuteNull()
            Me(Me.tablePunto8_CredAnn.AttPartNumCart1500BattuteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNomeRivistaNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartNomeRivistaColumn)
        End Function
        
        Public Sub SetAttPartNomeRivistaNull()
            Me(Me.tablePunto8_CredAnn.AttPartNomeRivistaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNomeCuratoreNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartNomeCuratoreColumn)
        End Function
        
        Public Sub SetAttPartNomeCuratoreNull()
            Me(Me.tablePunto8_CredAnn.AttPartNomeCuratoreColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartAnnoPubblicazioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartAnnoPubblicazioneColumn)
        End Function
        
        Public Sub SetAttPartAnnoPubblicazioneNull()
            Me(Me.tablePunto8_CredAnn.AttPartAnnoPubblicazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartEsameSostenutoNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartEsameSostenutoColumn)
        End Function
        
        Public Sub SetAttPartEsameSostenutoNull()
            Me(Me.tablePunto8_CredAnn.AttPartEsameSostenutoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCFUConseguitiNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartCFUConseguitiColumn)
        End Function
        
        Public Sub SetAttPartCFUConseguitiNull()
            Me(Me.tablePunto8_CredAnn.AttPartCFUConseguitiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCorsoUniversitarioNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.AttPartCorsoUniversitarioColumn)
        End Function
        
        Public Sub SetAttPartCorsoUniversitarioNull()
            Me(Me.tablePunto8_CredAnn.AttPartCorsoUniversitarioColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeEnteNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.NomeEnteColumn)
        End Function
        
        Public Sub SetNomeEnteNull()
            Me(Me.tablePunto8_CredAnn.NomeEnteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodTipoOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto8_CredAnn.CodTipoOrdineColumn)
        End Function
        
        Public Sub SetCodTipoOrdineNull()
            Me(Me.tablePunto8_CredAnn.CodTipoOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto8_CredAnnRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto8_CredAnnRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto8_CredAnnRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto8_CredAnnRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Partial Public Class Punto9_VerificaVincoliAnniDataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "Punto9_VerificaVincoliAnni"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDVincoloGruppoAnniColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDVincoloGruppoAnni
            End Get
        End Property
        
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        Public ReadOnly Property AnnoCreditoStrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnnoCreditoStr
            End Get
        End Property
        
        Public ReadOnly Property EsentatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEsentato
            End Get
        End Property
        
        Public ReadOnly Property EsenzionePrimoAnnoIscrizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEsenzionePrimoAnnoIscrizione
            End Get
        End Property
        
        Public ReadOnly Property AnnoEsenzionePerPrimoAnnoIscrizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnnoEsenzionePerPrimoAnnoIscrizione
            End Get
        End Property
        
        Public ReadOnly Property CredEsentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCredEsent
            End Get
        End Property
        
        Public ReadOnly Property CredEsentVirtualiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCredEsentVirtuali
            End Get
        End Property
        
        Public ReadOnly Property CreditiTotaliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiTotali
            End Get
        End Property
        
        Public ReadOnly Property CreditiComputabiliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiComputabili
            End Get
        End Property
        
        Public ReadOnly Property Crediti1NormaliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCrediti1Normali
            End Get
        End Property
        
        Public ReadOnly Property Crediti1MaterieObbligatorieColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCrediti1MaterieObbligatorie
            End Get
        End Property
        
        Public ReadOnly Property CredMancantiRispettoAlVincoloSingoloAnnoInGeneraleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCredMancantiRispettoAlVincoloSingoloAnnoInGenerale
            End Get
        End Property
        
        Public ReadOnly Property CredMancantiRispettoAlTriennioInGeneraleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCredMancantiRispettoAlTriennioInGenerale
            End Get
        End Property
        
        Public ReadOnly Property CreditiComputabiliOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiComputabiliOk
            End Get
        End Property
        
        Public ReadOnly Property CreditiObbligatoriOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreditiObbligatoriOk
            End Get
        End Property
        
        Public ReadOnly Property VincoloRigaOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVincoloRigaOk
            End Get
        End Property
        
        Public ReadOnly Property TriennioOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTriennioOk
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Punto9_VerificaVincoliAnniRow
            Get
                Return CType(Me.Rows(index),Punto9_VerificaVincoliAnniRow)
            End Get
        End Property
        
        Public Event Punto9_VerificaVincoliAnniRowChanging As Punto9_VerificaVincoliAnniRowChangeEventHandler
        
        Public Event Punto9_VerificaVincoliAnniRowChanged As Punto9_VerificaVincoliAnniRowChangeEventHandler
        
        Public Event Punto9_VerificaVincoliAnniRowDeleted As Punto9_VerificaVincoliAnniRowChangeEventHandler
        
    End Class
    
    Partial Public Class L_EvFormParticolariDataTable
        
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property IDEvFormParticolareColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEvFormParticolare
            End Get
        End Property
        
        Public ReadOnly Property DescrizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescrizione
            End Get
        End Property
        
        Public ReadOnly Property NumCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCrediti
            End Get
        End Property
        
        Public ReadOnly Property MaxCreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxCrediti
            End Get
        End Property
        
        <Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As L_EvFormParticolariRow
            Get
                Return CType(Me.Rows(index),L_EvFormParticolariRow)
            End Get
        End Property
        
        Public Overloads Sub AddL_EvFormParticolariRow(ByVal row As L_EvFormParticolariRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddL_EvFormParticolariRow(ByVal IDEvFormParticolare As Byte, ByVal Descrizione As String, ByVal NumCrediti As Integer, ByVal MaxCrediti As Integer) As L_EvFormParticolariRow
            Dim rowL_EvFormParticolariRow As L_EvFormParticolariRow = CType(Me.NewRow,L_EvFormParticolariRow)
            Dim columnValuesArray() As Object = New Object() {IDEvFormParticolare, Descrizione, NumCrediti, MaxCrediti}
            rowL_EvFormParticolariRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowL_EvFormParticolariRow)
            Return rowL_EvFormParticolariRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As L_EvFormParticolariDataTable = CType(MyBase.Clone,L_EvFormParticolariDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New L_EvFormParticolariDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDEvFormParticolare = MyBase.Columns("IDEvFormParticolare")
            Me.columnDescrizione = MyBase.Columns("Descrizione")
            Me.columnNumCrediti = MyBase.Columns("NumCrediti")
            Me.columnMaxCrediti = MyBase.Columns("MaxCrediti")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDEvFormParticolare = New Global.System.Data.DataColumn("IDEvFormParticolare", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEvFormParticolare)
            Me.columnDescrizione = New Global.System.Data.DataColumn("Descrizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescrizione)
            Me.columnNumCrediti = New Global.System.Data.DataColumn("NumCrediti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCrediti)
            Me.columnMaxCrediti = New Global.System.Data.DataColumn("MaxCrediti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxCrediti)
        End Sub
        
        Public Function NewL_EvFormParticolariRow() As L_EvFormParticolariRow
            Return CType(Me.NewRow,L_EvFormParticolariRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New L_EvFormParticolariRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(L_EvFormParticolariRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.L_EvFormParticolariRowChangedEvent) Is Nothing) Then
                RaiseEvent L_EvFormParticolariRowChanged(Me, New L_EvFormParticolariRowChangeEvent(CType(e.Row,L_EvFormParticolariRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.L_EvFormParticolariRowChangingEvent) Is Nothing) Then
                RaiseEvent L_EvFormParticolariRowChanging(Me, New L_EvFormParticolariRowChangeEvent(CType(e.Row,L_EvFormParticolariRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.L_EvFormParticolariRowDeletedEvent) Is Nothing) Then
                RaiseEvent L_EvFormParticolariRowDeleted(Me, New L_EvFormParticolariRowChangeEvent(CType(e.Row,L_EvFormParticolariRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.L_EvFormParticolariRowDeletingEvent) Is Nothing) Then
                RaiseEvent L_EvFormParticolariRowDeleting(Me, New L_EvFormParticolariRowChangeEvent(CType(e.Row,L_EvFormParticolariRow), e.Action))
            End If
        End Sub
        
        Public Sub RemoveL_EvFormParticolariRow(ByVal row As L_EvFormParticolariRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class L_EvFormParticolariRow
        Inherits Global.System.Data.DataRow
        
        Private tableL_EvFormParticolari As L_EvFormParticolariDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableL_EvFormParticolari = CType(Me.Table,L_EvFormParticolariDataTable)
        End Sub
        
        Public Property IDEvFormParticolare() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableL_EvFormParticolari.IDEvFormParticolareColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableL_EvFormParticolari.IDEvFormParticolareColumn) = value
            End Set
        End Property
        
        Public Property Descrizione() As String
            Get
                Try 
                    Return CType(Me(Me.tableL_EvFormParticolari.DescrizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableL_EvFormParticolari.DescrizioneColumn) = value
            End Set
        End Property
        
        Public Property NumCrediti() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableL_EvFormParticolari.NumCreditiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableL_EvFormParticolari.NumCreditiColumn) = value
            End Set
        End Property
        
        Public Property MaxCrediti() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableL_EvFormParticolari.MaxCreditiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableL_EvFormParticolari.MaxCreditiColumn) = value
            End Set
        End Property
        
        Public Function IsIDEvFormParticolareNull() As Boolean
            Return Me.IsNull(Me.tableL_EvFormParticolari.IDEvFormParticolareColumn)
        End Function
        
        Public Sub SetIDEvFormParticolareNull()
            Me(Me.tableL_EvFormParticolari.IDEvFormParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDescrizioneNull() As Boolean
            Return Me.IsNull(Me.tableL_EvFormParticolari.DescrizioneColumn)
        End Function
        
        Public Sub SetDescrizioneNull()
            Me(Me.tableL_EvFormParticolari.DescrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiNull() As Boolean
            Return Me.IsNull(Me.tableL_EvFormParticolari.NumCreditiColumn)
        End Function
        
        Public Sub SetNumCreditiNull()
            Me(Me.tableL_EvFormParticolari.NumCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMaxCreditiNull() As Boolean
            Return Me.IsNull(Me.tableL_EvFormParticolari.MaxCreditiColumn)
        End Function
        
        Public Sub SetMaxCreditiNull()
            Me(Me.tableL_EvFormParticolari.MaxCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class L_EvFormParticolariRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As L_EvFormParticolariRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As L_EvFormParticolariRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As L_EvFormParticolariRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
End Class
