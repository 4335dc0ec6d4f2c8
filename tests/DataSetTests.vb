' Tests of the typed DataSets (clsDs*, dsQuoteItemsReport): filled through the program's data classes and report code
' from the SQL Server stand-in (SqlServerFixture), they hold typed tables and typed rows.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

Public Class DataSetTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly m_strConnectionString As String

    Public Sub New(ByVal fixture As SqlServerFixture)
        m_strConnectionString = fixture.ConnectionString
        g_strConnectionString = m_strConnectionString
    End Sub

    ''' <summary>Inserts one row (name/value pairs) with a parameterised INSERT; returns @@IDENTITY, or 0 without one.</summary>
    Private Function Insert(ByVal strTable As String, ByVal ParamArray aoNamesAndValues() As Object) As Long
        Dim lstNames As New List(Of String)
        Using scConnection As New SqlConnection(m_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand()
                scCommand.Connection = scConnection
                For i As Integer = 0 To aoNamesAndValues.Length - 1 Step 2
                    Dim strName As String = CStr(aoNamesAndValues(i))
                    lstNames.Add(strName)
                    scCommand.Parameters.AddWithValue("@" & strName, If(aoNamesAndValues(i + 1), DBNull.Value))
                Next
                scCommand.CommandText = "INSERT INTO [" & strTable & "] (" & String.Join(", ", lstNames.Select(Function(s) "[" & s & "]")) &
                                        ") VALUES (" & String.Join(", ", lstNames.Select(Function(s) "@" & s)) & ")"
                scCommand.ExecuteNonQuery()
            End Using
            Using scCommand As New SqlCommand("SELECT @@IDENTITY", scConnection)
                Dim objID As Object = scCommand.ExecuteScalar()
                Return If(objID Is Nothing OrElse IsDBNull(objID), 0L, Convert.ToInt64(objID))
            End Using
        End Using
    End Function

    Private Sub Execute(ByVal strSql As String, ByVal ParamArray aspParams() As SqlParameter)
        Using scConnection As New SqlConnection(m_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Unique(ByVal strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Function AddCompany(ByVal strName As String, ByVal lngCompanyTypeID As Long) As Long
        Return Insert("xCompanies", "CompanyCode", Unique("C"), "CompanyName", strName, "CompanyABN", "12 345 678 901",
                      "CompanyDate", New Date(2020, 1, 2), "CompanyIsActive", True, "CompanyNote", "", "CompanyTypeID", lngCompanyTypeID,
                      "CompanyWebsite", "www.example.com")
    End Function

    Private Function AddContact(ByVal strFirstName As String, ByVal strLastName As String, ByVal lngCompanyID As Long) As Long
        Return Insert("xContacts", "ContactCode", Unique("P"), "ContactPosition", "Manager", "ContactFirstName", strFirstName,
                      "ContactLastName", strLastName, "ContactInitials", strFirstName.Substring(0, 1), "ContactPhone1", "08 9000 0001",
                      "ContactPhone2", "08 9000 0002", "ContactMobile", "0400 000 000", "ContactFax", "08 9000 0003",
                      "ContactEmail", strFirstName & "@example.com", "ContactNote", "", "ContactIsActive", True,
                      "SalutationID", 1L, "CompanyID", lngCompanyID, "DepartmentID", 1L)
    End Function

    Private Function AddItem(ByVal strCode As String, ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long) As Long
        Return Insert("qItem", "ItemCode", strCode, "ItemDescription", "Item " & strCode, "ItemPrice", 12.5D, "ItemNote", "note",
                      "ItemIsActive", True, "CompanyID", lngCompanyID, "WarrantyID", lngWarrantyID, "LeadTimeID", lngLeadTimeID,
                      "ItemIsTaxable", True)
    End Function

    <Fact>
    Public Sub QuoteDataClassesFillTypedDataSets()
        Dim lngLeadTimeID As Long = Insert("qLeadTime", "LeadTimeDescription", "2 weeks", "LeadTimeIsActive", True)
        Dim strCode As String = Unique("I")
        Dim lngItemID As Long = AddItem(strCode, 1, 1, lngLeadTimeID)
        Dim lngQuoteItemID As Long = Insert("qQuoteItem", "QuoteItemDescription", "Line", "QuoteItemPrice", 7.25D, "QuoteItemQty", 3,
                                            "ItemID", lngItemID, "QuoteID", 99L, "QuoteSectionID", Nothing, "qLeadLeadTimeID", lngLeadTimeID,
                                            "Notes", Nothing)

        Dim dsLeadTime As clsDsqLeadTime = clsDbqLeadTime.GetDataSet()
        Assert.Same(dsLeadTime.Tables("qLeadTime"), dsLeadTime.qLeadTime)
        Dim drLeadTime As clsDbqLeadTime.clsDrqLeadTime = dsLeadTime.qLeadTime.Single(Function(r) r.LeadTimeID = lngLeadTimeID)
        Assert.Equal("2 weeks", drLeadTime.LeadTimeDescription)
        Assert.True(drLeadTime.LeadTimeIsActive)

        Dim dsItem As clsDsqItem = clsDbqItem.GetDataSet()
        Assert.Same(dsItem.Tables("qItem"), dsItem.qItem)
        Dim drItem As clsDbqItem.clsDrqItem = dsItem.qItem.Single(Function(r) r.ItemID = lngItemID)
        Assert.Equal(strCode, drItem.ItemCode)
        Assert.Equal(12.5D, drItem.ItemPrice)
        Assert.Equal(lngLeadTimeID, drItem.LeadTimeID)
        Assert.True(drItem.IsNull("ItemImage"))

        Dim dsQuoteItem As clsDsqQuoteItem = clsDbqQuoteItem.GetDataSet(lngQuoteItemID)
        Assert.Equal(1, dsQuoteItem.qQuoteItem.Count)
        Dim drQuoteItem As clsDbqQuoteItem.clsDrqQuoteItem = dsQuoteItem.qQuoteItem(0)
        Assert.Equal(lngQuoteItemID, drQuoteItem.QuoteItemID)
        Assert.Equal(7.25D, drQuoteItem.QuoteItemPrice)
        Assert.Equal(3, drQuoteItem.QuoteItemQty)
        Assert.Equal(lngItemID, drQuoteItem.ItemID)
        Assert.False(drQuoteItem.IsqLeadLeadTimeIDNull())
        Assert.Equal(lngLeadTimeID, drQuoteItem.qLeadLeadTimeID)
        Assert.True(drQuoteItem.IsQuoteSectionIDNull())
        Assert.True(drQuoteItem.IsNotesNull())

        ' The row class is what the program's row getters hand out.
        Dim drRow As clsDbqQuoteItem.clsDrqQuoteItem = clsDbqQuoteItem.GetDataRow(lngQuoteItemID)
        Assert.Equal("Line", drRow.QuoteItemDescription)

        ' A copy keeps its typed table bound.
        Dim dsCopy As clsDsqQuoteItem = CType(dsQuoteItem.Copy(), clsDsqQuoteItem)
        Assert.Same(dsCopy.Tables("qQuoteItem"), dsCopy.qQuoteItem)
        Assert.Equal(lngQuoteItemID, dsCopy.qQuoteItem(0).QuoteItemID)
    End Sub

    <Fact>
    Public Sub AdministrationDataClassesFillTypedDataSets()
        Dim strTypeName As String = Unique("Type")
        Dim lngCompanyTypeID As Long = Insert("xCompanyTypes", "CompanyTypeName", strTypeName, "CompanyTypeShow", True)
        Dim lngCompanyID As Long = AddCompany(Unique("Company"), lngCompanyTypeID)
        Dim lngContactID As Long = AddContact("Ann", "Able", lngCompanyID)
        Dim lngAttachmentID As Long = Insert("xAttachment", "ForeignID", CShort(7), "AttachmentFileName", "quote.pdf", "AttachmentTypeID", 1L)
        Dim strKey As String = Unique("Key")
        Insert("xConfigurations", "ConfigurationKey", strKey, "ConfigurationPC", "", "ConfigurationValue", "42")
        Dim lngLogID As Long = Insert("xErrorLogging", "LogDescription", "Something failed", "LogDate", New Date(2021, 3, 4, 5, 6, 7), "LogUser", "tester")
        Dim lngPrivilegeID As Long = Insert("xPrivileges", "PrivilegeLevel", 3, "PrivilegeDescription", "Clerk")

        Dim dsCompanyTypes As clsDsxCompanyTypes = clsDbxCompanyTypes.GetDataSet()
        Assert.Same(dsCompanyTypes.Tables("xCompanyTypes"), dsCompanyTypes.xCompanyTypes)
        Dim drCompanyType As clsDbxCompanyTypes.clsDrxCompanyTypes = dsCompanyTypes.xCompanyTypes.Single(Function(r) r.CompanyTypeID = lngCompanyTypeID)
        Assert.Equal(strTypeName, drCompanyType.CompanyTypeName)
        Assert.True(drCompanyType.CompanyTypeShow)

        Dim dsContacts As clsDsxContacts = clsDbxContacts.GetDataSet()
        Assert.Same(dsContacts.Tables("xContacts"), dsContacts.xContacts)
        Dim drContact As clsDbxContacts.clsDrxContacts = dsContacts.xContacts.Single(Function(r) r.ContactID = lngContactID)
        Assert.Equal("Ann", drContact.ContactFirstName)
        Assert.Equal(lngCompanyID, drContact.CompanyID)
        Assert.True(drContact.ContactIsActive)

        Dim dsAttachment As clsDsxAttachment = clsDbxAttachment.GetDataSet(lngAttachmentID)
        Dim drAttachment As clsDbxAttachment.clsDrxAttachment = dsAttachment.xAttachment.Single()
        Assert.Equal(CShort(7), drAttachment.ForeignID)
        Assert.Equal("quote.pdf", drAttachment.AttachmentFileName)

        Dim dsConfigurations As clsDsxConfigurations = clsDbxConfigurations.GetDataSet()
        Assert.Same(dsConfigurations.Tables("xConfigurations"), dsConfigurations.xConfigurations)
        Dim drConfiguration As clsDbxConfigurations.clsDrxConfigurations = dsConfigurations.xConfigurations.Single(Function(r) r.ConfigurationKey = strKey)
        Assert.Equal("", drConfiguration.ConfigurationPC)
        Assert.Equal("42", drConfiguration.ConfigurationValue)

        Dim dsErrorLogging As clsDsxErrorLogging = clsDbxErrorLogging.GetDataSet(lngLogID)
        Dim drLog As clsDbxErrorLogging.clsDrxErrorLogging = dsErrorLogging.xErrorLogging.Single()
        Assert.Equal("Something failed", drLog.LogDescription)
        Assert.Equal(New Date(2021, 3, 4, 5, 6, 7), drLog.LogDate)

        Dim dsPrivileges As clsDsxPrivileges = clsDbxPrivileges.GetDataSet(lngPrivilegeID)
        Dim drPrivilege As clsDbxPrivileges.clsDrxPrivileges = dsPrivileges.xPrivileges.Single()
        Assert.Equal(3, drPrivilege.PrivilegeLevel)
        Assert.Equal("Clerk", drPrivilege.PrivilegeDescription)
    End Sub

    ''' <summary>Adds a quote with two items in one section; returns its ID.</summary>
    Private Function AddQuote(ByVal strQuoteNo As String) As Long
        Dim lngCompanyTypeID As Long = Insert("xCompanyTypes", "CompanyTypeName", Unique("Customer"), "CompanyTypeShow", True)
        Dim lngClientID As Long = AddCompany("Client Pty Ltd", lngCompanyTypeID)
        Dim lngClientContactID As Long = AddContact("Carl", "Client", lngClientID)
        Dim lngEmployeeContactID As Long = AddContact("Emma", "Employee", lngClientID)
        Dim lngStageID As Long = Insert("qStage", "StageDescription", "Current", "StageIsActive", True)
        Dim lngReferralID As Long = Insert("qReferral", "ReferralDescription", "Web", "ReferralIsActive", True)
        Dim lngPaymentID As Long = Insert("qPayment", "PaymentDescription", "30 days", "PaymentIsActive", True)
        Dim lngTradingNameID As Long = Insert("qTradingNames", "TradingNameDescription", "Trading Co", "CompanyID", lngClientID, "TradingNameCode", "TC")
        Dim lngWarrantyID As Long = Insert("qWarranty", "WarrantyDescription", "12 months", "WarrantyIsActive", True)
        Dim lngLeadTimeID As Long = Insert("qLeadTime", "LeadTimeDescription", "3 days", "LeadTimeIsActive", True)
        Dim lngItemA As Long = AddItem(Unique("A"), lngClientID, lngWarrantyID, lngLeadTimeID)
        Dim lngItemB As Long = AddItem(Unique("B"), lngClientID, lngWarrantyID, lngLeadTimeID)
        Dim lngQuoteID As Long = Insert("qQuote", "QuoteNo", strQuoteNo, "QuoteDescription", "Report quote", "QuoteDateTime", New Date(2022, 5, 6),
                                        "QuoteColourLetterHead", True, "QuotePrintTermsConditions", False, "QuoteIsVerbal", False,
                                        "QuoteGST", 3D, "QuoteFreight", 0D, "QuoteProfIndemnity", "", "QuoteCurrencyVariation", "", "QuoteLostTo", "",
                                        "qQuoteCustomerCompanyCompanyID", lngClientID, "qCustomerContactContactID", lngClientContactID,
                                        "qEmployeeContactContactID", lngEmployeeContactID, "QuoteIsActive", True, "StageID", lngStageID,
                                        "ReferralID", lngReferralID, "PaymentID", lngPaymentID, "TradingNameID", lngTradingNameID,
                                        "QuoteEstSuccessRate", CShort(50), "RevisionIsActive", True)
        Dim lngSectionID As Long = Insert("qQuoteSection", "QuoteID", lngQuoteID, "QuoteSectionDesc", "Hardware", "QuoteSectionSubTotal", 30D,
                                          "QuoteSectionCode", "HW", "HideQuoteItemPrice", False)
        Insert("qQuoteItem", "QuoteItemDescription", "First", "QuoteItemPrice", 12.5D, "QuoteItemQty", 2, "ItemID", lngItemA, "QuoteID", lngQuoteID,
               "QuoteSectionID", lngSectionID, "qLeadLeadTimeID", lngLeadTimeID, "Notes", "n1")
        Insert("qQuoteItem", "QuoteItemDescription", "Second", "QuoteItemPrice", 5D, "QuoteItemQty", 1, "ItemID", lngItemB, "QuoteID", lngQuoteID,
               "QuoteSectionID", lngSectionID, "qLeadLeadTimeID", lngLeadTimeID, "Notes", Nothing)
        ' The GST rate the header reads, for this machine.
        Execute("DELETE FROM [xConfigurations] WHERE [ConfigurationKey] = @Key AND [ConfigurationPC] = @PC",
                New SqlParameter("@Key", "GST"), New SqlParameter("@PC", Environment.MachineName))
        Insert("xConfigurations", "ConfigurationKey", "GST", "ConfigurationPC", Environment.MachineName, "ConfigurationValue", "10")
        Return lngQuoteID
    End Function

    ''' <summary>The report header reads "Company Logo.png" beside App.exe (which a shadow copy may have moved).</summary>
    Private Shared Sub EnsureLogoBesideApp()
        Dim strLogo As String = IO.Path.Combine(clsGeneralMethods.GetAppPath(), "Company Logo.png")
        If Not IO.File.Exists(strLogo) Then
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Company Logo.png"), strLogo)
        End If
    End Sub

    Private Shared Sub AssertQuoteReport(ByVal dsReport As dsQuoteItemsReport, ByVal strQuoteNo As String)
        Assert.Same(dsReport.Tables("dtHeader"), dsReport.dtHeader)
        Assert.Equal(1, dsReport.dtHeader.Rows.Count)
        Dim drHeader As dsQuoteItemsReport.dtHeaderRow = CType(dsReport.dtHeader.Rows(0), dsQuoteItemsReport.dtHeaderRow)
        Assert.Equal("1", CStr(drHeader("ReportHeaderID")))
        Assert.Equal(10.0, CDbl(drHeader("GSTRate")))
        Assert.True(CType(drHeader("CompanyLogo"), Byte()).Length > 0)

        Assert.Equal(1, dsReport.dtQuote.Count)
        Dim drQuote As dsQuoteItemsReport.dtQuoteRow = dsReport.dtQuote(0)
        Assert.Equal(strQuoteNo, CStr(drQuote("QuoteNo")))
        Assert.Equal(30D, CDec(drQuote("QuoteTotal")))
        Assert.Equal("Client Pty Ltd", drQuote.ClientCompanyName)
        Assert.Equal("Carl", drQuote.ClientContactFirstName)
        Assert.Equal("Emma", drQuote.EmployeeContactFirstName)
        Assert.Equal("Current", drQuote.StageDescription)
        Assert.Equal("Web", drQuote.ReferralDescription)
        Assert.Equal("Trading Co", CStr(drQuote("TradingNameDescription")))
        Assert.Equal("1", CStr(drQuote("ReportHeaderID")))

        Assert.Equal(2, dsReport.dtItem.Count)
        Dim adrItems = dsReport.dtItem.OrderBy(Function(r) CStr(r("QuoteItemDescription"))).ToList()
        Assert.IsType(Of dsQuoteItemsReport.dtItemRow)(adrItems(0))
        Assert.Equal("First", CStr(adrItems(0)("QuoteItemDescription")))
        Assert.Equal(25D, CDec(adrItems(0)("QuoteItemTotal")))
        Assert.Equal("n1", CStr(adrItems(0)("Notes")))
        Assert.Equal("3 days", CStr(adrItems(0)("LeadTimeDescription")))
        Assert.Equal("12 months", CStr(adrItems(0)("WarrantyDescription")))
        Assert.Equal("Hardware", CStr(adrItems(0)("QuoteSectionDesc")))
        Assert.False(CBool(adrItems(0)("HideQuoteItemPrice")))
        Assert.Equal(5D, CDec(adrItems(1)("QuoteItemTotal")))
        Assert.True(adrItems(1).IsNull("Notes"))
    End Sub

    <Fact>
    Public Sub QuoteReportDataSetHoldsHeaderQuoteAndItems()
        Dim strQuoteNo As String = Unique("Q")
        Dim lngQuoteID As Long = AddQuote(strQuoteNo)
        EnsureLogoBesideApp()

        ' clsGeneralMethods builds the report data for a quote as the report printing does.
        Dim miGetData As MethodInfo = GetType(clsGeneralMethods).GetMethod("GetQuoteReportData", BindingFlags.NonPublic Or BindingFlags.Static,
                                                                           Nothing, New Type() {GetType(Long)}, Nothing)
        AssertQuoteReport(CType(miGetData.Invoke(Nothing, New Object() {lngQuoteID}), dsQuoteItemsReport), strQuoteNo)

        ' frmReportViewer fills the same three tables with its own copies of the fill code.
        Dim dsReport As New dsQuoteItemsReport()
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static
        GetType(frmReportViewer).GetMethod("FillQuoteReportHeaderData", flags).Invoke(Nothing, New Object() {dsReport.dtHeader, 1L})
        GetType(frmReportViewer).GetMethod("FillQuoteReportQuoteData", flags).Invoke(Nothing, New Object() {dsReport.dtQuote, lngQuoteID, 1L})
        GetType(frmReportViewer).GetMethod("FillQuoteReportItemData", flags).Invoke(Nothing, New Object() {dsReport.dtItem, lngQuoteID})
        AssertQuoteReport(dsReport, strQuoteNo)
    End Sub

End Class
