Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcDettaglioCreditiCertificatiEvParticolariRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione3Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.CodTipoAbilitazione3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione3Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.CodTipoAbilitazione3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione4Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.CodTipoAbilitazione4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione4Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.CodTipoAbilitazione4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione5Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.CodTipoAbilitazione5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione5Null()
            Me(Me.tableDatiEcDettaglioCreditiCertificatiEvParticolari.CodTipoAbilitazione5Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DatiEcDettaglioCreditiAutocertificatiEvParticolariRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcDettaglioCreditiAutocertificatiEvParticolari As DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari = CType(Me.Table,DatiEcDettaglioCreditiAutocertificatiEvParticolariDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcDettaglioCreditiAutocertificatiEvPa"& _ 
                            "rticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcDettaglioCreditiAutocertificat"& _ 
                            "iEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DataEvento' in table 'DatiEcDettaglioCreditiAutocertifica"& _ 
                            "tiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DataEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDTipoEventoParticolare() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolareColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDTipoEventoParticolare' in table 'DatiEcDettaglioCreditiAu"& _ 
                            "tocertificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolareColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TipoEventoParticolare() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolareColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TipoEventoParticolare' in table 'DatiEcDettaglioCreditiAuto"& _ 
                            "certificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolareColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Descrizione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DescrizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Descrizione' in table 'DatiEcDettaglioCreditiAutocertifica"& _ 
                            "tiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DescrizioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Crediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Crediti' in table 'DatiEcDettaglioCreditiAutocertificatiEvPa"& _ 
                            "rticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CreditiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgCreditiObbligatori() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatoriColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgCreditiObbligatori' in table 'DatiEcDettaglioCreditiAutoc"& _ 
                            "ertificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiTotali' in table 'DatiEcDettaglioCreditiAutocertif"& _ 
                            "icatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiComputabili' in table 'DatiEcDettaglioCreditiAuto"& _ 
                            "certificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiObbligatori' in table 'DatiEcDettaglioCreditiAuto"& _ 
                            "certificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgTotali() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgTotaliColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgTotali' in table 'DatiEcDettaglioCreditiAutocertificatiEv"& _ 
                            "Particolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione' in table 'DatiEcDettaglioCreditiAutocert"& _ 
                            "ificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione2() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione2' in table 'DatiEcDettaglioCreditiAutoce"& _ 
                            "rtificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione3() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione3' in table 'DatiEcDettaglioCreditiAutoce"& _ 
                            "rtificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione4() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione4' in table 'DatiEcDettaglioCreditiAutoce"& _ 
                            "rtificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione5() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione5' in table 'DatiEcDettaglioCreditiAutoce"& _ 
                            "rtificatiEvParticolari' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DataEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDTipoEventoParticolareNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolareColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDTipoEventoParticolareNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTipoEventoParticolareNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolareColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTipoEventoParticolareNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDescrizioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DescrizioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDescrizioneNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.DescrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCreditiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CreditiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCreditiNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabiliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiComputabiliNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.flgTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazioneNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione2Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione2Column)
        End Function
        
    End Class
    
End Class
