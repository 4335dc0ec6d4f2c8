' Report class for rptQuotePreview_bk.rpt, made for the Crystal Reports stand-in (stubs/CrystalReports): a ReportClass
' naming its report file, as the report designer's generated class does.
Public Class rptQuotePreview_bk
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptQuotePreview_bk.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "rptQuotePreview_bk.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
