' Tests of the settings jobs: the database and program configuration dialogs saving what the start reads back,
' the first-run creation of the database from the program's SQL Scripts, the refusal of an activation key no one
' issued, and the error logging of a handled error; against the SQL Server stand-in (SqlServerFixture).
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Xunit

' These tests set the program's globals (connection string, logged-in user, g_AppSettings) and write its settings
' file, so they run alone.
<CollectionDefinition("Settings jobs", DisableParallelization:=True)>
Public Class SettingsJobsCollection
End Class

<Collection("Settings jobs")>
Public Class SettingsTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly m_fixture As SqlServerFixture

    Public Sub New(ByVal fixture As SqlServerFixture)
        m_fixture = fixture
        g_strConnectionString = fixture.ConnectionString
    End Sub

    ' ---------------- helpers ----------------

    ''' <summary>Runs a test with fresh settings, then puts back the settings file and g_AppSettings as they were.</summary>
    Private Shared Sub WithFreshSettings(ByVal test As Action)
        Dim strFile As String = SettingsFilePath()
        Dim bytKept As Byte() = If(File.Exists(strFile), File.ReadAllBytes(strFile), Nothing)
        Dim kept As clsSettings = g_AppSettings
        Try
            If File.Exists(strFile) Then File.Delete(strFile)
            g_AppSettings = New clsSettings
            test()
        Finally
            g_AppSettings = kept
            If bytKept Is Nothing Then
                If File.Exists(strFile) Then File.Delete(strFile)
            Else
                File.WriteAllBytes(strFile, bytKept)
            End If
        End Try
    End Sub

    ''' <summary>Clicks a toolbar tool of a shown form, as the user does.</summary>
    Private Shared Sub ClickTool(ByVal frm As Form, ByVal strCaption As String)
        For Each tsStrip In AllControls(frm).OfType(Of ToolStrip)()
            For Each tsiItem As ToolStripItem In tsStrip.Items
                If tsiItem.Text = strCaption Then
                    tsiItem.PerformClick()
                    Application.DoEvents()
                    Return
                End If
            Next
        Next
        Throw New InvalidOperationException("No tool """ & strCaption & """ on " & frm.Name)
    End Sub

    ''' <summary>The start's LoadConfigurations (mdlStartUp), which reads g_AppSettings into the globals.</summary>
    Private Shared Sub StartLoadConfigurations()
        GetType(clsSettings).Assembly.GetType("mdlStartUp").GetMethod("LoadConfigurations", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
    End Sub

    ''' <summary>Runs a test with the program's SQL Scripts in "SQL Scripts" beside the running program (here the
    ''' test host: Application.StartupPath), where the first-run code reads them; a lock file keeps test runs that
    ''' share that folder apart, and a folder made here is removed again.</summary>
    Private Shared Sub WithScriptsBesideTheProgram(ByVal test As Action)
        ' CreateNew fails while another run holds the lock (a lock left by a run that died is taken after 2 minutes)
        Dim strLock As String = Path.Combine(Path.GetTempPath(), "settings-tests-sql-scripts.lock")
        Dim fsLock As FileStream = Nothing
        Do
            Try
                fsLock = New FileStream(strLock, FileMode.CreateNew, FileAccess.Write, FileShare.None, 1, FileOptions.DeleteOnClose)
            Catch ex As IOException
                If File.Exists(strLock) AndAlso File.GetLastWriteTime(strLock) < Date.Now.AddMinutes(-2) Then File.Delete(strLock)
                Threading.Thread.Sleep(200)
            End Try
        Loop While fsLock Is Nothing
        Using fsLock
            Dim strBeside As String = Path.Combine(Application.StartupPath, "SQL Scripts")
            Dim blnMade As Boolean = Not Directory.Exists(strBeside)
            If blnMade Then
                Directory.CreateDirectory(strBeside)
                For Each strFile In Directory.GetFiles(SqlServerFixture.FindScriptsFolder(), "*.sql")
                    File.Copy(strFile, Path.Combine(strBeside, Path.GetFileName(strFile)))
                Next
            End If
            Try
                test()
            Finally
                If blnMade Then Directory.Delete(strBeside, True)
            End Try
        End Using
    End Sub

    ' ---------------- tests ----------------

    <Fact>
    Public Sub DatabaseDialogSavesWhatTheStartConnectsWith()
        WithFreshSettings(
            Sub()
                Using frm As New frmDatabaseConfiguration
                    frm.Show()
                    Application.DoEvents()
                    ' fresh settings: Windows login, no server, the default timeout
                    Assert.True(frm.rdbUseWindowsAuth.Checked)
                    Assert.False(frm.txtUserName.Enabled)
                    Assert.Equal("30", frm.txtConnectionTimeout.Text)

                    frm.txtServerName.Text = " 127.0.0.1," & m_fixture.Port & " "
                    frm.txtDatabase.Text = SqlServerFixture.DatabaseName
                    frm.rdbUseSQLAuth.Checked = True
                    Assert.False(frm.rdbUseWindowsAuth.Checked)
                    Assert.True(frm.txtUserName.Enabled)
                    frm.txtUserName.Text = "quote user"
                    frm.txtPassword.Text = "pa55 word"
                    frm.txtConnectionTimeout.Text = "9"
                    ClickTool(frm, "Save And Close")
                    Assert.Equal(DialogResult.OK, frm.DialogResult)
                End Using

                Dim loaded As clsSettings = clsSettings.LoadSettings()
                Assert.Equal("127.0.0.1," & m_fixture.Port, loaded.SQLServerName)
                Assert.Equal(SqlServerFixture.DatabaseName, loaded.SQLDBName)
                Assert.False(loaded.SQLUseWindowAuth)
                Assert.Equal("quote user", loaded.SQLUserName)
                Assert.NotEqual("pa55 word", loaded.SQLUserPass)
                Assert.Equal("9", loaded.SQLConnectionTimeOut)

                ' the start reads the file back and connects with it
                g_AppSettings = loaded
                g_strConnectionString = ""
                StartLoadConfigurations()
                Dim builder As New SqlConnectionStringBuilder(g_strConnectionString)
                Assert.Equal("127.0.0.1," & m_fixture.Port, builder.DataSource)
                Assert.Equal("quote user", builder.UserID)
                Assert.Equal("pa55 word", builder.Password)
                Assert.Equal(9, builder.ConnectTimeout)
                Assert.Equal(1, CInt(Scalar(g_strConnectionString, "SELECT COUNT(*) FROM [xUsers] WHERE [UserName] = 'admin'")))

                ' the dialog opened again shows what was saved
                Using frm As New frmDatabaseConfiguration
                    frm.Show()
                    Application.DoEvents()
                    Assert.Equal("127.0.0.1," & m_fixture.Port, frm.txtServerName.Text)
                    Assert.True(frm.rdbUseSQLAuth.Checked)
                    Assert.Equal("pa55 word", frm.txtPassword.Text)
                End Using
            End Sub)
        g_strConnectionString = m_fixture.ConnectionString
    End Sub

    <Fact>
    Public Sub ConfigurationDialogSavesWhatTheStartLoads()
        WithFreshSettings(
            Sub()
                g_strCompanyLogoFilePath = "Company Logo.png"
                g_blnEnableBCCEmail = False
                g_strBCCEmailAddress = ""
                g_intEmailTemplateID = 0
                g_strEmailTemplateName = ""
                g_intEmailFollowupTemplateID = 0
                g_strEmailFollowupTemplateName = ""
                Using frm As New frmConfiguration
                    frm.Show()
                    Application.DoEvents()
                    Assert.Equal("Company Logo.png", frm.txtGeneralCompanyLogoFile.Text)
                    Assert.False(frm.txtOptionBccEmail.Enabled)

                    frm.txtGeneralCompanyLogoFile.Text = "  Logo Alt.png "
                    frm.chkOptionEnableBccEmail.Checked = True
                    Assert.True(frm.txtOptionBccEmail.Enabled)
                    frm.txtOptionBccEmail.Text = "boss@example.com; files@example.com"
                    ' what the template browse buttons leave once a template is chosen
                    g_intEmailTemplateID = 4
                    g_strEmailTemplateName = "Quote mail A"
                    g_intEmailFollowupTemplateID = 5
                    g_strEmailFollowupTemplateName = "Followup B"
                    ClickTool(frm, "Save And Close")
                    Assert.Equal(DialogResult.OK, frm.DialogResult)
                End Using

                Dim loaded As clsSettings = clsSettings.LoadSettings()
                Assert.Equal("Logo Alt.png", loaded.CompanyLogoFilePath)
                Assert.True(loaded.EnableBCCEmail)
                Assert.Equal("boss@example.com; files@example.com", loaded.BCCEmailAddress)
                Assert.Equal(4, loaded.EmailTemplateID)
                Assert.Equal("Quote mail A", loaded.EmailTemplateName)
                Assert.Equal(5, loaded.EmailFollowupTemplateID)
                Assert.Equal("Followup B", loaded.EmailFollowupTemplateName)

                ' the start reads the file back into the globals the dialog shows
                g_AppSettings = loaded
                g_strCompanyLogoFilePath = ""
                g_blnEnableBCCEmail = False
                g_strBCCEmailAddress = ""
                g_intEmailTemplateID = 0
                g_strEmailTemplateName = ""
                g_intEmailFollowupTemplateID = 0
                g_strEmailFollowupTemplateName = ""
                StartLoadConfigurations()
                Assert.Equal("Logo Alt.png", g_strCompanyLogoFilePath)
                Assert.True(g_blnEnableBCCEmail)
                Assert.Equal("boss@example.com; files@example.com", g_strBCCEmailAddress)
                Assert.Equal(4, g_intEmailTemplateID)
                Assert.Equal("Followup B", g_strEmailFollowupTemplateName)
                Using frm As New frmConfiguration
                    frm.Show()
                    Application.DoEvents()
                    Assert.Equal("Quote mail A", frm.txtEmailTemplate.Text)
                    Assert.Equal("Followup B", frm.txtEmailFollowupTemplate.Text)
                    Assert.True(frm.chkOptionEnableBccEmail.Checked)
                End Using
            End Sub)
        g_strConnectionString = m_fixture.ConnectionString
    End Sub

    <Fact>
    Public Sub FirstRunCreationMakesTheTablesOfTheScripts()
        Dim strDatabase As String = New clsSettings().DatabaseName
        Dim strServer As String = "127.0.0.1," & m_fixture.Port
        Dim strError As String = ""
        ' the paths the first-run dialog shows and leaves in the globals
        g_strDBFilePath = g_strPresetDBFilePath
        g_strDBLogPath = g_strPresetDBLogPath

        Dim strConnection As String = New SqlConnectionStringBuilder With {.DataSource = strServer, .InitialCatalog = strDatabase, .UserID = "sa", .Password = "setup"}.ConnectionString
        WithScriptsBesideTheProgram(
            Sub()
                Assert.True(CreateDatabaseForEnterprise(strError, strServer, strDatabase, "sa", "setup"), strError)
                Assert.True(RunCreateScriptsForSingleEnterprise(strError, strConnection), strError)
            End Sub)

        ' table → columns, as the scripts declare them
        Dim dicScripted As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        For Each strFile In Directory.GetFiles(SqlServerFixture.FindScriptsFolder(), "*.sql")
            For Each mTable As Match In Regex.Matches(File.ReadAllText(strFile), "CREATE TABLE \[(\w+)\] \((.*?)\n\);", RegexOptions.Singleline)
                dicScripted(mTable.Groups(1).Value) = Regex.Matches(mTable.Groups(2).Value, "^\s*\[(\w+)\]", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
            Next
        Next
        Assert.True(dicScripted.Count > 30)

        Dim dtColumns As New DataTable
        Using scConnection As New SqlConnection(strConnection)
            scConnection.Open()
            Using sdaAdapter As New SqlDataAdapter("SELECT t.TABLE_NAME, c.COLUMN_NAME FROM INFORMATION_SCHEMA.TABLES t JOIN INFORMATION_SCHEMA.COLUMNS c ON c.TABLE_NAME = t.TABLE_NAME WHERE t.TABLE_TYPE = 'BASE TABLE' ORDER BY t.TABLE_NAME, c.ORDINAL_POSITION", scConnection)
                sdaAdapter.Fill(dtColumns)
            End Using
        End Using
        Dim dicCreated = dtColumns.Rows.Cast(Of DataRow)().GroupBy(Function(r) CStr(r("TABLE_NAME")), StringComparer.OrdinalIgnoreCase).
            ToDictionary(Function(g) g.Key, Function(g) g.Select(Function(r) CStr(r("COLUMN_NAME"))).ToList(), StringComparer.OrdinalIgnoreCase)
        Assert.Equal(dicScripted.Keys.OrderBy(Function(k) k, StringComparer.OrdinalIgnoreCase), dicCreated.Keys.OrderBy(Function(k) k, StringComparer.OrdinalIgnoreCase), StringComparer.OrdinalIgnoreCase)
        For Each kvTable In dicScripted
            Assert.Equal(kvTable.Value, dicCreated(kvTable.Key), StringComparer.OrdinalIgnoreCase)
        Next
        ' and the rows the first log-in needs
        Assert.Equal(1, CInt(Scalar(strConnection, "SELECT COUNT(*) FROM [xUsers] WHERE [UserName] = 'admin'")))
    End Sub

    <Fact>
    Public Sub ActivationKeyNoOneIssuedIsRefused()
        Dim intLicensesBefore As Integer = CInt(Scalar(m_fixture.ConnectionString, "SELECT COUNT(*) FROM [xLicenses]"))
        ' as the Activate Software tool opens the form
        g_blnLicRequested = True
        g_rRegister = clsLicensing.Register.NotRegistered
        Using frm As New frmLicensing
            frm.Show()
            Application.DoEvents()
            frm.txtCompany.Text = "Acme Pty"
            frm.txtAddress.Text = "1 Main St Perth"
            frm.txtContactName.Text = "Jo Bloggs"
            frm.txtPhone.Text = "0890000000"
            frm.txtEmail.Text = "jo@acme.test"
            frm.txtActivationCode1.Text = "QWERTY"
            frm.txtActivationCode2.Text = "ASDFGH"
            frm.txtActivationCode3.Text = "ZXCVBN"
            frm.txtActivationCode4.Text = "POIUYT"
            frm.btnActive.PerformClick()
            Application.DoEvents()
            Assert.Equal(clsLicensing.Register.Expired, g_rRegister)
            Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        End Using
        Assert.Equal(intLicensesBefore, CInt(Scalar(m_fixture.ConnectionString, "SELECT COUNT(*) FROM [xLicenses]")))
        ' a key that does not decrypt is refused by the check itself, also when empty
        Assert.Equal(clsLicensing.Register.Expired, New clsLicensing().CheckActivationKey(""))
        Assert.Equal(intLicensesBefore, CInt(Scalar(m_fixture.ConnectionString, "SELECT COUNT(*) FROM [xLicenses]")))
    End Sub

    <Fact>
    Public Sub HandledErrorIsLoggedOnceAndTheProgramGoesOn()
        Dim strMarker As String = "settings-test-" & Guid.NewGuid().ToString("N")
        Dim strLogFile As String = Path.Combine(New FileInfo(Application.ExecutablePath).DirectoryName, "errorlog.txt")
        ' as frmLogin leaves it
        g_strLoggedInUsername = "admin"
        ' the log file is beside the running program (here the test host): put back as it was after the test
        Dim bytLogKept As Byte() = If(File.Exists(strLogFile), File.ReadAllBytes(strLogFile), Nothing)
        Dim strLogged As String
        Try
            Using tmrAnswer As Timer = AnswerMessageBox("Application Error!", "OK")
                Try
                    Throw New InvalidOperationException("Handled error " & strMarker)
                Catch ex As Exception
                    ExceptionHandler(ex)
                End Try
            End Using
            strLogged = File.ReadAllText(strLogFile)
        Finally
            If bytLogKept Is Nothing Then
                If File.Exists(strLogFile) Then File.Delete(strLogFile)
            Else
                File.WriteAllBytes(strLogFile, bytLogKept)
            End If
        End Try

        ' OK goes on: we are here, and the error is in the table once and in the log file
        Dim aspMarker = Function() New SqlParameter("@Marker", "%" & strMarker & "%")
        Assert.Equal(1, CInt(Scalar(m_fixture.ConnectionString, "SELECT COUNT(*) FROM [xErrorLogging] WHERE [LogDescription] LIKE @Marker", aspMarker())))
        Assert.Equal("admin", CStr(Scalar(m_fixture.ConnectionString, "SELECT [LogUser] FROM [xErrorLogging] WHERE [LogDescription] LIKE @Marker", aspMarker())))
        Dim strDescription As String = CStr(Scalar(m_fixture.ConnectionString, "SELECT [LogDescription] FROM [xErrorLogging] WHERE [LogDescription] LIKE @Marker", aspMarker()))
        Assert.Contains("Exception: System.InvalidOperationException(""Handled error " & strMarker & """)", strDescription)
        Assert.Contains("HandledErrorIsLoggedOnceAndTheProgramGoesOn", strDescription)
        Assert.Contains("Exception in SettingsTests.HandledErrorIsLoggedOnceAndTheProgramGoesOn", strLogged)
        Assert.Contains(strMarker, strLogged)
    End Sub

    <Fact>
    Public Sub HandledErrorIsShownWhenTheLogFileCannotBeWritten()
        Dim strMarker As String = "settings-test-" & Guid.NewGuid().ToString("N")
        Dim strLogFile As String = Path.Combine(New FileInfo(Application.ExecutablePath).DirectoryName, "errorlog.txt")
        g_strLoggedInUsername = "admin"
        Dim bytLogKept As Byte() = If(File.Exists(strLogFile), File.ReadAllBytes(strLogFile), Nothing)
        Dim blnAnswered As Boolean
        Try
            ' another copy of the program holds the log file while it writes to it
            Using fsOther As New FileStream(strLogFile, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
                Using tmrAnswer As Timer = AnswerMessageBox("Application Error!", "OK")
                    Try
                        Throw New InvalidOperationException("Handled error " & strMarker)
                    Catch ex As Exception
                        ExceptionHandler(ex)
                    End Try
                    blnAnswered = Not tmrAnswer.Enabled
                End Using
            End Using
        Finally
            If bytLogKept Is Nothing Then
                If File.Exists(strLogFile) Then File.Delete(strLogFile)
            Else
                File.WriteAllBytes(strLogFile, bytLogKept)
            End If
        End Try

        ' the user was told, and the error is in the table once
        Assert.True(blnAnswered)
        Assert.Equal(1, CInt(Scalar(m_fixture.ConnectionString, "SELECT COUNT(*) FROM [xErrorLogging] WHERE [LogDescription] LIKE @Marker", New SqlParameter("@Marker", "%" & strMarker & "%"))))
    End Sub

End Class
