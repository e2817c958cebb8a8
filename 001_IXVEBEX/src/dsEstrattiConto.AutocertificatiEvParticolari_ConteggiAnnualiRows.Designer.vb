Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcDettaglioCreditiAutocertificatiEvParticolariRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione2Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione3Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione3Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione4Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione4Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodTipoAbilitazione5Null() As Boolean
            Return Me.IsNull(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodTipoAbilitazione5Null()
            Me(Me.tableDatiEcDettaglioCreditiAutocertificatiEvParticolari.CodTipoAbilitazione5Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DatiEcConteggiAnnualiRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcConteggiAnnuali As DatiEcConteggiAnnualiDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcConteggiAnnuali = CType(Me.Table,DatiEcConteggiAnnualiDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcConteggiAnnuali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcConteggiAnnuali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Anno() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.AnnoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Anno' in table 'DatiEcConteggiAnnuali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.AnnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiTotali' in table 'DatiEcConteggiAnnuali' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiComputabili' in table 'DatiEcConteggiAnnuali' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiCertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiCertificati' in table 'DatiEcConteggiAnnuali' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCertificatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAutocertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAutocertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAutocertificati' in table 'DatiEcConteggiAnnual"& _ 
                            "i' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAutocertificatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiObbligatori' in table 'DatiEcConteggiAnnuali' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiEsentati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiEsentati' in table 'DatiEcConteggiAnnuali' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiEsentatiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiEsentatiObbligatori' in table 'DatiEcConteggiAnn"& _ 
                            "uali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAbilitantiRLGruppoA() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoAColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAbilitantiRLGruppoA' in table 'DatiEcConteggiAnn"& _ 
                            "uali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAbilitantiRLGruppoB() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoBColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAbilitantiRLGruppoB' in table 'DatiEcConteggiAnn"& _ 
                            "uali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAbilitantiRLGruppoC() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoCColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAbilitantiRLGruppoC' in table 'DatiEcConteggiAnn"& _ 
                            "uali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAbilitantiRLGruppoD() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAbilitantiRLGruppoD' in table 'DatiEcConteggiAnn"& _ 
                            "uali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiCorsiSAF() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCorsiSAFColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiCorsiSAF' in table 'DatiEcConteggiAnnuali' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCorsiSAFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAbilitantiREL() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRELColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAbilitantiREL' in table 'DatiEcConteggiAnnuali' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRELColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiOCC() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiOCCColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiOCC' in table 'DatiEcConteggiAnnuali' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiOCCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAbilitantiRLNonCaratterizzanti() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLNonCaratterizzantiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAbilitantiRLNonCaratterizzanti' in table 'DatiEc"& _ 
                            "ConteggiAnnuali' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLNonCaratterizzantiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcConteggiAnnuali.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcConteggiAnnuali.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAnnoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.AnnoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAnnoNull()
            Me(Me.tableDatiEcConteggiAnnuali.AnnoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiTotaliNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiComputabiliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiComputabiliNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiCertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiCertificatiNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAutocertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAutocertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAutocertificatiNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAutocertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiObbligatoriNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiEsentatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiEsentatiNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiEsentatiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiEsentatiObbligatoriNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiEsentatiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRLGruppoANull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRLGruppoANull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoAColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRLGruppoBNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRLGruppoBNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRLGruppoCNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoCColumn)
        End Function
        
    End Class
    
End Class
