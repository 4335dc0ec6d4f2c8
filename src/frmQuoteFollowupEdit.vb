''' <summary>
''' Edits the note of the quote follow-up whose ID is held in the shared g_lngQuoteFollowupID. The
''' note is loaded on open and written back under that same ID on save, after which the caller
''' receives OK.
''' </summary>
Public Class frmQuoteFollowupEdit
    Private Sub frmQuoteFollowupEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateForm(g_lngQuoteFollowupID)
    End Sub
    Private Sub PopulateForm(ByVal lngQuoteFollowupID As Long)
        Dim drQuoteFollowup As clsDbqQuoteFollowup.clsDrqQuoteFollowup
        ' An ID of 0 skips the lookup, so the note box stays empty.
        If lngQuoteFollowupID <> 0 Then
            drQuoteFollowup = clsDbqQuoteFollowup.GetDataRow(lngQuoteFollowupID)
            txtQuoteFollowupNote.Text = drQuoteFollowup.QuoteFollowupNote
        End If
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            clsDatabaseFunctions.QuoteFollowupUpdate(g_lngQuoteFollowupID, txtQuoteFollowupNote.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub
End Class
