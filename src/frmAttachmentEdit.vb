''' <summary>
''' Dialog for adding or editing one attachment record, which is a file path plus an attachment type
''' linked to the current contact. On load it binds the type combo, then fills the fields from the
''' record whose ID is in g_lngAttachmentID, unless that ID is 0. Save validates both fields, then
''' inserts when the ID is 0 or updates otherwise, and in either case uses g_lngContactID as the
''' foreign ID. It then sets DialogResult to OK, while Exit sets it to Cancel.
''' </summary>
Public Class frmAttachmentEdit

    Private Sub frmAttachmentEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combo is bound before PopulateForm runs, because PopulateForm sets cboType.Value and
        ' that value is matched against the AttachmentTypeID of the bound rows.
        PopulateAttachmentType()
        PopulateForm(g_lngAttachmentID)

    End Sub

    ''' <summary>
    ''' Populates the attachment type combo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateAttachmentType()
        Dim dsTypes As New DataSet

        dsTypes = clsDatabaseFunctions.AttachmentTypeGetDataset("")

        cboType.DataSource = dsTypes
        cboType.ValueMember = "AttachmentTypeID"
        cboType.DisplayMember = "AttachmentTypeDescription"

        cboType.DataBind()
    End Sub

    ''' <summary>
    ''' Populates the form with the selected details
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateForm(ByVal lngAttachmentID As Long)
        ' An ID of 0 means a new attachment, so the fields stay blank.
        If lngAttachmentID = 0 Then Exit Sub

        Dim dsAttachment As New DataSet

        dsAttachment = clsDbxAttachment.GetDataSet(lngAttachmentID)

        ' If no row comes back, the form stays empty but the ID is still non-zero, so saving will
        ' still take the update path.
        If dsAttachment.Tables(0).Rows.Count > 0 Then
            txtFileName.Text = dsAttachment.Tables(0).Rows(0).Item("AttachmentFileName")
            cboType.Value = dsAttachment.Tables(0).Rows(0).Item("AttachmentTypeID")
        End If
    End Sub

    ''' <summary>
    ''' Browse for the file to attach
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlgOpen As New OpenFileDialog()

        With dlgOpen
            .Title = "Add Attachment"
            .InitialDirectory = "c:\"
            .Filter = "All files (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With

        ' Cancelling the dialog leaves any filename already in the box unchanged.
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFileName.Text = dlgOpen.FileName
        End If
    End Sub

    ''' <summary>
    ''' Validates the entire form
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function ValidateForm() As Boolean
        ' Both checks always run, so each control gets its error icon set or cleared. If both
        ' fail, focus ends on the combo.
        ValidateForm = True

        Try

            If String.IsNullOrEmpty(txtFileName.Text) = True Then
                SetClearError(txtFileName, "Please enter a filename.")
                txtFileName.Focus()
                txtFileName.SelectAll()
                ValidateForm = False
            Else
                SetClearError(txtFileName)
            End If

            ' ActiveRow is Nothing when the combo text does not match any bound row, even if the
            ' user typed something.
            If cboType.ActiveRow Is Nothing Then
                SetClearError(cboType, "Please enter a valid attachment type.")
                cboType.Focus()
                ValidateForm = False
            Else
                SetClearError(cboType)
            End If

        Catch ex As Exception
            ExceptionHandler(ex)
            ' An exception counts as invalid, so the save is skipped.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the form details and closes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click

        Try
            If ValidateForm() = True Then

                ' A zero ID inserts a new record and a non-zero ID updates the existing one.
                If g_lngAttachmentID = 0 Then
                    g_lngAttachmentForiegnID = g_lngContactID
                    clsDatabaseFunctions.AttachmentInsert(txtFileName.Text, cboType.Value, g_lngAttachmentForiegnID)
                Else
                    g_lngAttachmentForiegnID = g_lngContactID
                    clsDatabaseFunctions.AttachmentUpdate(g_lngAttachmentID, txtFileName.Text, cboType.Value, g_lngAttachmentForiegnID)
                End If

                ' Setting DialogResult closes the modal form. If validation fails, the form stays
                ' open and shows the error icons.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form without saving
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' When no message is passed, strError is Nothing, which removes the error icon from the
    ''' control.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub
End Class
