''' <summary>
''' Lists the attachments for the foreign ID held in ApplicationVariables.g_lngAttachmentForiegnID
''' and lets the user insert, update or delete them. Every path reloads the grid through PopulateDG,
''' which fetches the dataset, hands it to uspGrid, and shows gridNav only when rows come back.
''' Insert and Update pass the record to frmAttachmentEdit through the shared
''' ApplicationVariables.g_lngAttachmentID. On OK, they select whatever ID that variable holds
''' afterwards. Delete asks for confirmation, then removes uspGrid.SelectedID.
''' </summary>
Public Class frmAttachmentView
    Private Sub PopulateDG(ByVal intID As Integer)
        Dim dsTmp As DataSet = clsDatabaseFunctions.AttachmentGetDataset(intID)
        uspGrid.Populate(dsTmp)
        ' When the dataset is Nothing, gridNav keeps whatever visibility it already had.
        If Not dsTmp Is Nothing Then
            If dsTmp.Tables(0).Rows.Count > 0 Then
                gridNav.MyGrid = dg
                gridNav.Visible = True
            Else
                gridNav.Visible = False
            End If
        End If
    End Sub

    Private Sub dg_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
    End Sub

    Private Sub frmAttachmentView_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' CInt throws OverflowException if the stored value is outside Integer range.
        PopulateDG(CInt(ApplicationVariables.g_lngAttachmentForiegnID))
        dg.Focus()
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        PopulateDG(CInt(ApplicationVariables.g_lngAttachmentForiegnID))
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim res As DialogResult = Nothing
        ' Branches match the item's caption text, so renaming an item in the designer silently
        ' disables its action.
        Select Case e.Item.Text
            Case "Insert"
                ' Zero is written before the editor opens; after OK, the value left in this
                ' variable is read back as the row to select.
                ApplicationVariables.g_lngAttachmentID = 0
                Using frm As New frmAttachmentEdit
                    res = frm.ShowDialog
                End Using
                If res = DialogResult.OK Then
                    PopulateDG(CInt(ApplicationVariables.g_lngAttachmentForiegnID))
                    uspGrid.SelectedID = ApplicationVariables.g_lngAttachmentID
                End If
            Case "Update"
                If dg.ActiveRow Is Nothing Then
                    Exit Sub
                End If
                ' The grid's selected ID becomes the shared key the editor works from.
                ApplicationVariables.g_lngAttachmentID = uspGrid.SelectedID
                Using frm As New frmAttachmentEdit
                    res = frm.ShowDialog
                End Using
                If res = DialogResult.OK Then
                    uspGrid.SelectedID = ApplicationVariables.g_lngAttachmentID
                    PopulateDG(CInt(ApplicationVariables.g_lngAttachmentForiegnID))
                End If
            Case "Delete"
                If Not dg.ActiveRow Is Nothing Then
                    If MsgBox("Are you sure you want to delete this attachment?", vbQuestion + vbYesNo, "Delete Attachment") = vbYes Then
                        ' A failing delete skips the reload, so the grid keeps showing the old
                        ' rows.
                        Try
                            clsDbxAttachment.Delete(uspGrid.SelectedID)
                            PopulateDG(CInt(ApplicationVariables.g_lngAttachmentForiegnID))
                        Catch ex As Exception
                            ExceptionHandler(ex)
                        End Try
                    End If
                End If
        End Select
    End Sub
End Class
