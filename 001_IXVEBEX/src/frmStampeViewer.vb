Option Strict On
Option Explicit On

Public Class frmStampeViewer

#Region "Property"
    ''' <summary>
    ''' Stays False unless the print button is clicked, so after the form closes a caller can read
    ''' Stampa to tell a print request from a plain close.
    ''' </summary>
    Private mStampa As Boolean = False
    Public ReadOnly Property Stampa() As Boolean
        Get
            Return mStampa
        End Get
    End Property

    ''' <summary>
    ''' Wraps the viewer's ReportSource; the getter casts it back to ReportDocument, so the source
    ''' must be a ReportDocument or Nothing.
    ''' </summary>
    Public Property CrystalReportDocument() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            Return CType(Me.crv.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
        End Get
        Set(ByVal Value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            Me.crv.ReportSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the Closing handler checks this field: when it is set, closing also tears down the
    ''' shown report and clears this DataSet.
    ''' </summary>
    Private p_ReportDataSource As System.Data.DataSet

    Public Property ReportDataSource() As System.Data.DataSet
        Get
            Return p_ReportDataSource
        End Get
        Set(ByVal Value As System.Data.DataSet)
            p_ReportDataSource = Value
        End Set
    End Property


#End Region


#Region "Event"

    Private Sub CrystalReportViewer1_HandleException(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs) Handles crv.HandleException
        ' The viewer's UserData is optional, so its type name and text are added to the log only
        ' when it exists.
        If IsNothing(e.UserData) Then
            ErrorLog.Log("Crystal Report Viewer Error!", e.Exception, False, "e.UserData = (nothing)", True, True, False)
        ElseIf Not IsNothing(e.UserData.GetType) Then
            ErrorLog.Log("Crystal Report Viewer Error!", e.Exception, False, "e.UserData.GetType.Name = " & e.UserData.GetType.Name & "  e.UserData.ToString = " & e.UserData.ToString, True, True, False)
        Else
            ErrorLog.Log("Crystal Report Viewer Error!", e.Exception, False, "e.UserData.GetType = (nothing)  e.UserData.ToString = " & e.UserData.ToString, True, True, False)
        End If
    End Sub

    Private Sub frmStampeViewer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F11 switches between Maximized and Normal; a minimized window is brought back to Normal.
        If e.KeyCode = Keys.F11 Then
            Select Case Me.WindowState
                Case FormWindowState.Maximized
                    Me.WindowState = FormWindowState.Normal
                Case FormWindowState.Normal
                    Me.WindowState = FormWindowState.Maximized
                Case FormWindowState.Minimized
                    Me.WindowState = FormWindowState.Normal
            End Select
        End If
    End Sub

    Private Sub frmStampeViewer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not IsNothing(p_ReportDataSource) Then
            ' Cleanup runs only when a data source was assigned, and it expects ReportSource to
            ' hold the ReportDocument.
            Dim vReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument = CType(Me.crv.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)

            ' The viewer is detached first, so it no longer points at the report when the report
            ' is disposed.
            Me.crv.ReportSource = Nothing

            vReportDocument.SetDataSource(CType(Nothing, System.Data.DataSet))
            vReportDocument.Dispose()
            p_ReportDataSource.Clear()
            p_ReportDataSource = Nothing
        End If
    End Sub

    Private Sub btnStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStampa.Click
        Try
            ' The flag is set before Close, so it is already True while Closing runs and when the
            ' caller reads Stampa.
            mStampa = True

            Me.Close()

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

#End Region

End Class
