Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcDettaglioCreditiAutocertificatiDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcDettaglioCreditiAutocertificatiRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDatiEcDettaglioCreditiAutocertificatiRow(ByVal row As DatiEcDettaglioCreditiAutocertificatiRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDatiEcDettaglioCreditiAutocertificatiRow(ByVal IDEC As Integer, ByVal IDPersona As Integer, ByVal DataEvento As Date, ByVal TipoEvento As String, ByVal Descrizione As String, ByVal Crediti As Double, ByVal flgCreditiObbligatori As Boolean, ByVal TotCreditiTotali As Double, ByVal TotCreditiComputabili As Double, ByVal TotCreditiObbligatori As Double, ByVal flgTotali As Boolean, ByVal CodTipoAbilitazione As String, ByVal CodTipoAbilitazione2 As String, ByVal CodTipoAbilitazione3 As String, ByVal CodTipoAbilitazione4 As String, ByVal CodTipoAbilitazione5 As String) As DatiEcDettaglioCreditiAutocertificatiRow
            Dim rowDatiEcDettaglioCreditiAutocertificatiRow As DatiEcDettaglioCreditiAutocertificatiRow = CType(Me.NewRow,DatiEcDettaglioCreditiAutocertificatiRow)
            Dim columnValuesArray() As Object = New Object() {IDEC, IDPersona, DataEvento, TipoEvento, Descrizione, Crediti, flgCreditiObbligatori, TotCreditiTotali, TotCreditiComputabili, TotCreditiObbligatori, flgTotali, CodTipoAbilitazione, CodTipoAbilitazione2, CodTipoAbilitazione3, CodTipoAbilitazione4, CodTipoAbilitazione5}
            rowDatiEcDettaglioCreditiAutocertificatiRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDatiEcDettaglioCreditiAutocertificatiRow)
            Return rowDatiEcDettaglioCreditiAutocertificatiRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DatiEcDettaglioCreditiAutocertificatiDataTable = CType(MyBase.Clone,DatiEcDettaglioCreditiAutocertificatiDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DatiEcDettaglioCreditiAutocertificatiDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnIDEC = MyBase.Columns("IDEC")
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnTipoEvento = MyBase.Columns("TipoEvento")
            Me.columnDescrizione = MyBase.Columns("Descrizione")
            Me.columnCrediti = MyBase.Columns("Crediti")
            Me.columnflgCreditiObbligatori = MyBase.Columns("flgCreditiObbligatori")
            Me.columnTotCreditiTotali = MyBase.Columns("TotCreditiTotali")
            Me.columnTotCreditiComputabili = MyBase.Columns("TotCreditiComputabili")
            Me.columnTotCreditiObbligatori = MyBase.Columns("TotCreditiObbligatori")
            Me.columnflgTotali = MyBase.Columns("flgTotali")
            Me.columnCodTipoAbilitazione = MyBase.Columns("CodTipoAbilitazione")
            Me.columnCodTipoAbilitazione2 = MyBase.Columns("CodTipoAbilitazione2")
            Me.columnCodTipoAbilitazione3 = MyBase.Columns("CodTipoAbilitazione3")
            Me.columnCodTipoAbilitazione4 = MyBase.Columns("CodTipoAbilitazione4")
            Me.columnCodTipoAbilitazione5 = MyBase.Columns("CodTipoAbilitazione5")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnIDEC = New Global.System.Data.DataColumn("IDEC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEC)
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnDataEvento = New Global.System.Data.DataColumn("DataEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDataEvento)
            Me.columnTipoEvento = New Global.System.Data.DataColumn("TipoEvento", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoEvento)
            Me.columnDescrizione = New Global.System.Data.DataColumn("Descrizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescrizione)
            Me.columnCrediti = New Global.System.Data.DataColumn("Crediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCrediti)
            Me.columnflgCreditiObbligatori = New Global.System.Data.DataColumn("flgCreditiObbligatori", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiObbligatori)
            Me.columnTotCreditiTotali = New Global.System.Data.DataColumn("TotCreditiTotali", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCreditiTotali)
            Me.columnTotCreditiComputabili = New Global.System.Data.DataColumn("TotCreditiComputabili", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCreditiComputabili)
            Me.columnTotCreditiObbligatori = New Global.System.Data.DataColumn("TotCreditiObbligatori", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCreditiObbligatori)
            Me.columnflgTotali = New Global.System.Data.DataColumn("flgTotali", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgTotali)
            Me.columnCodTipoAbilitazione = New Global.System.Data.DataColumn("CodTipoAbilitazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoAbilitazione)
            Me.columnCodTipoAbilitazione2 = New Global.System.Data.DataColumn("CodTipoAbilitazione2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoAbilitazione2)
            Me.columnCodTipoAbilitazione3 = New Global.System.Data.DataColumn("CodTipoAbilitazione3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoAbilitazione3)
            Me.columnCodTipoAbilitazione4 = New Global.System.Data.DataColumn("CodTipoAbilitazione4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoAbilitazione4)
            Me.columnCodTipoAbilitazione5 = New Global.System.Data.DataColumn("CodTipoAbilitazione5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoAbilitazione5)
            Me.columnCodTipoAbilitazione.MaxLength = 50
            Me.columnCodTipoAbilitazione2.MaxLength = 50
            Me.columnCodTipoAbilitazione3.MaxLength = 50
            Me.columnCodTipoAbilitazione4.MaxLength = 50
            Me.columnCodTipoAbilitazione5.MaxLength = 50
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewDatiEcDettaglioCreditiAutocertificatiRow() As DatiEcDettaglioCreditiAutocertificatiRow
            Return CType(Me.NewRow,DatiEcDettaglioCreditiAutocertificatiRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DatiEcDettaglioCreditiAutocertificatiRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DatiEcDettaglioCreditiAutocertificatiRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent DatiEcDettaglioCreditiAutocertificatiRowChanged(Me, New DatiEcDettaglioCreditiAutocertificatiRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent DatiEcDettaglioCreditiAutocertificatiRowChanging(Me, New DatiEcDettaglioCreditiAutocertificatiRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent DatiEcDettaglioCreditiAutocertificatiRowDeleted(Me, New DatiEcDettaglioCreditiAutocertificatiRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent DatiEcDettaglioCreditiAutocertificatiRowDeleting(Me, New DatiEcDettaglioCreditiAutocertificatiRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDatiEcDettaglioCreditiAutocertificatiRow(ByVal row As DatiEcDettaglioCreditiAutocertificatiRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As dsEstrattiConto = New dsEstrattiConto()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "DatiEcDettaglioCreditiAutocertificatiDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DatiEcDettaglioCreditiMasterDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcDettaglioCreditiMasterRow)
        
        Private columnIDEC As Global.System.Data.DataColumn
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnDataEvento As Global.System.Data.DataColumn
        
        Private columnTipoEvento As Global.System.Data.DataColumn
        
        Private columnDescrizione As Global.System.Data.DataColumn
        
        Private columnCrediti As Global.System.Data.DataColumn
        
        Private columnflgCreditiObbligatori As Global.System.Data.DataColumn
        
        Private columnTotCreditiTotali As Global.System.Data.DataColumn
        
        Private columnTotCreditiComputabili As Global.System.Data.DataColumn
        
        Private columnTotCreditiObbligatori As Global.System.Data.DataColumn
        
        Private columnflgTotali As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DatiEcDettaglioCreditiMaster"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property IDECColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDEC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property IDPersonaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPersona
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DataEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDataEvento
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TipoEventoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipoEvento
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DescrizioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescrizione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CreditiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCrediti
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property flgCreditiObbligatoriColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiObbligatori
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotCreditiTotaliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotCreditiTotali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotCreditiComputabiliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotCreditiComputabili
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotCreditiObbligatoriColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotCreditiObbligatori
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property flgTotaliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgTotali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As DatiEcDettaglioCreditiMasterRow
            Get
                Return CType(Me.Rows(index),DatiEcDettaglioCreditiMasterRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiMasterRowChanging As DatiEcDettaglioCreditiMasterRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiMasterRowChanged As DatiEcDettaglioCreditiMasterRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiMasterRowDeleting As DatiEcDettaglioCreditiMasterRowChangeEventHandler
        
    End Class
    
End Class
