''' <summary>
''' Lists departments in a grid and drives adding, editing and deleting them from an explorer bar.
''' Every refresh goes through PopulateDG, which fetches a dataset using the code and name filters,
''' loads it into uspGrid and points gridNav at dg. Add and Edit pass the department ID to
''' frmDepartmentEdit through the shared ApplicationVariables.g_lngDepartmentID, which is set before
''' the dialog opens. The grid is refreshed only when the dialog returns OK. Delete asks for
''' confirmation and then removes the department in uspGrid.SelectedID.
''' </summary>
Public Class frmDepartmentView

    Private Sub frmDepartmentView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PopulateDG("", "")
        dg.Focus()
    End Sub

    ''' <summary>
    ''' Both filters go straight to clsDatabaseFunctions.DepartmentGetDataset. The load handler
    ''' passes two empty strings, while searches and post-dialog refreshes pass the current text box
    ''' contents.
    ''' </summary>
    Private Sub PopulateDG(ByVal strDepartmentCode As String, ByVal strDepartmentName As String)

        Dim ds As DataSet

        ds = clsDatabaseFunctions.DepartmentGetDataset(strDepartmentCode, strDepartmentName)
        uspGrid.Populate(ds)
        gridNav.MyGrid = dg

    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4

        ' Hides the first column by position, but the other two are looked up by name, so these
        ' lines depend on the dataset keeping those column names.
        dg.DisplayLayout.Bands(0).Columns(0).Hidden = True
        dg.DisplayLayout.Bands(0).Columns("DepartmentCode").Header.Caption = "Code"
        dg.DisplayLayout.Bands(0).Columns("DepartmentName").Header.Caption = "Department Name"

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Call PopulateDG(txtDepartmentCode.Text, txtDepartmentName.Text)

    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Dim result As DialogResult

        Select Case e.Item.Text
            Case "Add New"

                ' Reset to 0 before opening the editor. After OK, whatever value the shared
                ' variable then holds becomes uspGrid's selected ID before the grid is refilled.
                ApplicationVariables.g_lngDepartmentID = 0

                Using frm As New frmDepartmentEdit
                    result = frm.ShowDialog()
                End Using

                If result = Windows.Forms.DialogResult.OK Then
                    uspGrid.SelectedID = ApplicationVariables.g_lngDepartmentID
                    Call PopulateDG(txtDepartmentCode.Text, txtDepartmentName.Text)
                End If

            Case "Edit"

                ' With no active row, Edit and Delete do nothing.
                If Not dg.ActiveRow Is Nothing Then

                    ApplicationVariables.g_lngDepartmentID = uspGrid.SelectedID

                    Using frm As New frmDepartmentEdit
                        result = frm.ShowDialog()
                    End Using

                    If result = Windows.Forms.DialogResult.OK Then
                        Call PopulateDG(txtDepartmentCode.Text, txtDepartmentName.Text)
                    End If
                End If

            Case "Delete"

                If Not dg.ActiveRow Is Nothing Then
                    If MsgBox("Are you sure you want to delete this department?", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Department") = MsgBoxResult.Yes Then

                        Try
                            ' If the delete throws, the refresh is skipped and the exception goes
                            ' to ExceptionHandler.
                            clsDbxDepartment.Delete(uspGrid.SelectedID)
                            Call PopulateDG(txtDepartmentCode.Text, txtDepartmentName.Text)
                        Catch ex As Exception
                            ExceptionHandler(ex)
                        End Try

                    End If
                End If

        End Select

    End Sub

End Class
