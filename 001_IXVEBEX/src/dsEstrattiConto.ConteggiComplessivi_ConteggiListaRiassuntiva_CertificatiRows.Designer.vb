Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcConteggiComplessiviRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAutocertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiAutocertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAutocertificatiNull()
            Me(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiAutocertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiObbligatoriNull()
            Me(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiEsentatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiEsentatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiEsentatiNull()
            Me(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiEsentatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRELNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiAbilitantiRELColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRELNull()
            Me(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiAbilitantiRELColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiEsentatiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiEsentatiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiEsentatiObbligatoriNull()
            Me(Me.tableDatiEcConteggiComplessivi.ConteggioCreditiEsentatiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class DatiEcConteggiListaRiassuntivaRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcConteggiListaRiassuntiva As DatiEcConteggiListaRiassuntivaDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcConteggiListaRiassuntiva = CType(Me.Table,DatiEcConteggiListaRiassuntivaDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcConteggiListaRiassuntiva' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcConteggiListaRiassuntiva' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Anno() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.AnnoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Anno' in table 'DatiEcConteggiListaRiassuntiva' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.AnnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Descrizione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.DescrizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Descrizione' in table 'DatiEcConteggiListaRiassuntiva' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.DescrizioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiTotali' in table 'DatiEcConteggiListaRiass"& _ 
                            "untiva' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiComputabili' in table 'DatiEcConteggiLista"& _ 
                            "Riassuntiva' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiCertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiCertificati' in table 'DatiEcConteggiListaRi"& _ 
                            "assuntiva' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAutocertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAutocertificati' in table 'DatiEcConteggiLis"& _ 
                            "taRiassuntiva' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiObbligatori' in table 'DatiEcConteggiListaRi"& _ 
                            "assuntiva' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAnnoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.AnnoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAnnoNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.AnnoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDescrizioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.DescrizioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDescrizioneNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.DescrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiTotaliNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabiliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiComputabiliNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiCertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiCertificatiNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAutocertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAutocertificatiNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiObbligatoriNull()
            Me(Me.tableDatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DatiEcDettaglioCreditiCertificatiRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcDettaglioCreditiCertificati As DatiEcDettaglioCreditiCertificatiDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcDettaglioCreditiCertificati = CType(Me.Table,DatiEcDettaglioCreditiCertificatiDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcDettaglioCreditiCertificati' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcDettaglioCreditiCertificati' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DataEvento' in table 'DatiEcDettaglioCreditiCertificati' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.DataEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TipoEvento() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.TipoEventoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TipoEvento' in table 'DatiEcDettaglioCreditiCertificati' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.TipoEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Descrizione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.DescrizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Descrizione' in table 'DatiEcDettaglioCreditiCertificati' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.DescrizioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Crediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.CreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Crediti' in table 'DatiEcDettaglioCreditiCertificati' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.CreditiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgCreditiObbligatori() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.flgCreditiObbligatoriColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgCreditiObbligatori' in table 'DatiEcDettaglioCreditiCert"& _ 
                            "ificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.flgCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiTotali' in table 'DatiEcDettaglioCreditiCertificat"& _ 
                            "i' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiComputabili' in table 'DatiEcDettaglioCreditiCert"& _ 
                            "ificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiObbligatori' in table 'DatiEcDettaglioCreditiCert"& _ 
                            "ificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgTotali() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.flgTotaliColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgTotali' in table 'DatiEcDettaglioCreditiCertificati' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.flgTotaliColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
