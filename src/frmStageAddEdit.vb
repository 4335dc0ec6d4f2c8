''' <summary>
''' Adds or edits one stage, chosen by the shared ApplicationVariables.g_lngStageID: zero means a
''' new stage, and any other value names an existing row. Load fills the controls from that row.
''' Save validates first, then picks insert or update by the same ID and sets DialogResult to OK.
''' </summary>
Public Class frmStageAddEdit

    Private Sub frmStageAddEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        PopulateData(ApplicationVariables.g_lngStageID)

    End Sub

    Private Sub PopulateData(lngStageID As Long)

        ' A zero ID leaves the controls at their designer defaults for a new stage.
        If lngStageID <> 0 Then
            With clsDbqStage.GetDataRow(lngStageID)
                txtStageDescription.Text = .StageDescription
                chkStageActive.Checked = .StageIsActive
            End With
        End If

    End Sub

    Private Function ValidateForm() As Boolean

        ValidateForm = True

        Try

            ' IsNullOrEmpty lets a description made only of spaces through.
            If String.IsNullOrEmpty(txtStageDescription.Text) Then
                SetClearError(txtStageDescription, "Stage description required.")
                txtStageDescription.Focus()
                txtStageDescription.SelectAll()
                Return False
            End If

            ' Looks up an active stage with the same description. A match on the stage being
            ' edited is allowed, so saving unchanged text passes.
            Dim drqStage As clsDbqStage.clsDrqStage = clsDbqStage.GetDataRow(clsDbqStage.ParamStageDescription(txtStageDescription.Text), clsDbqStage.ParamStageIsActive(True))
            If drqStage IsNot Nothing Then
                If drqStage.StageID <> ApplicationVariables.g_lngStageID Then
                    SetClearError(txtStageDescription, "Stage description already exists.")
                    txtStageDescription.Focus()
                    txtStageDescription.SelectAll()
                    Return False
                End If
            End If

            ' Clears any earlier error icon once every check has passed.
            SetClearError(txtStageDescription, Nothing)

        Catch ex As Exception
            ExceptionHandler(ex)
            ' An exception counts as failed validation, so nothing is saved.
            Return False
        End Try

    End Function

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click

        Try

            If ValidateForm() Then

                If ApplicationVariables.g_lngStageID = 0 Then
                    clsDatabaseFunctions.StageInsert(txtStageDescription.Text, chkStageActive.Checked)
                Else
                    clsDatabaseFunctions.StageUpdate(ApplicationVariables.g_lngStageID, txtStageDescription.Text, chkStageActive.Checked)
                End If

                ' Reached only after a successful insert or update. On failed validation
                ' DialogResult is left unchanged.
                Me.DialogResult = DialogResult.OK

            End If

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Sub

    Private Sub SetClearError(cControl As Control, Optional strError As String = Nothing)
        ' Passing Nothing as the message removes the icon.
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

End Class
