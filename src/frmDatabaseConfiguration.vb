Imports System.Data.SqlClient

''' <summary>
''' Form for editing the SQL Server connection settings held in g_AppSettings; values are copied
''' into the controls on load and written back only when Save And Close passes validation.
''' </summary>
Public Class frmDatabaseConfiguration

#Region "Member variables"

    Private m_clsSecurity As New clsSecurity

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Fills the controls from settings, decrypting the stored password so the box shows the same
    ''' plain text that SaveDatabaseTab later encrypts; it ends with SetControlStatus so the
    ''' credential boxes match the loaded authentication choice.
    ''' </summary>
    Private Sub LoadDatabaseTab()

        With g_AppSettings
            txtServerName.Text = .SQLServerName
            txtDatabase.Text = .SQLDBName
            If .SQLUseWindowAuth Then
                rdbUseWindowsAuth.Checked = True
            Else
                rdbUseSQLAuth.Checked = True
            End If
            txtUserName.Text = .SQLUserName
            txtPassword.Text = m_clsSecurity.DESDecryptString(.SQLUserPass)
            txtConnectionTimeout.Text = .SQLConnectionTimeOut
        End With
        SetControlStatus()
    End Sub

    ''' <summary>
    ''' Returns False and leaves every setting untouched when the timeout is blank; otherwise it
    ''' overwrites all fields and rebuilds g_strConnectionString, and the caller persists the
    ''' settings only on True.
    ''' </summary>
    Private Function SaveDatabaseTab() As Boolean

        Dim strConnTimeOut As String = txtConnectionTimeout.Text.Trim
        If strConnTimeOut.Length = 0 Then
            MessageBox.Show("Please enter Connection Timeout!")
            txtConnectionTimeout.Focus()
            Return False
        End If
        Dim strServerName As String = txtServerName.Text.Trim
        Dim strDBName As String = txtDatabase.Text.Trim
        Dim strUserName As String = txtUserName.Text.Trim
        Dim strPassword As String = txtPassword.Text.Trim

        With g_AppSettings
            .SQLServerName = strServerName
            .SQLDBName = strDBName
            .SQLUseWindowAuth = rdbUseWindowsAuth.Checked
            .SQLUserName = strUserName
            ' The setting keeps the encrypted form, while BuildConnectionString below gets the
            ' trimmed plain text, so the live connection string uses the typed password.
            .SQLUserPass = m_clsSecurity.DESEncryptString(strPassword)
            .SQLConnectionTimeOut = strConnTimeOut

            ' Rebuilt here so the global connection string reflects the new values at once, before
            ' the settings are saved.
            g_strConnectionString = clsMethods.BuildConnectionString(.SQLUseWindowAuth, strServerName, strDBName, .SQLConnectionTimeOut, .SQLUserName, strPassword)
        End With

        Return True
    End Function

    ''' <summary>
    ''' Username and password can be edited only under SQL authentication, but their values are
    ''' still saved when the boxes are disabled.
    ''' </summary>
    Private Sub SetControlStatus()
        Dim blnEnabled As Boolean = rdbUseSQLAuth.Checked
        txtUserName.Enabled = blnEnabled
        txtPassword.Enabled = blnEnabled
    End Sub

#End Region

#Region "Event handlers"

    Private Sub frmDatabaseConfiguration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try
            LoadDatabaseTab()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Tool keys are compared as literal strings, and a key matching neither case does nothing; if
    ''' saving fails, DialogResult stays unset and the form remains open.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "Save And Close"
                    If SaveDatabaseTab() Then
                        g_AppSettings.SaveSettings()
                        DialogResult = DialogResult.OK
                    End If
                Case "Cancel"
                    If MessageBox.Show("Are you sure you want to continue?", "Cancel", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        DialogResult = DialogResult.Cancel
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

#End Region

    Private Sub txtConnectionTimeout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConnectionTimeout.KeyPress
        ' Only digits and backspace (code 8) reach the box; for example, 'a' is code 97, above the
        ' code 57 of '9', so Handled is set and the key is dropped.
        If Asc(e.KeyChar) <> 8 AndAlso (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9")) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Tests the values currently in the controls rather than the saved settings, so edits can be
    ''' checked before saving; any exception, including a bad timeout, shows the same failure
    ''' message.
    ''' </summary>
    Private Sub btnTestDBConnection_Click(sender As Object, e As EventArgs) Handles btnTestDBConnection.Click
        Try

            Dim strConnTimeOut As String = txtConnectionTimeout.Text.Trim
            If strConnTimeOut.Length = 0 Then
                MessageBox.Show("Please enter Connection Timeout!")
                txtConnectionTimeout.Focus()
                Return
            End If
            Dim strServerName As String = txtServerName.Text.Trim
            Dim strDBName As String = txtDatabase.Text.Trim
            Dim strUsername As String = txtUserName.Text.Trim
            Dim strPassword As String = txtPassword.Text.Trim
            Dim strConnectionString As Object = clsMethods.BuildConnectionString(rdbUseWindowsAuth.Checked, strServerName, strDBName, strConnTimeOut, strUsername, strPassword)
            Using sqlconn As New SqlConnection(CStr(strConnectionString))
                sqlconn.Open()
                MessageBox.Show("Database Connection Successful!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                sqlconn.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show("Database Connection Failure!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever this button's checked state changes, re-applying the enabled state of the
    ''' credential boxes.
    ''' </summary>
    Private Sub rdbUseWindowsAuth_CheckedChanged(sender As Object, e As EventArgs) Handles rdbUseWindowsAuth.CheckedChanged
        SetControlStatus()
    End Sub
End Class
