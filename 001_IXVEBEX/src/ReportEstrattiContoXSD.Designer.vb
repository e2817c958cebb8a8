Partial Public Class ReportEstrattiContoXSD
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Punto4_CredCertEvPartDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnIDEvFormParticolare = New Global.System.Data.DataColumn("IDEvFormParticolare", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDEvFormParticolare)
            Me.columnTitoloEdizione = New Global.System.Data.DataColumn("TitoloEdizione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloEdizione)
            Me.columnNumCrediti = New Global.System.Data.DataColumn("NumCrediti", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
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
        
        Public Function NewPunto4_CredCertEvPartRow() As Punto4_CredCertEvPartRow
            Return CType(Me.NewRow,Punto4_CredCertEvPartRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Punto4_CredCertEvPartRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Punto4_CredCertEvPartRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Punto4_CredCertEvPartRowChanged(Me, New Punto4_CredCertEvPartRowChangeEvent(CType(e.Row,Punto4_CredCertEvPartRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Punto4_CredCertEvPartRowChanging(Me, New Punto4_CredCertEvPartRowChangeEvent(CType(e.Row,Punto4_CredCertEvPartRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Punto4_CredCertEvPartRowDeleted(Me, New Punto4_CredCertEvPartRowChangeEvent(CType(e.Row,Punto4_CredCertEvPartRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Punto4_CredCertEvPartRowDeleting(Me, New Punto4_CredCertEvPartRowChangeEvent(CType(e.Row,Punto4_CredCertEvPartRow), e.Action))
        End Sub
        
        Public Sub RemovePunto4_CredCertEvPartRow(ByVal row As Punto4_CredCertEvPartRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Punto4_CredCertEvPartRow
        Inherits Global.System.Data.DataRow
        
        Private tablePunto4_CredCertEvPart As Punto4_CredCertEvPartDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePunto4_CredCertEvPart = CType(Me.Table,Punto4_CredCertEvPartDataTable)
        End Sub
        
        Public Property IDPersona As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property IDEvFormParticolare As Byte
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.IDEvFormParticolareColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.IDEvFormParticolareColumn) = value
            End Set
        End Property
        
        Public Property TitoloEdizione As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.TitoloEdizioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.TitoloEdizioneColumn) = value
            End Set
        End Property
        
        Public Property NumCrediti As Double
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.NumCreditiColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.NumCreditiColumn) = value
            End Set
        End Property
        
        Public Property DataEvento As Date
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.DataEventoColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.DataEventoColumn) = value
            End Set
        End Property
        
        Public Property flgCreditiSpecifici As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.flgCreditiSpecificiColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.flgCreditiSpecificiColumn) = value
            End Set
        End Property
        
        Public Property Nome As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.NomeColumn) = value
            End Set
        End Property
        
        Public Property ComuneOrdine As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.ComuneOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.ComuneOrdineColumn) = value
            End Set
        End Property
        
        Public Property AttPartCitta As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartCittaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartCittaColumn) = value
            End Set
        End Property
        
        Public Property AttPartTipoIncaricoContratto As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartTipoIncaricoContrattoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartTipoIncaricoContrattoColumn) = value
            End Set
        End Property
        
        Public Property AttPartSedeUnivIstTecnico As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartSedeUnivIstTecnicoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartSedeUnivIstTecnicoColumn) = value
            End Set
        End Property
        
        Public Property AttPartCommissioneOrganismo As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartCommissioneOrganismoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartCommissioneOrganismoColumn) = value
            End Set
        End Property
        
        Public Property AttPartDataRiunione As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartDataRiunioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartDataRiunioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartTitoloPubblicazione As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartTitoloPubblicazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartTitoloPubblicazioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartEditore As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartEditoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartEditoreColumn) = value
            End Set
        End Property
        
        Public Property AttPartNumCart1500Battute As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartNumCart1500BattuteColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartNumCart1500BattuteColumn) = value
            End Set
        End Property
        
        Public Property AttPartNomeRivista As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartNomeRivistaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartNomeRivistaColumn) = value
            End Set
        End Property
        
        Public Property AttPartNomeCuratore As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartNomeCuratoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartNomeCuratoreColumn) = value
            End Set
        End Property
        
        Public Property AttPartAnnoPubblicazione As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartAnnoPubblicazioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartAnnoPubblicazioneColumn) = value
            End Set
        End Property
        
        Public Property AttPartEsameSostenuto As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartEsameSostenutoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartEsameSostenutoColumn) = value
            End Set
        End Property
        
        Public Property AttPartCFUConseguiti As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartCFUConseguitiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartCFUConseguitiColumn) = value
            End Set
        End Property
        
        Public Property AttPartCorsoUniversitario As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.AttPartCorsoUniversitarioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.AttPartCorsoUniversitarioColumn) = value
            End Set
        End Property
        
        Public Property NomeEnte As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.NomeEnteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.NomeEnteColumn) = value
            End Set
        End Property
        
        Public Property CodTipoOrdine As String
            Get
                Try 
                    Return CType(Me(Me.tablePunto4_CredCertEvPart.CodTipoOrdineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePunto4_CredCertEvPart.CodTipoOrdineColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tablePunto4_CredCertEvPart.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIDEvFormParticolareNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.IDEvFormParticolareColumn)
        End Function
        
        Public Sub SetIDEvFormParticolareNull()
            Me(Me.tablePunto4_CredCertEvPart.IDEvFormParticolareColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloEdizioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.TitoloEdizioneColumn)
        End Function
        
        Public Sub SetTitoloEdizioneNull()
            Me(Me.tablePunto4_CredCertEvPart.TitoloEdizioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNumCreditiNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.NumCreditiColumn)
        End Function
        
        Public Sub SetNumCreditiNull()
            Me(Me.tablePunto4_CredCertEvPart.NumCreditiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDataEventoNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.DataEventoColumn)
        End Function
        
        Public Sub SetDataEventoNull()
            Me(Me.tablePunto4_CredCertEvPart.DataEventoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsflgCreditiSpecificiNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.flgCreditiSpecificiColumn)
        End Function
        
        Public Sub SetflgCreditiSpecificiNull()
            Me(Me.tablePunto4_CredCertEvPart.flgCreditiSpecificiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.NomeColumn)
        End Function
        
        Public Sub SetNomeNull()
            Me(Me.tablePunto4_CredCertEvPart.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsComuneOrdineNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.ComuneOrdineColumn)
        End Function
        
        Public Sub SetComuneOrdineNull()
            Me(Me.tablePunto4_CredCertEvPart.ComuneOrdineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCittaNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartCittaColumn)
        End Function
        
        Public Sub SetAttPartCittaNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartCittaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartTipoIncaricoContrattoNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartTipoIncaricoContrattoColumn)
        End Function
        
        Public Sub SetAttPartTipoIncaricoContrattoNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartTipoIncaricoContrattoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartSedeUnivIstTecnicoNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartSedeUnivIstTecnicoColumn)
        End Function
        
        Public Sub SetAttPartSedeUnivIstTecnicoNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartSedeUnivIstTecnicoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartCommissioneOrganismoNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartCommissioneOrganismoColumn)
        End Function
        
        Public Sub SetAttPartCommissioneOrganismoNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartCommissioneOrganismoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartDataRiunioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartDataRiunioneColumn)
        End Function
        
        Public Sub SetAttPartDataRiunioneNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartDataRiunioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartTitoloPubblicazioneNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartTitoloPubblicazioneColumn)
        End Function
        
        Public Sub SetAttPartTitoloPubblicazioneNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartTitoloPubblicazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartEditoreNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartEditoreColumn)
        End Function
        
        Public Sub SetAttPartEditoreNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartEditoreColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNumCart1500BattuteNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartNumCart1500BattuteColumn)
        End Function
        
        Public Sub SetAttPartNumCart1500BattuteNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartNumCart1500BattuteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNomeRivistaNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartNomeRivistaColumn)
        End Function
        
        Public Sub SetAttPartNomeRivistaNull()
            Me(Me.tablePunto4_CredCertEvPart.AttPartNomeRivistaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAttPartNomeCuratoreNull() As Boolean
            Return Me.IsNull(Me.tablePunto4_CredCertEvPart.AttPartNomeCuratoreColumn)
        End Function
        
    End Class
    
End Class
