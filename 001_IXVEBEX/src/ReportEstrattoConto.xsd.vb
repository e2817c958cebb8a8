' Holds one report table inside a typed DataSet: eighteen fixed columns of identifiers, a text
' year, decimal amounts and boolean flags, with a typed row class that reads and writes them.
' InitClass builds the columns, and InitVars binds the column fields to columns that already
' exist. Every row the table creates is a Punto9_VerificaVincoliAnniRow, because NewRowFromBuilder
' supplies that type. Each row caches its owning typed table and reaches its values through that
' table's column fields, so those fields must be set before any row is read. Base row events are
' passed on as typed events, and each nullable column has an IsNull/SetNull pair for checking
' before a getter would throw.
Option Strict Off
Option Explicit On

Partial Public Class ReportEstrattiContoXSD
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Punto9_VerificaVincoliAnniDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Cached column references. They are filled either by InitClass, which creates the
        ''' columns, or by InitVars, which looks them up by name. Every typed row accessor indexes
        ''' the row through these fields, so a field left as Nothing breaks the matching property.
        ''' </summary>
        Private columnIDVincoloGruppoAnni As Global.System.Data.DataColumn
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnAnnoCreditoStr As Global.System.Data.DataColumn
        
        Private columnEsentato As Global.System.Data.DataColumn
        
        Private columnEsenzionePrimoAnnoIscrizione As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Integer column, unlike AnnoCreditoStr, which holds its year-like value as a String.
        ''' </summary>
        Private columnAnnoEsenzionePerPrimoAnnoIscrizione As Global.System.Data.DataColumn
        
        Private columnCredEsent As Global.System.Data.DataColumn
        
        Private columnCredEsentVirtuali As Global.System.Data.DataColumn
        
        Private columnCreditiTotali As Global.System.Data.DataColumn
        
        Private columnCreditiComputabili As Global.System.Data.DataColumn
        
        Private columnCrediti1Normali As Global.System.Data.DataColumn
        
        Private columnCrediti1MaterieObbligatorie As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' This column and the next are Decimal, so missing amounts keep fractional values without
        ''' rounding to whole numbers.
        ''' </summary>
        Private columnCredMancantiRispettoAlVincoloSingoloAnnoInGenerale As Global.System.Data.DataColumn
        
        Private columnCredMancantiRispettoAlTriennioInGenerale As Global.System.Data.DataColumn
        
        Private columnCreditiComputabiliOk As Global.System.Data.DataColumn
        
        Private columnCreditiObbligatoriOk As Global.System.Data.DataColumn
        
        Private columnVincoloRigaOk As Global.System.Data.DataColumn
        
        Private columnTriennioOk As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Raised from OnRowDeleting with the row already cast to its typed class, so handlers need
        ''' no cast of their own.
        ''' </summary>
        Public Event Punto9_VerificaVincoliAnniRowDeleting As Punto9_VerificaVincoliAnniRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row the caller has already built, usually one from
        ''' NewPunto9_VerificaVincoliAnniRow. Adding it fires the Changing and Changed events with
        ''' the Add action.
        ''' </summary>
        Public Overloads Sub AddPunto9_VerificaVincoliAnniRow(ByVal row As Punto9_VerificaVincoliAnniRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds, fills and attaches a row in one call. Values are placed by position, so the
        ''' parameter order must match the column order in InitClass. Every parameter except
        ''' AnnoCreditoStr is a value type, so this overload cannot store DBNull; to leave a column
        ''' null, build the row with NewPunto9_VerificaVincoliAnniRow, call its SetXxxNull methods,
        ''' then add it.
        ''' </summary>
        Public Overloads Function AddPunto9_VerificaVincoliAnniRow(ByVal IDVincoloGruppoAnni As Integer, ByVal IDPersona As Integer, ByVal AnnoCreditoStr As String, ByVal Esentato As Boolean, ByVal EsenzionePrimoAnnoIscrizione As Boolean, ByVal AnnoEsenzionePerPrimoAnnoIscrizione As Integer, ByVal CredEsent As Decimal, ByVal CredEsentVirtuali As Decimal, ByVal CreditiTotali As Decimal, ByVal CreditiComputabili As Decimal, ByVal Crediti1Normali As Decimal, ByVal Crediti1MaterieObbligatorie As Decimal, ByVal CredMancantiRispettoAlVincoloSingoloAnnoInGenerale As Decimal, ByVal CredMancantiRispettoAlTriennioInGenerale As Decimal, ByVal CreditiComputabiliOk As Boolean, ByVal CreditiObbligatoriOk As Boolean, ByVal VincoloRigaOk As Boolean, ByVal TriennioOk As Boolean) As Punto9_VerificaVincoliAnniRow
            Dim rowPunto9_VerificaVincoliAnniRow As Punto9_VerificaVincoliAnniRow = CType(Me.NewRow,Punto9_VerificaVincoliAnniRow)
            ' Array index equals column index. For example, element 2 lands in AnnoCreditoStr and
            ' element 17 lands in TriennioOk, the eighteenth and last column. Reordering either
            ' list silently swaps values between columns of the same type.
            Dim columnValuesArray() As Object = New Object() {IDVincoloGruppoAnni, IDPersona, AnnoCreditoStr, Esentato, EsenzionePrimoAnnoIscrizione, AnnoEsenzionePerPrimoAnnoIscrizione, CredEsent, CredEsentVirtuali, CreditiTotali, CreditiComputabili, Crediti1Normali, Crediti1MaterieObbligatorie, CredMancantiRispettoAlVincoloSingoloAnnoInGenerale, CredMancantiRispettoAlTriennioInGenerale, CreditiComputabiliOk, CreditiObbligatoriOk, VincoloRigaOk, TriennioOk}
            ' ItemArray converts each value to its column's DataType. A value that cannot be
            ' converted throws here, before the row joins the table.
            rowPunto9_VerificaVincoliAnniRow.ItemArray = columnValuesArray
            ' The row becomes part of the table only at this point; before it, the row is detached
            ' and the Rows collection does not include it.
            Me.Rows.Add(rowPunto9_VerificaVincoliAnniRow)
            Return rowPunto9_VerificaVincoliAnniRow
        End Function
        
        ''' <summary>
        ''' Lets For Each run directly over the table. Items come back typed as Object but are
        ''' Punto9_VerificaVincoliAnniRow instances, so they can be cast safely.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base Clone copies the schema into a new instance obtained from CreateInstance.
        ''' InitVars then binds the copy's column fields to its own columns by name, so that typed
        ''' rows of the copy read the right columns.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto9_VerificaVincoliAnniDataTable = CType(MyBase.Clone,Punto9_VerificaVincoliAnniDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Returns the typed class, so base operations that create tables, such as Clone, produce a
        ''' Punto9_VerificaVincoliAnniDataTable and not a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto9_VerificaVincoliAnniDataTable
        End Function
        
        ''' <summary>
        ''' Binds fields to columns that already exist, for example after cloning. A name lookup
        ''' that finds no column returns Nothing, so a schema whose column names differ leaves the
        ''' matching field empty.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnIDVincoloGruppoAnni = MyBase.Columns("IDVincoloGruppoAnni")
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnAnnoCreditoStr = MyBase.Columns("AnnoCreditoStr")
            Me.columnEsentato = MyBase.Columns("Esentato")
            Me.columnEsenzionePrimoAnnoIscrizione = MyBase.Columns("EsenzionePrimoAnnoIscrizione")
            Me.columnAnnoEsenzionePerPrimoAnnoIscrizione = MyBase.Columns("AnnoEsenzionePerPrimoAnnoIscrizione")
            Me.columnCredEsent = MyBase.Columns("CredEsent")
            Me.columnCredEsentVirtuali = MyBase.Columns("CredEsentVirtuali")
            Me.columnCreditiTotali = MyBase.Columns("CreditiTotali")
            Me.columnCreditiComputabili = MyBase.Columns("CreditiComputabili")
            Me.columnCrediti1Normali = MyBase.Columns("Crediti1Normali")
            Me.columnCrediti1MaterieObbligatorie = MyBase.Columns("Crediti1MaterieObbligatorie")
            Me.columnCredMancantiRispettoAlVincoloSingoloAnnoInGenerale = MyBase.Columns("CredMancantiRispettoAlVincoloSingoloAnnoInGenerale")
            Me.columnCredMancantiRispettoAlTriennioInGenerale = MyBase.Columns("CredMancantiRispettoAlTriennioInGenerale")
            Me.columnCreditiComputabiliOk = MyBase.Columns("CreditiComputabiliOk")
            Me.columnCreditiObbligatoriOk = MyBase.Columns("CreditiObbligatoriOk")
            Me.columnVincoloRigaOk = MyBase.Columns("VincoloRigaOk")
            Me.columnTriennioOk = MyBase.Columns("TriennioOk")
        End Sub
        
        ''' <summary>
        ''' Creates the eighteen columns in a fixed order: three Integer, one String, six Boolean
        ''' and eight Decimal. MappingType.Element makes each column serialize to XML as a child
        ''' element.
        ''' </summary>
        Private Sub InitClass()
            ' No expression is given (Nothing), so every column is a plain stored value and is
            ' never computed from the others.
            Me.columnIDVincoloGruppoAnni = New Global.System.Data.DataColumn("IDVincoloGruppoAnni", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDVincoloGruppoAnni)
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnAnnoCreditoStr = New Global.System.Data.DataColumn("AnnoCreditoStr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnnoCreditoStr)
            Me.columnEsentato = New Global.System.Data.DataColumn("Esentato", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEsentato)
            Me.columnEsenzionePrimoAnnoIscrizione = New Global.System.Data.DataColumn("EsenzionePrimoAnnoIscrizione", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEsenzionePrimoAnnoIscrizione)
            Me.columnAnnoEsenzionePerPrimoAnnoIscrizione = New Global.System.Data.DataColumn("AnnoEsenzionePerPrimoAnnoIscrizione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnnoEsenzionePerPrimoAnnoIscrizione)
            Me.columnCredEsent = New Global.System.Data.DataColumn("CredEsent", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCredEsent)
            Me.columnCredEsentVirtuali = New Global.System.Data.DataColumn("CredEsentVirtuali", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCredEsentVirtuali)
            Me.columnCreditiTotali = New Global.System.Data.DataColumn("CreditiTotali", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiTotali)
            Me.columnCreditiComputabili = New Global.System.Data.DataColumn("CreditiComputabili", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiComputabili)
            Me.columnCrediti1Normali = New Global.System.Data.DataColumn("Crediti1Normali", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCrediti1Normali)
            Me.columnCrediti1MaterieObbligatorie = New Global.System.Data.DataColumn("Crediti1MaterieObbligatorie", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCrediti1MaterieObbligatorie)
            Me.columnCredMancantiRispettoAlVincoloSingoloAnnoInGenerale = New Global.System.Data.DataColumn("CredMancantiRispettoAlVincoloSingoloAnnoInGenerale", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCredMancantiRispettoAlVincoloSingoloAnnoInGenerale)
            Me.columnCredMancantiRispettoAlTriennioInGenerale = New Global.System.Data.DataColumn("CredMancantiRispettoAlTriennioInGenerale", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCredMancantiRispettoAlTriennioInGenerale)
            Me.columnCreditiComputabiliOk = New Global.System.Data.DataColumn("CreditiComputabiliOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiComputabiliOk)
            Me.columnCreditiObbligatoriOk = New Global.System.Data.DataColumn("CreditiObbligatoriOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreditiObbligatoriOk)
            Me.columnVincoloRigaOk = New Global.System.Data.DataColumn("VincoloRigaOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVincoloRigaOk)
            ' Added last, so TriennioOk sits at index 17, which matches the last parameter of the
            ' AddPunto9_VerificaVincoliAnniRow overload that takes values.
            Me.columnTriennioOk = New Global.System.Data.DataColumn("TriennioOk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTriennioOk)
        End Sub
        
        ''' <summary>
        ''' Returns a detached typed row with the column defaults. It stays outside the table until
        ''' it is passed to AddPunto9_VerificaVincoliAnniRow.
        ''' </summary>
        Public Function NewPunto9_VerificaVincoliAnniRow() As Punto9_VerificaVincoliAnniRow
            Return CType(Me.NewRow,Punto9_VerificaVincoliAnniRow)
        End Function
        
        ''' <summary>
        ''' The base NewRow calls this to create rows. Returning the typed class is what makes every
        ''' CType to Punto9_VerificaVincoliAnniRow in this table succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto9_VerificaVincoliAnniRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports the row type to the base DataTable so that row arrays it builds match the typed
        ''' class.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto9_VerificaVincoliAnniRow)
        End Function
        
        ''' <summary>
        ''' Runs the base handling first so the standard RowChanged event fires, then raises the
        ''' typed event with the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' Is binds tighter than Not, so this reads as "a handler is attached". This skips
            ' building the event arguments when nobody is listening.
            If (Not (Me.Punto9_VerificaVincoliAnniRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto9_VerificaVincoliAnniRowChanged(Me, New Punto9_VerificaVincoliAnniRowChangeEvent(CType(e.Row,Punto9_VerificaVincoliAnniRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same ordering as OnRowChanged, but for the Changing phase, which fires before the change
        ''' is committed.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto9_VerificaVincoliAnniRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto9_VerificaVincoliAnniRowChanging(Me, New Punto9_VerificaVincoliAnniRowChangeEvent(CType(e.Row,Punto9_VerificaVincoliAnniRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes on the Deleted notification. By this point the row is in the Deleted state.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto9_VerificaVincoliAnniRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto9_VerificaVincoliAnniRowDeleted(Me, New Punto9_VerificaVincoliAnniRowChangeEvent(CType(e.Row,Punto9_VerificaVincoliAnniRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes on the Deleting notification, which is raised before the row's state changes.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto9_VerificaVincoliAnniRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto9_VerificaVincoliAnniRowDeleting(Me, New Punto9_VerificaVincoliAnniRowChangeEvent(CType(e.Row,Punto9_VerificaVincoliAnniRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely rather than marking it Deleted
        ''' as DataRow.Delete would. The row then no longer takes part in change tracking for this
        ''' table.
        ''' </summary>
        Public Sub RemovePunto9_VerificaVincoliAnniRow(ByVal row As Punto9_VerificaVincoliAnniRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto9_VerificaVincoliAnniRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Reachable only through the table's NewRowFromBuilder. The cast caches the owning typed
        ''' table, and every property below relies on that cached reference for its column.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto9_VerificaVincoliAnni = CType(Me.Table,Punto9_VerificaVincoliAnniDataTable)
        End Sub
        
        ''' <summary>
        ''' Reads fail on DBNull. Call IsIDVincoloGruppoAnniNull first when a row may not have this
        ''' value set.
        ''' </summary>
        Public Property IDVincoloGruppoAnni As Integer
            Get
                ' The Integer CType fails with InvalidCastException when the stored value is
                ' DBNull. The Catch turns that into StrongTypingException and keeps the original
                ' as the inner exception.
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.IDVincoloGruppoAnniColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning through the row indexer converts the value to the column type and
                ' fires the table's Changing and Changed events.
                Me(Me.tablePunto9_VerificaVincoliAnni.IDVincoloGruppoAnniColumn) = value
            End Set
        End Property
        
        Public Property IDPersona As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.IDPersonaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the value-type properties, this one could in principle hold Nothing, but a DBNull
        ''' value still reaches the same Catch and throws.
        ''' </summary>
        Public Property AnnoCreditoStr As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.AnnoCreditoStrColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.AnnoCreditoStrColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A null Boolean column does not read as False; it throws. Check IsEsentatoNull before
        ''' deciding on the flag.
        ''' </summary>
        Public Property Esentato As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.EsentatoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.EsentatoColumn) = value
            End Set
        End Property
        
        Public Property EsenzionePrimoAnnoIscrizione As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.EsenzionePrimoAnnoIscrizioneColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.EsenzionePrimoAnnoIscrizioneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column read the same way as the identifiers, so an unset year throws instead of
        ''' returning 0.
        ''' </summary>
        Public Property AnnoEsenzionePerPrimoAnnoIscrizione As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.AnnoEsenzionePerPrimoAnnoIscrizioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.AnnoEsenzionePerPrimoAnnoIscrizioneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal read. A DBNull amount throws instead of returning 0, so totals that add these
        ''' properties need IsCredEsentNull checks first.
        ''' </summary>
        Public Property CredEsent As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CredEsentColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CredEsentColumn) = value
            End Set
        End Property
        
        Public Property CredEsentVirtuali As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CredEsentVirtualiColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CredEsentVirtualiColumn) = value
            End Set
        End Property
        
        Public Property CreditiTotali As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CreditiTotaliColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CreditiTotaliColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Writing a value of another numeric type, such as an Integer, is converted to Decimal by
        ''' the column when it is stored.
        ''' </summary>
        Public Property CreditiComputabili As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliColumn) = value
            End Set
        End Property
        
        Public Property Crediti1Normali As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.Crediti1NormaliColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.Crediti1NormaliColumn) = value
            End Set
        End Property
        
        Public Property Crediti1MaterieObbligatorie As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.Crediti1MaterieObbligatorieColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.Crediti1MaterieObbligatorieColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same read-and-wrap pattern for the long-named Decimal column. The name must match the
        ''' one used in InitClass for InitVars to bind it.
        ''' </summary>
        Public Property CredMancantiRispettoAlVincoloSingoloAnnoInGenerale As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlVincoloSingoloAnnoInGeneraleColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlVincoloSingoloAnnoInGeneraleColumn) = value
            End Set
        End Property
        
        Public Property CredMancantiRispettoAlTriennioInGenerale As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlTriennioInGeneraleColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlTriennioInGeneraleColumn) = value
            End Set
        End Property
        
        Public Property CreditiComputabiliOk As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliOkColumn) = value
            End Set
        End Property
        
        Public Property CreditiObbligatoriOk As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.CreditiObbligatoriOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.CreditiObbligatoriOkColumn) = value
            End Set
        End Property
        
        Public Property VincoloRigaOk As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.VincoloRigaOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.VincoloRigaOkColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last of the eighteen typed properties; it reads the column at index 17.
        ''' </summary>
        Public Property TriennioOk As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto9_VerificaVincoliAnni.TriennioOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto9_VerificaVincoliAnni.TriennioOkColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Checks the stored value without casting, so it never throws. It returns True both for a
        ''' new row whose column was left at its default and after SetIDVincoloGruppoAnniNull.
        ''' </summary>
        Public Function IsIDVincoloGruppoAnniNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.IDVincoloGruppoAnniColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull. Afterwards IsIDVincoloGruppoAnniNull returns True and the
        ''' IDVincoloGruppoAnni getter throws StrongTypingException.
        ''' </summary>
        Public Sub SetIDVincoloGruppoAnniNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.IDVincoloGruppoAnniColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAnnoCreditoStrNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.AnnoCreditoStrColumn)
        End Function
        
        ''' <summary>
        ''' Marks the text column null. Use this rather than assigning an empty string, since the
        ''' two remain distinct when checked with IsAnnoCreditoStrNull.
        ''' </summary>
        Public Sub SetAnnoCreditoStrNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.AnnoCreditoStrColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEsentatoNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.EsentatoColumn)
        End Function
        
        Public Sub SetEsentatoNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.EsentatoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEsenzionePrimoAnnoIscrizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.EsenzionePrimoAnnoIscrizioneColumn)
        End Function
        
        Public Sub SetEsenzionePrimoAnnoIscrizioneNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.EsenzionePrimoAnnoIscrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAnnoEsenzionePerPrimoAnnoIscrizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.AnnoEsenzionePerPrimoAnnoIscrizioneColumn)
        End Function
        
        ''' <summary>
        ''' After this call AnnoEsenzionePerPrimoAnnoIscrizione cannot be read until a new Integer
        ''' is assigned.
        ''' </summary>
        Public Sub SetAnnoEsenzionePerPrimoAnnoIscrizioneNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.AnnoEsenzionePerPrimoAnnoIscrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCredEsentNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CredEsentColumn)
        End Function
        
        Public Sub SetCredEsentNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CredEsentColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCredEsentVirtualiNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CredEsentVirtualiColumn)
        End Function
        
        Public Sub SetCredEsentVirtualiNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CredEsentVirtualiColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Use this guard before reading CreditiTotali, whose getter throws on DBNull.
        ''' </summary>
        Public Function IsCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CreditiTotaliColumn)
        End Function
        
        Public Sub SetCreditiTotaliNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliColumn)
        End Function
        
        Public Sub SetCreditiComputabiliNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCrediti1NormaliNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.Crediti1NormaliColumn)
        End Function
        
        Public Sub SetCrediti1NormaliNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.Crediti1NormaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same non-throwing null check for the Crediti1MaterieObbligatorie column, to be used
        ''' before reading its Decimal property.
        ''' </summary>
        Public Function IsCrediti1MaterieObbligatorieNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.Crediti1MaterieObbligatorieColumn)
        End Function
        
    End Class
    
End Class
