Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CodTipoAbilitazione5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoAbilitazione5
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As DatiEcDettaglioCreditiAutocertificatiEvParticolariRow
            Get
                Return CType(Me.Rows(index),DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChanging As DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChanged As DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiAutocertificatiEvParticolariRowDeleting As DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiAutocertificatiEvParticolariRowDeleted As DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDatiEcDettaglioCreditiAutocertificatiEvParticolariRow(ByVal row As DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDatiEcDettaglioCreditiAutocertificatiEvParticolariRow( _
                    ByVal IDEC As Integer,  _
                    ByVal IDPersona As Integer,  _
                    ByVal DataEvento As Date,  _
                    ByVal IDTipoEventoParticolare As Integer,  _
                    ByVal TipoEventoParticolare As String,  _
                    ByVal Descrizione As String,  _
                    ByVal Crediti As Double,  _
                    ByVal flgCreditiObbligatori As Boolean,  _
                    ByVal TotCreditiTotali As Double,  _
                    ByVal TotCreditiComputabili As Double,  _
                    ByVal TotCreditiObbligatori As Double,  _
                    ByVal flgTotali As Boolean,  _
                    ByVal CodTipoAbilitazione As String,  _
                    ByVal CodTipoAbilitazione2 As String,  _
                    ByVal CodTipoAbilitazione3 As String,  _
                    ByVal CodTipoAbilitazione4 As String,  _
                    ByVal CodTipoAbilitazione5 As String) As DatiEcDettaglioCreditiAutocertificatiEvParticolariRow
            Dim rowDatiEcDettaglioCreditiAutocertificatiEvParticolariRow As DatiEcDettaglioCreditiAutocertificatiEvParticolariRow = CType(Me.NewRow,DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
            Dim columnValuesArray() As Object = New Object() {IDEC, IDPersona, DataEvento, IDTipoEventoParticolare, TipoEventoParticolare, Descrizione, Crediti, flgCreditiObbligatori, TotCreditiTotali, TotCreditiComputabili, TotCreditiObbligatori, flgTotali, CodTipoAbilitazione, CodTipoAbilitazione2, CodTipoAbilitazione3, CodTipoAbilitazione4, CodTipoAbilitazione5}
            rowDatiEcDettaglioCreditiAutocertificatiEvParticolariRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
            Return rowDatiEcDettaglioCreditiAutocertificatiEvParticolariRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable = CType(MyBase.Clone,DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnIDEC = MyBase.Columns("IDEC")
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnIDTipoEventoParticolare = MyBase.Columns("IDTipoEventoParticolare")
            Me.columnTipoEventoParticolare = MyBase.Columns("TipoEventoParticolare")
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
            Me.columnIDTipoEventoParticolare = New Global.System.Data.DataColumn("IDTipoEventoParticolare", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDTipoEventoParticolare)
            Me.columnTipoEventoParticolare = New Global.System.Data.DataColumn("TipoEventoParticolare", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoEventoParticolare)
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
        Public Function NewDatiEcDettaglioCreditiAutocertificatiEvParticolariRow() As DatiEcDettaglioCreditiAutocertificatiEvParticolariRow
            Return CType(Me.NewRow,DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DatiEcDettaglioCreditiAutocertificatiEvParticolariRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangedEvent) Is Nothing) Then
                RaiseEvent DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChanged(Me, New DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiEvParticolariRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangingEvent) Is Nothing) Then
                RaiseEvent DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChanging(Me, New DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiEvParticolariRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DatiEcDettaglioCreditiAutocertificatiEvParticolariRowDeletedEvent) Is Nothing) Then
                RaiseEvent DatiEcDettaglioCreditiAutocertificatiEvParticolariRowDeleted(Me, New DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiEvParticolariRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DatiEcDettaglioCreditiAutocertificatiEvParticolariRowDeletingEvent) Is Nothing) Then
                RaiseEvent DatiEcDettaglioCreditiAutocertificatiEvParticolariRowDeleting(Me, New DatiEcDettaglioCreditiAutocertificatiEvParticolariRowChangeEvent(CType(e.Row,DatiEcDettaglioCreditiAutocertificatiEvParticolariRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDatiEcDettaglioCreditiAutocertificatiEvParticolariRow(ByVal row As DatiEcDettaglioCreditiAutocertificatiEvParticolariRow)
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
            attribute2.FixedValue = "DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable"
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
    Partial Public Class DatiEcConteggiAnnualiDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcConteggiAnnualiRow)
        
        Private columnIDEC As Global.System.Data.DataColumn
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnAnno As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiTotali As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiComputabili As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiCertificati As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAutocertificati As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiObbligatori As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiEsentati As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiEsentatiObbligatori As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAbilitantiRLGruppoA As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAbilitantiRLGruppoB As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAbilitantiRLGruppoC As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAbilitantiRLGruppoD As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiCorsiSAF As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAbilitantiREL As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiOCC As Global.System.Data.DataColumn
        
        Private columnConteggioCreditiAbilitantiRLNonCaratterizzanti As Global.System.Data.DataColumn
        
    End Class
    
End Class
