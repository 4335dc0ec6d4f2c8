' Lists salutations in a grid filtered by a name search and lets the user add, edit or delete
' them. Every reload goes through PopulateDG, which runs a LIKE query on SalutationName sorted by
' that column and passes the result to uspGrid. The edit dialog receives no ID directly: the
' shared g_lngSalutationID is set before it opens and read again after an OK result.
Imports System.Data.SqlClient

Public Class frmSalutationView

    Private Sub frmSalutationView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateDG("")
        dg.Focus()
    End Sub
    Private Sub PopulateDG(ByVal strSalutation As String)
        Dim dsTemp As DataSet = clsDbxSalutation.GetDataSetLikeSort("SalutationName", New SqlParameter() {clsDbxSalutation.LikeParamSalutationName(strSalutation)})
        uspGrid.Populate(dsTemp)
        ' gridNav is pointed at dg again after each reload.
        gridNav.MyGrid = dg
    End Sub
    Private Sub dg_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        ' The first column is hidden by position, so the dataset's column order decides what is
        ' hidden.
        dg.DisplayLayout.Bands(0).Columns(0).Hidden = True
        dg.DisplayLayout.Bands(0).Columns("SalutationName").Header.Caption = "Salutation Name"

    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDG(txtSalutation.Text)
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Text
            Case "Add New"
                ' Zero is stored before the dialog opens; after OK, whatever the global then holds
                ' is selected in the grid.
                g_lngSalutationID = 0
                Dim result As DialogResult
                Using form As New frmSalutationEdit()
                    result = form.ShowDialog()
                End Using
                If result = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtSalutation.Text)
                    ' The grid is reloaded first, so that the row for the selected ID is already
                    ' present.
                    uspGrid.SelectedID = g_lngSalutationID
                End If

            Case "Edit"
                ' The currently selected grid row's ID reaches the edit form only through this
                ' global.
                g_lngSalutationID = uspGrid.SelectedID
                Dim result As DialogResult
                Using form As New frmSalutationEdit()
                    result = form.ShowDialog()
                End Using
                If result = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtSalutation.Text)
                End If

            Case "Delete"
                If MsgBox("Are you sure you want to delete this salutation?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Salutation") = MsgBoxResult.Yes Then

                    Try
                        ' If Delete throws, the reload is skipped and the error goes to
                        ' ExceptionHandler.
                        clsDbxSalutation.Delete(uspGrid.SelectedID)
                        PopulateDG(txtSalutation.Text)
                    Catch ex As Exception
                        ExceptionHandler(ex)
                    End Try
                End If
        End Select
    End Sub


End Class
