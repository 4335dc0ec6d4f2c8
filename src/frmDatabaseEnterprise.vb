' Implements a SQL Server connection dialog that uses SQL authentication. It prefills its fields
' from the global connection string, lets the user browse network servers and the databases on a
' chosen server, and tests a connection. It then creates the database and its tables from the
' entered values. Two flags cache the server and database lists so that dropdowns query only once.
' Editing the server text clears the database list and its flag, so the next database dropdown
' queries the new server.
Imports System.Data.SqlClient

Public Class frmDatabaseEnterprise

    ''' <summary>
    ''' Set after a successful server enumeration so later server dropdowns reuse the list. The
    ''' Refresh button can still re-enumerate.
    ''' </summary>
    Private m_blnServersPopulated As Boolean = False
    ''' <summary>
    ''' True while the database list matches the current server text. cboServer_TextChanged resets
    ''' it to False.
    ''' </summary>
    Private m_blnDatastoresValid As Boolean = False


#Region "Form Events"

    ''' <summary>
    ''' Splits the saved connection string back into its parts to prefill the fields. A malformed
    ''' string makes the builder throw, which is routed to ExceptionHandler and leaves the fields
    ''' blank.
    ''' </summary>
    Private Sub frmDatabaseEnterprise_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            'Display current connection string 

            If Not String.IsNullOrEmpty(g_strConnectionString) Then

                Dim sqlConnectionStringBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder

                sqlConnectionStringBuilder.ConnectionString = g_strConnectionString

                cboServer.Text = sqlConnectionStringBuilder.DataSource
                cboDatastore.Text = sqlConnectionStringBuilder.InitialCatalog
                txtUsername.Text = sqlConnectionStringBuilder.UserID
                txtPassword.Text = sqlConnectionStringBuilder.Password
            End If

        Catch ex As Exception

            ExceptionHandler(ex)

        End Try


    End Sub


    ''' <summary>
    ''' Requires all four fields. It calls CreateDatabaseForEnterprise, then calls
    ''' RunCreateScriptsForSingleEnterprise only if that returns True. The connection string is
    ''' saved only when both return True. Either failure shows the strError text filled in by the
    ''' failing call.
    ''' </summary>
    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click

        Dim strConnectionString As String
        Dim strError As String = ""

        If ValidateInput() Then

            Try

                Dim sqlConnectionStringBuilder As New SqlConnectionStringBuilder

                With sqlConnectionStringBuilder
                    .DataSource = cboServer.Text
                    .UserID = txtUsername.Text
                    .Password = txtPassword.Text
                    .InitialCatalog = cboDatastore.Text
                    .IntegratedSecurity = False
                    ' Allows 15 seconds to connect here, against 5 seconds for the test and
                    ' database-list connections.
                    .ConnectTimeout = 15
                End With

                ' The database name is written to settings before either creation step runs, so it
                ' is stored whatever their outcome.
                g_AppSettings.DatabaseName = cboDatastore.Text

                g_AppSettings.SaveSettings()

                strConnectionString = sqlConnectionStringBuilder.ConnectionString

                If CreateDatabaseForEnterprise(strError, cboServer.Text, cboDatastore.Text, txtUsername.Text, txtPassword.Text) Then

                    If RunCreateScriptsForSingleEnterprise(strError, strConnectionString) Then

                        'Save connection string to app settings as current connection string

                        SaveConnectionSettings(strConnectionString)

                        ' When the form is shown with ShowDialog, setting DialogResult closes it
                        ' and returns Yes to the caller.
                        Me.DialogResult = DialogResult.Yes

                    Else
                        MsgBox("Failed to create database tables." & vbNewLine & vbNewLine & strError, MsgBoxStyle.Exclamation, "Create Database")
                    End If
                Else
                    MsgBox("Failed to create database." & vbNewLine & vbNewLine & strError, MsgBoxStyle.Exclamation, "Create Database")
                End If

            Catch ex As Exception

                ExceptionHandler(ex)

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Unchecked masks the password with the system password character, and checked reveals it.
    ''' </summary>
    Private Sub chkShowText_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowText.CheckedChanged

        If chkShowText.Checked Then
            txtPassword.UseSystemPasswordChar = False
        Else
            txtPassword.UseSystemPasswordChar = True
        End If

    End Sub


    ''' <summary>
    ''' Opens a connection to the entered server and database and disposes it at once, purely as a
    ''' reachability and login check. Any exception gives the same generic failure message without
    ''' its details.
    ''' </summary>
    Private Sub btnTestConnection_Click(sender As Object, e As EventArgs) Handles btnTestConnection.Click

        If ValidateInput() Then

            Try

                Cursor = Cursors.WaitCursor


                Dim sqlConnectionStringBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder


                With sqlConnectionStringBuilder
                    .DataSource = cboServer.Text
                    .UserID = txtUsername.Text
                    .Password = txtPassword.Text
                    .InitialCatalog = cboDatastore.Text
                    .IntegratedSecurity = False
                    .ConnectTimeout = 5
                End With

                Using sqlConnection As New SqlConnection(sqlConnectionStringBuilder.ConnectionString)
                    sqlConnection.Open()
                End Using

                Cursor = Cursors.Default

                MsgBox("Connection successful.", MsgBoxStyle.Information, "Test Connection")

            Catch ex As Exception

                Cursor = Cursors.Default

                MsgBox("Connection failed.", MsgBoxStyle.Critical, "Test Connection")

            End Try

        End If

    End Sub


    ''' <summary>
    ''' Forces re-enumeration even if the list was already filled. Enumeration errors are swallowed
    ''' and leave the flag unchanged.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click

        Try

            Cursor = Cursors.WaitCursor

            PopulateNetworkServers()

            m_blnServersPopulated = True

        Catch ex As Exception
        Finally

            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Any change, typed or selected, discards the database list, because the list belongs to the
    ''' previous server.
    ''' </summary>
    Private Sub cboServer_TextChanged(sender As Object, e As EventArgs) Handles cboServer.TextChanged

        m_blnDatastoresValid = False

        cboDatastore.Items.Clear()

    End Sub


    ''' <summary>
    ''' Enumerates servers only on the first dropdown, since network enumeration can be slow.
    ''' </summary>
    Private Sub cboServer_DropDown(sender As Object, e As EventArgs) Handles cboServer.DropDown

        If Not m_blnServersPopulated Then
            Try

                Cursor = Cursors.WaitCursor

                PopulateNetworkServers()

                m_blnServersPopulated = True


            Catch ex As Exception
            Finally

                Cursor = Cursors.Default

            End Try
        End If

    End Sub


    Private Sub cboDatastore_DropDown(sender As Object, e As EventArgs) Handles cboDatastore.DropDown

        ' Database listing needs a server and credentials but not a database. It is skipped while
        ' the cached list is still valid for the current server.
        If cboServer.Text.Length > 0 AndAlso txtUsername.Text.Length > 0 AndAlso txtPassword.Text.Length > 0 AndAlso Not m_blnDatastoresValid Then

            Cursor = Cursors.WaitCursor

            Try

                Cursor = Cursors.WaitCursor

                PopulateDataStores()

                m_blnDatastoresValid = True

            Catch ex As Exception
            Finally

                Cursor = Cursors.Default

            End Try

        End If

    End Sub


#End Region


#Region "Methods"

    ''' <summary>
    ''' Rebuilds the server list from the network browse results. Each row becomes either a bare
    ''' server name or "server\instance".
    ''' </summary>
    Private Sub PopulateNetworkServers()

        Dim dr As DataRow

        cboServer.Items.Clear()

        Using dtInstances As DataTable = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()

            For Each dr In dtInstances.Rows
                ' An empty InstanceName denotes a default instance, added as the server name
                ' alone. A server DB01 with instance SQLEXPRESS is added as "DB01\SQLEXPRESS".
                If dr("InstanceName").ToString() = "" Then
                    cboServer.Items.Add(dr("ServerName"))
                Else
                    cboServer.Items.Add(dr("ServerName").ToString & "\" & dr("InstanceName").ToString())
                End If
            Next

        End Using

    End Sub

    ''' <summary>
    ''' Connects without an InitialCatalog and lists every database name on the server, replacing
    ''' the current database items.
    ''' </summary>
    Private Sub PopulateDataStores()

        Dim sqlConnectionStringBuilder As New SqlConnectionStringBuilder

        With sqlConnectionStringBuilder
            .DataSource = cboServer.Text
            .UserID = txtUsername.Text
            .Password = txtPassword.Text
            .IntegratedSecurity = False
            .ConnectTimeout = 5
        End With

        Using sqlConnection As New SqlConnection(sqlConnectionStringBuilder.ConnectionString)

            sqlConnection.Open()

            Using sqlCommand As New SqlCommand("SELECT name FROM master..sysdatabases", sqlConnection)

                ' Gives the query one second to run. A timeout or connection error propagates to
                ' cboDatastore_DropDown, which swallows it, so the list stays empty and can be
                ' requeried.
                sqlCommand.CommandTimeout = 1

                cboDatastore.Items.Clear()

                Dim sqlDataReader As SqlDataReader = sqlCommand.ExecuteReader()

                While sqlDataReader.Read()
                    cboDatastore.Items.Add(sqlDataReader("name"))
                End While

                sqlDataReader.Close()

            End Using

        End Using

    End Sub


    Private Sub TestConnection()

        If ValidateInput() Then

            Try

                Cursor = Cursors.WaitCursor


                Dim sqlConnectionStringBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder


                With sqlConnectionStringBuilder
                    .DataSource = cboServer.Text
                    .UserID = txtUsername.Text
                    .Password = txtPassword.Text
                    .InitialCatalog = cboDatastore.Text
                    .IntegratedSecurity = False
                    .ConnectTimeout = 5
                End With

                Using sqlConnection As New SqlConnection(sqlConnectionStringBuilder.ConnectionString)
                    sqlConnection.Open()
                End Using

                Cursor = Cursors.Default

            Catch ex As Exception

                Cursor = Cursors.Default

                MsgBox(ex.Message, MsgBoxStyle.Critical, "Test Connection")

            End Try

        End If

    End Sub


    ''' <summary>
    ''' Checks every field, even after an earlier one fails, so all missing fields show an error
    ''' icon at once. Fields that pass have their icon cleared. Focus calls run in field order, so
    ''' the last empty field keeps focus: with server and data store both empty, focus lands on the
    ''' data store box.
    ''' </summary>
    Private Function ValidateInput() As Boolean

        Dim blnResult As Boolean = True

        If cboServer.Text.Length = 0 Then

            SetClearError(cboServer, "Server required.")
            cboServer.Focus()
            blnResult = False

        Else
            SetClearError(cboServer)

        End If

        If txtUsername.Text.Length = 0 Then

            SetClearError(txtUsername, "Username required.")
            txtUsername.Focus()
            blnResult = False

        Else
            SetClearError(txtUsername)

        End If

        If txtPassword.Text.Length = 0 Then

            SetClearError(txtPassword, "Password required.")
            txtPassword.Focus()
            blnResult = False

        Else
            SetClearError(txtPassword)

        End If

        If cboDatastore.Text.Length = 0 Then

            SetClearError(cboDatastore, "Data store required.")
            cboDatastore.Focus()
            blnResult = False

        Else
            SetClearError(cboDatastore)

        End If

        Return blnResult

    End Function


    ''' <summary>
    ''' Passing no message clears the control's error icon. The icon is placed on the left so it
    ''' does not cover the combo box dropdown buttons.
    ''' </summary>
    Private Sub SetClearError(cControl As System.Windows.Forms.Control, Optional strError As String = Nothing)

        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub


#End Region

End Class
