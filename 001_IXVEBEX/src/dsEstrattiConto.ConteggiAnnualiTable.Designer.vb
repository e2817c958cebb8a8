Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcConteggiAnnualiDataTable
        Inherits Global.System.Data.TypedTableBase(Of DatiEcConteggiAnnualiRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DatiEcConteggiAnnuali"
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
        Public ReadOnly Property AnnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnno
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
        Public ReadOnly Property ConteggioCreditiEsentatiObbligatoriColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiEsentatiObbligatori
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAbilitantiRLGruppoAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAbilitantiRLGruppoA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAbilitantiRLGruppoBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAbilitantiRLGruppoB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAbilitantiRLGruppoCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAbilitantiRLGruppoC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAbilitantiRLGruppoDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAbilitantiRLGruppoD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiCorsiSAFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiCorsiSAF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAbilitantiRELColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAbilitantiREL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiOCCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiOCC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ConteggioCreditiAbilitantiRLNonCaratterizzantiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnConteggioCreditiAbilitantiRLNonCaratterizzanti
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As DatiEcConteggiAnnualiRow
            Get
                Return CType(Me.Rows(index),DatiEcConteggiAnnualiRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcConteggiAnnualiRowChanging As DatiEcConteggiAnnualiRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcConteggiAnnualiRowChanged As DatiEcConteggiAnnualiRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcConteggiAnnualiRowDeleting As DatiEcConteggiAnnualiRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DatiEcConteggiAnnualiRowDeleted As DatiEcConteggiAnnualiRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDatiEcConteggiAnnualiRow(ByVal row As DatiEcConteggiAnnualiRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDatiEcConteggiAnnualiRow( _
                    ByVal IDEC As Integer,  _
                    ByVal IDPersona As Integer,  _
                    ByVal Anno As String,  _
                    ByVal ConteggioCreditiTotali As Double,  _
                    ByVal ConteggioCreditiComputabili As Double,  _
                    ByVal ConteggioCreditiCertificati As Double,  _
                    ByVal ConteggioCreditiAutocertificati As Double,  _
                    ByVal ConteggioCreditiObbligatori As Double,  _
                    ByVal ConteggioCreditiEsentati As Double,  _
                    ByVal ConteggioCreditiEsentatiObbligatori As Double,  _
                    ByVal ConteggioCreditiAbilitantiRLGruppoA As Double,  _
                    ByVal ConteggioCreditiAbilitantiRLGruppoB As Double,  _
                    ByVal ConteggioCreditiAbilitantiRLGruppoC As Double,  _
                    ByVal ConteggioCreditiAbilitantiRLGruppoD As String,  _
                    ByVal ConteggioCreditiCorsiSAF As Double,  _
                    ByVal ConteggioCreditiAbilitantiREL As Double,  _
                    ByVal ConteggioCreditiOCC As Double,  _
                    ByVal ConteggioCreditiAbilitantiRLNonCaratterizzanti As Double) As DatiEcConteggiAnnualiRow
            Dim rowDatiEcConteggiAnnualiRow As DatiEcConteggiAnnualiRow = CType(Me.NewRow,DatiEcConteggiAnnualiRow)
            Dim columnValuesArray() As Object = New Object() {IDEC, IDPersona, Anno, ConteggioCreditiTotali, ConteggioCreditiComputabili, ConteggioCreditiCertificati, ConteggioCreditiAutocertificati, ConteggioCreditiObbligatori, ConteggioCreditiEsentati, ConteggioCreditiEsentatiObbligatori, ConteggioCreditiAbilitantiRLGruppoA, ConteggioCreditiAbilitantiRLGruppoB, ConteggioCreditiAbilitantiRLGruppoC, ConteggioCreditiAbilitantiRLGruppoD, ConteggioCreditiCorsiSAF, ConteggioCreditiAbilitantiREL, ConteggioCreditiOCC, ConteggioCreditiAbilitantiRLNonCaratterizzanti}
            rowDatiEcConteggiAnnualiRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDatiEcConteggiAnnualiRow)
            Return rowDatiEcConteggiAnnualiRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DatiEcConteggiAnnualiDataTable = CType(MyBase.Clone,DatiEcConteggiAnnualiDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DatiEcConteggiAnnualiDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnIDEC = MyBase.Columns("IDEC")
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnAnno = MyBase.Columns("Anno")
            Me.columnConteggioCreditiTotali = MyBase.Columns("ConteggioCreditiTotali")
            Me.columnConteggioCreditiComputabili = MyBase.Columns("ConteggioCreditiComputabili")
            Me.columnConteggioCreditiCertificati = MyBase.Columns("ConteggioCreditiCertificati")
            Me.columnConteggioCreditiAutocertificati = MyBase.Columns("ConteggioCreditiAutocertificati")
            Me.columnConteggioCreditiObbligatori = MyBase.Columns("ConteggioCreditiObbligatori")
            Me.columnConteggioCreditiEsentati = MyBase.Columns("ConteggioCreditiEsentati")
            Me.columnConteggioCreditiEsentatiObbligatori = MyBase.Columns("ConteggioCreditiEsentatiObbligatori")
            Me.columnConteggioCreditiAbilitantiRLGruppoA = MyBase.Columns("ConteggioCreditiAbilitantiRLGruppoA")
            Me.columnConteggioCreditiAbilitantiRLGruppoB = MyBase.Columns("ConteggioCreditiAbilitantiRLGruppoB")
            Me.columnConteggioCreditiAbilitantiRLGruppoC = MyBase.Columns("ConteggioCreditiAbilitantiRLGruppoC")
            Me.columnConteggioCreditiAbilitantiRLGruppoD = MyBase.Columns("ConteggioCreditiAbilitantiRLGruppoD")
            Me.columnConteggioCreditiCorsiSAF = MyBase.Columns("ConteggioCreditiCorsiSAF")
            Me.columnConteggioCreditiAbilitantiREL = MyBase.Columns("ConteggioCreditiAbilitantiREL")
            Me.columnConteggioCreditiOCC = MyBase.Columns("ConteggioCreditiOCC")
            Me.columnConteggioCreditiAbilitantiRLNonCaratterizzanti = MyBase.Columns("ConteggioCreditiAbilitantiRLNonCaratterizzanti")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnIDEC = New Global.System.Data.DataColumn("IDEC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEC)
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnAnno = New Global.System.Data.DataColumn("Anno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnno)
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
            Me.columnConteggioCreditiEsentatiObbligatori = New Global.System.Data.DataColumn("ConteggioCreditiEsentatiObbligatori", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiEsentatiObbligatori)
            Me.columnConteggioCreditiAbilitantiRLGruppoA = New Global.System.Data.DataColumn("ConteggioCreditiAbilitantiRLGruppoA", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAbilitantiRLGruppoA)
            Me.columnConteggioCreditiAbilitantiRLGruppoB = New Global.System.Data.DataColumn("ConteggioCreditiAbilitantiRLGruppoB", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAbilitantiRLGruppoB)
            Me.columnConteggioCreditiAbilitantiRLGruppoC = New Global.System.Data.DataColumn("ConteggioCreditiAbilitantiRLGruppoC", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAbilitantiRLGruppoC)
            Me.columnConteggioCreditiAbilitantiRLGruppoD = New Global.System.Data.DataColumn("ConteggioCreditiAbilitantiRLGruppoD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAbilitantiRLGruppoD)
            Me.columnConteggioCreditiCorsiSAF = New Global.System.Data.DataColumn("ConteggioCreditiCorsiSAF", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiCorsiSAF)
            Me.columnConteggioCreditiAbilitantiREL = New Global.System.Data.DataColumn("ConteggioCreditiAbilitantiREL", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAbilitantiREL)
            Me.columnConteggioCreditiOCC = New Global.System.Data.DataColumn("ConteggioCreditiOCC", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiOCC)
            Me.columnConteggioCreditiAbilitantiRLNonCaratterizzanti = New Global.System.Data.DataColumn("ConteggioCreditiAbilitantiRLNonCaratterizzanti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConteggioCreditiAbilitantiRLNonCaratterizzanti)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewDatiEcConteggiAnnualiRow() As DatiEcConteggiAnnualiRow
            Return CType(Me.NewRow,DatiEcConteggiAnnualiRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DatiEcConteggiAnnualiRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DatiEcConteggiAnnualiRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DatiEcConteggiAnnualiRowChangedEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiAnnualiRowChanged(Me, New DatiEcConteggiAnnualiRowChangeEvent(CType(e.Row,DatiEcConteggiAnnualiRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DatiEcConteggiAnnualiRowChangingEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiAnnualiRowChanging(Me, New DatiEcConteggiAnnualiRowChangeEvent(CType(e.Row,DatiEcConteggiAnnualiRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DatiEcConteggiAnnualiRowDeletedEvent) Is Nothing) Then
                RaiseEvent DatiEcConteggiAnnualiRowDeleted(Me, New DatiEcConteggiAnnualiRowChangeEvent(CType(e.Row,DatiEcConteggiAnnualiRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
