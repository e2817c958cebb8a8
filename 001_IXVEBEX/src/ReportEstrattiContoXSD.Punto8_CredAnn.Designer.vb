Option Strict Off
Option Explicit On

Partial Public Class ReportEstrattiContoXSD
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class Punto8_CredAnnDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event Punto8_CredAnnRowDeleted As Punto8_CredAnnRowChangeEventHandler
        
        Public Event Punto8_CredAnnRowDeleting As Punto8_CredAnnRowChangeEventHandler
        
        Public Overloads Sub AddPunto8_CredAnnRow(ByVal row As Punto8_CredAnnRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPunto8_CredAnnRow( _
                    ByVal IDPersona As Integer,  _
                    ByVal IDEvFormParticolare As Byte,  _
                    ByVal NomeAnnullamento As String,  _
                    ByVal TipoEdizione As String,  _
                    ByVal DescEvFormPart As String,  _
                    ByVal TitoloEdizione As String,  _
                    ByVal NumCrediti As Integer,  _
                    ByVal DataEvento As Date,  _
                    ByVal flgCreditiSpecifici As Boolean,  _
                    ByVal Nome As String,  _
                    ByVal ComuneOrdine As String,  _
                    ByVal AttPartCitta As String,  _
                    ByVal AttPartTipoIncaricoContratto As String,  _
                    ByVal AttPartSedeUnivIstTecnico As String,  _
                    ByVal AttPartCommissioneOrganismo As String,  _
                    ByVal AttPartDataRiunione As String,  _
                    ByVal AttPartTitoloPubblicazione As String,  _
                    ByVal AttPartEditore As String,  _
                    ByVal AttPartNumCart1500Battute As Integer,  _
                    ByVal AttPartNomeRivista As String,  _
                    ByVal AttPartNomeCuratore As String,  _
                    ByVal AttPartAnnoPubblicazione As Integer,  _
                    ByVal AttPartEsameSostenuto As String,  _
                    ByVal AttPartCFUConseguiti As Integer,  _
                    ByVal AttPartCorsoUniversitario As String,  _
                    ByVal NomeEnte As String,  _
                    ByVal CodTipoOrdine As String) As Punto8_CredAnnRow
            Dim rowPunto8_CredAnnRow As Punto8_CredAnnRow = CType(Me.NewRow,Punto8_CredAnnRow)
            rowPunto8_CredAnnRow.ItemArray = New Object() {IDPersona, IDEvFormParticolare, NomeAnnullamento, TipoEdizione, DescEvFormPart, TitoloEdizione, NumCrediti, DataEvento, flgCreditiSpecifici, Nome, ComuneOrdine, AttPartCitta, AttPartTipoIncaricoContratto, AttPartSedeUnivIstTecnico, AttPartCommissioneOrganismo, AttPartDataRiunione, AttPartTitoloPubblicazione, AttPartEditore, AttPartNumCart1500Battute, AttPartNomeRivista, AttPartNomeCuratore, AttPartAnnoPubblicazione, AttPartEsameSostenuto, AttPartCFUConseguiti, AttPartCorsoUniversitario, NomeEnte, CodTipoOrdine}
            Me.Rows.Add(rowPunto8_CredAnnRow)
            Return rowPunto8_CredAnnRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Punto8_CredAnnDataTable = CType(MyBase.Clone,Punto8_CredAnnDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Punto8_CredAnnDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnIDPersona = MyBase.Columns("IDPersona")
            Me.columnIDEvFormParticolare = MyBase.Columns("IDEvFormParticolare")
            Me.columnNomeAnnullamento = MyBase.Columns("NomeAnnullamento")
            Me.columnTipoEdizione = MyBase.Columns("TipoEdizione")
            Me.columnDescEvFormPart = MyBase.Columns("DescEvFormPart")
            Me.columnTitoloEdizione = MyBase.Columns("TitoloEdizione")
            Me.columnNumCrediti = MyBase.Columns("NumCrediti")
            Me.columnDataEvento = MyBase.Columns("DataEvento")
            Me.columnflgCreditiSpecifici = MyBase.Columns("flgCreditiSpecifici")
            Me.columnNome = MyBase.Columns("Nome")
            Me.columnComuneOrdine = MyBase.Columns("ComuneOrdine")
            Me.columnAttPartCitta = MyBase.Columns("AttPartCitta")
            Me.columnAttPartTipoIncaricoContratto = MyBase.Columns("AttPartTipoIncaricoContratto")
            Me.columnAttPartSedeUnivIstTecnico = MyBase.Columns("AttPartSedeUnivIstTecnico")
            Me.columnAttPartCommissioneOrganismo = MyBase.Columns("AttPartCommissioneOrganismo")
            Me.columnAttPartDataRiunione = MyBase.Columns("AttPartDataRiunione")
            Me.columnAttPartTitoloPubblicazione = MyBase.Columns("AttPartTitoloPubblicazione")
            Me.columnAttPartEditore = MyBase.Columns("AttPartEditore")
            Me.columnAttPartNumCart1500Battute = MyBase.Columns("AttPartNumCart1500Battute")
            Me.columnAttPartNomeRivista = MyBase.Columns("AttPartNomeRivista")
            Me.columnAttPartNomeCuratore = MyBase.Columns("AttPartNomeCuratore")
            Me.columnAttPartAnnoPubblicazione = MyBase.Columns("AttPartAnnoPubblicazione")
            Me.columnAttPartEsameSostenuto = MyBase.Columns("AttPartEsameSostenuto")
            Me.columnAttPartCFUConseguiti = MyBase.Columns("AttPartCFUConseguiti")
            Me.columnAttPartCorsoUniversitario = MyBase.Columns("AttPartCorsoUniversitario")
            Me.columnNomeEnte = MyBase.Columns("NomeEnte")
            Me.columnCodTipoOrdine = MyBase.Columns("CodTipoOrdine")
        End Sub
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnIDEvFormParticolare = New Global.System.Data.DataColumn("IDEvFormParticolare", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEvFormParticolare)
            Me.columnNomeAnnullamento = New Global.System.Data.DataColumn("NomeAnnullamento", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNomeAnnullamento)
            Me.columnTipoEdizione = New Global.System.Data.DataColumn("TipoEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoEdizione)
            Me.columnDescEvFormPart = New Global.System.Data.DataColumn("DescEvFormPart", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescEvFormPart)
            Me.columnTitoloEdizione = New Global.System.Data.DataColumn("TitoloEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloEdizione)
            Me.columnNumCrediti = New Global.System.Data.DataColumn("NumCrediti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCrediti)
            Me.columnDataEvento = New Global.System.Data.DataColumn("DataEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDataEvento)
            Me.columnflgCreditiSpecifici = New Global.System.Data.DataColumn("flgCreditiSpecifici", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflgCreditiSpecifici)
            Me.columnNome = New Global.System.Data.DataColumn("Nome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNome)
            Me.columnComuneOrdine = New Global.System.Data.DataColumn("ComuneOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComuneOrdine)
            Me.columnAttPartCitta = New Global.System.Data.DataColumn("AttPartCitta", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCitta)
            Me.columnAttPartTipoIncaricoContratto = New Global.System.Data.DataColumn("AttPartTipoIncaricoContratto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartTipoIncaricoContratto)
            Me.columnAttPartSedeUnivIstTecnico = New Global.System.Data.DataColumn("AttPartSedeUnivIstTecnico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartSedeUnivIstTecnico)
            Me.columnAttPartCommissioneOrganismo = New Global.System.Data.DataColumn("AttPartCommissioneOrganismo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCommissioneOrganismo)
            Me.columnAttPartDataRiunione = New Global.System.Data.DataColumn("AttPartDataRiunione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartDataRiunione)
            Me.columnAttPartTitoloPubblicazione = New Global.System.Data.DataColumn("AttPartTitoloPubblicazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartTitoloPubblicazione)
            Me.columnAttPartEditore = New Global.System.Data.DataColumn("AttPartEditore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartEditore)
            Me.columnAttPartNumCart1500Battute = New Global.System.Data.DataColumn("AttPartNumCart1500Battute", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartNumCart1500Battute)
            Me.columnAttPartNomeRivista = New Global.System.Data.DataColumn("AttPartNomeRivista", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartNomeRivista)
            Me.columnAttPartNomeCuratore = New Global.System.Data.DataColumn("AttPartNomeCuratore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartNomeCuratore)
            Me.columnAttPartAnnoPubblicazione = New Global.System.Data.DataColumn("AttPartAnnoPubblicazione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartAnnoPubblicazione)
            Me.columnAttPartEsameSostenuto = New Global.System.Data.DataColumn("AttPartEsameSostenuto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartEsameSostenuto)
            Me.columnAttPartCFUConseguiti = New Global.System.Data.DataColumn("AttPartCFUConseguiti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCFUConseguiti)
            Me.columnAttPartCorsoUniversitario = New Global.System.Data.DataColumn("AttPartCorsoUniversitario", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAttPartCorsoUniversitario)
            Me.columnNomeEnte = New Global.System.Data.DataColumn("NomeEnte", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNomeEnte)
            Me.columnCodTipoOrdine = New Global.System.Data.DataColumn("CodTipoOrdine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodTipoOrdine)
        End Sub
        
        Public Function NewPunto8_CredAnnRow() As Punto8_CredAnnRow
            Return CType(Me.NewRow,Punto8_CredAnnRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto8_CredAnnRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto8_CredAnnRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Punto8_CredAnnRowChangedEvent) Is Nothing) Then
                RaiseEvent Punto8_CredAnnRowChanged(Me, New Punto8_CredAnnRowChangeEvent(CType(e.Row,Punto8_CredAnnRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Punto8_CredAnnRowChangingEvent) Is Nothing) Then
                RaiseEvent Punto8_CredAnnRowChanging(Me, New Punto8_CredAnnRowChangeEvent(CType(e.Row,Punto8_CredAnnRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Punto8_CredAnnRowDeletedEvent) Is Nothing) Then
                RaiseEvent Punto8_CredAnnRowDeleted(Me, New Punto8_CredAnnRowChangeEvent(CType(e.Row,Punto8_CredAnnRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Punto8_CredAnnRowDeletingEvent) Is Nothing) Then
                RaiseEvent Punto8_CredAnnRowDeleting(Me, New Punto8_CredAnnRowChangeEvent(CType(e.Row,Punto8_CredAnnRow), e.Action))
            End If
        End Sub
        
        Public Sub RemovePunto8_CredAnnRow(ByVal row As Punto8_CredAnnRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto8_CredAnnRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto8_CredAnn As Punto8_CredAnnDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto8_CredAnn = CType(Me.Table,Punto8_CredAnnDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property IDEvFormParticolare() As Byte
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.IDEvFormParticolareColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.IDEvFormParticolareColumn) = value
            End Set
        End Property
        
        Public Property NomeAnnullamento() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.NomeAnnullamentoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.NomeAnnullamentoColumn) = value
            End Set
        End Property
        
        Public Property TipoEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.TipoEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.TipoEdizioneColumn) = value
            End Set
        End Property
        
        Public Property DescEvFormPart() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.DescEvFormPartColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.DescEvFormPartColumn) = value
            End Set
        End Property
        
        Public Property TitoloEdizione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.TitoloEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.TitoloEdizioneColumn) = value
            End Set
        End Property
        
        Public Property NumCrediti() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.NumCreditiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.NumCreditiColumn) = value
            End Set
        End Property
        
        Public Property DataEvento() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.DataEventoColumn) = value
            End Set
        End Property
        
        Public Property flgCreditiSpecifici() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.flgCreditiSpecificiColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.flgCreditiSpecificiColumn) = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.NomeColumn) = value
            End Set
        End Property
        
        Public Property ComuneOrdine() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.ComuneOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.ComuneOrdineColumn) = value
            End Set
        End Property
        
        Public Property AttPartCitta() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartCittaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartCittaColumn) = value
            End Set
        End Property
        
        Public Property AttPartTipoIncaricoContratto() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartTipoIncaricoContrattoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartTipoIncaricoContrattoColumn) = value
            End Set
        End Property
        
        Public Property AttPartSedeUnivIstTecnico() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartSedeUnivIstTecnicoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartSedeUnivIstTecnicoColumn) = value
            End Set
        End Property
        
        Public Property AttPartCommissioneOrganismo() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartCommissioneOrganismoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartCommissioneOrganismoColumn) = value
            End Set
        End Property
        
        Public Property AttPartDataRiunione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartDataRiunioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartDataRiunioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartTitoloPubblicazione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartTitoloPubblicazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartTitoloPubblicazioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartEditore() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartEditoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartEditoreColumn) = value
            End Set
        End Property
        
        Public Property AttPartNumCart1500Battute() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartNumCart1500BattuteColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartNumCart1500BattuteColumn) = value
            End Set
        End Property
        
        Public Property AttPartNomeRivista() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartNomeRivistaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartNomeRivistaColumn) = value
            End Set
        End Property
        
        Public Property AttPartNomeCuratore() As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartNomeCuratoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartNomeCuratoreColumn) = value
            End Set
        End Property
        
        Public Property AttPartAnnoPubblicazione() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto8_CredAnn.AttPartAnnoPubblicazioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto8_CredAnn.AttPartAnnoPubblicazioneColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
