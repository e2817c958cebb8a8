Option Strict Off
Option Explicit On

Partial Public Class ReportEstrattiContoXSD
    Inherits Global.System.Data.DataSet
    
    Partial Public Class MasterTable_AnagraficheDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDPersona As Global.System.Data.DataColumn
        
        Private columnAppellativo As Global.System.Data.DataColumn
        
        Private columnAppellativoEsteso As Global.System.Data.DataColumn
        
        Private columnTitoloOn As Global.System.Data.DataColumn
        
        Private columnTitoloOnEsteso As Global.System.Data.DataColumn
        
        Private columnCognome As Global.System.Data.DataColumn
        
        Private columnNome As Global.System.Data.DataColumn
        
        Private columnDataNascita As Global.System.Data.DataColumn
        
        Private columnCodiceFiscale As Global.System.Data.DataColumn
        
        Private columnSesso As Global.System.Data.DataColumn
        
        Private columnIscrittoOrdineDi As Global.System.Data.DataColumn
        
        Private columnPresso As Global.System.Data.DataColumn
        
        Private columnIndirizzo As Global.System.Data.DataColumn
        
        Private columnComune As Global.System.Data.DataColumn
        
        Private columnLocalita As Global.System.Data.DataColumn
        
        Private columnProv As Global.System.Data.DataColumn
        
        Private columnCAP As Global.System.Data.DataColumn
        
        Private columnCodStato As Global.System.Data.DataColumn
        
        Private columnNazione As Global.System.Data.DataColumn
        
        Private columnIndComplML As Global.System.Data.DataColumn
        
        Private columnIndComplSL As Global.System.Data.DataColumn
        
        Private columnNessunAccreditoAnnullato As Global.System.Data.DataColumn
        
        Public Event MasterTable_AnagraficheRowChanged As MasterTable_AnagraficheRowChangeEventHandler
        
        Public Event MasterTable_AnagraficheRowChanging As MasterTable_AnagraficheRowChangeEventHandler
        
        Public Event MasterTable_AnagraficheRowDeleted As MasterTable_AnagraficheRowChangeEventHandler
        
        Public Event MasterTable_AnagraficheRowDeleting As MasterTable_AnagraficheRowChangeEventHandler
        
        Private Sub InitClass()
            Me.columnIDPersona = New Global.System.Data.DataColumn("IDPersona", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPersona)
            Me.columnAppellativo = New Global.System.Data.DataColumn("Appellativo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppellativo)
            Me.columnAppellativoEsteso = New Global.System.Data.DataColumn("AppellativoEsteso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppellativoEsteso)
            Me.columnTitoloOn = New Global.System.Data.DataColumn("TitoloOn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloOn)
            Me.columnTitoloOnEsteso = New Global.System.Data.DataColumn("TitoloOnEsteso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitoloOnEsteso)
            Me.columnCognome = New Global.System.Data.DataColumn("Cognome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCognome)
            Me.columnNome = New Global.System.Data.DataColumn("Nome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNome)
            Me.columnDataNascita = New Global.System.Data.DataColumn("DataNascita", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDataNascita)
            Me.columnCodiceFiscale = New Global.System.Data.DataColumn("CodiceFiscale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodiceFiscale)
            Me.columnSesso = New Global.System.Data.DataColumn("Sesso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSesso)
            Me.columnIscrittoOrdineDi = New Global.System.Data.DataColumn("IscrittoOrdineDi", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIscrittoOrdineDi)
            Me.columnPresso = New Global.System.Data.DataColumn("Presso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPresso)
            Me.columnIndirizzo = New Global.System.Data.DataColumn("Indirizzo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndirizzo)
            Me.columnComune = New Global.System.Data.DataColumn("Comune", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComune)
            Me.columnLocalita = New Global.System.Data.DataColumn("Localita", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocalita)
            Me.columnProv = New Global.System.Data.DataColumn("Prov", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProv)
            Me.columnCAP = New Global.System.Data.DataColumn("CAP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCAP)
            Me.columnCodStato = New Global.System.Data.DataColumn("CodStato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodStato)
            Me.columnNazione = New Global.System.Data.DataColumn("Nazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNazione)
            Me.columnIndComplML = New Global.System.Data.DataColumn("IndComplML", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndComplML)
            Me.columnIndComplSL = New Global.System.Data.DataColumn("IndComplSL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndComplSL)
            Me.columnNessunAccreditoAnnullato = New Global.System.Data.DataColumn("NessunAccreditoAnnullato", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNessunAccreditoAnnullato)
            Me.columnIndComplML.ReadOnly = true
            Me.columnIndComplSL.ReadOnly = true
            Me.columnNessunAccreditoAnnullato.ReadOnly = true
        End Sub
        
        Public Function NewMasterTable_AnagraficheRow() As MasterTable_AnagraficheRow
            Return CType(Me.NewRow,MasterTable_AnagraficheRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MasterTable_AnagraficheRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MasterTable_AnagraficheRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.MasterTable_AnagraficheRowChangedEvent) Is Nothing) Then
                RaiseEvent MasterTable_AnagraficheRowChanged(Me, New MasterTable_AnagraficheRowChangeEvent(CType(e.Row,MasterTable_AnagraficheRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.MasterTable_AnagraficheRowChangingEvent) Is Nothing) Then
                RaiseEvent MasterTable_AnagraficheRowChanging(Me, New MasterTable_AnagraficheRowChangeEvent(CType(e.Row,MasterTable_AnagraficheRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.MasterTable_AnagraficheRowDeletedEvent) Is Nothing) Then
                RaiseEvent MasterTable_AnagraficheRowDeleted(Me, New MasterTable_AnagraficheRowChangeEvent(CType(e.Row,MasterTable_AnagraficheRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MasterTable_AnagraficheRowDeletingEvent) Is Nothing) Then
                RaiseEvent MasterTable_AnagraficheRowDeleting(Me, New MasterTable_AnagraficheRowChangeEvent(CType(e.Row,MasterTable_AnagraficheRow), e.Action))
            End If
        End Sub
        
        Public Sub RemoveMasterTable_AnagraficheRow(ByVal row As MasterTable_AnagraficheRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class MasterTable_AnagraficheRow
        Inherits Global.System.Data.DataRow
        
        Private tableMasterTable_Anagrafiche As MasterTable_AnagraficheDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMasterTable_Anagrafiche = CType(Me.Table,MasterTable_AnagraficheDataTable)
        End Sub
        
        Public Property IDPersona() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.IDPersonaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.IDPersonaColumn) = value
            End Set
        End Property
        
        Public Property Appellativo() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.AppellativoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.AppellativoColumn) = value
            End Set
        End Property
        
        Public Property AppellativoEsteso() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.AppellativoEstesoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.AppellativoEstesoColumn) = value
            End Set
        End Property
        
        Public Property TitoloOn() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.TitoloOnColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.TitoloOnColumn) = value
            End Set
        End Property
        
        Public Property TitoloOnEsteso() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.TitoloOnEstesoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.TitoloOnEstesoColumn) = value
            End Set
        End Property
        
        Public Property Cognome() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.CognomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.CognomeColumn) = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.NomeColumn) = value
            End Set
        End Property
        
        Public Property DataNascita() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.DataNascitaColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.DataNascitaColumn) = value
            End Set
        End Property
        
        Public Property CodiceFiscale() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.CodiceFiscaleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.CodiceFiscaleColumn) = value
            End Set
        End Property
        
        Public Property Sesso() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.SessoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.SessoColumn) = value
            End Set
        End Property
        
        Public Property IscrittoOrdineDi() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.IscrittoOrdineDiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.IscrittoOrdineDiColumn) = value
            End Set
        End Property
        
        Public Property Presso() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.PressoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.PressoColumn) = value
            End Set
        End Property
        
        Public Property Indirizzo() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.IndirizzoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.IndirizzoColumn) = value
            End Set
        End Property
        
        Public Property Comune() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.ComuneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.ComuneColumn) = value
            End Set
        End Property
        
        Public Property Localita() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.LocalitaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.LocalitaColumn) = value
            End Set
        End Property
        
        Public Property Prov() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.ProvColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.ProvColumn) = value
            End Set
        End Property
        
        Public Property CAP() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.CAPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.CAPColumn) = value
            End Set
        End Property
        
        Public Property CodStato() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.CodStatoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.CodStatoColumn) = value
            End Set
        End Property
        
        Public Property Nazione() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.NazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.NazioneColumn) = value
            End Set
        End Property
        
        Public Property IndComplML() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.IndComplMLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.IndComplMLColumn) = value
            End Set
        End Property
        
        Public Property IndComplSL() As String
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.IndComplSLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.IndComplSLColumn) = value
            End Set
        End Property
        
        Public Property NessunAccreditoAnnullato() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMasterTable_Anagrafiche.NessunAccreditoAnnullatoColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Impossibile ottenere un valore perché è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMasterTable_Anagrafiche.NessunAccreditoAnnullatoColumn) = value
            End Set
        End Property
        
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.IDPersonaColumn)
        End Function
        
        Public Sub SetIDPersonaNull()
            Me(Me.tableMasterTable_Anagrafiche.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAppellativoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.AppellativoColumn)
        End Function
        
        Public Sub SetAppellativoNull()
            Me(Me.tableMasterTable_Anagrafiche.AppellativoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAppellativoEstesoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.AppellativoEstesoColumn)
        End Function
        
        Public Sub SetAppellativoEstesoNull()
            Me(Me.tableMasterTable_Anagrafiche.AppellativoEstesoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloOnNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.TitoloOnColumn)
        End Function
        
        Public Sub SetTitoloOnNull()
            Me(Me.tableMasterTable_Anagrafiche.TitoloOnColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsTitoloOnEstesoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.TitoloOnEstesoColumn)
        End Function
        
        Public Sub SetTitoloOnEstesoNull()
            Me(Me.tableMasterTable_Anagrafiche.TitoloOnEstesoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCognomeNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.CognomeColumn)
        End Function
        
        Public Sub SetCognomeNull()
            Me(Me.tableMasterTable_Anagrafiche.CognomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.NomeColumn)
        End Function
        
        Public Sub SetNomeNull()
            Me(Me.tableMasterTable_Anagrafiche.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDataNascitaNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.DataNascitaColumn)
        End Function
        
        Public Sub SetDataNascitaNull()
            Me(Me.tableMasterTable_Anagrafiche.DataNascitaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodiceFiscaleNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.CodiceFiscaleColumn)
        End Function
        
        Public Sub SetCodiceFiscaleNull()
            Me(Me.tableMasterTable_Anagrafiche.CodiceFiscaleColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSessoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.SessoColumn)
        End Function
        
        Public Sub SetSessoNull()
            Me(Me.tableMasterTable_Anagrafiche.SessoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIscrittoOrdineDiNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.IscrittoOrdineDiColumn)
        End Function
        
        Public Sub SetIscrittoOrdineDiNull()
            Me(Me.tableMasterTable_Anagrafiche.IscrittoOrdineDiColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPressoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.PressoColumn)
        End Function
        
        Public Sub SetPressoNull()
            Me(Me.tableMasterTable_Anagrafiche.PressoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIndirizzoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.IndirizzoColumn)
        End Function
        
        Public Sub SetIndirizzoNull()
            Me(Me.tableMasterTable_Anagrafiche.IndirizzoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsComuneNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.ComuneColumn)
        End Function
        
        Public Sub SetComuneNull()
            Me(Me.tableMasterTable_Anagrafiche.ComuneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsLocalitaNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.LocalitaColumn)
        End Function
        
        Public Sub SetLocalitaNull()
            Me(Me.tableMasterTable_Anagrafiche.LocalitaColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsProvNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.ProvColumn)
        End Function
        
        Public Sub SetProvNull()
            Me(Me.tableMasterTable_Anagrafiche.ProvColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCAPNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.CAPColumn)
        End Function
        
        Public Sub SetCAPNull()
            Me(Me.tableMasterTable_Anagrafiche.CAPColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCodStatoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.CodStatoColumn)
        End Function
        
        Public Sub SetCodStatoNull()
            Me(Me.tableMasterTable_Anagrafiche.CodStatoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNazioneNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.NazioneColumn)
        End Function
        
        Public Sub SetNazioneNull()
            Me(Me.tableMasterTable_Anagrafiche.NazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIndComplMLNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.IndComplMLColumn)
        End Function
        
        Public Sub SetIndComplMLNull()
            Me(Me.tableMasterTable_Anagrafiche.IndComplMLColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIndComplSLNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.IndComplSLColumn)
        End Function
        
        Public Sub SetIndComplSLNull()
            Me(Me.tableMasterTable_Anagrafiche.IndComplSLColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNessunAccreditoAnnullatoNull() As Boolean
            Return Me.IsNull(Me.tableMasterTable_Anagrafiche.NessunAccreditoAnnullatoColumn)
        End Function
        
        Public Sub SetNessunAccreditoAnnullatoNull()
            Me(Me.tableMasterTable_Anagrafiche.NessunAccreditoAnnullatoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class MasterTable_AnagraficheRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As MasterTable_AnagraficheRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As MasterTable_AnagraficheRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As MasterTable_AnagraficheRow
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
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class L_EvFormParticolariDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnIDEvFormParticolare As Global.System.Data.DataColumn
        
        Private columnDescrizione As Global.System.Data.DataColumn
        
        Private columnNumCrediti As Global.System.Data.DataColumn
        
        Private columnMaxCrediti As Global.System.Data.DataColumn
        
        Public Event L_EvFormParticolariRowChanged As L_EvFormParticolariRowChangeEventHandler
        
        Public Event L_EvFormParticolariRowChanging As L_EvFormParticolariRowChangeEventHandler
        
        Public Event L_EvFormParticolariRowDeleted As L_EvFormParticolariRowChangeEventHandler
        
        Public Event L_EvFormParticolariRowDeleting As L_EvFormParticolariRowChangeEventHandler
        
        Friend Sub New()
            MyBase.New("L_EvFormParticolari")
            Me.InitClass
        End Sub
        
    End Class
    
End Class
