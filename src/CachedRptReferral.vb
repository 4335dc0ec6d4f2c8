Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedrptReferral
    Inherits Component
    Implements ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New rptReferral
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        ' Default the key to nothing so CR will internally
        ' generate the key
        ' The generated key if non is specified is the
        ' report name + database name + any parameter values + user identifer (if ShareDBLogonInfo is VRUE)

        Return key
    End Function
End Class
