Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DatiEcConteggiAnnualiRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRLGruppoCNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRLGruppoDNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRLGruppoDNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLGruppoDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiCorsiSAFNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCorsiSAFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiCorsiSAFNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiCorsiSAFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRELNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRELColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRELNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRELColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiOCCNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiOCCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiOCCNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiOCCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAbilitantiRLNonCaratterizzantiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLNonCaratterizzantiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAbilitantiRLNonCaratterizzantiNull()
            Me(Me.tableDatiEcConteggiAnnuali.ConteggioCreditiAbilitantiRLNonCaratterizzantiColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class DatiEcVerificheRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcVerifiche As DatiEcVerificheDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcVerifiche = CType(Me.Table,DatiEcVerificheDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDEC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.IDECColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDEC' in table 'DatiEcVerifiche' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.IDECColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDPersona' in table 'DatiEcVerifiche' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.IDPersonaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Periodo() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.PeriodoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Periodo' in table 'DatiEcVerifiche' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.PeriodoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DescEsentato() As String
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.DescEsentatoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DescEsentato' in table 'DatiEcVerifiche' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.DescEsentatoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiTotali() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiTotaliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiTotali' in table 'DatiEcVerifiche' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiTotaliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiComputabili() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiComputabiliColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiComputabili' in table 'DatiEcVerifiche' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiComputabiliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiCertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiCertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiCertificati' in table 'DatiEcVerifiche' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiCertificatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiAutocertificati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiAutocertificatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiAutocertificati' in table 'DatiEcVerifiche' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiAutocertificatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiObbligatori' in table 'DatiEcVerifiche' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiEsentati() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiEsentati' in table 'DatiEcVerifiche' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgCreditiComputabiliOk() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.flgCreditiComputabiliOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgCreditiComputabiliOk' in table 'DatiEcVerifiche' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.flgCreditiComputabiliOkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgCreditiObbligatoriOk() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.flgCreditiObbligatoriOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgCreditiObbligatoriOk' in table 'DatiEcVerifiche' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.flgCreditiObbligatoriOkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgPeriodoOk() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.flgPeriodoOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgPeriodoOk' in table 'DatiEcVerifiche' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.flgPeriodoOkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgVerificaComplessivaOk() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.flgVerificaComplessivaOkColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgVerificaComplessivaOk' in table 'DatiEcVerifiche' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.flgVerificaComplessivaOkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ConteggioCreditiEsentatiObbligatori() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiObbligatoriColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ConteggioCreditiEsentatiObbligatori' in table 'DatiEcVerifiche'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiObbligatoriColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDECNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.IDECColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDECNull()
            Me(Me.tableDatiEcVerifiche.IDECColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.IDPersonaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tableDatiEcVerifiche.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPeriodoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.PeriodoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPeriodoNull()
            Me(Me.tableDatiEcVerifiche.PeriodoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDescEsentatoNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.DescEsentatoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDescEsentatoNull()
            Me(Me.tableDatiEcVerifiche.DescEsentatoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiTotaliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiTotaliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiTotaliNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiTotaliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiComputabiliNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiComputabiliColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiComputabiliNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiComputabiliColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiCertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiCertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiCertificatiNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiCertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiAutocertificatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiAutocertificatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiAutocertificatiNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiAutocertificatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiObbligatoriNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiEsentatiNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiEsentatiNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgCreditiComputabiliOkNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.flgCreditiComputabiliOkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgCreditiComputabiliOkNull()
            Me(Me.tableDatiEcVerifiche.flgCreditiComputabiliOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgCreditiObbligatoriOkNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.flgCreditiObbligatoriOkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgCreditiObbligatoriOkNull()
            Me(Me.tableDatiEcVerifiche.flgCreditiObbligatoriOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgPeriodoOkNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.flgPeriodoOkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgPeriodoOkNull()
            Me(Me.tableDatiEcVerifiche.flgPeriodoOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsflgVerificaComplessivaOkNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.flgVerificaComplessivaOkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetflgVerificaComplessivaOkNull()
            Me(Me.tableDatiEcVerifiche.flgVerificaComplessivaOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsConteggioCreditiEsentatiObbligatoriNull() As Boolean
            Return Me.IsNull(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiObbligatoriColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetConteggioCreditiEsentatiObbligatoriNull()
            Me(Me.tableDatiEcVerifiche.ConteggioCreditiEsentatiObbligatoriColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DatiEcDettaglioCreditiAnnullatiRow
        Inherits Global.System.Data.DataRow
        
        Private tableDatiEcDettaglioCreditiAnnullati As DatiEcDettaglioCreditiAnnullatiDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDatiEcDettaglioCreditiAnnullati = CType(Me.Table,DatiEcDettaglioCreditiAnnullatiDataTable)
        End Sub
        
    End Class
    
End Class
