Imports ApplicationVariables

''' <summary>
''' Edits or creates one user record, chosen by the shared g_lngUserID, where zero means a new user
''' and any other value loads that user's row. On load the privilege combo is bound before the row's
''' fields fill the controls, so the saved PrivilegeID has bound rows to match. Save runs
''' ValidateForm, then inserts or updates through clsDatabaseFunctions and closes with OK. The
''' privilege button opens frmPrivilegeEdit and then rebinds the combo.
''' </summary>
Public Class frmUserEdit

    ''' <summary>
    ''' Initiates PopulatePrivilegeCombo() and PopulateData()
    ''' </summary>
    Private Sub frmUserEdit_Load(sender As Object, e As EventArgs) Handles Me.Load

        PopulatePrivilegeCombo()
        PopulateData(g_lngUserID)

    End Sub

    ''' <summary>
    ''' If the user is not automatically being added, a call to the database to get
    ''' all the data to populate needs to be done first
    ''' </summary>
    Private Sub PopulateData(lngUserID As Long)

        ' A Long converts to Boolean as nonzero = True, so a zero ID (new user) leaves the
        ' controls at their designer defaults.
        If lngUserID Then
            Dim clsUserRow As clsDbxUsers.clsDrxUsers = clsDbxUsers.GetDataRow(lngUserID)

            txtUserName.Text = clsUserRow.UserName
            txtUserPassword.Text = clsUserRow.UserPassword
            chkIsActive.Checked = clsUserRow.UserIsActive
            cboUserPrivilege.Value = clsUserRow.PrivilegeID
        End If

    End Sub

    Private Sub PopulatePrivilegeCombo()

        cboUserPrivilege.DataSource = clsDbxPrivileges.GetDataSet()
        cboUserPrivilege.DisplayMember = "PrivilegeDescription"
        ' ValueMember is what cboUserPrivilege.Value returns, which the save handler converts with
        ' CLng to pass on as the privilege ID.
        cboUserPrivilege.ValueMember = "PrivilegeID"
        cboUserPrivilege.DataBind()

    End Sub

    Private Sub cboUserPrivilege_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboUserPrivilege.InitializeLayout

        ' Hide the key columns.
        Me.cboUserPrivilege.DisplayLayout.Bands(0).Columns(0).Hidden = True
        ' Columns are addressed by position, so these indexes follow the column order of the
        ' dataset returned by clsDbxPrivileges.GetDataSet.
        Me.cboUserPrivilege.DisplayLayout.Bands(0).Columns(1).Hidden = True

        Me.cboUserPrivilege.DisplayLayout.Bands(0).Columns(2).Width = 150

    End Sub

    Private Sub btnPrivilege_Click(sender As Object, e As EventArgs) Handles btnPrivilege.Click

        ' Clears the shared privilege ID before the editor opens, matching how zero marks a new
        ' record on this form.
        g_lngPrivilegeID = 0
        Dim ofrmEdit As New frmPrivilegeEdit()

        ofrmEdit.ShowDialog()
        ofrmEdit.Dispose()

        ' Rebinding lets a privilege added in the dialog appear in the list straight away.
        PopulatePrivilegeCombo()

    End Sub

    ''' <summary>
    ''' Performs all validation needed for the Save/Exit button
    ''' </summary>
    Private Function ValidateForm() As Boolean

        ' Every check runs even after an earlier one fails, so all invalid controls show their
        ' error icons together; focus ends on the last failing control.
        ValidateForm = True

        Try
            If String.IsNullOrEmpty(txtUserName.Text) Then
                SetClearError(txtUserName, "Username required.")
                txtUserName.Focus()
                txtUserName.SelectAll()

                ValidateForm = False
            Else
                Dim clsuser As clsDbxUsers.clsDrxUsers = clsDbxUsers.GetDataRow(clsDbxUsers.ParamUserName(txtUserName.Text))

                ' A matching name counts as a duplicate only when it belongs to another user ID,
                ' so re-saving an existing user with an unchanged name passes.
                If Not clsuser Is Nothing AndAlso
                   Not clsuser.UserID = g_lngUserID Then
                    SetClearError(txtUserName, "Username already exists.")
                    txtUserName.Focus()
                    txtUserName.SelectAll()

                    ValidateForm = False
                Else
                    SetClearError(txtUserName)
                End If
            End If

            If String.IsNullOrEmpty(txtUserPassword.Text) Then
                SetClearError(txtUserPassword, "Password required.")
                txtUserPassword.Focus()
                txtUserPassword.SelectAll()

                ValidateForm = False
            Else
                SetClearError(txtUserPassword)
            End If

            ' ActiveRow is Nothing when no privilege row is selected.
            If cboUserPrivilege.ActiveRow Is Nothing Then
                SetClearError(cboUserPrivilege, "Privilege level required.")
                cboUserPrivilege.Focus()

                ValidateForm = False
            Else
                SetClearError(cboUserPrivilege)
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
            ' Any exception during validation blocks the save.
            ValidateForm = False
        End Try

    End Function

    ''' <summary>
    ''' If user ID is 0 then all values are new and call UsersInsert, otherwise a record needs
    ''' to be updated therefor call UsersUpdate
    ''' </summary>
    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click

        Try
            If ValidateForm() Then
                If g_lngUserID = 0 Then
                    clsDatabaseFunctions.UsersInsert(txtUserName.Text, txtUserPassword.Text, chkIsActive.Checked, CLng(cboUserPrivilege.Value))
                Else
                    clsDatabaseFunctions.UsersUpdate(g_lngUserID, txtUserName.Text, txtUserPassword.Text, chkIsActive.Checked, CLng(cboUserPrivilege.Value))
                End If

                ' Setting DialogResult on a modal form closes it and returns OK to the caller, and
                ' this is reached only after validation passes and the database call returns
                ' without throwing.
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' When strError is omitted it stays Nothing, and SetError with no text clears the icon for
    ''' that control.
    ''' </summary>
    Private Sub SetClearError(cControl As Control, Optional strError As String = Nothing)

        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub

End Class
