' Shows a dialog for creating or editing one department, where the department is picked by the
' shared ApplicationVariables.g_lngDepartmentID. A value of 0 means a new department. On load, a
' nonzero ID fills the code and name boxes from the stored row. Save runs ValidateForm first, then
' inserts when the ID is 0 or updates otherwise. It sets DialogResult to OK only when that
' succeeds. The shared ID must be set before the form opens, because load, validation and save all
' read it.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Deployment.Application

Public Class frmDepartmentEdit
    Private Sub frmDepartmentEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        PopulateForm(ApplicationVariables.g_lngDepartmentID)

    End Sub

    ''' <summary>
    ''' With ID 0 nothing is loaded, so a new department starts with the boxes as designed.
    ''' </summary>
    Private Sub PopulateForm(lngDepartmentID As Long)
        If lngDepartmentID <> 0 Then

            Dim structDepartment As clsDbxDepartment.clsDrxDepartment = clsDbxDepartment.GetDataRow(lngDepartmentID)

            txtDepartmentCode.Text = structDepartment.DepartmentCode
            txtDepartmentName.Text = structDepartment.DepartmentName

        End If

    End Sub

    ''' <summary>
    ''' Both fields are always checked, even after the first fails, so every error icon shows at
    ''' once and focus ends on the last failing field. Any exception is logged and counts as a
    ''' failure.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim bolValidate As Boolean = True

        Try
            ' Check if department code required
            If String.IsNullOrEmpty(txtDepartmentCode.Text) Then
                SetClearError(txtDepartmentCode, "Department code required.")
                txtDepartmentCode.Focus()
                txtDepartmentCode.SelectAll()
                bolValidate = False
            Else
                ' Check if department code already exists
                Dim dtsDepartments As DataSet = clsDatabaseFunctions.DepartmentGetDataset(txtDepartmentCode.Text, "")
                ' The old icon is cleared before the duplicate check, so a corrected field loses
                ' its error.
                SetClearError(txtDepartmentCode)
                For Each dr As DataRow In dtsDepartments.Tables(0).Rows
                    ' Rows with the ID being edited are skipped, so re-saving a department's own
                    ' code is not a duplicate. The query result is re-checked for an exact code
                    ' match.
                    If dr.Item("DepartmentID") <> ApplicationVariables.g_lngDepartmentID AndAlso
                        dr.Item("DepartmentCode") = txtDepartmentCode.Text Then
                        SetClearError(txtDepartmentCode, "Department code already exists.")
                        MessageBox.Show("Department code already exists.", "Error")
                        txtDepartmentCode.Focus()
                        txtDepartmentCode.SelectAll()
                        bolValidate = False
                    End If
                Next
            End If

            ' Check if department name required
            If String.IsNullOrEmpty(txtDepartmentName.Text) Then
                SetClearError(txtDepartmentName, "Department name required.")
                txtDepartmentName.Focus()
                txtDepartmentName.SelectAll()
                bolValidate = False
            Else
                ' Check if department name already exists
                Dim dtsDepartments As DataSet = clsDatabaseFunctions.DepartmentGetDataset("", txtDepartmentName.Text)
                SetClearError(txtDepartmentName)
                For Each dr As DataRow In dtsDepartments.Tables(0).Rows
                    If dr.Item("DepartmentID") <> ApplicationVariables.g_lngDepartmentID AndAlso
                        dr.Item("DepartmentName") = txtDepartmentName.Text Then
                        SetClearError(txtDepartmentName, "Department name already exists.")
                        MessageBox.Show("Department name already exists.", "Error")
                        txtDepartmentName.Focus()
                        txtDepartmentName.SelectAll()
                        bolValidate = False
                    End If
                Next
            End If

        Catch ex As Exception
            mdlLogging.ExceptionHandler(ex)
            bolValidate = False
        End Try

        Return bolValidate

    End Function

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click

        Try
            If ValidateForm() Then
                If ApplicationVariables.g_lngDepartmentID = 0 Then
                    ' Create new department
                    clsDatabaseFunctions.DepartmentInsert(txtDepartmentCode.Text, txtDepartmentName.Text)
                Else
                    ' Update existing department
                    clsDatabaseFunctions.DepartmentUpdate(ApplicationVariables.g_lngDepartmentID,
                                                          txtDepartmentCode.Text, txtDepartmentName.Text)
                End If
                ' Setting DialogResult closes a modal dialog; after a failed check the form stays
                ' open for correction.
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ' A failed insert or update is logged and leaves DialogResult unset, so the form stays
            ' open.
            mdlLogging.ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With no message, strError is Nothing, which removes the control's error icon.
    ''' </summary>
    Private Sub SetClearError(cControl As Control, Optional strError As String = Nothing)
        Me.epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        Me.epError.SetError(cControl, strError)
    End Sub
End Class
