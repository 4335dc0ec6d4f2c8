''' <summary>
''' Shows the defaults whose key matches the search text in a grid and lets the user insert, update
''' or delete them. PopulateDG reloads the grid from clsDbxDefaults on load, on search, and after
''' each confirmed edit or delete. Inserts and updates open a modal frmDefaultEdit, and the record
''' ID travels through the shared g_lngDefaultID: it is set to 0 before an insert and to the
''' selected ID before an update.
''' </summary>
Public Class frmDefaultView

#Region "Form and Grid Methods"

    Private Sub frmDefaultView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PopulateDG(txtDefault.Text)
    End Sub

    ''' <summary>
    ''' The text box contents are turned into a match pattern by LikeParamDefaultKey, and the grid
    ''' navigator is reattached to dg after every reload.
    ''' </summary>
    Private Sub PopulateDG(ByVal strKey As String)
        Dim dstTemp As DataSet
        dstTemp = clsDbxDefaults.GetDataSetLike(clsDbxDefaults.LikeParamDefaultKey(strKey))
        uspGrid.Populate(dstTemp)
        gridNav.MyGrid = dg
        dg.Focus()
    End Sub
    Private Sub dg_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        ' Columns are addressed by position, so the dataset must return the hidden ID, key,
        ' then value in that order.
        dg.DisplayLayout.Bands(0).Columns(0).Hidden = True
        dg.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Key"
        dg.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Value"
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        PopulateDG(txtDefault.Text)
    End Sub
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Dim dr As DialogResult
        Dim fEdit As frmDefaultEdit
        Select Case e.Item.Text
            Case "Insert"
                ' A zero ID marks a new record; after OK, whatever g_lngDefaultID then holds is
                ' used to reselect that row in the refreshed grid.
                g_lngDefaultID = 0
                fEdit = New frmDefaultEdit("", "")
                Using fEdit
                    dr = fEdit.ShowDialog()
                End Using
                If dr = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtDefault.Text)
                    uspGrid.SelectedID = g_lngDefaultID
                End If
            Case "Update"
                ' With no row selected, Update does nothing.
                If dg.ActiveRow Is Nothing Then
                    Exit Sub
                End If
                g_lngDefaultID = uspGrid.SelectedID
                ' Cells 1 and 2 are the key and value, relying on the column order fixed in
                ' dg_InitializeLayout.
                fEdit = New frmDefaultEdit(dg.ActiveRow.Cells(1).Value, dg.ActiveRow.Cells(2).Value)
                Using fEdit
                    dr = fEdit.ShowDialog()
                End Using
                If dr = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtDefault.Text)
                End If
            Case "Delete"
                If dg.ActiveRow Is Nothing Then
                    Exit Sub
                End If
                If MsgBox("Are you sure you want to delete this default?", _
                          MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                          "Delete Defaults") = MsgBoxResult.Yes Then
                    Try
                        ' If Delete throws, the grid is not reloaded and the error goes to
                        ' ExceptionHandler.
                        clsDbxDefaults.Delete(uspGrid.SelectedID)
                        PopulateDG(txtDefault.Text)
                    Catch ex As Exception
                        ExceptionHandler(ex)
                    End Try

                End If
        End Select

    End Sub

#End Region 'Form and Grid Methods

End Class
