' Lists users in an Infragistics grid, filtered by name text, privilege description and an active
' flag, and runs add, edit and delete actions from an explorer bar. Every load and search goes
' through PopulateDG, which fetches a dataset from clsDatabaseFunctions and hands it to uspGrid.
' Add and edit pass the chosen user through the shared g_lngUserID before and after the modal
' frmUserEdit dialog. After a successful change the grid is reloaded from the current filter
' controls, which may differ from the last search if they were edited without pressing Search.
Imports Infragistics.Win.UltraWinGrid

Public Class frmUsersView

    ''' <summary>
    ''' Rebuilds the grid contents on every call, and points gridNav at dg again each time.
    ''' </summary>
    Private Sub PopulateDG(ByVal strUserName As String, ByVal strPrivilege As String, ByVal blnIsActive As Boolean)

        Dim Ds As DataSet

        Ds = clsDatabaseFunctions.UsersGetDataset(strUserName, strPrivilege, blnIsActive)
        uspGrid.Populate(Ds)
        gridNav.MyGrid = dg

    End Sub

    ''' <summary>
    ''' Column keys must match the dataset's field names. The ID and password columns stay in the
    ''' data but are hidden from view.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched

        dg.DisplayLayout.Bands(0).Columns("UserID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("PrivilegeID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("UserPassword").Hidden = True

        dg.DisplayLayout.Bands(0).Columns("UserName").Width = 100
        dg.DisplayLayout.Bands(0).Columns("PrivilegeDescription").Width = 100
        dg.DisplayLayout.Bands(0).Columns("PrivilegeDescription").Header.Caption = "Privilege"
        dg.DisplayLayout.Bands(0).Columns("UserIsActive").Width = 100
        dg.DisplayLayout.Bands(0).Columns("UserIsActive").Header.Caption = "Is Active?"

    End Sub

    Private Sub PopulateCombo()

        ' The combo displays descriptions, so its Text is a description, and that text is what the
        ' search passes as the privilege filter.
        cboPrivileges.DataSource = clsDbxPrivileges.GetDataSet
        cboPrivileges.DisplayMember = "PrivilegeDescription"
        cboPrivileges.DataBind()

    End Sub

    Private Sub cboPrivileges_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        cboPrivileges.DisplayLayout.Bands(0).Columns(0).Hidden = True
        cboPrivileges.DisplayLayout.Bands(0).Columns(1).Width = 100
        cboPrivileges.DisplayLayout.Bands(0).Columns(2).Width = 250

    End Sub

    Private Sub frmUsersView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateCombo()

        ' Active-only is the default, so the first load already filters by chkIsActive.
        chkIsActive.Checked = True

        ' Empty strings are passed for name and privilege on the first load, whatever the combo
        ' holds.
        PopulateDG("", "", chkIsActive.Checked)

        dg.Focus()

    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        PopulateDG(txtUserName.Text, cboPrivileges.Text, chkIsActive.Checked)

    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim returnVal As DialogResult

        Select Case e.Item.Text

            Case "Add New"

                ' Zero is set before the dialog opens. After OK, the same global is read back to
                ' select that row in the refreshed grid.
                g_lngUserID = 0

                Using EditForm As New frmUserEdit()

                    returnVal = EditForm.ShowDialog()

                End Using

                If returnVal = Windows.Forms.DialogResult.OK Then

                    PopulateDG(txtUserName.Text, cboPrivileges.Text, chkIsActive.Checked)
                    uspGrid.SelectedID = g_lngUserID

                End If

            Case "Edit"

                If dg.ActiveRow Is Nothing Then Exit Sub

                ' The selected grid ID is placed in the global before the dialog opens, as in the
                ' add case.
                g_lngUserID = uspGrid.SelectedID

                Using EditForm As New frmUserEdit()

                    returnVal = EditForm.ShowDialog()

                End Using

                ' Cancel leaves the grid as it was.
                If returnVal = Windows.Forms.DialogResult.OK Then PopulateDG(txtUserName.Text, cboPrivileges.Text, chkIsActive.Checked)

            Case "Delete"

                If dg.ActiveRow Is Nothing Then Exit Sub

                If MsgBox("Are you sure you want to delete this user?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete User") = MsgBoxResult.Yes Then

                    Try

                        ' If Delete throws, the reload is skipped and the grid keeps the old row
                        ' until the next refresh.
                        clsDbxUsers.Delete(uspGrid.SelectedID)
                        PopulateDG(txtUserName.Text, cboPrivileges.Text, chkIsActive.Checked)

                    Catch ex As Exception

                        ExceptionHandler(ex)

                    End Try

                End If

        End Select
    End Sub
End Class
