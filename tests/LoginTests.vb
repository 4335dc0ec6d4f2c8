' Tests of the log-in form (frmLogin.DoLogin: the right password, a wrong one, an inactive user) and of the
' start-up defaults (mdlStartUp.LoadProgramDefaults), run against the SQL Server stand-in through SqlServerFixture.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

Public Class LoginTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly m_fixture As SqlServerFixture
    Private m_strConnectionString As String

    Public Sub New(ByVal fixture As SqlServerFixture)
        m_fixture = fixture
        m_strConnectionString = fixture.ConnectionString
        ' xUnit builds a new instance for each test, so resetting both the field and the global
        ' here undoes any switch made by a test that ran earlier.
        g_strConnectionString = m_strConnectionString
    End Sub

    Private Function InsertReturningID(ByVal strSql As String, ByVal ParamArray aspParams() As SqlParameter) As Long
        ' @@IDENTITY is scoped to the session, so the SELECT must run on the same open connection
        ' as the INSERT to return the new row's id.
        Using scConnection As New SqlConnection(m_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
            Using scCommand As New SqlCommand("SELECT @@IDENTITY", scConnection)
                Return CLng(scCommand.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>Adds a user with a privilege of its own; returns the user's ID.</summary>
    Private Function AddUser(ByVal strName As String, ByVal strPassword As String, ByVal blnActive As Boolean, ByVal intLevel As Integer) As Long
        ' The privilege row is inserted first, because the user row stores its id. The level
        ' passed in is what a successful log-in reports as the user's level.
        Dim lngPrivilegeID As Long = InsertReturningID("INSERT INTO [xPrivileges] ([PrivilegeLevel], [PrivilegeDescription]) VALUES (@Level, @Description)",
                                                       New SqlParameter("@Level", intLevel), New SqlParameter("@Description", "Test " & strName))
        Return InsertReturningID("INSERT INTO [xUsers] ([UserName], [UserPassword], [UserIsActive], [PrivilegeID]) VALUES (@Name, @Password, @Active, @PrivilegeID)",
                                 New SqlParameter("@Name", strName), New SqlParameter("@Password", strPassword),
                                 New SqlParameter("@Active", blnActive), New SqlParameter("@PrivilegeID", lngPrivilegeID))
    End Function

    Private Shared Function NewName() As String
        ' Ten hex digits of a new GUID give each test its own user name in the shared database.
        Return "user" & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    Private Shared Sub ClearLoggedIn()
        ' Values that DoLogin would never set, so a refused log-in shows up as these globals left
        ' untouched.
        g_lngLoggedInUserID = -1
        g_strLoggedInUsername = "nobody"
        g_intLoggedInUserPrivLevel = -1
        g_strLoggedInFullname = "nobody"
    End Sub

    <Fact>
    Public Sub DoLogin_RightPassword_SetsLoggedInUser()
        Dim strName As String = NewName()
        Dim lngUserID As Long = AddUser(strName, "Secret1", True, 7)
        ClearLoggedIn()

        Using frm As New frmLogin(False)
            Assert.True(frm.DoLogin(strName, "Secret1"))
            ' A successful log-in leaves the message label empty.
            Assert.Equal("", frm.Controls("lblMessage").Text)
        End Using

        Assert.Equal(lngUserID, g_lngLoggedInUserID)
        Assert.Equal(strName, g_strLoggedInUsername)
        ' The level is the one stored on the user's own privilege row, here 7.
        Assert.Equal(7, g_intLoggedInUserPrivLevel)
        ' No contact is linked to the user, so the full name is the user name.
        Assert.Equal(strName, g_strLoggedInFullname)
    End Sub

    <Fact>
    Public Sub DoLogin_WrongPassword_Refused()
        Dim strName As String = NewName()
        AddUser(strName, "Secret1", True, 7)
        ClearLoggedIn()

        ' Differs only in case: the database's collation lets the row through, the password check must not.
        Using frm As New frmLogin(False)
            Assert.False(frm.DoLogin(strName, "secret1"))
            ' The message is the same one a missing user would get.
            Assert.Equal("The user name or password is wrong.", frm.Controls("lblMessage").Text)
        End Using

        ' The refused log-in left the sentinel values in place.
        Assert.Equal(-1L, g_lngLoggedInUserID)
        Assert.Equal("nobody", g_strLoggedInUsername)
    End Sub

    <Fact>
    Public Sub DoLogin_InactiveUser_Refused()
        Dim strName As String = NewName()
        AddUser(strName, "Secret1", False, 7)
        ClearLoggedIn()

        Using frm As New frmLogin(False)
            Assert.False(frm.DoLogin(strName, "Secret1"))
            ' With the right password the form reveals that the account exists but is inactive.
            Assert.Equal("This user is not active.", frm.Controls("lblMessage").Text)
            ' A wrong password does not tell that the user exists.
            Assert.False(frm.DoLogin(strName, "Wrong"))
            Assert.Equal("The user name or password is wrong.", frm.Controls("lblMessage").Text)
        End Using

        Assert.Equal(-1L, g_lngLoggedInUserID)
        Assert.Equal("nobody", g_strLoggedInUsername)
    End Sub

    <Fact>
    Public Sub LoadProgramDefaults_RunTwice_LeavesOneRowOfEach()
        ' A database of its own: other tests add stages to the shared one.
        m_fixture.CreateDatabase("QuoteDefaults", True)
        ' The field is updated too, because the Scalar checks below read it rather than the
        ' global. The next test's constructor sets both back.
        m_strConnectionString = m_fixture.ConnectionStringFor("QuoteDefaults")
        g_strConnectionString = m_strConnectionString
        ' LoadProgramDefaults is a non-public Shared member of the module, so it is reached
        ' through reflection on the program's assembly.
        Dim miLoadProgramDefaults As MethodInfo = GetType(frmLogin).Assembly.GetType("mdlStartUp").GetMethod("LoadProgramDefaults", BindingFlags.Static Or BindingFlags.NonPublic)
        miLoadProgramDefaults.Invoke(Nothing, Nothing)
        ' A second run must find the rows already there and add none, which the counts below
        ' check.
        miLoadProgramDefaults.Invoke(Nothing, Nothing)

        ' In each entry, index 0 is the table, index 1 is the column, and the remaining items are
        ' the values that must each appear exactly once.
        Dim aChecks As String()() = {
            New String() {"qStage", "StageDescription", "Current", "Pending", "Lost", "Won"},
            New String() {"xCompanyTypes", "CompanyTypeName", "Default", "Customer", "Employee", "Supplier", "TradingAs"},
            New String() {"xAddressTypes", "AddressTypeName", "Postal", "Physical"},
            New String() {"xSalutation", "SalutationName", "Mr", "Mrs", "Miss", "Ms", "Dr", "Prof", "Lord"},
            New String() {"xStates", "StateName", "W.A.", "N.S.W.", "Vic", "S.A.", "Qld", "N.T.", "Tas"},
            New String() {"xCountries", "CountryName", "Australia"}}
        For Each astrCheck As String() In aChecks
            For intValue As Integer = 2 To astrCheck.Length - 1
                ' Table and column names cannot be SQL parameters, so they are joined into the
                ' text, while the value is passed as a parameter.
                Dim intCount As Integer = CInt(Scalar(m_strConnectionString, "SELECT COUNT(*) FROM [" & astrCheck(0) & "] WHERE [" & astrCheck(1) & "] = @Value",
                                                      New SqlParameter("@Value", astrCheck(intValue))))
                ' On failure, the message names the table, the value and the count found, for
                ' example "qStage has 2 rows of Won".
                Assert.True(intCount = 1, astrCheck(0) & " has " & intCount & " rows of " & astrCheck(intValue))
            Next
        Next

        ' The Administrator privilege at level 1 must also exist exactly once after the two runs.
        Assert.Equal(1, CInt(Scalar(m_strConnectionString, "SELECT COUNT(*) FROM [xPrivileges] WHERE [PrivilegeLevel] = @Level AND [PrivilegeDescription] = @Description",
                                    New SqlParameter("@Level", 1), New SqlParameter("@Description", "Administrator"))))
    End Sub

End Class
