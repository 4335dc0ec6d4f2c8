' Lets the user pick a period and open the quote details report for it: clicking Open stores the
' report file name and the whole-day period in globals, then shows the viewer modally.
Imports Infragistics.Win.UltraWinExplorerBar

Public Class frmReportQuote

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            Select Case e.Item.Text
                Case "Open"
                    g_strReportFileName = "rptQuoteDetails.rpt"
                    ' The start is cut to midnight and the end pushed to 23:59:59, so both chosen
                    ' days are included in full.
                    g_dStartDate = CDate(Format(dtPkStartDate.Value, "yyyy-MM-dd 00:00:00"))
                    g_dEndDate = CDate(Format(dtPkEndDate.Value, "yyyy-MM-dd 23:59:59"))

                    ' The viewer loads the report named by g_strReportFileName and fills it for the
                    ' period (clsGeneralMethods.LoadReportDocument).
                    Using frmViewer As New frmReportViewer(-1, g_strReportFileName)
                        frmViewer.ShowDialog()
                    End Using

            End Select
        Catch ex As Exception
            ' Failures, including those from the viewer, go to the shared handler instead of
            ' leaving the event.
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub frmReportQuote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The start defaults to seven days before today; the end picker is not set here.
        dtPkStartDate.Value = Today.AddDays(-7)
    End Sub
End Class
