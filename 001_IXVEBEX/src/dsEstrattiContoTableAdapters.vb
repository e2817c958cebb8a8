' Gives typed, named access to the columns of one row of the PersoneEC table in the
' dsEstrattiConto dataset, built on the untyped DataRow indexer. Each property getter reads its
' cell through the column object held by the owning table. It converts the boxed value with the
' Visual Basic runtime conversion and turns the InvalidCastException raised for a DBNull cell into
' a StrongTypingException that names the column and table. Setters write back through the same
' indexer. The IsXxxNull and SetXxxNull pairs test for and store a database null, so a column that
' may be empty should be tested before its typed getter is read.
Option Strict Off
Option Explicit On

Partial Public Class dsEstrattiConto
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PersoneECRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Columns are reached through the table's DataColumn objects rather than by name string or
        ''' ordinal, so each read is a direct column lookup and does not depend on column order.
        ''' DebuggerNonUserCode makes the debugger step over these accessors by default.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Appellativo() As String
            Get
                ' Only the conversion is guarded. An exception raised by the indexer itself is not
                ' caught here and reaches the caller unchanged, for example
                ' DeletedRowInaccessibleException when the row was deleted and changes are not yet
                ' accepted.
                Try 
                    ' For a DBNull cell, CType to String fails with InvalidCastException rather
                    ' than returning Nothing or an empty string. A string cell comes back as the
                    ' same text.
                    Return CType(Me(Me.tablePersoneEC.AppellativoColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' The caught InvalidCastException becomes the InnerException, so the details
                    ' of the failed conversion stay available to whoever handles the
                    ' StrongTypingException.
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Appellativo' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning through the indexer lets the column validate and convert the value,
                ' for example against its MaxLength for text, and raises ColumnChanging and
                ' ColumnChanged. An Unchanged row outside BeginEdit becomes Modified.
                Me(Me.tablePersoneEC.AppellativoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' For a row created with NewRow and no default value on this column, the cell holds
        ''' DBNull. Reading Nome then throws StrongTypingException, while IsNomeNull returns True,
        ''' which makes it the check to make first.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Nome() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.NomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Nome' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning an empty string stores an empty string, which IsNomeNull reports as
                ' not null. Only SetNomeNull puts DBNull back into the cell.
                Me(Me.tablePersoneEC.NomeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nome and Cognome are separate cells, so either can be DBNull on its own, and each needs
        ''' its own null check before its getter is read.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Cognome() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.CognomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cognome' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.CognomeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type, so unlike the String properties there is no Nothing to hand back
        ''' for an empty cell. The getter either yields a Date or throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DataNascita() As Date
            Get
                Try 
                    ' A boxed DateTime is unboxed directly. Because the runtime conversion from
                    ' Object is used, a string holding a date would also be parsed, using the
                    ' current culture.
                    Return CType(Me(Me.tablePersoneEC.DataNascitaColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DataNascita' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning Nothing to this Date property stores the default Date value rather
                ' than DBNull. Clearing the cell needs SetDataNascitaNull.
                Me(Me.tablePersoneEC.DataNascitaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored text as it stands, with no trimming or case change.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Sesso() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.SessoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Sesso' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.SessoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' No format or length check happens in this accessor. The only limit applied on write is
        ''' whatever MaxLength the column itself enforces.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodiceFiscale() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.CodiceFiscaleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodiceFiscale' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.CodiceFiscaleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same read and write pattern. A DBNull cell here throws on read, so
        ''' IsPressoNull must be checked first when the value is optional.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Presso() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.PressoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Presso' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.PressoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read and written independently of Comune, Localita, Prov and CAP. Nothing in this row
        ''' keeps those address cells consistent with one another.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Indirizzo() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.IndirizzoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Indirizzo' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.IndirizzoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter reads only this cell. An empty Comune does not fall back to Localita or any
        ''' other column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Comune() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.ComuneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Comune' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.ComuneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same conversion path as the other text columns. A DBNull cell raises
        ''' StrongTypingException, with the column named Localita in its message.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Localita() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.LocalitaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Localita' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.LocalitaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returned exactly as stored. No upper-casing or length limit is applied by this accessor.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Prov() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.ProvColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Prov' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.ProvColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as String, so a code with leading zeros survives the round trip. For example, a
        ''' stored value beginning with 0 is returned unchanged, where a numeric type would drop the
        ''' zero.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CAP() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.CAPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CAP' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.CAPColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text column read with the same DBNull-to-StrongTypingException conversion. The row
        ''' offers no separate null test for it, so DataRow.IsNull on the column can be used before
        ''' reading.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CodStato() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.CodStatoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodStato' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.CodStatoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of CodStato. Setting one does not update the other.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Nazione() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.NazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Nazione' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.NazioneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A boxed Boolean is returned directly. Under the runtime conversion, a numeric cell would
        ''' give False for 0 and True for any other number, for example 1 or 2.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgStampato() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.flgStampatoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgStampato' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.flgStampatoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DBNull flag does not read as False; it throws. Code that treats an unset flag as False
        ''' has to test the cell with IsNull before reading.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgPubblicato() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.flgPubblicatoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgPubblicato' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.flgPubblicatoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written values are stored as given. Setting True here does not change flgStampato or
        ''' flgPubblicato on the same row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property flgErrore() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.flgErroreColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'flgErrore' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.flgErroreColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returned as a 64-bit Long, so a narrower integer cell widens without loss: an Int32
        ''' value of 3 reads as 3. An increment such as Tentativi = Tentativi + 1 throws on a DBNull
        ''' cell before anything is written, so the cell needs a value first.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tentativi() As Long
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.TentativiColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tentativi' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.TentativiColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text column with the standard getter. A DBNull cell raises StrongTypingException naming
        ''' TitoloProfessionale.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TitoloProfessionale() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.TitoloProfessionaleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TitoloProfessionale' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.TitoloProfessionaleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed as String, so code that reads it compares text, not a flag or a number.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property over65ODCEC() As String
            Get
                Try 
                    Return CType(Me(Me.tablePersoneEC.over65ODCECColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'over65ODCEC' in table 'PersoneEC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePersoneEC.over65ODCECColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataRow.IsNull returns True only when the cell holds DBNull and never throws for an
        ''' empty cell. That makes it the read-safe way to probe a column before using a typed
        ''' getter.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDProcessoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.IDProcessoColumn)
        End Function
        
        ''' <summary>
        ''' Convert.DBNull is the same object as DBNull.Value. Writing it goes through the indexer,
        ''' so it raises the column-change events, and a column with AllowDBNull set to False
        ''' rejects it with NoNullAllowedException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDProcessoNull()
            Me(Me.tablePersoneEC.IDProcessoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Works with SetIDPersonaNull: after that call this returns True until some non-null value
        ''' is assigned to the column again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIDPersonaNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.IDPersonaColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in the same way SetIDProcessoNull does. The two identifier cells are
        ''' cleared independently.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIDPersonaNull()
            Me(Me.tablePersoneEC.IDPersonaColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Checks the row's default version. That is the proposed value while an edit is open and
        ''' the current value otherwise.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsArticoloTitoloCompletoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.ArticoloTitoloCompletoColumn)
        End Function
        
        ''' <summary>
        ''' Once the cell holds DBNull, IsArticoloTitoloCompletoNull returns True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetArticoloTitoloCompletoNull()
            Me(Me.tablePersoneEC.ArticoloTitoloCompletoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Independent of IsArticoloTitoloCompletoNull. One of the two cells can be DBNull while
        ''' the other holds a value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTitoloCompletoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.TitoloCompletoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTitoloCompletoNull()
            Me(Me.tablePersoneEC.TitoloCompletoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Tests only the NomeCompleto cell. It says nothing about whether Nome or Cognome are
        ''' null.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsNomeCompletoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.NomeCompletoColumn)
        End Function
        
        ''' <summary>
        ''' Clears only NomeCompleto. Nome and Cognome keep their values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetNomeCompletoNull()
            Me(Me.tablePersoneEC.NomeCompletoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Tests only IndirizzoCompleto. Indirizzo, Comune and the other address cells are not
        ''' consulted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIndirizzoCompletoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.IndirizzoCompletoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIndirizzoCompletoNull()
            Me(Me.tablePersoneEC.IndirizzoCompletoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True only for DBNull. An empty string in the cell counts as a value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEnteAppartenenzaNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.EnteAppartenenzaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEnteAppartenenzaNull()
            Me(Me.tablePersoneEC.EnteAppartenenzaColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' DataDa and DataA are separate cells tested independently, so a row can have one set
        ''' while the other is DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataDaNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.DataDaColumn)
        End Function
        
        ''' <summary>
        ''' Clears DataDa only. DataA is left as it was.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataDaNull()
            Me(Me.tablePersoneEC.DataDaColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same check as IsDataDaNull, applied to the DataA cell.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataANull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.DataAColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataANull()
            Me(Me.tablePersoneEC.DataAColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Tests the Titolo cell, which is distinct from TitoloCompleto and TitoloProfessionale.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTitoloNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.TitoloColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTitoloNull()
            Me(Me.tablePersoneEC.TitoloColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Checking this before reading Appellativo avoids the exception its getter raises on
        ''' DBNull, as in If Not row.IsAppellativoNull() Then text = row.Appellativo.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAppellativoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.AppellativoColumn)
        End Function
        
        ''' <summary>
        ''' Afterwards, Appellativo throws on read while IsAppellativoNull returns True. Assigning
        ''' any string, even an empty one, ends that state.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAppellativoNull()
            Me(Me.tablePersoneEC.AppellativoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsNomeNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.NomeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetNomeNull()
            Me(Me.tablePersoneEC.NomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Pairs with the Cognome getter, which throws exactly when this returns True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCognomeNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.CognomeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCognomeNull()
            Me(Me.tablePersoneEC.CognomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' For this row, this is how to detect an empty birth date, since the Date getter cannot
        ''' return Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDataNascitaNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.DataNascitaColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull. This is not the same as assigning Nothing through DataNascita, which
        ''' stores the default Date value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDataNascitaNull()
            Me(Me.tablePersoneEC.DataNascitaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSessoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.SessoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSessoNull()
            Me(Me.tablePersoneEC.SessoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' An empty string stored in the cell makes this return False, so blank and missing values
        ''' are told apart here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCodiceFiscaleNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.CodiceFiscaleColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCodiceFiscaleNull()
            Me(Me.tablePersoneEC.CodiceFiscaleColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPressoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.PressoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPressoNull()
            Me(Me.tablePersoneEC.PressoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIndirizzoNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.IndirizzoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIndirizzoNull()
            Me(Me.tablePersoneEC.IndirizzoColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Tests Comune alone. A row with Comune null can still have Localita set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsComuneNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.ComuneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetComuneNull()
            Me(Me.tablePersoneEC.ComuneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLocalitaNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.LocalitaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLocalitaNull()
            Me(Me.tablePersoneEC.LocalitaColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Reports DBNull only; a blank string in Prov is treated as present.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsProvNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.ProvColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetProvNull()
            Me(Me.tablePersoneEC.ProvColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Checks the row's default version, so during an open edit it reflects the value just
        ''' assigned rather than the one last accepted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCAPNull() As Boolean
            Return Me.IsNull(Me.tablePersoneEC.CAPColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull in CAP. The CAP getter then throws on read until a string is assigned
        ''' again.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCAPNull()
            Me(Me.tablePersoneEC.CAPColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
