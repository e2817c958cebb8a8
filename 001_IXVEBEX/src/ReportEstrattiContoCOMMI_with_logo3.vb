''' <summary>
''' Typed wrapper over the statement layout of the COM-MI orders with the order's logo. ReportEstrattiContoPrint and
''' ReportEstrattiContoPdfExport create it by class name.
''' </summary>
Public Class ReportEstrattiContoCOMMI_with_logo3
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "ReportEstrattiContoCOMMI_with_logo3.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
