' Creates or edits one salutation in a dialog, keyed by the global g_lngSalutationID, which the
' caller sets before the form loads. On load, a nonzero ID fills the text box from that row. Save
' checks that the trimmed name is present and not held by another record, then inserts or updates
' and sets DialogResult to OK. Failed checks put an error icon beside the box and select its text.
Imports System.Windows.Forms

Public Class frmSalutationEdit

    Private Sub frmSalutationEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateData(g_lngSalutationID)
    End Sub

    Private Sub PopulateData(ByVal lngSalutationID As Long)

        ' Zero means a new record, so no lookup is made and the box stays empty.
        If lngSalutationID <> 0 Then

            Dim drSalutation As clsDbxSalutation.clsDrxSalutation = clsDbxSalutation.GetDataRow(lngSalutationID)
            With drSalutation

                txtSalutation.Text = .SalutationName

            End With

        End If

    End Sub

    Private Function ValidateForm() As Boolean

        ' Defaults to True so passing both checks succeeds; the Catch sets False so a failed
        ' lookup blocks the save.
        ValidateForm = True
        Try

            If String.IsNullOrEmpty(txtSalutation.Text.Trim) Then

                SetClearError(txtSalutation, "Salutation required.")

                txtSalutation.Focus()
                txtSalutation.SelectAll()

                Return False

            End If

            ' The lookup uses the same trimmed text that gets saved, so spacing alone can't slip
            ' past the duplicate check.
            Dim SalutationRow As clsDbxSalutation.clsDrxSalutation = clsDbxSalutation.GetDataRow(clsDbxSalutation.ParamSalutationName(txtSalutation.Text.Trim))
            If SalutationRow IsNot Nothing Then
                ' Only care if the record is different to the one being created or edited.
                If SalutationRow.SalutationID <> g_lngSalutationID Then

                    SetClearError(txtSalutation, "Salutation already exists.")

                    txtSalutation.Focus()
                    txtSalutation.SelectAll()

                    Return False

                End If
            End If

            ' Calling with no message clears an error left by an earlier failed attempt.
            SetClearError(txtSalutation)

        Catch ex As Exception
            Call ExceptionHandler(ex)
            ValidateForm = False
        End Try

    End Function

    Private Sub btnSaveExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click

        Try

            If ValidateForm() Then


                ' For example, ID 0 inserts a new row, while ID 5 overwrites row 5's name with the
                ' trimmed text.
                If g_lngSalutationID = 0 Then
                    clsDbxSalutation.Insert(txtSalutation.Text.Trim)
                Else
                    clsDbxSalutation.Update(g_lngSalutationID, txtSalutation.Text.Trim)
                End If

                ' Setting DialogResult closes a modal dialog; it is skipped when validation fails
                ' or the save throws, so the form stays open.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            End If

        Catch ex As Exception
            Call ExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Leaving out strError passes Nothing, which clears the icon for that control.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub


End Class
