''' <summary>
''' Lets the user choose a date range and an employee, then opens the quote-by-employee report in a
''' modal viewer. On load, the start date is set a week back and the employee combo is filled from
''' the employee contacts, with a "Select All Employees" row at the top. Clicking Open stores the
''' report file name, the day-bounded dates and the chosen first name in shared globals before the
''' viewer is created, so those globals must be set first.
''' </summary>
Public Class frmReportQuoteByEmployee

    Private Sub frmReportQuoteByEmployee_Load(sender As Object, e As EventArgs) Handles Me.Load

        dtPkStartDate.Value = Today.AddDays(-7)
        PopulateEmployees()
    End Sub

    Private Sub PopulateEmployees()

        Dim dsEmployeeContact As DataSet

        dsEmployeeContact = clsDatabaseFunctions.GetEmployeeContact()

        ' The combo is bound only when at least one contact comes back; otherwise it stays empty
        ' and no Select All row is added.
        If dsEmployeeContact IsNot Nothing AndAlso dsEmployeeContact.Tables(0).Rows.Count > 0 Then

            'INSERT BLANK ROW
            Dim datRow As DataRow
            datRow = dsEmployeeContact.Tables(0).NewRow 'Empty row
            ' ContactID 0 marks the all-employees row; the Open handler checks for 0 to send an
            ' empty first name.
            datRow("UserContactID") = 0
            datRow("ContactID") = 0
            datRow("ContactFirstName") = "Select All Employees"
            datRow("ContactLastName") = " "
            dsEmployeeContact.Tables(0).Rows.InsertAt(datRow, 0) 'Add at top of drop down list

            cboEmployee.DataSource = dsEmployeeContact
            cboEmployee.ValueMember = "ContactID"
            cboEmployee.DisplayMember = "ContactFirstName"
            cboEmployee.DataBind()
        End If

    End Sub

    Private Sub cboEmployee_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        cboEmployee.DisplayLayout.Bands.Item(0).Columns.Item("ContactID").Hidden = True
        cboEmployee.DisplayLayout.Bands.Item(0).Columns.Item("UserContactID").Hidden = True
        cboEmployee.DisplayLayout.Bands.Item(0).Columns.Item("ContactLastName").Header.Caption = "Last Name"
        cboEmployee.DisplayLayout.Bands.Item(0).Columns.Item("ContactFirstName").Header.Caption = "First Name"
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Try
            Dim Key As String = e.Item.Text

            Select Case Key

                Case "Open"

                    g_strReportFileName = "rptQuoteByEmployee.rpt"
                    ' The range is widened to whole days, so 1st to 7th runs from 00:00:00 on the
                    ' 1st to 23:59:59 on the 7th.
                    g_dStartDate = Format((dtPkStartDate.Value), "yyyy-MM-dd 00:00:00")
                    g_dEndDate = Format((dtPkEndDate.Value), "yyyy-MM-dd 23:59:59")

                    If cboEmployee.Value = 0 Then
                        g_strEmployeeFirstName = ""

                    Else
                        ' The combo text is the first name, since DisplayMember is
                        ' ContactFirstName.
                        g_strEmployeeFirstName = cboEmployee.Text
                    End If

                    ' The viewer loads the report named by g_strReportFileName and fills it for the
                    ' period (clsGeneralMethods.LoadReportDocument).
                    Using frmViewer As New frmReportViewer(-1, g_strReportFileName)
                        frmViewer.ShowDialog()
                    End Using

            End Select
        Catch ex As Exception
            ' Errors from building the globals or showing the viewer go to ExceptionHandler
            ' instead of leaving the click event.
            ExceptionHandler(ex)
        End Try
    End Sub
End Class
