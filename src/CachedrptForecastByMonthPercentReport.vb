' Supplies a Crystal Reports cache with new rptForecastByMonthPercentReport instances through
' ICachedReport and reports fixed caching settings. Every property setter discards its value, so
' the getters' constants always apply.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

<System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedrptForecastByMonthPercentReport
    Inherits Component
    Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' The timeout comes from the shared constant and ignores anything assigned to this
            ' instance.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' Each call builds a separate report object and gives it this component's Site.
        Dim rpt As rptForecastByMonthPercentReport = New rptForecastByMonthPercentReport()
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' No custom cache key is supplied for any request.
        Return Nothing
    End Function
End Class
