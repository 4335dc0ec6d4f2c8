Option Explicit On

Module mdlStartUp
    Private m_clsSecurity As New clsSecurity

    ''' <summary>
    ''' Kills another process matching the name of the existing application process
    ''' </summary>
    Private Sub KillProcess()
        Dim ProcessList() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses()
        For Each ProcessObject As System.Diagnostics.Process In ProcessList
            If ProcessObject.ProcessName = System.Diagnostics.Process.GetCurrentProcess.ProcessName Then
                If ProcessObject.Id <> System.Diagnostics.Process.GetCurrentProcess.Id Then
                    ProcessObject.Kill()
                End If
            End If
        Next ProcessObject
    End Sub

    ''' <summary>
    ''' Read in configurations from the app.config into the program variables
    ''' </summary>
    Private Sub LoadConfigurations()
        ' connection string
        g_strConnectionString = clsMethods.BuildConnectionString(g_AppSettings.SQLUseWindowAuth, g_AppSettings.SQLServerName, g_AppSettings.SQLDBName, g_AppSettings.SQLConnectionTimeOut, g_AppSettings.SQLUserName, m_clsSecurity.DESDecryptString(g_AppSettings.SQLUserPass))
        ' get bcc email address
        g_strBCCEmailAddress = g_AppSettings.BCCEmailAddress
        g_blnEnableBCCEmail = g_AppSettings.EnableBCCEmail
        ' get company logo file path
        g_strCompanyLogoFilePath = g_AppSettings.CompanyLogoFilePath
        ' get email template ID
        g_intEmailTemplateID = g_AppSettings.EmailTemplateID
        ' get email template name
        g_strEmailTemplateName = g_AppSettings.EmailTemplateName
        ' get email Followup  template ID
        g_intEmailFollowupTemplateID = g_AppSettings.EmailFollowupTemplateID
        ' get email Followup template name
        g_strEmailFollowupTemplateName = g_AppSettings.EmailFollowupTemplateName
    End Sub

    Private Sub LoadProgramDefaults()
        ' creates default stage if they don't already exist
        For Each stageName In {"Current", "Pending", "Lost", "Won"}
            If clsDbqStage.GetDataRow(clsDbqStage.ParamStageDescription(stageName)) Is Nothing Then
                clsDbqStage.Insert(stageName, True)
            End If
        Next

        ' creates default company type if they don't already exist
        For Each companyType In {Tuple.Create("Default", False), Tuple.Create("Customer", True), Tuple.Create("Employee", True), Tuple.Create("Supplier", True), Tuple.Create("TradingAs", False)}
            If clsDbxCompanyTypes.GetDataRow(clsDbxCompanyTypes.ParamCompanyTypeName(companyType.Item1)) Is Nothing Then
                clsDbxCompanyTypes.Insert(companyType.Item1, companyType.Item2)
            End If
        Next

        ' creates default address type if they don't already exist
        For Each addressType In {"Postal", "Physical"}
            If clsDbxAddressTypes.GetDataRow(clsDbxAddressTypes.ParamAddressTypeName(addressType)) Is Nothing Then
                clsDbxAddressTypes.Insert(addressType, True)
            End If
        Next

        ' creates default privileges if they don't already exist
        For Each privilege In {Tuple.Create("Administrator", 1)}
            If clsDbxPrivileges.GetDataRow(clsDbxPrivileges.ParamPrivilegeLevel(privilege.Item2), clsDbxPrivileges.ParamPrivilegeDescription(privilege.Item1)) Is Nothing Then
                clsDbxPrivileges.Insert(privilege.Item2, privilege.Item1)
            End If
        Next

        ' creates default salutations if they don't already exist
        For Each salutation In {"Mr", "Mrs", "Miss", "Ms", "Dr", "Prof", "Lord"}
            If clsDbxSalutation.GetDataRow(clsDbxSalutation.ParamSalutationName(salutation)) Is Nothing Then
                clsDbxSalutation.Insert(salutation)
            End If
        Next

        ' creates default states if they don't already exist
        For Each state In {"W.A.", "N.S.W.", "Vic", "S.A.", "Qld", "N.T.", "Tas"}
            If clsDbxStates.GetDataRow(clsDbxStates.ParamStateName(state)) Is Nothing Then
                clsDbxStates.Insert(state)
            End If
        Next

        ' creates default countries if they don't already exist
        For Each country In {Tuple.Create("Australia", "Aus")}
            If clsDbxCountries.GetDataRow(clsDbxCountries.ParamCountryName(country.Item1)) Is Nothing Then
                clsDbxCountries.Insert(country.Item1, country.Item2)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Handles the startup of the application
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        Try
            'Check if application program is running
            KillProcess()

            'Read configurations
            LoadConfigurations()

            Do
                Dim blnSuccess As Boolean = False

                Dim strDBConStr As String = clsMethods.BuildConnectionString(g_AppSettings.SQLUseWindowAuth, g_AppSettings.SQLServerName, g_AppSettings.SQLDBName, 3, g_AppSettings.SQLUserName, m_clsSecurity.DESDecryptString(g_AppSettings.SQLUserPass))

                Try
                    Using scConnection As New SqlClient.SqlConnection(strDBConStr)
                        scConnection.Open()
                        blnSuccess = True
                        scConnection.Close()
                    End Using

                Catch ex As Exception
                    Windows.Forms.MessageBox.Show("Database Connection Failure!", _
                       "Information", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                End Try

                'Load main form
                If blnSuccess Then
                    'Check the database version and perform any required upgrades
                    Try
                        clsDBUpgrade.CheckDatabaseVersion()
                    Catch ex As Exception
                        Windows.Forms.MessageBox.Show(ex.Message, "Error")
                    End Try

                    'Create the default stages, company types etc. that are missing
                    Try
                        LoadProgramDefaults()
                    Catch ex As Exception
                        Windows.Forms.MessageBox.Show(ex.Message, "Error")
                    End Try

                    'Now we proceed the login
                    Using frmLoginForm As New frmLogin(False)
                        ' Log in automatically if remember me is checked
                        If (g_AppSettings.LoggedInRememberMe = True) Then
                            Dim clsSecurity As New clsSecurity
                            If frmLoginForm.DoLogin(g_AppSettings.LoggedInUserName, clsSecurity.DESDecryptString(g_AppSettings.LoggedInPassword)) Then
                                Application.Run(New frmMain)
                                Exit Sub
                            End If
                        End If

                        If frmLoginForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            Application.Run(New frmMain)
                        Else
                            Application.Exit()
                        End If
                        Exit Do
                    End Using

                Else
                    'Now we load the database connection form
                    ' using frmDatabaseConfiguration
                    Using frmDatabaseConfiguration As New frmDatabaseConfiguration
                        If frmDatabaseConfiguration.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            Continue Do
                        Else
                            Exit Do
                        End If
                    End Using
                End If
            Loop

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

End Module
