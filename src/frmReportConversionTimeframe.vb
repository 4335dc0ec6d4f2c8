''' <summary>
''' Lets the user pick a date range and opens the timeframe report for it in a modal viewer, passing
''' the file name and dates through module-level globals.
''' </summary>
Public Class frmReportConversionTimeframe
    Private Sub frmReportConversionTimeframe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the start date gets a default here, one week before today.
        Me.dtPkStartDate.Value = DateAndTime.Today.AddDays(-7)

    End Sub

    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try

            Dim strSelection As String = e.Item.Text

            Select Case strSelection
                ' Only the item captioned Open does anything, and other items are ignored.
                Case "Open"
                    g_strReportFileName = "rptTimeframeReport.rpt"
                    ' The start is pinned to midnight and the end to 23:59:59, so the whole end
                    ' day falls inside the range.
                    g_dStartDate = Format(dtPkStartDate.Value, "yyyy-MM-dd 00:00:00")
                    g_dEndDate = Format(dtPkEndDate.Value, "yyyy-MM-dd 23:59:59")

                    ' The viewer loads the report named by g_strReportFileName and fills it for the
                    ' period (clsGeneralMethods.LoadReportDocument).
                    Using frmViewer As New frmReportViewer(-1, g_strReportFileName)
                        frmViewer.ShowDialog()
                    End Using
            End Select

        Catch ex As Exception
            ' Errors from formatting or showing the viewer go to ExceptionHandler.
            ExceptionHandler(ex)
        End Try

    End Sub
End Class
