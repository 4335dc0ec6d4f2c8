' Lets the user pick a date range and, when "Open" is clicked, stores the report name and the
' range in shared globals, then shows the report viewer modally.
Imports Infragistics.Win.UltraWinExplorerBar

Public Class frmReportReferral

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            ' Only the "Open" item has an action; clicks on any other item are ignored.
            Select Case e.Item.Text
                Case "Open"
                    g_strReportFileName = "rptReferral.rpt"
                    ' The start is cut back to midnight and the end is pushed to 23:59:59, so both
                    ' end days are included in full.
                    g_dStartDate = CDate(Format(dtPkStartDate.Value, "yyyy-MM-dd 00:00:00"))
                    g_dEndDate = CDate(Format(dtPkEndDate.Value, "yyyy-MM-dd 23:59:59"))

                    ' The viewer loads the report named by g_strReportFileName and fills it for the
                    ' period (clsGeneralMethods.LoadReportDocument).
                    Using frmViewer As New frmReportViewer(-1, g_strReportFileName)
                        frmViewer.ShowDialog()
                    End Using

            End Select
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub frmReportReferral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The start date defaults to seven days before today.
        dtPkStartDate.Value = Today.AddDays(-7)
    End Sub
End Class
