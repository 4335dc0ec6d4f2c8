' Wraps one Crystal Reports document class so the report framework can cache it. The framework
' reads the three properties to decide how to cache, calls CreateReport for a fresh report, and
' calls GetCustomizedCacheKey to ask for a key.
Option Strict On
Option Explicit On

<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedrptQuoteDetails_SM
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' The getter always returns true, and the setter discards assigned values, so only an override
    ''' can change it.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set

        End Set
    End Property


    ''' <summary>
    ''' Always false; assigned values are discarded.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set

        End Set
    End Property


    ''' <summary>
    ''' Uses the library's default timeout rather than a value chosen for this report.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set

        End Set
    End Property


    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport 
        ' Each call builds a new report object, so no state carries over between created reports.
        Dim rptDoc As rptQuoteDetails_SM = New rptQuoteDetails_SM()
        ' Copying this component's Site gives the report the same container and services as the
        ' wrapper.
        rptDoc.Site = Site

        return rptDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' No custom key is built for any request, and the request argument is never read.
        Dim key As String = nothing

        Return key
    End Function
End Class
