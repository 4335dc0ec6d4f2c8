Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.IO
Imports Infragistics.Win.UltraWinEditors
Imports System.Security.Cryptography
Imports System.Management

''' <summary>
''' Handles startup when the program runs for the first time or cannot reach its database, choosing
''' a path from modal dialogs. On a first run of the "single" version it creates the database on a
''' fixed local named instance from the SQL Scripts folder: files whose names contain "1" run
''' against master, then every file runs against the new database, and the resulting connection
''' string goes into the settings. The other version hands set-up to frmDatabaseEnterprise, and the
''' connection-lost path hands it to frmDatabaseConnection. CheckFirstTimeRun returns True only when
''' one of these paths reports success.
''' </summary>
Module mdlStartUpCheckFirstTimeRun

    ''' <summary>
    ''' check if first time program run
    ''' </summary>
    Public Function CheckFirstTimeRun(ByVal blnViewOnly As Boolean) As Boolean
        ' Any exception goes to ExceptionHandler and control falls to the end without a Return, so
        ' the function yields the default False.
        Try

            ' FirstRun selects the set-up dialogs; otherwise the program is treated as having lost
            ' its connection.
            If g_AppSettings.FirstRun Then

                Dim strMessage As String = "Server or database not found." & vbNewLine & vbNewLine & "Please select one of the following options: "
                Dim dgrsConnectionLost As DialogResult

                'show option for users to select
                Using frmConnectionLost = New frmDatabaseConnectionLost(strMessage, True, blnViewOnly)
                    dgrsConnectionLost = frmConnectionLost.ShowDialog()
                End Using

                ' Yes links to an existing server, OK creates a new database, and any other result
                ' falls through to the default False.
                If dgrsConnectionLost = DialogResult.Yes Then
                    'go to frmDatabaseConnection for users to link newwork server
                    Using frmDatabaseConnection As New frmDatabaseConnection
                        dgrsConnectionLost = frmDatabaseConnection.ShowDialog
                    End Using

                    ' Only No counts as failure here, so Cancel or any other result returns True.
                    If dgrsConnectionLost = DialogResult.No Then
                        Return False
                    End If
                    Return True

                ElseIf dgrsConnectionLost = DialogResult.OK Then

                    Dim strError As String = ""
                    Dim connectionString As String = ""

                    'the process for creating database and running sql scripts
                    If g_AppSettings.SoftwareVersion.ToLower.Equals("single") Then
                        ' The database must exist before the table scripts can run.
                        ' connectionString starts empty, so RunCreateScriptsForSingleEnterprise
                        ' uses its built-in defaults and hands back the string it used.
                        If CreateDatabaseForSingle(strError) Then
                            If RunCreateScriptsForSingleEnterprise(strError, connectionString) Then
                                ' FirstRun is cleared before SaveConnectionSettings, whose
                                ' SaveSettings call persists this flag together with the
                                ' connection fields.
                                g_AppSettings.FirstRun = False
                                SaveConnectionSettings(connectionString)
                                MsgBox("Database and tables created.", MsgBoxStyle.Information, "Create new database")
                                Return True
                            Else
                                ' After either failure message, control reaches the Return False
                                ' below; strError stays empty when a step failed without an
                                ' exception.
                                MsgBox("Failed to create database tables." & vbNewLine & strError, MsgBoxStyle.Exclamation, "Create new database")
                            End If
                        Else
                            MsgBox("Failed to create database." & vbNewLine & strError, MsgBoxStyle.Exclamation, "Create new database")
                        End If


                    Else
                        'go to frmDatabaseEnterprise for users to set up the network server
                        Using frmDatabaseEnterprise As New frmDatabaseEnterprise
                            dgrsConnectionLost = frmDatabaseEnterprise.ShowDialog()
                        End Using

                        ' Only Yes counts as success, and FirstRun is cleared and saved only on
                        ' that path.
                        If dgrsConnectionLost = DialogResult.Yes Then

                            g_AppSettings.FirstRun = False
                            g_AppSettings.SaveSettings()
                            MsgBox("Database and tables created.", MsgBoxStyle.Information, "Create new database")
                            Return True

                        Else
                            Return False
                        End If


                    End If
                    Return False
                End If
            Else


                Dim strMessage As String
                ' In view-only mode the message is cut down to the question alone.
                If Not blnViewOnly Then
                    strMessage = "System can not connect to Database Server." & vbNewLine & vbNewLine & _
                        "Please check your network connection. Check your cables, and make sure you are connected to the network." & vbNewLine & vbNewLine & _
                        "Do you want to reconfigure database settings now?"
                Else
                    strMessage = "Do you want to reconfigure database settings now?"
                End If


                Dim dgrsConnectionLost As DialogResult
                'show option for users to select
                Using frmConnectionLost = New frmDatabaseConnectionLost(strMessage, False, blnViewOnly)
                    dgrsConnectionLost = frmConnectionLost.ShowDialog()
                End Using

                If dgrsConnectionLost = DialogResult.Yes Then

                    'go to frmDatabaseConnection for users to link newwork server
                    Using frmDatabaseConnection As New frmDatabaseConnection
                        dgrsConnectionLost = frmDatabaseConnection.ShowDialog()
                    End Using
                    ' Unlike the first-run branch, success here needs an explicit Yes.
                    If dgrsConnectionLost = DialogResult.Yes Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

            End If

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' Create database
    ''' </summary>
    Function CreateDatabaseForSingle(ByRef ErrorMessage As String) As Boolean


        Dim strScriptText As String

        ' Rebuilt into a connection string for every script execution.
        Dim connectionString As New SqlConnectionStringBuilder

        Try
            'Update server settings for default Cyrofen instance
            connectionString.DataSource = "(local)\CYROFEN"
            connectionString.InitialCatalog = "master"
            connectionString.UserID = "sa"
            connectionString.Password = "<SA_PASSWORD>"

            Dim strFilesStartup() As String
            ' A missing folder throws, and the exception message is returned through ErrorMessage.
            strFilesStartup = Directory.GetFiles(Application.StartupPath & "\SQL Scripts")
            If strFilesStartup.Count > 0 Then
                For i As Integer = 0 To strFilesStartup.Count - 1
                    'only first script file name contains char 1 is for creating database.
                    'other files can not run successful if no database make this script file no database selected.
                    If Path.GetFileName(strFilesStartup(i)).Contains("1") Then
                        strScriptText = File.ReadAllText(strFilesStartup(i))
                        If strScriptText.Length > 0 Then
                            SqlHelper.ExecuteNonQuery(connectionString.ConnectionString, CommandType.Text, strScriptText)
                        Else
                            ' An empty script stops the loop with ErrorMessage unchanged; scripts
                            ' already executed are not undone.
                            Return False
                        End If
                    End If
                Next
                ' Returns True even when no file name contains "1", because the loop then runs
                ' nothing.
                Return True

            Else
                ' An empty folder fails without setting ErrorMessage.
                Return False
            End If
        Catch ex As Exception
            ' Handed back for the caller to show in its failure message.
            ErrorMessage = ex.Message

            Return False
        End Try

    End Function


    ''' <summary>
    ''' Create database
    ''' </summary>
    Function CreateDatabaseForEnterprise(ByRef ErrorMessage As String, ByVal strServer As String, ByVal strDBName As String, ByVal strUser As String, ByVal strPass As String) As Boolean


        Dim strScriptText As String

        Dim connectionString As New SqlConnectionStringBuilder

        'Update server settings for default Cyrofen instance
        connectionString.DataSource = strServer
        connectionString.InitialCatalog = "master"
        connectionString.UserID = strUser
        connectionString.Password = strPass


        Try

            Dim strFilesStartup() As String
            strFilesStartup = Directory.GetFiles(Application.StartupPath & "\SQL Scripts")
            If strFilesStartup.Count > 0 Then
                For i As Integer = 0 To strFilesStartup.Count - 1
                    'only first script file name contains char 1 is for creating database.
                    'other files can not run successful if no database make this script file no database selected.
                    If Path.GetFileName(strFilesStartup(i)).Contains("1") Then
                        strScriptText = File.ReadAllText(strFilesStartup(i))
                        If strScriptText.Length > 0 Then
                            ' The preset data and log file paths written in the script are swapped
                            ' for the paths held in the globals, so the database files are created
                            ' where those values point.
                            strScriptText = (strScriptText.Replace(g_strPresetDBFilePath, g_strDBFilePath))
                            strScriptText = (strScriptText.Replace(g_strPresetDBLogPath, g_strDBLogPath))
                            SqlHelper.ExecuteNonQuery(connectionString.ConnectionString, CommandType.Text, strScriptText)
                        Else
                            Return False
                        End If
                    End If
                Next
                Return True

            Else
                Return False
            End If
        Catch ex As Exception
            ErrorMessage = ex.Message

            Return False
        End Try

    End Function

    Function RunCreateScriptsForSingleEnterprise(ByRef strErrorMessage As String, ByRef strConnectionString As String) As Boolean
        Dim strScriptText As String

        Dim connectionString As New SqlConnectionStringBuilder

        'Update server settings for default Cyrofen instance, or the server the caller created the database on
        connectionString.DataSource = "(local)\CYROFEN"
        ' Targets the database named in the settings, which the create step is expected to have
        ' made.
        connectionString.InitialCatalog = g_AppSettings.DatabaseName
        connectionString.UserID = "sa"
        connectionString.Password = "<SA_PASSWORD>"
        ' A non-empty incoming string replaces every default set above, because assigning
        ' ConnectionString reparses the whole builder.
        If Not String.IsNullOrEmpty(strConnectionString) Then connectionString.ConnectionString = strConnectionString

        Try


            Dim strFilesStartup() As String
            strFilesStartup = Directory.GetFiles(Application.StartupPath & "\SQL Scripts")
            If strFilesStartup.Count > 0 Then
                ' Every file runs here with no name filter, including any that the create step
                ' already ran against master.
                For i As Integer = 0 To strFilesStartup.Count - 1
                    strScriptText = File.ReadAllText(strFilesStartup(i))
                    If strScriptText.Length > 0 Then
                        SqlHelper.ExecuteNonQuery(connectionString.ConnectionString, CommandType.Text, strScriptText)
                        ' Updated only after a script succeeds, so on success the caller receives
                        ' exactly the string the scripts used.
                        strConnectionString = connectionString.ConnectionString
                    Else
                        ' An empty file aborts the remaining scripts and leaves strErrorMessage
                        ' unchanged.
                        Return False
                    End If
                Next
                Return True

            Else
                Return False
            End If
        Catch ex As Exception
            strErrorMessage = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Keeps a connection string in the settings fields the start builds its connection from
    ''' </summary>
    Sub SaveConnectionSettings(ByVal strConnectionString As String)
        ' Parses the string into its parts; a malformed string throws here, and
        ' CheckFirstTimeRun's handler catches it.
        Dim builder As New SqlConnectionStringBuilder(strConnectionString)
        g_strConnectionString = strConnectionString
        g_AppSettings.SQLServerName = builder.DataSource
        g_AppSettings.SQLDBName = builder.InitialCatalog
        ' False when the string uses a SQL login, as the local defaults in
        ' RunCreateScriptsForSingleEnterprise do.
        g_AppSettings.SQLUseWindowAuth = builder.IntegratedSecurity
        g_AppSettings.SQLUserName = builder.UserID
        ' The password is passed through clsSecurity's DESEncryptString before storing; the other
        ' parts are stored as parsed.
        g_AppSettings.SQLUserPass = New clsSecurity().DESEncryptString(builder.Password)
        ' Also persists any flags the caller changed beforehand, such as FirstRun.
        g_AppSettings.SaveSettings()
    End Sub

End Module
