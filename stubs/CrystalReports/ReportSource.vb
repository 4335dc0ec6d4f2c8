' Stand-in for Crystal Reports' CrystalDecisions.ReportSource (the cached-report interface and its constants),
' written from the program's Cached* report components.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.ReportSource

    ''' <summary>A component that creates a report and says how long it may be kept in a cache.</summary>
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As ReportDocument
        Function GetCustomizedCacheKey(request As RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Private Sub New()
        End Sub

        ''' <summary>How long a cached report is kept unless its component says otherwise.</summary>
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(60)
    End Class

End Namespace
