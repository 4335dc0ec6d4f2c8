' Adds or edits one referral, chosen by the shared g_lngReferralID, where 0 means a new record. On
' load a nonzero ID fills the description and active box from the stored row. Save runs validation
' first, then inserts or updates and sets DialogResult to OK. An insert writes the new ID back
' into g_lngReferralID.
Imports System.Data.SqlClient
Public Class frmReferralAddEdit

    Private Sub frmReferralAddEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateData(g_lngReferralID)
    End Sub

    Private Sub PopulateData(ByVal lngReferralID As Long)

        Dim drData As clsDbqReferral.clsDrqReferral

        ' With an ID of 0 the controls keep their designer defaults.
        If lngReferralID <> 0 Then
            drData = clsDbqReferral.GetDataRow(lngReferralID)
            txtReferralDescription.Text = drData.ReferralDescription
            chkReferralActive.Checked = drData.ReferralIsActive
        End If
    End Sub

    Private Function ValidateForm() As Boolean

        Dim blnReturn As Boolean = True
        Dim drReferral As clsDbqReferral.clsDrqReferral

        Try

            If String.IsNullOrEmpty(txtReferralDescription.Text) Then
                SetClearError(txtReferralDescription, "Referral description required.")
                txtReferralDescription.Focus()
                txtReferralDescription.SelectAll()
                blnReturn = False
            Else

                ' A match is a duplicate only if its ID differs from the one being edited. For
                ' example, editing ID 5 and finding ID 5 passes, but finding ID 7 fails.
                drReferral = clsDbqReferral.GetDataRow(New SqlClient.SqlParameter() {clsDbqReferral.ParamReferralDescription(txtReferralDescription.Text)})
                If Not drReferral Is Nothing AndAlso drReferral.ReferralID <> g_lngReferralID Then
                    SetClearError(txtReferralDescription, "Referral description already exists.")
                    txtReferralDescription.Focus()
                    txtReferralDescription.SelectAll()
                    blnReturn = False
                Else
                    ' Passing no message clears any earlier error icon.
                    SetClearError(txtReferralDescription)
                End If
            End If

        Catch ex As Exception
            ' A failed lookup counts as invalid, so nothing is saved.
            Call ExceptionHandler(ex)
            blnReturn = False
        End Try

        Return blnReturn

    End Function

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then

                If g_lngReferralID = 0 Then '' New item
                    g_lngReferralID = clsDbqReferral.Insert(txtReferralDescription.Text, chkReferralActive.Checked)
                Else
                    clsDbqReferral.Update(g_lngReferralID, txtReferralDescription.Text, chkReferralActive.Checked)
                End If
                ' Setting DialogResult closes the form when it was shown modally.
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            Call ExceptionHandler(ex)
        End Try

    End Sub

    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

End Class
