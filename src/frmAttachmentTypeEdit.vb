' Edits one attachment type description in a dialog, either adding a new type or renaming an
' existing one. The shared g_lngAttachmentTypeID drives each step: zero means a new entry, so
' loading leaves the box blank and saving inserts. Any other value loads that record, and saving
' updates it. Saving validates first and writes only when validation passes.
Imports Infragistics.Win.UltraWinGrid


Public Class frmAttachmentTypeEdit
#Region " Form Load "

    Private Sub frmAttachmentTypeEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The ID comes from the shared global rather than a parameter, so whatever value the
        ' caller left there decides which record is edited.
        Call PopulateForm(g_lngAttachmentTypeID)
    End Sub

#End Region


#Region " Populate Form "

    Private Sub PopulateForm(ByVal lngAttachmentTypeID As Long)
        ' Zero marks a new attachment type, so there is nothing to load and the text box stays
        ' empty.
        If lngAttachmentTypeID = 0 Then Exit Sub

        Dim drAttachmentType As clsDbxAttachmentType.clsDrxAttachmentType = clsDbxAttachmentType.GetDataRow(lngAttachmentTypeID)

        txtAttachmentType.Text = drAttachmentType.AttachmentTypeDescription
    End Sub

#End Region


#Region " Validate Form "

    ''' <summary>
    ''' Validate Form
    ''' </summary>
    ''' <returns>True/False</returns>
    Private Function ValidateForm() As Boolean
        '
        Dim blnValid As Boolean = True
        '
        Try
            '
            If String.IsNullOrEmpty(txtAttachmentType.Text) = True Then
                Call SetClearError(txtAttachmentType, "Please enter an attachment type.")
                txtAttachmentType.Focus()
                txtAttachmentType.SelectAll()
                '
                blnValid = False
                '
            Else
                '
                Call SetClearError(txtAttachmentType)
                ' The lookup uses the entered text. A returned row is a clash only if its ID
                ' differs from the one being edited, so re-saving a record under its own name
                ' passes. The loop does not stop at a match.
                Dim objDataset As DataSet = clsDatabaseFunctions.AttachmentTypeGetDataset(txtAttachmentType.Text)
                '
                For Each objRow As DataRow In objDataset.Tables(0).Rows
                    'If this is not the selected id and the name is the same = Ruh roh
                    If objRow("AttachmentTypeID") <> g_lngAttachmentTypeID AndAlso objRow("AttachmentTypeDescription") = txtAttachmentType.Text Then
                        Call SetClearError(txtAttachmentType, "An entry with this name already exists.")
                        '
                        txtAttachmentType.Focus()
                        txtAttachmentType.SelectAll()
                        '
                        blnValid = False
                    End If
                Next
                '
            End If
            '
        Catch ex As Exception
            ' A failure during the lookup is reported and counts as invalid, so nothing is saved.
            Call ExceptionHandler(ex)
            blnValid = False
        End Try
        '
        Return blnValid
    End Function

#End Region


#Region " Save - Exit "

    ''' <summary>
    ''' Save and exit this form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() = True Then
                ' For example, with the global at 0 a new row is inserted; at 5, row 5 gets the
                ' new description.
                If g_lngAttachmentTypeID = 0 Then
                    clsDatabaseFunctions.AttachmentTypeInsert(txtAttachmentType.Text)
                Else
                    clsDatabaseFunctions.AttachmentTypeUpdate(g_lngAttachmentTypeID, txtAttachmentType.Text)
                End If
                '
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            Call ExceptionHandler(ex)
        End Try
    End Sub

#End Region


#Region " Set - Clear Error "

    ''' <summary>
    ''' Set / Clear Error
    ''' </summary>
    Private Sub SetClearError(cControl As Control,
                              Optional strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        ' Passing Nothing as the message clears the icon, which is how the non-empty path removes
        ' an earlier error.
        epError.SetError(cControl, strError)
    End Sub

#End Region

End Class
