''' <summary>
''' Typed wrapper over the statement layout of every order whose code does not start with COM-MI. ReportEstrattiContoPrint
''' and ReportEstrattiContoPdfExport create it by class name.
''' </summary>
Public Class ReportEstrattiContoRP
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "ReportEstrattiContoRP.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
