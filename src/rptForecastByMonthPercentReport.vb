' Report class for rptForecastByMonthPercentReport.rpt, made for the Crystal Reports stand-in (stubs/CrystalReports): a ReportClass
' naming its report file, as the report designer's generated class does.
Public Class rptForecastByMonthPercentReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptForecastByMonthPercentReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "rptForecastByMonthPercentReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
