' Tests of the program's database code (clsDBUpgrade, the clsDb* data classes, clsDatabaseFunctions) against
' the SQL Server stand-in (SqlServerFixture): the version check and upgrade of older databases, and the LIKE
' search with % in the value.
Imports System.Data.SqlClient
Imports Xunit

' The upgrade reads the global g_strConnectionString, so these tests run apart from the parallel ones.
<CollectionDefinition("Database upgrade", DisableParallelization:=True)>
Public Class DatabaseUpgradeCollection
End Class

<Collection("Database upgrade")>
Public Class DatabaseTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly m_fixture As SqlServerFixture

    Public Sub New(ByVal fixture As SqlServerFixture)
        m_fixture = fixture
        ' xUnit builds a new instance of this class for each test, so this constructor runs before
        ' every test and points the program's data classes at the fixture's shared database again,
        ' even if an earlier test moved the global elsewhere.
        g_strConnectionString = fixture.ConnectionString
    End Sub

    ' ---------------- helpers ----------------
    Private Shared Sub Execute(ByVal strConnection As String, ByVal strSql As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Each call opens its own connection and runs a single statement with no transaction, so
        ' each schema change in the tests is committed before the next one runs.
        Using scConnection As New SqlConnection(strConnection)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' When no parameters are passed, the ParamArray is an empty array and AddRange
                ' adds nothing, so plain DDL runs unchanged.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>INFORMATION_SCHEMA.COLUMNS of a table: name → row (DATA_TYPE, IS_NULLABLE, COLUMN_DEFAULT, ...).</summary>
    Private Shared Function Columns(ByVal strConnection As String, ByVal strTable As String) As Dictionary(Of String, DataRow)
        ' The whole result is filled into a DataTable, so the returned rows stay readable after
        ' the connection is closed.
        Dim dtColumns As New DataTable
        Using scConnection As New SqlConnection(strConnection)
            scConnection.Open()
            Using scCommand As New SqlCommand("SELECT COLUMN_NAME, DATA_TYPE, IS_NULLABLE, COLUMN_DEFAULT, CHARACTER_MAXIMUM_LENGTH FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @Table ORDER BY ORDINAL_POSITION", scConnection)
                scCommand.Parameters.AddWithValue("@Table", strTable)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dtColumns)
                End Using
            End Using
        End Using
        ' The dictionary ignores case, so a lookup such as "MessageTypeID" matches however the
        ' server spells the column. ToDictionary throws if the same column name comes back twice.
        Return dtColumns.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("COLUMN_NAME")), StringComparer.OrdinalIgnoreCase)
    End Function

    ''' <summary>The name of the default constraint on a column (looked up in sys.objects/sys.columns as on SQL Server).</summary>
    Private Shared Function DefaultConstraintName(ByVal strConnection As String, ByVal strTable As String) As String
        ' The query filters by table alone: OBJECT_ID turns the name into the table's id, and type
        ' 'D' limits the result to default constraints.
        Return CStr(Scalar(strConnection, "SELECT [name] FROM sys.objects WHERE [type] = 'D' AND [parent_object_id] = OBJECT_ID(@Table)", New SqlParameter("@Table", strTable)))
    End Function

    ''' <summary>Runs the program's version check/upgrade against another database, then points the global back.</summary>
    Private Sub CheckVersionOf(ByVal strConnection As String)
        ' CheckDatabaseVersion takes no connection argument and reads only the global, so the
        ' global is swapped for the duration of the call.
        g_strConnectionString = strConnection
        Try
            clsDBUpgrade.CheckDatabaseVersion()
        Finally
            ' The Finally block restores the global even when the upgrade throws, so later code in
            ' the test does not keep writing to the throwaway database.
            g_strConnectionString = m_fixture.ConnectionString
        End Try
    End Sub

    Private Shared Function StoredVersion(ByVal strConnection As String) As String
        ' The version is kept as a text value in the row whose Property is 'DatabaseVersion', so
        ' the tests compare strings exactly, zero padding included.
        Return CStr(Scalar(strConnection, "SELECT [Value] FROM [xDBVersion] WHERE [Property] = 'DatabaseVersion'"))
    End Function

    ' ---------------- version check and upgrade ----------------
    <Fact>
    Public Sub CurrentDatabasePassesTheVersionCheckUnchanged()
        Dim strConnection As String = m_fixture.ConnectionString
        ' The value and the column count are read before the check so that each can be compared
        ' with the same value read afterwards.
        Dim strBefore As String = StoredVersion(strConnection)
        Dim intColumnsBefore As Integer = Columns(strConnection, "qQuote").Count

        clsDBUpgrade.CheckDatabaseVersion()

        ' An upgrade step would have rewritten the value as System.Version prints it (2020.9.1401.0).
        Assert.Equal("2020.09.1401.0", strBefore)
        ' The padded "09" surviving the check shows that no step rewrote the row.
        Assert.Equal(strBefore, StoredVersion(strConnection))
        Assert.Equal(intColumnsBefore, Columns(strConnection, "qQuote").Count)
        ' The current schema already holds both message types, and the check must not add them
        ' again.
        Assert.Equal(2, CInt(Scalar(strConnection, "SELECT COUNT(*) FROM [qMessageType]")))
    End Sub

    <Fact>
    Public Sub UpgradesDatabaseAtVersion2020_07_2901()
        Dim strDatabase As String = Unique("Upgrade0729_")
        ' Each upgrade test gets a database of its own, so dropping tables and columns does not
        ' disturb the shared one.
        m_fixture.CreateDatabase(strDatabase, True)
        Dim strConnection As String = m_fixture.ConnectionStringFor(strDatabase)
        ' Back to 2020.07.2901.0: no qMessageType, no qMessageTemplate.MessageTypeID.
        Execute(strConnection, "ALTER TABLE [qMessageTemplate] DROP CONSTRAINT [" & DefaultConstraintName(strConnection, "qMessageTemplate") & "]")
        Execute(strConnection, "ALTER TABLE [qMessageTemplate] DROP COLUMN [MessageTypeID]")
        Execute(strConnection, "DROP TABLE [qMessageType]")
        ' Setting the version back makes the check run every step after 2020.07.2901.0.
        Execute(strConnection, "UPDATE [xDBVersion] SET [Value] = '2020.07.2901.0' WHERE [Property] = 'DatabaseVersion'")
        ' The template row is inserted after MessageTypeID is gone, so the upgrade has to fill
        ' that column for a row that already exists.
        Execute(strConnection, "INSERT INTO [qMessageTemplate] ([Name], [Message]) VALUES (@Name, @Message)",
                New SqlParameter("@Name", "Old template"), New SqlParameter("@Message", "<p>kept</p>"))
        Assert.False(Columns(strConnection, "qMessageTemplate").ContainsKey("MessageTypeID"))

        CheckVersionOf(strConnection)

        ' After the upgrade the version appears without padding ("9", not "09"), as System.Version
        ' prints it.
        Assert.Equal("2020.9.1401.0", StoredVersion(strConnection))
        Dim dcColumns = Columns(strConnection, "qMessageTemplate")
        Assert.Equal("int", CStr(dcColumns("MessageTypeID")("DATA_TYPE")))
        Assert.Equal("NO", CStr(dcColumns("MessageTypeID")("IS_NULLABLE")))
        ' SQL Server reports a column default as the stored expression text, so a default of 1
        ' reads back as "((1))".
        Assert.Equal("((1))", CStr(dcColumns("MessageTypeID")("COLUMN_DEFAULT")))
        Dim dcTypes = Columns(strConnection, "qMessageType")
        Assert.Equal("nvarchar", CStr(dcTypes("Name")("DATA_TYPE")))
        Assert.Equal(200, CInt(dcTypes("Name")("CHARACTER_MAXIMUM_LENGTH")))
        ' The row that was there gets the default, and the program's join finds its type.
        g_strConnectionString = strConnection
        Try
            Dim dsTemplates As DataSet = clsDbqMessageTemplate.GetMessageTemplates(0, "")
            ' Single throws unless exactly one row comes back, so the upgrade must not have added
            ' or duplicated templates.
            Dim drTemplate As DataRow = dsTemplates.Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal("Old template", CStr(drTemplate("Name")))
            ' The old row took the default type 1, and the join resolves that id to the name
            ' "Quote Email Body".
            Assert.Equal("Quote Email Body", CStr(drTemplate("Template Type")))
        Finally
            g_strConnectionString = m_fixture.ConnectionString
        End Try
        ' Type 2 is read straight from the table to check the second row the upgrade seeds.
        Assert.Equal("Email Template", CStr(Scalar(strConnection, "SELECT [Name] FROM [qMessageType] WHERE [MessageTypeID] = 2")))
    End Sub

    <Fact>
    Public Sub UpgradesDatabaseWithoutVersionTable()
        Dim strDatabase As String = Unique("UpgradeNone_")
        m_fixture.CreateDatabase(strDatabase, True)
        Dim strConnection As String = m_fixture.ConnectionStringFor(strDatabase)
        ' A quote and a section from before the upgrade.
        Execute(strConnection, "INSERT INTO [qQuote] ([QuoteNo], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], " &
                "[qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], " &
                "[PaymentID], [TradingNameID], [QuoteEstSuccessRate]) VALUES ('Q-OLD', '2019-05-06 07:08:09', 1, 1, 0, 1, 1, 1, 1, 1, 1, 1, 1, 50)")
        ' MAX(QuoteID) picks up the row just inserted. Convert.ToInt64 accepts the value whether
        ' the column is int or bigint.
        Dim lngQuoteID As Long = Convert.ToInt64(Scalar(strConnection, "SELECT MAX([QuoteID]) FROM [qQuote]"))
        Execute(strConnection, "INSERT INTO [qQuoteSection] ([QuoteID], [QuoteSectionDesc]) VALUES (@QuoteID, 'Section')", New SqlParameter("@QuoteID", lngQuoteID))
        ' Back before 1.0.0.0: no xDBVersion, none of the 2020.07.2901.0 columns, QuoteID an int.
        Execute(strConnection, "DROP TABLE [xDBVersion]")
        ' The default constraint has to go before the columns it belongs to can be dropped.
        Execute(strConnection, "ALTER TABLE [qQuote] DROP CONSTRAINT [" & DefaultConstraintName(strConnection, "qQuote") & "]")
        Execute(strConnection, "ALTER TABLE [qQuote] DROP COLUMN [ParentID], [RevisionNo], [RevisionIsActive]")
        Execute(strConnection, "ALTER TABLE [qQuoteSection] DROP CONSTRAINT [" & DefaultConstraintName(strConnection, "qQuoteSection") & "]")
        Execute(strConnection, "ALTER TABLE [qQuoteSection] DROP COLUMN [HideQuoteItemPrice]")
        ' QuoteID is narrowed to int so that the upgrade has to widen it to bigint again while
        ' keeping the stored value.
        Execute(strConnection, "ALTER TABLE [qQuoteSection] ALTER COLUMN [QuoteID] INT NULL")
        Assert.Equal("int", CStr(Columns(strConnection, "qQuoteSection")("QuoteID")("DATA_TYPE")))
        ' Zero here means the version table is gone, so the check has to treat this database as
        ' having no version at all.
        Assert.Equal(0, CInt(Scalar(strConnection, "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'xDBVersion'")))

        CheckVersionOf(strConnection)

        Assert.Equal("2020.9.1401.0", StoredVersion(strConnection))
        Dim dcQuote = Columns(strConnection, "qQuote")
        Assert.Equal("bigint", CStr(dcQuote("ParentID")("DATA_TYPE")))
        Assert.Equal("YES", CStr(dcQuote("ParentID")("IS_NULLABLE")))
        Assert.Equal("int", CStr(dcQuote("RevisionNo")("DATA_TYPE")))
        Assert.Equal("bit", CStr(dcQuote("RevisionIsActive")("DATA_TYPE")))
        Assert.Equal("NO", CStr(dcQuote("RevisionIsActive")("IS_NULLABLE")))
        Dim dcSection = Columns(strConnection, "qQuoteSection")
        Assert.Equal("bigint", CStr(dcSection("QuoteID")("DATA_TYPE")))
        ' HideQuoteItemPrice comes back with a default of 0, shown as "((0))".
        Assert.Equal("((0))", CStr(dcSection("HideQuoteItemPrice")("COLUMN_DEFAULT")))
        Dim dcVersion = Columns(strConnection, "xDBVersion")
        ' Property is nvarchar, so a declared length of 50 reads back as 50.
        Assert.Equal(50, CInt(dcVersion("Property")("CHARACTER_MAXIMUM_LENGTH")))
        ' The rows kept their data and took the new columns' defaults; the program reads them back typed.
        g_strConnectionString = strConnection
        Try
            Dim drQuote As clsDbqQuote.clsDrqQuote = clsDbqQuote.GetDataRow(lngQuoteID)
            Assert.Equal("Q-OLD", drQuote.QuoteNo)
            Assert.Equal(New Date(2019, 5, 6, 7, 8, 9), drQuote.QuoteDateTime)
            ' The quote row existed before RevisionIsActive was added, so True can only come from
            ' the new column's default.
            Assert.True(drQuote.RevisionIsActive)
            Assert.True(drQuote.IsParentIDNull())
            Assert.True(drQuote.IsRevisionNoNull())
        Finally
            g_strConnectionString = m_fixture.ConnectionString
        End Try
        ' The old section row took the 0 default, which reads back as False.
        Assert.False(CBool(Scalar(strConnection, "SELECT [HideQuoteItemPrice] FROM [qQuoteSection]")))
        ' The QuoteID stored in the section is unchanged after the column was widened from int to
        ' bigint.
        Assert.Equal(lngQuoteID, Convert.ToInt64(Scalar(strConnection, "SELECT [QuoteID] FROM [qQuoteSection]")))
        ' Running the check again finds nothing to do.
        CheckVersionOf(strConnection)
        ' The version is the same after a second run, and only one xDBVersion row exists, so the
        ' check neither reruns steps nor inserts a second version row.
        Assert.Equal("2020.9.1401.0", StoredVersion(strConnection))
        Assert.Equal(1, CInt(Scalar(strConnection, "SELECT COUNT(*) FROM [xDBVersion]")))
    End Sub

    <Fact>
    Public Sub UpgradeKeepsAnExistingMaxLengthField()
        Dim strDatabase As String = Unique("UpgradeMax_")
        m_fixture.CreateDatabase(strDatabase, True)
        Dim strConnection As String = m_fixture.ConnectionStringFor(strDatabase)
        Execute(strConnection, "CREATE TABLE [tNote] ([Note] NVARCHAR(MAX) NULL)")
        Execute(strConnection, "INSERT INTO [tNote] ([Note]) VALUES ('kept')")
        ' The program's own select, update and insert statements for the version are reused, so
        ' the custom step reads and writes the version row the way the program does.
        Dim udProgram As UpgradeDatabase = GetUpgradeDatabase()
        ' A later step that declares the same field with MAX length, as the column already is.
        Dim udDatabase As New UpgradeDatabase(udProgram.SelectVersionSql, udProgram.UpdateVersionSql, udProgram.InsertVersionSql,
            New UpgradeVersion("2099.1.1.0", New UpgradeTable("tNote", New UpgradeField("Note", SqlDbType.NVarChar, "MAX", -1, False, True))))

        ' This call takes the connection as an argument, so the global does not need to be swapped
        ' here.
        DoUpgradeDatabase(strConnection, udDatabase)

        ' The version moves to 2099.1.1.0, which shows the step ran rather than being skipped.
        Assert.Equal("2099.1.1.0", StoredVersion(strConnection))
        ' INFORMATION_SCHEMA reports a MAX length as -1, so the column is still NVARCHAR(MAX)
        ' after the step.
        Assert.Equal(-1, CInt(Columns(strConnection, "tNote")("Note")("CHARACTER_MAXIMUM_LENGTH")))
        ' The row's value survives the step.
        Assert.Equal("kept", CStr(Scalar(strConnection, "SELECT [Note] FROM [tNote]")))
    End Sub

    ' ---------------- LIKE ----------------
    <Fact>
    Public Sub LikeSearchFindsPercentInTheValue()
        Dim strTag As String = Unique("")
        ' The search below is for "50%". "50% deposit" and "Paid 150%" contain those three
        ' characters literally. "50 days" would match only if the % were treated as a wildcard
        ' standing for "any characters after 50".
        Dim lngWithPercent As Long = clsDbqStage.Insert("50% deposit " & strTag, True)
        Dim lngWithout As Long = clsDbqStage.Insert("50 days " & strTag, True)
        Dim lngAlsoPercent As Long = clsDbqStage.Insert("Paid 150%" & strTag, True)

        ' The program escapes % as [%] (LikeParam...) and wraps the value in %.
        Dim lstFound As List(Of Long) = clsDatabaseFunctions.StageGetDataset("50%").Tables(0).Rows.Cast(Of DataRow).
            Select(Function(r) CLng(r("StageID"))).ToList()
        Assert.Contains(lngWithPercent, lstFound)
        Assert.Contains(lngAlsoPercent, lstFound)
        ' Leaving out "50 days" is the result that shows the % was escaped.
        Assert.DoesNotContain(lngWithout, lstFound)

        ' The hand-written '%' + @p + '%' form, through the program's user search (it escapes % as [%] too).
        Dim strUser As String = "pct%" & strTag
        ' The two users differ only by the % before the tag.
        clsDatabaseFunctions.UsersInsert(strUser, "pw", True, 1)
        clsDatabaseFunctions.UsersInsert("pct" & strTag, "pw", True, 1)
        ' Searching "%" plus the tag matches "pct%" plus the tag literally. An unescaped % would
        ' match "pct" plus the tag as well, and the single-element assert below would fail.
        Dim lstUsers As List(Of String) = clsDatabaseFunctions.UsersGetDataset("%" & strTag, "Administrator", True).Tables(0).Rows.Cast(Of DataRow).
            Select(Function(r) CStr(r("UserName"))).ToList()
        Assert.Equal({strUser}, lstUsers.ToArray())
        Dim lstBoth As List(Of String) = clsDatabaseFunctions.UsersGetDataset(strTag, "Administrator", True).Tables(0).Rows.Cast(Of DataRow).
            Select(Function(r) CStr(r("UserName"))).ToList()
        ' Assert.Equal on arrays also compares order, so this assert fixes the order in which the
        ' search returns the two users.
        Assert.Equal({strUser, "pct" & strTag}, lstBoth.ToArray())
    End Sub
End Class
