' Stands in for Crystal Reports' CrystalDecisions.Windows.Forms viewer: instead of rendering a layout it
' shows the report's data, one tab with a read-only grid per table of its data source.
Imports CrystalDecisions.CrystalReports.Engine
Imports SWF = System.Windows.Forms

Namespace Windows.Forms

    Public Delegate Sub ExceptionEventHandler(ByVal source As Object, ByVal e As ExceptionEventArgs)

    Public Class ExceptionEventArgs
        Inherits EventArgs

        Public Sub New(ByVal ex As Exception, ByVal userData As Object)
            Me.Exception = ex
            Me.UserData = userData
        End Sub

        Public ReadOnly Property Exception As Exception
        ''' <summary>The report being shown when the error happened.</summary>
        Public ReadOnly Property UserData As Object
    End Class

    Public Class CrystalReportViewer
        Inherits SWF.Control

        Private ReadOnly tabs As New SWF.TabControl With {.Dock = SWF.DockStyle.Fill}
        Private p_ReportSource As ReportDocument
        Private p_BorderStyle As SWF.BorderStyle = SWF.BorderStyle.None

        Public Event HandleException As ExceptionEventHandler

        ''' <summary>
        ''' Both are only stored; nothing here uses them.
        ''' </summary>
        Public Property ActiveViewIndex As Integer
        Public Property ShowGroupTreeButton As Boolean

        Public Sub New()
            Controls.Add(tabs)
        End Sub

        Public Property BorderStyle As SWF.BorderStyle
            Get
                Return p_BorderStyle
            End Get
            Set(ByVal value As SWF.BorderStyle)
                p_BorderStyle = value
                For Each g As SWF.DataGridView In Grids()
                    g.BorderStyle = value
                Next
            End Set
        End Property

        ''' <summary>
        ''' Takes only a ReportDocument, where Crystal Reports' viewer accepts any object, such as a
        ''' report document or a file path. Setting it rebuilds the tabs at once.
        ''' </summary>
        Public Property ReportSource As ReportDocument
            Get
                Return p_ReportSource
            End Get
            Set(ByVal value As ReportDocument)
                p_ReportSource = value
                ShowReport()
            End Set
        End Property

        Private Function Grids() As IEnumerable(Of SWF.DataGridView)
            Return tabs.TabPages.Cast(Of SWF.TabPage).Select(Function(p) CType(p.Controls(0), SWF.DataGridView))
        End Function

        Private Sub ShowReport()
            Try
                tabs.TabPages.Clear()
                If p_ReportSource Is Nothing OrElse p_ReportSource.DataSource Is Nothing Then Return
                For Each dt As DataTable In p_ReportSource.DataSource.Tables
                    Dim grid As New SWF.DataGridView With {.Dock = SWF.DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                            .AllowUserToDeleteRows = False, .BorderStyle = p_BorderStyle, .DataSource = dt}
                    Dim page As New SWF.TabPage(dt.TableName)
                    page.Controls.Add(grid)
                    tabs.TabPages.Add(page)
                Next
            Catch ex As Exception
                RaiseEvent HandleException(Me, New ExceptionEventArgs(ex, p_ReportSource))
            End Try
        End Sub
    End Class

End Namespace
