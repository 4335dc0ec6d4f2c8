Imports System.Data.SqlClient

''' <summary>
''' Lists privileges in a grid and runs add, edit and delete from the explorer bar. PopulateDG
''' reloads the grid from clsDbxPrivileges.GetDataSetLikeSort, sorted by PrivilegeLevel and filtered
''' by the description text, and it runs again after each dialog that closes with OK and after each
''' delete that succeeds. uspGrid supplies the selected row's ID. The ID goes to frmPrivilegeEdit
''' through the shared g_lngPrivilegeID.
''' </summary>
Public Class frmPrivilegeView

    Private Sub frmPrivilegeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateDG("")
        dg.Focus()
    End Sub
    Private Sub PopulateDG(ByVal strPrivilegeDescription As String)
        ' The description is passed as a parameter object, not joined into the query text, and the
        ' PrivilegeLevel column name selects the sort order.
        Dim dsTemp As DataSet = clsDbxPrivileges.GetDataSetLikeSort("PrivilegeLevel", New SqlParameter() {clsDbxPrivileges.LikeParamPrivilegeDescription(strPrivilegeDescription)})
        uspGrid.Populate(dsTemp)
        gridNav.MyGrid = dg
    End Sub
    Private Sub dg_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        ' Column 0 is the PrivilegeID used by uspGrid.
        dg.DisplayLayout.Bands(0).Columns(0).Hidden = True
        dg.DisplayLayout.Bands(0).Columns("PrivilegeLevel").Header.Caption = "Level"
        dg.DisplayLayout.Bands(0).Columns("PrivilegeDescription").Header.Caption = "Description"

    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDG(txtPrivilegeDescription.Text)
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        ' Actions are matched by the item captions set in the designer.
        Select Case e.Item.Text
            Case "Add New"
                ' g_lngPrivilegeID is shared with frmPrivilegeEdit: 0 here for Add, the selected
                ' row's ID for Edit.
                g_lngPrivilegeID = 0
                Dim result As DialogResult
                Using form As New frmPrivilegeEdit()
                    result = form.ShowDialog()
                End Using
                If result = Windows.Forms.DialogResult.OK Then
                    ' The reload uses the search box's current text, so the filter is whatever is
                    ' typed now, which may differ from the last search.
                    PopulateDG(txtPrivilegeDescription.Text)
                    ' This runs after the reload so the row can be found, and it selects by
                    ' whatever g_lngPrivilegeID holds once the dialog has closed.
                    uspGrid.SelectedID = g_lngPrivilegeID
                End If

            Case "Edit"
                ' Edit and Delete need an active row, and without one they do nothing.
                If dg.ActiveRow Is Nothing Then Exit Sub
                g_lngPrivilegeID = uspGrid.SelectedID
                Dim result As DialogResult
                Using form As New frmPrivilegeEdit()
                    result = form.ShowDialog()
                End Using
                If result = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtPrivilegeDescription.Text)
                End If

            Case "Delete"
                If dg.ActiveRow Is Nothing Then Exit Sub
                If MsgBox("Are you sure you want to delete this privilege?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Privilege") = MsgBoxResult.Yes Then
                    Try
                        ' If the delete throws, the grid is not reloaded and ExceptionHandler gets
                        ' the error.
                        clsDbxPrivileges.Delete(uspGrid.SelectedID)
                        PopulateDG(txtPrivilegeDescription.Text)
                    Catch ex As Exception
                        ExceptionHandler(ex)
                    End Try
                End If
        End Select
    End Sub

End Class
