''' <summary>
''' Typed wrapper over the statement layout of the COM-MI orders with the order's logo (see ReportEstrattiContoRP).
''' </summary>
Public Class ReportEstrattiContoCOMMI_with_logo3
    Inherits ReportEstrattiContoRP
End Class
