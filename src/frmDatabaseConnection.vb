' A dialog that edits the SQL Server connection settings held in g_strConnectionString. On load it
' splits any existing string into the server, database, user and password fields. The server list
' is filled by network enumeration, and the database list by querying the chosen server. Two flags
' record whether each list is loaded, and editing the server text resets the database flag and
' list so the next drop-down queries again. Testing and saving both require ValidateInput to pass
' first. Saving builds a SQL-login string, stores it globally, persists it and sets DialogResult
' to Yes.
Imports System.Data.SqlClient

Public Class frmDatabaseConnection

    ''' <summary>
    ''' Set true once enumeration succeeds, so later drop-downs skip the slow network scan. Refresh
    ''' enumerates again regardless of this flag.
    ''' </summary>
    Private m_blnServersPopulated As Boolean = False
    ''' <summary>
    ''' True once the database list has been loaded for the current server text. Any change to the
    ''' server text makes it false again.
    ''' </summary>
    Private m_blnDatastoresValid As Boolean = False

#Region " Form Events "

    Private Sub frmDatabaseConnection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' A null or empty global leaves every field blank. A malformed string makes the
            ' builder throw, and ExceptionHandler deals with it.
            If Not String.IsNullOrEmpty(g_strConnectionString) Then
                Dim conString As New SqlClient.SqlConnectionStringBuilder
                conString.ConnectionString = g_strConnectionString
                ' Assigning the server text raises cboServer_TextChanged, which clears the
                ' database items and flag. The list is still empty at load, so this changes
                ' nothing visible.
                cboServer.Text = conString.DataSource
                cboDatastore.Text = conString.InitialCatalog
                txtUsername.Text = conString.UserID
                txtPassword.Text = conString.Password
            End If
        Catch objErr As Exception
            Call ExceptionHandler(objErr)
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' Nothing is saved unless all four fields are non-empty; otherwise ValidateInput leaves
        ' error icons beside the empty ones.
        If ValidateInput() Then
            Try
                Dim connectionString As New SqlConnectionStringBuilder

                connectionString.DataSource = cboServer.Text
                connectionString.UserID = txtUsername.Text
                connectionString.Password = txtPassword.Text
                connectionString.InitialCatalog = cboDatastore.Text
                ' With integrated security off, SQL Server authenticates using the typed username
                ' and password. The saved string gets a 15-second connect timeout, while tests and
                ' listing use 5.
                connectionString.IntegratedSecurity = False
                connectionString.ConnectTimeout = 15

                ' The global is assigned before SaveConnectionSettings runs. If saving throws, the
                ' global already holds the new value but DialogResult stays unset.
                g_strConnectionString = connectionString.ConnectionString

                ' save strings to application settings
                SaveConnectionSettings(g_strConnectionString)

                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Catch objErr As Exception
                Call ExceptionHandler(objErr)
            End Try
        End If

    End Sub

    Private Sub chkShowText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowText.CheckedChanged

        ' Checked shows the password as plain text; unchecked masks it again.
        If chkShowText.Checked Then
            txtPassword.UseSystemPasswordChar = False
        Else
            txtPassword.UseSystemPasswordChar = True
        End If

    End Sub

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click

        ' test connection
        If ValidateInput() Then
            Try
                Me.Cursor = Cursors.WaitCursor

                Dim connectionString As New SqlConnectionStringBuilder

                connectionString.DataSource = cboServer.Text
                connectionString.UserID = txtUsername.Text
                connectionString.Password = txtPassword.Text
                connectionString.InitialCatalog = cboDatastore.Text
                connectionString.IntegratedSecurity = False
                connectionString.ConnectTimeout = 5

                ' Opening proves that the server, login and database are all reachable. The Using
                ' block closes the connection straight away.
                Using test As New SqlConnection(connectionString.ConnectionString)
                    test.Open()
                End Using

                Me.Cursor = Cursors.Default

                MsgBox("Connection successful.", MsgBoxStyle.Information, "Test Connection")
            Catch
                Me.Cursor = Cursors.Default
                MsgBox("Connection failed.", MsgBoxStyle.Critical, "Test Connection")
            End Try
        End If

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Enumeration errors are swallowed. The flag is only set after success, so a failed
            ' refresh leaves it at its previous value.
            Call PopulateNetworkServers()
            m_blnServersPopulated = True
        Catch objErr As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub cboServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServer.TextChanged

        ' Fires on every keystroke, so each edit to the server name forces a fresh database query
        ' on the next drop-down.
        m_blnDatastoresValid = False
        cboDatastore.Items.Clear()

    End Sub

    Private Sub cboServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServer.DropDown

        If Not m_blnServersPopulated Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Call PopulateNetworkServers()
                m_blnServersPopulated = True
            Catch objErr As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    Private Sub cboDatastore_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDatastore.DropDown

        ' The database field is not required here, because PopulateDataStores connects without an
        ' initial catalog. A failure is swallowed and leaves the flag false, so reopening the list
        ' retries.
        If cboServer.Text.Length > 0 AndAlso txtUsername.Text.Length > 0 AndAlso txtPassword.Text.Length > 0 AndAlso Not m_blnDatastoresValid Then
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.Cursor = Cursors.WaitCursor
                Call PopulateDataStores()
                m_blnDatastoresValid = True
            Catch objErr As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub PopulateNetworkServers()

        ' Cleared before enumerating, so if GetDataSources throws the list stays empty.
        cboServer.Items.Clear()

        Using SQLTable As System.Data.DataTable = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()

            Dim row As DataRow
            For Each row In SQLTable.Rows

                ' Default instance: use the server name only
                If row("InstanceName").ToString = "" Then
                    cboServer.Items.Add(row("ServerName"))
                Else
                    cboServer.Items.Add(row("ServerName").ToString & "\" & _
                                             row("InstanceName").ToString)
                End If

            Next

        End Using
    End Sub

    Private Sub PopulateDataStores()

        ' No InitialCatalog is set, so the login connects to its default database and reads the
        ' catalog list from master.
        Dim connectionString As New SqlConnectionStringBuilder

        connectionString.DataSource = cboServer.Text
        connectionString.UserID = txtUsername.Text
        connectionString.Password = txtPassword.Text
        connectionString.IntegratedSecurity = False
        connectionString.ConnectTimeout = 5

        Using connection As New SqlConnection(connectionString.ConnectionString)
            connection.Open()

            Using getDatabasesCmd As New SqlCommand("SELECT name FROM master..sysdatabases", connection)

                ' The query gets one second, separate from the five-second connect timeout.
                getDatabasesCmd.CommandTimeout = 1
                Dim reader As SqlDataReader = getDatabasesCmd.ExecuteReader()

                While reader.Read
                    ' Items are appended, not replaced. Clearing the list depends on
                    ' cboServer_TextChanged.
                    cboDatastore.Items.Add(reader("name"))
                End While

                reader.Close()
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Checks the same settings as btnTestConnection_Click, but on failure it shows the exception's
    ''' own message and shows nothing on success.
    ''' </summary>
    Private Sub TestConnection()

        ' test connection
        If ValidateInput() Then
            Try
                Me.Cursor = Cursors.WaitCursor

                ' test new parameters
                Dim connectionString As New SqlConnectionStringBuilder

                connectionString.DataSource = cboServer.Text
                connectionString.UserID = txtUsername.Text
                connectionString.Password = txtPassword.Text
                connectionString.InitialCatalog = cboDatastore.Text
                connectionString.IntegratedSecurity = False
                connectionString.ConnectTimeout = 5

                Using test As New SqlConnection(connectionString.ConnectionString)
                    test.Open()
                End Using

                Me.Cursor = Cursors.Default

            Catch objErr As Exception
                Me.Cursor = Cursors.Default

                MsgBox(objErr.Message, MsgBoxStyle.Critical, "Test Connection")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Every field is checked even after one fails, so all the error icons appear together. Each
    ''' failing field takes focus in turn, so focus ends on the last empty one. For example, with
    ''' the server and password empty, the password box ends up focused.
    ''' </summary>
    Private Function ValidateInput() As Boolean

        Dim blnValid As Boolean = True

        ' server
        If cboServer.Text.Length = 0 Then
            Call SetClearError(cboServer, "Server required.")
            cboServer.Focus()
            blnValid = False
        Else
            Call SetClearError(cboServer)
        End If

        ' username
        If txtUsername.Text.Length = 0 Then
            Call SetClearError(txtUsername, "Username required.")
            txtUsername.Focus()
            blnValid = False
        Else
            Call SetClearError(txtUsername)
        End If

        ' password
        If txtPassword.Text.Length = 0 Then
            Call SetClearError(txtPassword, "Password required.")
            txtPassword.Focus()
            blnValid = False
        Else
            Call SetClearError(txtPassword)
        End If

        ' datastore
        If cboDatastore.Text.Length = 0 Then
            Call SetClearError(cboDatastore, "Data store required.")
            cboDatastore.Focus()
            blnValid = False
        Else
            Call SetClearError(cboDatastore)
        End If

        Return blnValid

    End Function

    ''' <summary>
    ''' Calling with the default Nothing message clears the control's error icon. With text, the
    ''' icon is shown at the control's left.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)

        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub

#End Region

End Class
