' Adds or edits one payment record, chosen by the shared g_lngPaymentID, where zero means a new
' record. Loading fills the description and active checkbox from the stored row. Saving first
' checks that the description is non-empty and not used by another payment, then inserts or
' updates and closes with OK. Errors show through epError beside the description box.
Option Explicit On

Public Class frmPaymentAddEdit
#Region " Form Proc "
    Private Sub frmPaymentAddEdit_Load( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) _
     Handles MyBase.Load

        Call PopulateData(g_lngPaymentID)
    End Sub
#End Region
#Region " Methods "
    Private Sub PopulateData( _
     ByVal lngPaymentID As Long)

        ' Zero means a new payment, so nothing is loaded and the controls keep their designer
        ' defaults.
        If lngPaymentID <> 0 Then
            Dim drPayment As clsDbqPayment.clsDrqPayment = clsDbqPayment.GetDataRow(lngPaymentID)
            With drPayment
                txtPaymentDescription.Text = .PaymentDescription
                chkPaymentActive.Checked = .PaymentIsActive
            End With
        End If

    End Sub
    Private Function ValidateForm() As Boolean
        ValidateForm = True

        Try
            If String.IsNullOrEmpty(txtPaymentDescription.Text) Then
                Call SetClearError(txtPaymentDescription, "Payment description required.")
                txtPaymentDescription.Focus()
                txtPaymentDescription.SelectAll()
                Return False
            End If

            Dim drPayment As clsDbqPayment.clsDrqPayment = clsDbqPayment.GetDataRow(clsDbqPayment.ParamPaymentDescription(txtPaymentDescription.Text))
            If Not drPayment Is Nothing Then
                ' A match on the row being edited is its own description, so saving unchanged text
                ' passes; only another payment's row counts as a duplicate.
                If drPayment.PaymentID <> g_lngPaymentID Then
                    Call SetClearError(txtPaymentDescription, "Payment description already exists.")
                    txtPaymentDescription.Focus()
                    txtPaymentDescription.SelectAll()
                    Return False
                End If
            End If

            ' Both checks passed, so any earlier error icon is cleared.
            Call SetClearError(txtPaymentDescription, Nothing)

        Catch ex As Exception

            ExceptionHandler(ex)
            ' A failed lookup blocks the save instead of letting it through.
            Return False

        End Try

    End Function
    Private Sub btnSaveExit_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) _
     Handles btnSaveExit.Click

        Try

            If Not ValidateForm() Then Exit Sub
            If g_lngPaymentID = 0 Then
                ' The returned ID is kept, so later code reading g_lngPaymentID sees the new row.
                g_lngPaymentID = clsDbqPayment.Insert(txtPaymentDescription.Text, chkPaymentActive.Checked)
            Else
                Call clsDbqPayment.Update(g_lngPaymentID, txtPaymentDescription.Text, chkPaymentActive.Checked)
            End If

            ' This closes a modal form and tells the caller the save succeeded; an exception
            ' leaves the form open.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception

            ExceptionHandler(ex)

        End Try

    End Sub
    Private Sub SetClearError( _
     ByVal cControl As System.Windows.Forms.Control, _
     Optional ByVal strError As String = Nothing)

        Me.epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        ' Passing Nothing removes the icon.
        Me.epError.SetError(cControl, strError)

    End Sub
#End Region
End Class
