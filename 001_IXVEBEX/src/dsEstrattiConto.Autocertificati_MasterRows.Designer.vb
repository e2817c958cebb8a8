Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcDettaglioCreditiAutocertificatiRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione4() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione4' in table 'DatiEcDettaglioCreditiAutocerti"& _ 
                            "ficati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodTipoAbilitazione5() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodTipoAbilitazione5' in table 'DatiEcDettaglioCreditiAutocerti"& _ 
                            "ficati' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.DataEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTipoEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.TipoEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTipoEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TipoEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDescrizioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.DescrizioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDescrizioneNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.DescrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCreditiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.CreditiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCreditiNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.flgCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.flgCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiComputabiliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiComputabiliNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.TotCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.flgTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.flgTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazioneNull()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione2Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione2Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione3Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione3Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione4Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione4Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione5Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione5Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificati.CodTipoAbilitazione5Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DatiEcDettaglioCreditiMasterRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcDettaglioCreditiMaster As DatiEcDettaglioCreditiMasterDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcDettaglioCreditiMaster = CType(Me.Table,DatiEcDettaglioCreditiMasterDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcDettaglioCreditiMaster' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcDettaglioCreditiMaster' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DataEvento' in table 'DatiEcDettaglioCreditiMaster' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.DataEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TipoEvento() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.TipoEventoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TipoEvento' in table 'DatiEcDettaglioCreditiMaster' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.TipoEventoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Descrizione() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.DescrizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Descrizione' in table 'DatiEcDettaglioCreditiMaster' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.DescrizioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Crediti() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.CreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Crediti' in table 'DatiEcDettaglioCreditiMaster' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.CreditiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgCreditiObbligatori() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.flgCreditiObbligatoriColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgCreditiObbligatori' in table 'DatiEcDettaglioCreditiMaster"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.flgCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiTotali' in table 'DatiEcDettaglioCreditiMaster' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiComputabili' in table 'DatiEcDettaglioCreditiMaste"& _ 
                            "r' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotCreditiObbligatori' in table 'DatiEcDettaglioCreditiMaster"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgTotali() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcDettaglioCreditiMaster.flgTotaliColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgTotali' in table 'DatiEcDettaglioCreditiMaster' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcDettaglioCreditiMaster.flgTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.DataEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTipoEventoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.TipoEventoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTipoEventoNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.TipoEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDescrizioneNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.DescrizioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDescrizioneNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.DescrizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCreditiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.CreditiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCreditiNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.CreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.flgCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgCreditiObbligatoriNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.flgCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCreditiTotaliNull()
            Me(Me.tableDatiEcDettaglioCreditiMaster.TotCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
