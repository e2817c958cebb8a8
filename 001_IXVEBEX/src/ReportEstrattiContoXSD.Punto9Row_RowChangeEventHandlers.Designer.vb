Option Strict Off
Option Explicit On

Partial Public Class ReportEstrattiContoXSD
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Punto9_VerificaVincoliAnniRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto9_VerificaVincoliAnni As Punto9_VerificaVincoliAnniDataTable
        
        Public Sub SetCrediti1MaterieObbligatorieNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.Crediti1MaterieObbligatorieColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCredMancantiRispettoAlVincoloSingoloAnnoInGeneraleNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlVincoloSingoloAnnoInGeneraleColumn)
        End Function
        
        Public Sub SetCredMancantiRispettoAlVincoloSingoloAnnoInGeneraleNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlVincoloSingoloAnnoInGeneraleColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCredMancantiRispettoAlTriennioInGeneraleNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlTriennioInGeneraleColumn)
        End Function
        
        Public Sub SetCredMancantiRispettoAlTriennioInGeneraleNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CredMancantiRispettoAlTriennioInGeneraleColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiComputabiliOkNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliOkColumn)
        End Function
        
        Public Sub SetCreditiComputabiliOkNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CreditiComputabiliOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCreditiObbligatoriOkNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.CreditiObbligatoriOkColumn)
        End Function
        
        Public Sub SetCreditiObbligatoriOkNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.CreditiObbligatoriOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsVincoloRigaOkNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.VincoloRigaOkColumn)
        End Function
        
        Public Sub SetVincoloRigaOkNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.VincoloRigaOkColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTriennioOkNull() As Boolean
            Return Me.IsNull(Me.tablePunto9_VerificaVincoliAnni.TriennioOkColumn)
        End Function
        
        Public Sub SetTriennioOkNull()
            Me(Me.tablePunto9_VerificaVincoliAnni.TriennioOkColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Punto9_VerificaVincoliAnniRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Punto9_VerificaVincoliAnniRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Punto9_VerificaVincoliAnniRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Punto9_VerificaVincoliAnniRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Public Delegate Sub L_EvFormParticolariRowChangeEventHandler(ByVal sender As Object, ByVal e As L_EvFormParticolariRowChangeEvent)
    
    Public Delegate Sub MasterTable_AnagraficheRowChangeEventHandler(ByVal sender As Object, ByVal e As MasterTable_AnagraficheRowChangeEvent)
    
    Public Delegate Sub Punto1_ListaRiassuntivaRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto1_ListaRiassuntivaRowChangeEvent)
    
    Public Delegate Sub Punto2_EsenzioniRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto2_EsenzioniRowChangeEvent)
    
    Public Delegate Sub Punto3_CredCertRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto3_CredCertRowChangeEvent)
    
    Public Delegate Sub Punto4_CredCertEvPartRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto4_CredCertEvPartRowChangeEvent)
    
    Public Delegate Sub Punto5_CredAutocertRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto5_CredAutocertRowChangeEvent)
    
    Public Delegate Sub Punto6_CredAutocertEvPartRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto6_CredAutocertEvPartRowChangeEvent)
    
    Public Delegate Sub Punto7_CredMasterRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto7_CredMasterRowChangeEvent)
    
    Public Delegate Sub Punto8_CredAnnRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto8_CredAnnRowChangeEvent)
    
    Public Delegate Sub Punto9_VerificaVincoliAnniRowChangeEventHandler(ByVal sender As Object, ByVal e As Punto9_VerificaVincoliAnniRowChangeEvent)
End Class
