' Stand-in for ADODB (ActiveX Data Objects): the members AdoUtils calls, on the Jet stand-in's OleDbConnection. A
' Recordset holds the rows its query returned; Filter takes ADO's criteria (a DataView row filter) and the cursor
' moves over the filtered rows.
Imports System.ComponentModel

Public Enum EditModeEnum
    adEditNone = 0
    adEditInProgress = 1
    adEditAdd = 2
End Enum

Public Class Connection
    Private ReadOnly inner As New OleDbConnection()

    Public Sub Open(ByVal ConnectionString As String)
        inner.ConnectionString = ConnectionString
        inner.Open()
    End Sub

    ''' <summary>Runs the SQL; a query gives its rows, any other statement sets RecordsAffected.</summary>
    Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing) As Recordset
        Using cmd As New OleDbCommand(CommandText, inner)
            Using reader = cmd.ExecuteReader(CommandBehavior.KeyInfo)
                Dim rows As New DataTable
                If reader.FieldCount > 0 Then rows.Load(reader)
                RecordsAffected = reader.RecordsAffected
                Return New Recordset(rows)
            End Using
        End Using
    End Function

    Public Sub Close()
        inner.Close()
    End Sub
End Class

Public Class Field
    Private ReadOnly row As DataRowView
    Private ReadOnly name As String

    Friend Sub New(ByVal row As DataRowView, ByVal name As String)
        Me.row = row
        Me.name = name
    End Sub

    Public Property Value As Object
        Get
            Return row(name)
        End Get
        Set(value As Object)
            row(name) = value
        End Set
    End Property
End Class

Public Class Fields
    Private ReadOnly rs As Recordset

    Friend Sub New(ByVal rs As Recordset)
        Me.rs = rs
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Return New Field(rs.Current, If(TypeOf Index Is String, CStr(Index), rs.View.Table.Columns(CInt(Index)).ColumnName))
        End Get
    End Property
End Class

Public Class Recordset
    Implements IListSource

    Friend ReadOnly View As DataView
    Private position As Integer
    Private added As DataRowView

    Friend Sub New(ByVal rows As DataTable)
        View = New DataView(rows)
    End Sub

    Friend ReadOnly Property Current As DataRowView
        Get
            If added IsNot Nothing Then Return added
            If BOF OrElse EOF Then Throw New InvalidOperationException("BOF or EOF is True, or the current record has been deleted.")
            Return View(position)
        End Get
    End Property

    Public ReadOnly Property BOF As Boolean
        Get
            Return position < 0 OrElse View.Count = 0
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return position >= View.Count
        End Get
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    ''' <summary>
    ''' Setting a Field's Value leaves this at adEditNone in this stub, unlike ADO, which reports
    ''' adEditInProgress.
    ''' </summary>
    Public ReadOnly Property EditMode As EditModeEnum
        Get
            Return If(added IsNot Nothing, EditModeEnum.adEditAdd, EditModeEnum.adEditNone)
        End Get
    End Property

    Public Property Filter As Object
        Get
            Return View.RowFilter
        End Get
        Set(value As Object)
            View.RowFilter = CStr(value)
            position = 0
        End Set
    End Property

    Public Sub MoveFirst()
        position = 0
    End Sub

    Public Sub Move(ByVal NumRecords As Integer)
        position = Math.Max(-1, Math.Min(View.Count, position + NumRecords))
    End Sub

    Public Sub AddNew()
        added = View.AddNew()
    End Sub

    ''' <summary>
    ''' This stub only discards a row from AddNew; edits to an existing row are already in the
    ''' DataView and stay, unlike ADO.
    ''' </summary>
    Public Sub CancelUpdate()
        If added IsNot Nothing Then added.CancelEdit()
        added = Nothing
    End Sub

    Public Sub Close()
        View.Table.Clear()
    End Sub

    Public ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
        Get
            Return False
        End Get
    End Property

    ''' <summary>The rows as a DataView: what OleDbDataAdapter.Fill(DataTable, recordset) copies.</summary>
    Public Function GetList() As IList Implements IListSource.GetList
        Return View
    End Function
End Class
