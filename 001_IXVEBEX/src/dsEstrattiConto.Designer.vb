Option Strict Off
Option Explicit On


'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("dsEstrattiConto"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Private tableProcessiEC As ProcessiECDataTable
    
    Private tablePersoneEC As PersoneECDataTable
    
    Private tableDatiEcEsenzioni As DatiEcEsenzioniDataTable
    
    Private tableDatiEcConteggiComplessivi As DatiEcConteggiComplessiviDataTable
    
    Private tableDatiEcConteggiListaRiassuntiva As DatiEcConteggiListaRiassuntivaDataTable
    
    Private tableDatiEcDettaglioCreditiCertificati As DatiEcDettaglioCreditiCertificatiDataTable
    
    Private tableDatiEcDettaglioCreditiAutocertificati As DatiEcDettaglioCreditiAutocertificatiDataTable
    
    Private tableDatiEcDettaglioCreditiMaster As DatiEcDettaglioCreditiMasterDataTable
    
    Private tableDatiEcDettaglioCreditiCertificatiEvParticolari As DatiEcDettaglioCreditiCertificatiEvParticolariDataTable
    
    Private tableDatiEcDettaglioCreditiAutocertificatiEvParticolari As DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable
    
    Private tableDatiEcConteggiAnnuali As DatiEcConteggiAnnualiDataTable
    
    Private tableDatiEcVerifiche As DatiEcVerificheDataTable
    
    Private tableDatiEcDettaglioCreditiAnnullati As DatiEcDettaglioCreditiAnnullatiDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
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
            If (Not (ds.Tables("ProcessiEC")) Is Nothing) Then
                MyBase.Tables.Add(New ProcessiECDataTable(ds.Tables("ProcessiEC")))
            End If
            If (Not (ds.Tables("PersoneEC")) Is Nothing) Then
                MyBase.Tables.Add(New PersoneECDataTable(ds.Tables("PersoneEC")))
            End If
            If (Not (ds.Tables("DatiEcEsenzioni")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcEsenzioniDataTable(ds.Tables("DatiEcEsenzioni")))
            End If
            If (Not (ds.Tables("DatiEcConteggiComplessivi")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcConteggiComplessiviDataTable(ds.Tables("DatiEcConteggiComplessivi")))
            End If
            If (Not (ds.Tables("DatiEcConteggiListaRiassuntiva")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcConteggiListaRiassuntivaDataTable(ds.Tables("DatiEcConteggiListaRiassuntiva")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiCertificati")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiCertificatiDataTable(ds.Tables("DatiEcDettaglioCreditiCertificati")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiAutocertificati")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiAutocertificatiDataTable(ds.Tables("DatiEcDettaglioCreditiAutocertificati")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiMaster")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiMasterDataTable(ds.Tables("DatiEcDettaglioCreditiMaster")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiCertificatiEvParticolariDataTable(ds.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable(ds.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari")))
            End If
            If (Not (ds.Tables("DatiEcConteggiAnnuali")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcConteggiAnnualiDataTable(ds.Tables("DatiEcConteggiAnnuali")))
            End If
            If (Not (ds.Tables("DatiEcVerifiche")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcVerificheDataTable(ds.Tables("DatiEcVerifiche")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiAnnullati")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiAnnullatiDataTable(ds.Tables("DatiEcDettaglioCreditiAnnullati")))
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProcessiEC() As ProcessiECDataTable
        Get
            Return Me.tableProcessiEC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PersoneEC() As PersoneECDataTable
        Get
            Return Me.tablePersoneEC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcEsenzioni() As DatiEcEsenzioniDataTable
        Get
            Return Me.tableDatiEcEsenzioni
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcConteggiComplessivi() As DatiEcConteggiComplessiviDataTable
        Get
            Return Me.tableDatiEcConteggiComplessivi
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcConteggiListaRiassuntiva() As DatiEcConteggiListaRiassuntivaDataTable
        Get
            Return Me.tableDatiEcConteggiListaRiassuntiva
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcDettaglioCreditiCertificati() As DatiEcDettaglioCreditiCertificatiDataTable
        Get
            Return Me.tableDatiEcDettaglioCreditiCertificati
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcDettaglioCreditiAutocertificati() As DatiEcDettaglioCreditiAutocertificatiDataTable
        Get
            Return Me.tableDatiEcDettaglioCreditiAutocertificati
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcDettaglioCreditiMaster() As DatiEcDettaglioCreditiMasterDataTable
        Get
            Return Me.tableDatiEcDettaglioCreditiMaster
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcDettaglioCreditiCertificatiEvParticolari() As DatiEcDettaglioCreditiCertificatiEvParticolariDataTable
        Get
            Return Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcDettaglioCreditiAutocertificatiEvParticolari() As DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable
        Get
            Return Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcConteggiAnnuali() As DatiEcConteggiAnnualiDataTable
        Get
            Return Me.tableDatiEcConteggiAnnuali
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcVerifiche() As DatiEcVerificheDataTable
        Get
            Return Me.tableDatiEcVerifiche
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DatiEcDettaglioCreditiAnnullati() As DatiEcDettaglioCreditiAnnullatiDataTable
        Get
            Return Me.tableDatiEcDettaglioCreditiAnnullati
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsEstrattiConto = CType(MyBase.Clone,dsEstrattiConto)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProcessiEC")) Is Nothing) Then
                MyBase.Tables.Add(New ProcessiECDataTable(ds.Tables("ProcessiEC")))
            End If
            If (Not (ds.Tables("PersoneEC")) Is Nothing) Then
                MyBase.Tables.Add(New PersoneECDataTable(ds.Tables("PersoneEC")))
            End If
            If (Not (ds.Tables("DatiEcEsenzioni")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcEsenzioniDataTable(ds.Tables("DatiEcEsenzioni")))
            End If
            If (Not (ds.Tables("DatiEcConteggiComplessivi")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcConteggiComplessiviDataTable(ds.Tables("DatiEcConteggiComplessivi")))
            End If
            If (Not (ds.Tables("DatiEcConteggiListaRiassuntiva")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcConteggiListaRiassuntivaDataTable(ds.Tables("DatiEcConteggiListaRiassuntiva")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiCertificati")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiCertificatiDataTable(ds.Tables("DatiEcDettaglioCreditiCertificati")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiAutocertificati")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiAutocertificatiDataTable(ds.Tables("DatiEcDettaglioCreditiAutocertificati")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiMaster")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiMasterDataTable(ds.Tables("DatiEcDettaglioCreditiMaster")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiCertificatiEvParticolariDataTable(ds.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable(ds.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari")))
            End If
            If (Not (ds.Tables("DatiEcConteggiAnnuali")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcConteggiAnnualiDataTable(ds.Tables("DatiEcConteggiAnnuali")))
            End If
            If (Not (ds.Tables("DatiEcVerifiche")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcVerificheDataTable(ds.Tables("DatiEcVerifiche")))
            End If
            If (Not (ds.Tables("DatiEcDettaglioCreditiAnnullati")) Is Nothing) Then
                MyBase.Tables.Add(New DatiEcDettaglioCreditiAnnullatiDataTable(ds.Tables("DatiEcDettaglioCreditiAnnullati")))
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableProcessiEC = CType(MyBase.Tables("ProcessiEC"),ProcessiECDataTable)
        If (initTable = true) Then
            If (Not (Me.tableProcessiEC) Is Nothing) Then
                Me.tableProcessiEC.InitVars
            End If
        End If
        Me.tablePersoneEC = CType(MyBase.Tables("PersoneEC"),PersoneECDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePersoneEC) Is Nothing) Then
                Me.tablePersoneEC.InitVars
            End If
        End If
        Me.tableDatiEcEsenzioni = CType(MyBase.Tables("DatiEcEsenzioni"),DatiEcEsenzioniDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcEsenzioni) Is Nothing) Then
                Me.tableDatiEcEsenzioni.InitVars
            End If
        End If
        Me.tableDatiEcConteggiComplessivi = CType(MyBase.Tables("DatiEcConteggiComplessivi"),DatiEcConteggiComplessiviDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcConteggiComplessivi) Is Nothing) Then
                Me.tableDatiEcConteggiComplessivi.InitVars
            End If
        End If
        Me.tableDatiEcConteggiListaRiassuntiva = CType(MyBase.Tables("DatiEcConteggiListaRiassuntiva"),DatiEcConteggiListaRiassuntivaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcConteggiListaRiassuntiva) Is Nothing) Then
                Me.tableDatiEcConteggiListaRiassuntiva.InitVars
            End If
        End If
        Me.tableDatiEcDettaglioCreditiCertificati = CType(MyBase.Tables("DatiEcDettaglioCreditiCertificati"),DatiEcDettaglioCreditiCertificatiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcDettaglioCreditiCertificati) Is Nothing) Then
                Me.tableDatiEcDettaglioCreditiCertificati.InitVars
            End If
        End If
        Me.tableDatiEcDettaglioCreditiAutocertificati = CType(MyBase.Tables("DatiEcDettaglioCreditiAutocertificati"),DatiEcDettaglioCreditiAutocertificatiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcDettaglioCreditiAutocertificati) Is Nothing) Then
                Me.tableDatiEcDettaglioCreditiAutocertificati.InitVars
            End If
        End If
        Me.tableDatiEcDettaglioCreditiMaster = CType(MyBase.Tables("DatiEcDettaglioCreditiMaster"),DatiEcDettaglioCreditiMasterDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcDettaglioCreditiMaster) Is Nothing) Then
                Me.tableDatiEcDettaglioCreditiMaster.InitVars
            End If
        End If
        Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari = CType(MyBase.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari"),DatiEcDettaglioCreditiCertificatiEvParticolariDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari) Is Nothing) Then
                Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.InitVars
            End If
        End If
        Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari = CType(MyBase.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari"),DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari) Is Nothing) Then
                Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.InitVars
            End If
        End If
        Me.tableDatiEcConteggiAnnuali = CType(MyBase.Tables("DatiEcConteggiAnnuali"),DatiEcConteggiAnnualiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcConteggiAnnuali) Is Nothing) Then
                Me.tableDatiEcConteggiAnnuali.InitVars
            End If
        End If
        Me.tableDatiEcVerifiche = CType(MyBase.Tables("DatiEcVerifiche"),DatiEcVerificheDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcVerifiche) Is Nothing) Then
                Me.tableDatiEcVerifiche.InitVars
            End If
        End If
        Me.tableDatiEcDettaglioCreditiAnnullati = CType(MyBase.Tables("DatiEcDettaglioCreditiAnnullati"),DatiEcDettaglioCreditiAnnullatiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDatiEcDettaglioCreditiAnnullati) Is Nothing) Then
                Me.tableDatiEcDettaglioCreditiAnnullati.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "dsEstrattiConto"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/dsEstrattiConto.xsd"
        Me.Locale = New Global.System.Globalization.CultureInfo("en-US")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableProcessiEC = New ProcessiECDataTable()
        MyBase.Tables.Add(Me.tableProcessiEC)
        Me.tablePersoneEC = New PersoneECDataTable()
        MyBase.Tables.Add(Me.tablePersoneEC)
        Me.tableDatiEcEsenzioni = New DatiEcEsenzioniDataTable()
        MyBase.Tables.Add(Me.tableDatiEcEsenzioni)
        Me.tableDatiEcConteggiComplessivi = New DatiEcConteggiComplessiviDataTable()
        MyBase.Tables.Add(Me.tableDatiEcConteggiComplessivi)
        Me.tableDatiEcConteggiListaRiassuntiva = New DatiEcConteggiListaRiassuntivaDataTable()
        MyBase.Tables.Add(Me.tableDatiEcConteggiListaRiassuntiva)
        Me.tableDatiEcDettaglioCreditiCertificati = New DatiEcDettaglioCreditiCertificatiDataTable()
        MyBase.Tables.Add(Me.tableDatiEcDettaglioCreditiCertificati)
        Me.tableDatiEcDettaglioCreditiAutocertificati = New DatiEcDettaglioCreditiAutocertificatiDataTable()
        MyBase.Tables.Add(Me.tableDatiEcDettaglioCreditiAutocertificati)
        Me.tableDatiEcDettaglioCreditiMaster = New DatiEcDettaglioCreditiMasterDataTable()
        MyBase.Tables.Add(Me.tableDatiEcDettaglioCreditiMaster)
        Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari = New DatiEcDettaglioCreditiCertificatiEvParticolariDataTable()
        MyBase.Tables.Add(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari)
        Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari = New DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable()
        MyBase.Tables.Add(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari)
        Me.tableDatiEcConteggiAnnuali = New DatiEcConteggiAnnualiDataTable()
        MyBase.Tables.Add(Me.tableDatiEcConteggiAnnuali)
        Me.tableDatiEcVerifiche = New DatiEcVerificheDataTable()
        MyBase.Tables.Add(Me.tableDatiEcVerifiche)
        Me.tableDatiEcDettaglioCreditiAnnullati = New DatiEcDettaglioCreditiAnnullatiDataTable()
        MyBase.Tables.Add(Me.tableDatiEcDettaglioCreditiAnnullati)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeProcessiEC() As Boolean
        Return false
    End Function
    
End Class
