Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcConteggiAnnualiDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcConteggiAnnualiRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DatiEcConteggiAnnualiRowDeletingEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiAnnualiRowDeleting(Me, New DatiEcConteggiAnnualiRowChangeEvent(CType(e.Row,DatiEcConteggiAnnualiRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDatiEcConteggiAnnualiRow(ByVal row As DatiEcConteggiAnnualiRow)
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
            attribute2.FixedValue = "DatiEcConteggiAnnualiDataTable"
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
        
        Private Sub DatiEcConteggiAnnualiDataTable_ColumnChanging(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            If (e.Column.ColumnName = Me.ConteggioCreditiEsentatiObbligatoriColumn.ColumnName) Then
            End If
        End Sub
        
        Private Sub DatiEcConteggiAnnualiDataTable_DatiEcConteggiAnnualiRowChanging(ByVal sender As System.Object, ByVal e As DatiEcConteggiAnnualiRowChangeEvent) Handles Me.DatiEcConteggiAnnualiRowChanging
        End Sub
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DatiEcVerificheDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcVerificheRow)
        
        Private columnIDEC As Global.System.Data.DataColumn
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnPeriodo As Global.System.Data.DataColumn
        
        Private columnDescEsentato As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiTotali As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiComputabili As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiCertificati As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAutocertificati As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiObbligatori As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiEsentati As Global.System.Data.DataColumn
        
        Private columnflgCreditiComputabiliOk As Global.System.Data.DataColumn
        
        Private columnflgCreditiObbligatoriOk As Global.System.Data.DataColumn
        
        Private columnflgPeriodoOk As Global.System.Data.DataColumn
        
        Private columnflgVerificaComplessivaOk As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiEsentatiObbligatori As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DatiEcVerifiche"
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
        Public ReadOnly Property PeriodoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPeriodo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DescEsentatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescEsentato
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiTotaliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiTotali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiComputabiliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiComputabili
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiCertificatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiCertificati
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAutocertificatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAutocertificati
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiObbligatoriColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiObbligatori
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiEsentatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiEsentati
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property flgCreditiComputabiliOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiComputabiliOk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property flgCreditiObbligatoriOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgCreditiObbligatoriOk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property flgPeriodoOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgPeriodoOk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property flgVerificaComplessivaOkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflgVerificaComplessivaOk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiEsentatiObbligatoriColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiEsentatiObbligatori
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As DatiEcVerificheRow
            Get
                Return CType(Me.Rows(index),DatiEcVerificheRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcVerificheRowChanging As DatiEcVerificheRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcVerificheRowChanged As DatiEcVerificheRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcVerificheRowDeleting As DatiEcVerificheRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcVerificheRowDeleted As DatiEcVerificheRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDatiEcVerificheRow(ByVal row As DatiEcVerificheRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDatiEcVerificheRow(ByVal IDEC As Integer, ByVal IDPersona As Integer, ByVal Periodo As String, ByVal DescEsentato As String, ByVal ConteggioCreditiTotali As Double, ByVal ConteggioCreditiComputabili As Double, ByVal ConteggioCreditiCertificati As Double, ByVal ConteggioCreditiAutocertificati As Double, ByVal ConteggioCreditiObbligatori As Double, ByVal ConteggioCreditiEsentati As Double, ByVal flgCreditiComputabiliOk As Boolean, ByVal flgCreditiObbligatoriOk As Boolean, ByVal flgPeriodoOk As Boolean, ByVal flgVerificaComplessivaOk As Boolean, ByVal ConteggioCreditiEsentatiObbligatori As Double) As DatiEcVerificheRow
            Dim rowDatiEcVerificheRow As DatiEcVerificheRow = CType(Me.NewRow,DatiEcVerificheRow)
            Dim columnValuesArray() As Object = New Object() {IDEC, IDPersona, Periodo, DescEsentato, ConteggioCreditiTotali, ConteggioCreditiComputabili, ConteggioCreditiCertificati, ConteggioCreditiAutocertificati, ConteggioCreditiObbligatori, ConteggioCreditiEsentati, flgCreditiComputabiliOk, flgCreditiObbligatoriOk, flgPeriodoOk, flgVerificaComplessivaOk, ConteggioCreditiEsentatiObbligatori}
            rowDatiEcVerificheRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDatiEcVerificheRow)
            Return rowDatiEcVerificheRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DatiEcVerificheDataTable = CType(MyBase.Clone,DatiEcVerificheDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DatiEcVerificheDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnIDEC = MyBase.Columns("IDEC")
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnPeriodo = MyBase.Columns("Periodo")
            Me.columnDescEsentato = MyBase.Columns("DescEsentato")
            Me.columnConteggioCreditiTotali = MyBase.Columns("ConteggioCreditiTotali")
            Me.columnConteggioCreditiComputabili = MyBase.Columns("ConteggioCreditiComputabili")
            Me.columnConteggioCreditiCertificati = MyBase.Columns("ConteggioCreditiCertificati")
            Me.columnConteggioCreditiAutocertificati = MyBase.Columns("ConteggioCreditiAutocertificati")
            Me.columnConteggioCreditiObbligatori = MyBase.Columns("ConteggioCreditiObbligatori")
            Me.columnConteggioCreditiEsentati = MyBase.Columns("ConteggioCreditiEsentati")
            Me.columnflgCreditiComputabiliOk = MyBase.Columns("flgCreditiComputabiliOk")
            Me.columnflgCreditiObbligatoriOk = MyBase.Columns("flgCreditiObbligatoriOk")
            Me.columnflgPeriodoOk = MyBase.Columns("flgPeriodoOk")
            Me.columnflgVerificaComplessivaOk = MyBase.Columns("flgVerificaComplessivaOk")
            Me.columnConteggioCreditiEsentatiObbligatori = MyBase.Columns("ConteggioCreditiEsentatiObbligatori")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnIDEC = New Global.System.Data.DataColumn("IDEC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEC)
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnPeriodo = New Global.System.Data.DataColumn("Periodo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPeriodo)
            Me.columnDescEsentato = New Global.System.Data.DataColumn("DescEsentato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescEsentato)
            Me.columnConteggioCreditiTotali = New Global.System.Data.DataColumn("ConteggioCreditiTotali", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiTotali)
            Me.columnConteggioCreditiComputabili = New Global.System.Data.DataColumn("ConteggioCreditiComputabili", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiComputabili)
            Me.columnConteggioCreditiCertificati = New Global.System.Data.DataColumn("ConteggioCreditiCertificati", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiCertificati)
            Me.columnConteggioCreditiAutocertificati = New Global.System.Data.DataColumn("ConteggioCreditiAutocertificati", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAutocertificati)
            Me.columnConteggioCreditiObbligatori = New Global.System.Data.DataColumn("ConteggioCreditiObbligatori", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiObbligatori)
            Me.columnConteggioCreditiEsentati = New Global.System.Data.DataColumn("ConteggioCreditiEsentati", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiEsentati)
            Me.columnflgCreditiComputabiliOk = New Global.System.Data.DataColumn("flgCreditiComputabiliOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiComputabiliOk)
            Me.columnflgCreditiObbligatoriOk = New Global.System.Data.DataColumn("flgCreditiObbligatoriOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiObbligatoriOk)
            Me.columnflgPeriodoOk = New Global.System.Data.DataColumn("flgPeriodoOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgPeriodoOk)
            Me.columnflgVerificaComplessivaOk = New Global.System.Data.DataColumn("flgVerificaComplessivaOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgVerificaComplessivaOk)
            Me.columnConteggioCreditiEsentatiObbligatori = New Global.System.Data.DataColumn("ConteggioCreditiEsentatiObbligatori", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiEsentatiObbligatori)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewDatiEcVerificheRow() As DatiEcVerificheRow
            Return CType(Me.NewRow,DatiEcVerificheRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DatiEcVerificheRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DatiEcVerificheRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DatiEcVerificheRowChangedEvent) Is Nothing) Then
                RaiseEvent DatiEcVerificheRowChanged(Me, New DatiEcVerificheRowChangeEvent(CType(e.Row,DatiEcVerificheRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
