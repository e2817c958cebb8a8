Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcConteggiListaRiassuntivaDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcConteggiListaRiassuntivaRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DatiEcConteggiListaRiassuntivaRowChangingEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiListaRiassuntivaRowChanging(Me, New DatiEcConteggiListaRiassuntivaRowChangeEvent(CType(e.Row,DatiEcConteggiListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DatiEcConteggiListaRiassuntivaRowDeletedEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiListaRiassuntivaRowDeleted(Me, New DatiEcConteggiListaRiassuntivaRowChangeEvent(CType(e.Row,DatiEcConteggiListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DatiEcConteggiListaRiassuntivaRowDeletingEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiListaRiassuntivaRowDeleting(Me, New DatiEcConteggiListaRiassuntivaRowChangeEvent(CType(e.Row,DatiEcConteggiListaRiassuntivaRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDatiEcConteggiListaRiassuntivaRow(ByVal row As DatiEcConteggiListaRiassuntivaRow)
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
            attribute2.FixedValue = "DatiEcConteggiListaRiassuntivaDataTable"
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
    Partial Public Class DatiEcDettaglioCreditiCertificatiDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcDettaglioCreditiCertificatiRow)
        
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
        
        Private columnCodTipoAbilitazione As Global.System.Data.DataColumn
        
        Private columnCodTipoAbilitazione2 As Global.System.Data.DataColumn
        
        Private columnCodTipoAbilitazione3 As Global.System.Data.DataColumn
        
        Private columnCodTipoAbilitazione4 As Global.System.Data.DataColumn
        
        Private columnCodTipoAbilitazione5 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DatiEcDettaglioCreditiCertificati"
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CodTipoAbilitazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoAbilitazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CodTipoAbilitazione2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoAbilitazione2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CodTipoAbilitazione3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoAbilitazione3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CodTipoAbilitazione4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodTipoAbilitazione4
            End Get
        End Property
        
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As DatiEcDettaglioCreditiCertificatiRow
            Get
                Return CType(Me.Rows(index),DatiEcDettaglioCreditiCertificatiRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiCertificatiRowChanging As DatiEcDettaglioCreditiCertificatiRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiCertificatiRowChanged As DatiEcDettaglioCreditiCertificatiRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiCertificatiRowDeleting As DatiEcDettaglioCreditiCertificatiRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcDettaglioCreditiCertificatiRowDeleted As DatiEcDettaglioCreditiCertificatiRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDatiEcDettaglioCreditiCertificatiRow(ByVal row As DatiEcDettaglioCreditiCertificatiRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDatiEcDettaglioCreditiCertificatiRow( _
                    ByVal IDEC As Integer,  _
                    ByVal IDPersona As Integer,  _
                    ByVal DataEvento As Date,  _
                    ByVal TipoEvento As String,  _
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
                    ByVal CodTipoAbilitazione5 As String) As DatiEcDettaglioCreditiCertificatiRow
            Dim rowDatiEcDettaglioCreditiCertificatiRow As DatiEcDettaglioCreditiCertificatiRow = CType(Me.NewRow,DatiEcDettaglioCreditiCertificatiRow)
            Dim columnValuesArray() As Object = New Object() {IDEC, IDPersona, DataEvento, TipoEvento, Descrizione, Crediti, flgCreditiObbligatori, TotCreditiTotali, TotCreditiComputabili, TotCreditiObbligatori, flgTotali, CodTipoAbilitazione, CodTipoAbilitazione2, CodTipoAbilitazione3, CodTipoAbilitazione4, CodTipoAbilitazione5}
            rowDatiEcDettaglioCreditiCertificatiRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDatiEcDettaglioCreditiCertificatiRow)
            Return rowDatiEcDettaglioCreditiCertificatiRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DatiEcDettaglioCreditiCertificatiDataTable = CType(MyBase.Clone,DatiEcDettaglioCreditiCertificatiDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DatiEcDettaglioCreditiCertificatiDataTable()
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
        
    End Class
    
End Class
