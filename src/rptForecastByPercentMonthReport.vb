' Report class for rptForecastByPercentMonthReport.rpt, made for the Crystal Reports stand-in (stubs/CrystalReports): a ReportClass
' naming its report file, as the report designer's generated class does.
Public Class rptForecastByPercentMonthReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptForecastByPercentMonthReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "rptForecastByPercentMonthReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
