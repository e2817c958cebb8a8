''' <summary>
''' Typed wrapper over the statement layout of the COM-MI orders without the order's logo (see ReportEstrattiContoRP).
''' </summary>
Public Class ReportEstrattiContoCOMMI_no_logo3
    Inherits ReportEstrattiContoRP
End Class
