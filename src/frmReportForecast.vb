Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win

Public Class frmReportForecast

    Private Sub frmReportForecast_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '***************************************************************************
        '*
        '* Name:     frmReportForecast_Load
        '*
        '* Written:     02/20/2008            Version: 0.2.1
        '*
        '* Inputs:
        '* Sender: The object which called this procedure.
        '* e: Any event arguments passed to this procedure.
        '*
        '* Outputs: none
        '*
        '* Purpose:
        '* Code that runs when the frmReportForecast form loads.
        '*
        '***************************************************************************

        dtPkStartDate.Value = Today.AddMonths(-3)
        dtPkEndDate.Value = Today.AddMonths(3)

        ' Runs after the dates are set; binding the data raises cboGrouping_InitializeLayout.
        PopulateGrouping()
    End Sub

    Private Sub PopulateGrouping()
        '***************************************************************************
        '*
        '* Name:     PopulateGrouping
        '*
        '* Written:     07/24/2008            Version: 0.2.2
        '*
        '* Inputs: 
        '*
        '* Outputs: none
        '*
        '* Purpose:
        '* This procedure populates the available groupings for the forecast report.
        '*
        '***************************************************************************

        Dim dsDataSet As New DataSet

        Dim dtDataTable As New DataTable
        ' These column names are also used by DisplayMember, ValueMember and
        ' cboGrouping_InitializeLayout, so renaming one here breaks those.
        dtDataTable.Columns.Add(New DataColumn("GroupingName", GetType(String)))
        dtDataTable.Columns.Add(New DataColumn("GroupingFile", GetType(String)))

        Dim drDataRow As DataRow = dtDataTable.NewRow
        drDataRow.Item("GroupingName") = "Month/Success" : drDataRow.Item("GroupingFile") = "rptForecastByMonthPercentReport.rpt"
        dtDataTable.Rows.Add(drDataRow)

        drDataRow = dtDataTable.NewRow
        drDataRow.Item("GroupingName") = "Success/Month" : drDataRow.Item("GroupingFile") = "rptForecastByPercentMonthReport.rpt"
        dtDataTable.Rows.Add(drDataRow)

        drDataRow = dtDataTable.NewRow
        drDataRow.Item("GroupingName") = "Week/Success" : drDataRow.Item("GroupingFile") = "rptForecastByWeekPercentReport.rpt"
        dtDataTable.Rows.Add(drDataRow)

        drDataRow = dtDataTable.NewRow
        drDataRow.Item("GroupingName") = "Success/Week" : drDataRow.Item("GroupingFile") = "rptForecastByPercentWeekReport.rpt"
        dtDataTable.Rows.Add(drDataRow)

        dsDataSet.Tables.Add(dtDataTable)

        cboGrouping.DisplayMember = "GroupingName"
        cboGrouping.ValueMember = "GroupingFile"

        cboGrouping.DataSource = dsDataSet

        ' Preselects the first grouping, Month/Success, so the report file is set even if the user
        ' never opens the list.
        cboGrouping.SelectedRow = cboGrouping.Rows(0)

    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        '***************************************************************************
        '*
        '* Name:     UltraExplorerBar1_ItemClick
        '*
        '* Written:     02/20/2008            Version: 0.2.1
        '*
        '* Inputs:
        '* Sender: The object which called this procedure.
        '*
        '* Outputs: none
        '*
        '* Purpose:
        '* Code that handles a new or an existing explorer bar item being selected.
        '*
        '***************************************************************************

        Try
            ' Matches on the item's Text, not its Key, so renaming the caption in the designer
            ' stops Open from doing anything.
            Select Case e.Item.Text
                Case "Open"
                    ' Value gives the hidden GroupingFile column, the .rpt file name, not the text
                    ' the user sees.
                    g_strReportFileName = cboGrouping.Value
                    ' The time parts stretch the range over whole days: a start picked as 14:05 on
                    ' a day becomes 00:00:00 that day, and the end becomes 23:59:59, so quotes
                    ' from later on the end day still fall inside.
                    g_dStartDate = Format(dtPkStartDate.Value, "yyyy-MM-dd 00:00:00")
                    g_dEndDate = Format(dtPkEndDate.Value, "yyyy-MM-dd 23:59:59")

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

    Private Sub cboGrouping_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboGrouping.InitializeLayout
        '***************************************************************************
        '*
        '* Name:     cboGrouping_InitializeLayout
        '*
        '* Written:     05/21/2009        Version: 0.2.1
        '*
        '* Inputs:
        '* Sender: The object which called this procedure.
        '* e: Any event arguments passed to this procedure.
        '*
        '* Outputs: None
        '*
        '* Purpose:
        '* Code that runs when the cboGrouping initializes its layout.
        '*
        '***************************************************************************

        'Modify layout
        cboGrouping.DisplayLayout.Bands(0).Columns("GroupingFile").Hidden = True
        ' Setting the minimum, maximum and width to the combo's width makes the one visible column
        ' fill the dropdown and stops it being resized.
        cboGrouping.DisplayLayout.Bands(0).Columns("GroupingName").MinWidth = cboGrouping.Width
        cboGrouping.DisplayLayout.Bands(0).Columns("GroupingName").MaxWidth = cboGrouping.Width
        cboGrouping.DisplayLayout.Bands(0).Columns("GroupingName").Width = cboGrouping.Width
        cboGrouping.DisplayLayout.Bands(0).ColHeadersVisible = False
        cboGrouping.DisplayLayout.Bands(0).Columns("GroupingName").Header.Caption = "Grouping"

    End Sub
End Class
