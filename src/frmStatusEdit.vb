''' <summary>
''' Lets the user add one new status name. Saving checks that the text is present and not already
''' stored, inserts it through clsDbxStatus, and then returns OK to the caller, while exit returns
''' Cancel. Errors are shown with the form's error provider icon.
''' </summary>
Public Class frmStatusEdit

    Private Function ValidateForm() As Boolean

        Dim bValid As Boolean = True

        Try

            If String.IsNullOrEmpty(Me.txtStatus.Text) Then
                SetClearError(Me.txtStatus, "Status required.")
                Me.txtStatus.Focus()
                Me.txtStatus.SelectAll()
                bValid = False
            Else

                ' A non-Nothing row from the name lookup means the status already exists.
                If clsDbxStatus.GetDataRow(clsDbxStatus.ParamStatusName(txtStatus.Text)) IsNot Nothing Then
                    SetClearError(Me.txtStatus, "Status already exists.")
                    Me.txtStatus.Focus()
                    Me.txtStatus.SelectAll()
                    bValid = False
                Else
                    SetClearError(Me.txtStatus)
                End If

            End If

        Catch ex As Exception
            ' A failed check counts as invalid, so nothing is inserted.
            ExceptionHandler(ex)
            bValid = False
        End Try

        Return bValid

    End Function

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        Try

            If ValidateForm() Then
                clsDbxStatus.Insert(txtStatus.Text)
                ' This is reached only if Insert did not throw, and it closes a dialog opened with
                ' ShowDialog.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        Me.epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        ' A Nothing or empty message clears the icon.
        Me.epError.SetError(cControl, strError)
    End Sub


End Class
