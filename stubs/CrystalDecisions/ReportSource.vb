' Stands in for Crystal Reports' CrystalDecisions.ReportSource: the cache contract that the generated
' Cached* report classes implement.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace ReportSource

    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As ReportDocument
        Function GetCustomizedCacheKey(ByVal request As RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        ''' <summary>Value chosen for the stand-in; nothing here caches reports.</summary>
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)

        Private Sub New()
        End Sub
    End Class

End Namespace
