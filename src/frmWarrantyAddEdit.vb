''' <summary>
''' Lets the user add a new warranty or edit an existing one, made up of a description and an active
''' flag, in a dialog. The ID passed to the constructor picks the mode. In edit mode, loading fills
''' the fields from the stored row, while add mode leaves them blank. Saving first checks that the
''' description is non-empty and not used by a different warranty, showing any problem through the
''' error provider. It then inserts or updates through clsDbqWarranty and sets DialogResult to OK.
''' </summary>
Public Class frmWarrantyAddEdit
    ''' <summary>
    ''' -1 marks add mode, and so does an empty combo's 0 from callers. Any other value is the ID
    ''' of the warranty being edited.
    ''' </summary>
    Private m_lngWarrantyID As Long = -1

    Public Sub New(Optional ByVal lngWarrantyID As Long = -1)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If lngWarrantyID <> 0 Then m_lngWarrantyID = lngWarrantyID

    End Sub

    Private Sub frmWarrantyAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Load failures are shown in a message box rather than logged.
            Call PopulateData(m_lngWarrantyID)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub PopulateData(ByVal lngWarrantyID As Long)
        Dim dr As clsDbqWarranty.clsDrqWarranty

        ' Tests the field rather than the parameter; the load handler passes the field, so both
        ' hold the same value.
        If m_lngWarrantyID = -1 Then Exit Sub
        dr = clsDbqWarranty.GetDataRow(lngWarrantyID)
        txtWarrantyDescription.Text = dr.WarrantyDescription
        chkWarrantyActive.Checked = dr.WarrantyIsActive
    End Sub

    Private Function ValidateForm() As Boolean
        Dim blnReturn As Boolean

        blnReturn = True

        Try
            If String.IsNullOrEmpty(txtWarrantyDescription.Text) = True Then
                SetClearError(txtWarrantyDescription, "Warranty required.")
                txtWarrantyDescription.Focus()
                txtWarrantyDescription.SelectAll()
                blnReturn = False
            Else
                ' validate uniqueness
                Dim dr = clsDbqWarranty.GetDataRow({clsDbqWarranty.ParamWarrantyDescription(txtWarrantyDescription.Text)})
                If dr IsNot Nothing Then
                    ' A match on the form's own ID means the description is unchanged while
                    ' editing, so it passes. In add mode the ID is -1, so a match on an existing
                    ' row is rejected.
                    If dr.WarrantyID = m_lngWarrantyID Then
                        SetClearError(txtWarrantyDescription, Nothing)
                    Else

                        SetClearError(txtWarrantyDescription, "Warranty already exists.")
                        txtWarrantyDescription.Focus()
                        txtWarrantyDescription.SelectAll()
                        blnReturn = False
                    End If

                Else
                    SetClearError(txtWarrantyDescription, Nothing)
                End If
            End If

        Catch ex As Exception
            ' A lookup failure is logged and counts as invalid, so nothing is saved.
            Call mdlLogging.ExceptionHandler(ex)
            blnReturn = False
        End Try

        Return blnReturn
    End Function

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try

            If ValidateForm() Then

                If m_lngWarrantyID = -1 Then
                    Call clsDbqWarranty.Insert(txtWarrantyDescription.Text, chkWarrantyActive.Checked)
                Else
                    Call clsDbqWarranty.Update(m_lngWarrantyID, txtWarrantyDescription.Text, chkWarrantyActive.Checked)
                End If

                ' Reached only after a valid save; when validation fails, the dialog stays open
                ' with the error icon shown.
                Me.DialogResult = DialogResult.OK
            End If

        Catch ex As Exception
            Call mdlLogging.ExceptionHandler(ex)

        End Try
    End Sub

    Private Sub SetClearError(ByVal cControl As Windows.Forms.Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        ' Passing Nothing clears any icon previously set on the control.
        epError.SetError(cControl, strError)
    End Sub
End Class
