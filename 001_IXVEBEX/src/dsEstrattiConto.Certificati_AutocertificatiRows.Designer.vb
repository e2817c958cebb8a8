Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcDettaglioCreditiCertificatiRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione' in table 'DatiEcDettaglioCreditiCertifica"& _ 
                            "ti' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione2() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione2' in table 'DatiEcDettaglioCreditiCertifica"& _ 
                            "ti' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione3() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione3' in table 'DatiEcDettaglioCreditiCertifica"& _ 
                            "ti' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione4() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione4' in table 'DatiEcDettaglioCreditiCertifica"& _ 
                            "ti' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione5() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione5' in table 'DatiEcDettaglioCreditiCertifica"& _ 
                            "ti' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.DataEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTipoEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.TipoEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTipoEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.TipoEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDescrizioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.DescrizioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDescrizioneNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.DescrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCreditiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.CreditiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCreditiNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.CreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.flgCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.flgCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiComputabiliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiComputabiliNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.TotCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.flgTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.flgTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazioneNull()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione2Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione2Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione3Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione3Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione4Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione4Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione5Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione5Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificati.CodTipoAbilitazione5Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DatiEcDettaglioCreditiAutocertificatiRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcDettaglioCreditiAutocertificati As DatiEcDettaglioCreditiAutocertificatiDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcDettaglioCreditiAutocertificati = CType(Me.Table,DatiEcDettaglioCreditiAutocertificatiDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcDettaglioCreditiAutocertificati' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcDettaglioCreditiAutocertificati' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DataEvento' in table 'DatiEcDettaglioCreditiAutocertificati' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.DataEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TipoEvento() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TipoEventoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TipoEvento' in table 'DatiEcDettaglioCreditiAutocertificati' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TipoEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Descrizione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.DescrizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Descrizione' in table 'DatiEcDettaglioCreditiAutocertificati' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.DescrizioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Crediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Crediti' in table 'DatiEcDettaglioCreditiAutocertificati' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CreditiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgCreditiObbligatori() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.flgCreditiObbligatoriColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgCreditiObbligatori' in table 'DatiEcDettaglioCreditiAutocer"& _ 
                            "tificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.flgCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiTotali' in table 'DatiEcDettaglioCreditiAutocertifica"& _ 
                            "ti' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiComputabili' in table 'DatiEcDettaglioCreditiAutocer"& _ 
                            "tificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiObbligatori' in table 'DatiEcDettaglioCreditiAutocer"& _ 
                            "tificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgTotali() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.flgTotaliColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgTotali' in table 'DatiEcDettaglioCreditiAutocertificati' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.flgTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione' in table 'DatiEcDettaglioCreditiAutocertif"& _ 
                            "icati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione2() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione2' in table 'DatiEcDettaglioCreditiAutocert"& _ 
                            "ificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione3() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione3' in table 'DatiEcDettaglioCreditiAutocert"& _ 
                            "ificati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione3Column) = value
            End Set
        End Property
        
    End Class
    
End Class
