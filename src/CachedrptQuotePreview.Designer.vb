Imports System.ComponentModel

'''<summary>
'''This is a designer-supported component that allows cached reports to be created.
'''</summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>
Public Class CachedrptQuotePreview
  Inherits Component
  Implements CrystalDecisions.ReportSource.ICachedReport

  Public Sub New()
    MyBase.New()
  End Sub

  Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
    Dim Report As New rptQuotePreview
    Report.Site = Me.Site
    CreateReport = Report
  End Function

  '''<summary>
  '''Returns a custom-defined cache key for storing a report.
  '''</summary>
  '''<param name="request">RequestContext instance.</param>
  '''<remarks>If null is returned, a cache key will be automatically generated.</remarks>
  Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
    GetCustomizedCacheKey = Nothing
  End Function

  '''<summary>
  '''Indicates whether the report is cacheable. You must polymorphically override this property 
  '''and return true to enable caching.
  '''</summary>
  Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
    Get
      Return True
    End Get
    Set(value As Boolean)

    End Set
  End Property

  '''<summary>
  '''Sets whether database logon info should be shared across report documents. You can override this 
  '''property and return true, so that all report documents share DB logon info stored in 
  '''the cachable report.
  '''</summary>
  Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
    Get
      Return False
    End Get
    Set(value As Boolean)

    End Set
  End Property

  '''<summary>
  '''Specifies how long the cachable report object should be cached.You can polymorphically override this 
  '''property and return your own custom value.
  '''</summary>
  Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
    Get
      Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
    End Get
    Set(value As TimeSpan)

    End Set
  End Property

End Class
