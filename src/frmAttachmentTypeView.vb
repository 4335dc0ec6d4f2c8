''' <summary>
''' Shows attachment types in a grid, filtered by the description typed in txtType, and handles
''' insert, update and delete from an explorer bar. PopulateDG fetches a dataset, hands it to
''' uspGrid and shows the grid navigator when rows exist. The form's load and the search button both
''' call PopulateDG. Insert and update pass the record ID to frmAttachmentTypeEdit through the
''' shared g_lngAttachmentTypeID, set before ShowDialog, and refresh the grid only when the dialog
''' returns OK.
''' </summary>
Public Class frmAttachmentTypeView
    Private Sub PopulateDG(ByVal strTypeDescription As String)
        Dim ds As DataSet

        ds = clsDatabaseFunctions.AttachmentTypeGetDataset(strTypeDescription)
        uspGrid.Populate(ds)

        ' A Nothing dataset leaves the navigator's visibility unchanged, while an empty first
        ' table hides it.
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                gridNav.MyGrid = dg
                gridNav.Visible = True
            Else
                gridNav.Visible = False
            End If
        End If
    End Sub

    Private Sub dg_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

    End Sub

    Private Sub frmAttachmentTypeView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateDG("")
        dg.Focus()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        PopulateDG(txtType.Text)
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim dlgResult As DialogResult

        ' Actions are chosen by the item's caption text, so any other caption does nothing.
        Select Case e.Item.Text
            Case "Insert"
                ' Zero is set before the dialog opens, and after OK the same global picks the row
                ' to select in the refreshed grid.
                g_lngAttachmentTypeID = 0
                Using frmEdit As New frmAttachmentTypeEdit
                    dlgResult = frmEdit.ShowDialog()
                End Using
                If dlgResult = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtType.Text)
                    uspGrid.SelectedID = g_lngAttachmentTypeID
                End If
            Case "Update"
                ' With no active row there is nothing to edit, so the handler returns silently.
                If dg.ActiveRow Is Nothing Then Exit Sub
                g_lngAttachmentTypeID = uspGrid.SelectedID
                Using frmEdit As New frmAttachmentTypeEdit
                    dlgResult = frmEdit.ShowDialog()
                End Using
                If dlgResult = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtType.Text)
                End If
            Case "Delete"
                If dg.ActiveRow Is Nothing Then Exit Sub
                If MsgBox("Are you sure you want to delete this attachment type?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Attachment Type") = MsgBoxResult.Yes Then
                    Try
                        ' If the delete throws, the refresh is skipped and the grid keeps its old
                        ' contents.
                        clsDbxAttachmentType.Delete(uspGrid.SelectedID)
                        PopulateDG(txtType.Text)
                    Catch ex As Exception
                        ExceptionHandler(ex)
                    End Try
                End If
        End Select
    End Sub


End Class
