' Tests of the quote report's PDF export and its preview (frmReportViewer on the Crystal Reports stand-in), the
' date-range report (clsGeneralMethods), the quote and follow-up e-mails and their template fields (mdlEmail with its
' templates and item table, on the Outlook stand-in), the HTML editor (TextEditorControl on the mshtml stand-in)
' and the update check (ClickOnce stand-in), run against the SQL Server stand-in through SqlServerFixture, under Xvfb.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports mshtml
Imports Xunit

''' <summary>
''' Each test builds its own data through plain SQL inserts. Dispose, which xUnit calls after each
''' test, deletes the temporary folders the test made.
''' </summary>
Public Class ReportEmailEditorTests
    Implements IClassFixture(Of SqlServerFixture), IDisposable

    Private ReadOnly m_strConnectionString As String
    ''' <summary>
    ''' Folders made by NewTempFolder during the test, deleted in Dispose.
    ''' </summary>
    Private ReadOnly m_lstTempFolders As New List(Of String)

    ''' <summary>
    ''' The program's global connection string is pointed at the fixture's database as well, for the
    ''' code under test.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        m_strConnectionString = fixture.ConnectionString
        g_strConnectionString = m_strConnectionString
    End Sub

#Region " Data "

    ''' <summary>Inserts one row (name/value pairs) with a parameterised INSERT; returns @@IDENTITY, or 0 without one.</summary>
    Private Function Insert(ByVal strTable As String, ByVal ParamArray aoNamesAndValues() As Object) As Long
        ' Pairs come flat as name, value, name, value; for example ("ItemCode", code, "ItemPrice",
        ' 12.5D) gives two columns and two parameters named after the columns.
        Dim lstNames As New List(Of String)
        Using scConnection As New SqlConnection(m_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand()
                scCommand.Connection = scConnection
                For i As Integer = 0 To aoNamesAndValues.Length - 1 Step 2
                    Dim strName As String = CStr(aoNamesAndValues(i))
                    lstNames.Add(strName)
                    ' Nothing is turned into DBNull.Value, so the column is stored as NULL.
                    Dim spValue As SqlParameter = scCommand.Parameters.AddWithValue("@" & strName, If(aoNamesAndValues(i + 1), DBNull.Value))
                    ' Byte arrays are typed as Image so that pictures are stored as binary.
                    If TypeOf aoNamesAndValues(i + 1) Is Byte() Then spValue.SqlDbType = SqlDbType.Image
                Next
                ' Column names are bracketed and joined in the order given; the values follow as
                ' the matching parameters.
                scCommand.CommandText = "INSERT INTO [" & strTable & "] (" & String.Join(", ", lstNames.Select(Function(s) "[" & s & "]")) &
                                        ") VALUES (" & String.Join(", ", lstNames.Select(Function(s) "@" & s)) & ")"
                scCommand.ExecuteNonQuery()
            End Using
            ' @@IDENTITY is read on the same connection right after the insert. It is NULL after
            ' an insert into a table with no identity, which is returned as 0.
            Using scCommand As New SqlCommand("SELECT @@IDENTITY", scConnection)
                Dim objID As Object = scCommand.ExecuteScalar()
                Return If(objID Is Nothing OrElse IsDBNull(objID), 0L, Convert.ToInt64(objID))
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Deletes, then inserts, by key and machine name, so repeated calls leave one row for this
    ''' machine holding the last value.
    ''' </summary>
    Private Sub SetConfiguration(ByVal strKey As String, ByVal strValue As String)
        Scalar(m_strConnectionString, "DELETE FROM [xConfigurations] WHERE [ConfigurationKey] = @Key AND [ConfigurationPC] = @PC",
               New SqlParameter("@Key", strKey), New SqlParameter("@PC", Environment.MachineName))
        Insert("xConfigurations", "ConfigurationKey", strKey, "ConfigurationPC", Environment.MachineName, "ConfigurationValue", strValue)
    End Sub

    ''' <summary>The IDs of a quote added by AddQuote.</summary>
    Private Class QuoteIDs
        Public QuoteID As Long
        Public QuoteNo As String
        Public ItemWithImageID As Long
        Public EmployeeContactID As Long
    End Class

    ''' <summary>Adds a quote for "Carl Client" at "Client Pty Ltd", by employee "Emma Employee", with two items
    ''' ("First" with an image and a brochure, "Second") in section "Hardware", dated 6 May 2022.</summary>
    Private Function AddQuote() As QuoteIDs
        ' Every code goes through Unique, so repeated calls and earlier runs don't clash on codes.
        Dim qiIDs As New QuoteIDs With {.QuoteNo = Unique("Q")}
        ' A company type of its own for each call.
        Dim lngCompanyTypeID As Long = Insert("xCompanyTypes", "CompanyTypeName", Unique("Customer"), "CompanyTypeShow", True)
        Dim lngClientID As Long = Insert("xCompanies", "CompanyCode", Unique("C"), "CompanyName", "Client Pty Ltd", "CompanyABN", "12 345 678 901",
                                         "CompanyDate", New Date(2020, 1, 2), "CompanyIsActive", True, "CompanyNote", "", "CompanyTypeID", lngCompanyTypeID,
                                         "CompanyWebsite", "www.example.com")
        Dim lngClientContactID As Long = AddContact("Carl", "Client", lngClientID)
        qiIDs.EmployeeContactID = AddContact("Emma", "Employee", lngClientID)
        ' The stage, referral, payment terms, trading name, warranty and lead time are new rows
        ' for each quote.
        Dim lngStageID As Long = Insert("qStage", "StageDescription", "Current", "StageIsActive", True)
        Dim lngReferralID As Long = Insert("qReferral", "ReferralDescription", "Web", "ReferralIsActive", True)
        Dim lngPaymentID As Long = Insert("qPayment", "PaymentDescription", "30 days", "PaymentIsActive", True)
        Dim lngTradingNameID As Long = Insert("qTradingNames", "TradingNameDescription", "Trading Co", "CompanyID", lngClientID, "TradingNameCode", "TC")
        Dim lngWarrantyID As Long = Insert("qWarranty", "WarrantyDescription", "12 months", "WarrantyIsActive", True)
        Dim lngLeadTimeID As Long = Insert("qLeadTime", "LeadTimeDescription", "3 days", "LeadTimeIsActive", True)
        ' The first item's image is the bytes of the logo file, and it has a brochure link; the
        ' e-mail test expects both in the item table and compares the image bytes.
        qiIDs.ItemWithImageID = Insert("qItem", "ItemCode", Unique("A"), "ItemDescription", "Item A", "ItemPrice", 12.5D, "ItemNote", "note",
                                       "ItemIsActive", True, "CompanyID", lngClientID, "WarrantyID", lngWarrantyID, "LeadTimeID", lngLeadTimeID,
                                       "ItemIsTaxable", True, "ItemImage", File.ReadAllBytes(BesideApp("Company Logo.png")),
                                       "ItemBrochureLink", "http://example.com/a.pdf")
        Dim lngItemB As Long = Insert("qItem", "ItemCode", Unique("B"), "ItemDescription", "Item B", "ItemPrice", 5D, "ItemNote", "note",
                                      "ItemIsActive", True, "CompanyID", lngClientID, "WarrantyID", lngWarrantyID, "LeadTimeID", lngLeadTimeID,
                                      "ItemIsTaxable", True)
        ' The stored GST of 3 is 10 percent of the lines' 30. QuoteHeader is the HTML that the
        ' quote e-mail puts in as its message.
        qiIDs.QuoteID = Insert("qQuote", "QuoteNo", qiIDs.QuoteNo, "QuoteDescription", "Report quote", "QuoteDateTime", New Date(2022, 5, 6),
                               "QuoteColourLetterHead", True, "QuotePrintTermsConditions", False, "QuoteIsVerbal", False,
                               "QuoteGST", 3D, "QuoteFreight", 0D, "QuoteProfIndemnity", "", "QuoteCurrencyVariation", "", "QuoteLostTo", "",
                               "qQuoteCustomerCompanyCompanyID", lngClientID, "qCustomerContactContactID", lngClientContactID,
                               "qEmployeeContactContactID", qiIDs.EmployeeContactID, "QuoteIsActive", True, "StageID", lngStageID,
                               "ReferralID", lngReferralID, "PaymentID", lngPaymentID, "TradingNameID", lngTradingNameID,
                               "QuoteEstSuccessRate", CShort(50), "RevisionIsActive", True,
                               "QuoteHeader", "<p>Thank you for your enquiry.</p>")
        ' Subtotal 30 = 12.50 × 2 + 5 × 1, the same as the two lines below.
        Dim lngSectionID As Long = Insert("qQuoteSection", "QuoteID", qiIDs.QuoteID, "QuoteSectionDesc", "Hardware", "QuoteSectionSubTotal", 30D,
                                          "QuoteSectionCode", "HW", "HideQuoteItemPrice", False)
        Insert("qQuoteItem", "QuoteItemDescription", "First", "QuoteItemPrice", 12.5D, "QuoteItemQty", 2, "ItemID", qiIDs.ItemWithImageID,
               "QuoteID", qiIDs.QuoteID, "QuoteSectionID", lngSectionID, "qLeadLeadTimeID", lngLeadTimeID, "Notes", "first note")
        ' The second line's notes are Nothing, stored as NULL.
        Insert("qQuoteItem", "QuoteItemDescription", "Second", "QuoteItemPrice", 5D, "QuoteItemQty", 1, "ItemID", lngItemB,
               "QuoteID", qiIDs.QuoteID, "QuoteSectionID", lngSectionID, "qLeadLeadTimeID", lngLeadTimeID, "Notes", Nothing)
        ' GST of 10 for this machine, which the report prints as GSTRate.
        SetConfiguration("GST", "10")
        Return qiIDs
    End Function

    ''' <summary>
    ''' The initials are the first letter of the first name, and the e-mail address starts with the
    ''' first name, which is what the quote e-mail's To header is checked against. SalutationID and
    ''' DepartmentID 1 are expected to exist already.
    ''' </summary>
    Private Function AddContact(ByVal strFirstName As String, ByVal strLastName As String, ByVal lngCompanyID As Long) As Long
        Return Insert("xContacts", "ContactCode", Unique("P"), "ContactPosition", "Manager", "ContactFirstName", strFirstName,
                      "ContactLastName", strLastName, "ContactInitials", strFirstName.Substring(0, 1), "ContactPhone1", "08 9000 0001",
                      "ContactPhone2", "08 9000 0002", "ContactMobile", "0400 000 000", "ContactFax", "08 9000 0003",
                      "ContactEmail", strFirstName & "@example.com", "ContactNote", "", "ContactIsActive", True,
                      "SalutationID", 1L, "CompanyID", lngCompanyID, "DepartmentID", 1L)
    End Function

    ''' <summary>A file the program reads from its own folder (which a shadow copy may have moved), copied there
    ''' from the test output where the build put it; returns its path there.</summary>
    Private Shared Function BesideApp(ByVal strFile As String) As String
        ' A file already there is left as it is; only a missing one is copied from the test output
        ' folder.
        Dim strPath As String = Path.Combine(clsGeneralMethods.GetAppPath(), strFile)
        If Not File.Exists(strPath) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile), strPath)
        Return strPath
    End Function

    ''' <summary>A new empty folder, deleted when the test is done.</summary>
    Private Function NewTempFolder() As String
        ' The name goes through Unique, so tests never share a folder.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Unique("report-email-tests-"))
        Directory.CreateDirectory(strFolder)
        m_lstTempFolders.Add(strFolder)
        Return strFolder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each strFolder In m_lstTempFolders
            Try
                ' A folder that can't be deleted is left behind and does not fail the test.
                Directory.Delete(strFolder, True)
            Catch ex As IOException
            End Try
        Next
    End Sub

#End Region

#Region " Report "

    <Fact>
    Public Sub QuoteReportExportsToPdfOnce()
        Dim qiIDs As QuoteIDs = AddQuote()
        ' The report file must sit in the program's folder for the viewer to load it.
        BesideApp(g_strQuoteReportFileName)
        Dim strFolder As String = NewTempFolder()
        Dim strPdf As String = Path.Combine(strFolder, "quote.pdf")
        Dim strSecondPdf As String = Path.Combine(strFolder, "again.pdf")

        ' The Using block disposes the viewer when the checks inside are done.
        Using frmViewer As New frmReportViewer(qiIDs.QuoteID, g_strQuoteReportFileName)
            Assert.True(frmViewer.ExportQuoteReportToDisk(strPdf))
            ' The export disposes the report, so a second one fails.
            Assert.False(frmViewer.ExportQuoteReportToDisk(strSecondPdf))
        End Using

        ' The failed second export leaves no file behind.
        Assert.False(File.Exists(strSecondPdf))
        ' Code page 28591 is ISO-8859-1, which maps each byte to one character, so the binary PDF
        ' can be searched as text.
        Dim strPdfText As String = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(strPdf))
        Assert.StartsWith("%PDF-", strPdfText)
        Assert.Contains("%%EOF", strPdfText)
        ' A4, as the export asks.
        Assert.Contains("/MediaBox [0 0 595.28 841.89]", strPdfText)
        ' The report name and each field appear as PDF text strings, which close with a
        ' parenthesis.
        Assert.Contains("(rptQuotePreview)", strPdfText)
        Assert.Contains("QuoteNo: " & qiIDs.QuoteNo & ")", strPdfText)
        Assert.Contains("ClientCompanyName: Client Pty Ltd)", strPdfText)
        Assert.Contains("QuoteItemDescription: First)", strPdfText)
        Assert.Contains("QuoteItemDescription: Second)", strPdfText)
        ' The GST rate of 10 comes from the configuration set by AddQuote.
        Assert.Contains("GSTRate: 10)", strPdfText)
        ' The quote's total is summed from its items' price x quantity: 12.50 x 2 + 5 x 1.
        Assert.Matches("QuoteTotal: 30([.,]0+)?\)", strPdfText)
    End Sub

    <Fact>
    Public Sub ReportViewerShowsTheQuoteReportOnLoad()
        ' The preview shares the report's building with the PDF export (above); what is its own is the form's
        ' Load, which hands the report to the viewer.
        Dim qiIDs As QuoteIDs = AddQuote()
        ' The report must sit beside the program, as for the export.
        BesideApp(g_strQuoteReportFileName)

        Using frmViewer As New frmReportViewer(qiIDs.QuoteID, g_strQuoteReportFileName)
            ' Set before Show so the form opens at its normal size.
            frmViewer.WindowState = FormWindowState.Normal
            ' Show runs Load, which is what hands the report to the viewer.
            frmViewer.Show()
            ' The text the viewer control holds once the report is handed over.
            Dim strShown As String = frmViewer.crvReport.ReportText
            Assert.StartsWith("rptQuotePreview", strShown)
            Assert.Contains("QuoteNo: " & qiIDs.QuoteNo, strShown)
            frmViewer.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DateRangeReportHoldsTheQuotesOfThePeriod()
        Dim qiIDs As QuoteIDs = AddQuote()
        ' The referral report and the logo are both copied into the program's folder.
        Dim strReport As String = BesideApp("rptReferral.rpt")
        BesideApp("Company Logo.png")
        ' The report reads its period from these globals; the quote's date falls inside it.
        g_dStartDate = New Date(2022, 5, 1)
        g_dEndDate = New Date(2022, 5, 31)

        ' The Using block disposes the loaded report document.
        Using rdReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = clsGeneralMethods.LoadReportDocument(strReport)
            ' The rendered lines, joined so each field can be searched for.
            Dim strText As String = String.Join(vbLf, rdReport.RenderLines())
            Assert.StartsWith("rptReferral", strText)
            Assert.Contains("QuoteNo: " & qiIDs.QuoteNo, strText)
            Assert.Contains("ReferralDescription: Web", strText)
        End Using

        ' A report file that isn't there can't be loaded.
        Assert.ThrowsAny(Of Exception)(Sub() clsGeneralMethods.LoadReportDocument(Path.Combine(NewTempFolder(), "rptReferral.rpt")))
    End Sub

    <Fact>
    Public Sub DateRangesHoldTheQuotesOfTheirLastDay()
        Dim qiIDs As QuoteIDs = AddQuote()
        ' Moves the quote into the afternoon of the period's last day.
        Scalar(m_strConnectionString, "UPDATE [qQuote] SET [QuoteDateTime] = @When WHERE [QuoteID] = @QuoteID",
               New SqlParameter("@When", New Date(2022, 5, 31, 15, 30, 0)), New SqlParameter("@QuoteID", qiIDs.QuoteID))
        Dim strReport As String = BesideApp("rptReferral.rpt")
        BesideApp("Company Logo.png")
        ' As the report pages set the period: from the first second of the first day to the last second of the last.
        g_dStartDate = New Date(2022, 5, 1)
        ' 23:59:59 on the last day still takes in a quote from 15:30 that day.
        g_dEndDate = New Date(2022, 5, 31, 23, 59, 59)

        Using rdReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = clsGeneralMethods.LoadReportDocument(strReport)
            Assert.Contains("QuoteNo: " & qiIDs.QuoteNo, String.Join(vbLf, rdReport.RenderLines()))
        End Using

        ' The quote search, with and without an item filter, up to a last day picked in the morning.
        Dim dtTo As New Date(2022, 5, 31, 9, 0, 0)
        ' Searches by quote number with the item description as a filter. The upper date is 9:00
        ' on the last day and the quote is at 15:30, yet it is expected to be found, so the search
        ' covers the whole of its last day.
        Dim dsFound As DataSet = clsDatabaseFunctions.QuoteGetDataset(qiIDs.QuoteNo, "", "", "", "", New Date(2022, 5, 1), dtTo, "", "Item A")
        ' Only the rows with this quote number are counted, since other tests' quotes may match
        ' the other filters.
        Assert.Single(dsFound.Tables(0).Rows.Cast(Of DataRow)().Where(Function(r) CStr(r("QuoteNo")) = qiIDs.QuoteNo))
        ' The variant for active quotes, with the same filters but no item filter.
        dsFound = clsDatabaseFunctions.QuoteActiveGetDataset(qiIDs.QuoteNo, "", "", "", "", New Date(2022, 5, 1), dtTo)
        Assert.Single(dsFound.Tables(0).Rows.Cast(Of DataRow)().Where(Function(r) CStr(r("QuoteNo")) = qiIDs.QuoteNo))
    End Sub

    <Fact>
    Public Sub ReportPageOpenShowsItsReport()
        ' The date-range report pages (conversion timeframe, quote by employee, referral, forecast) share this path:
        ' Open sets the report and period, then shows the viewer. Here the employee list keeps its first choice, all
        ' employees.
        BesideApp("rptQuoteByEmployee.rpt")
        BesideApp("Company Logo.png")
        Dim qiIDs As QuoteIDs = AddQuote()
        ' A user linked to the quote's employee contact, made with an inline insert that hands its
        ' ID straight on.
        Insert("qUserContact", "UserID", Insert("xUsers", "UserName", Unique("u"), "UserPassword", "x", "UserIsActive", True, "PrivilegeID", 1L), "ContactID", qiIDs.EmployeeContactID)
        SetConfiguration("GST", "10")
        ' Set by the watch timer from the viewer's text; still Nothing if no viewer ever appeared.
        Dim strShown As String = Nothing
        ' An error's message box is answered OK (Cancel would end the run).
        Using tmrWatch As New Timer With {.Interval = 50}, tmrAnswer As Timer = AnswerMessageBox("Application Error!", "OK")
            ' Records the viewer's text and closes it, so the click's ShowDialog returns.
            AddHandler tmrWatch.Tick,
                Sub()
                    ' Copied to a list first because closing a form changes OpenForms during the
                    ' loop.
                    For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If TypeOf frmOpen Is frmReportViewer AndAlso frmOpen.Visible Then
                            ' Read before Close, while the viewer still holds the report.
                            strShown = DirectCast(frmOpen, frmReportViewer).crvReport.ReportText
                            frmOpen.Close()
                        End If
                    Next
                End Sub
            tmrWatch.Start()
            Using frmReport As New frmReportQuoteByEmployee()
                frmReport.Show()
                Application.DoEvents()
                ' The click opens the viewer modally, so it returns only once the watch timer has
                ' closed the viewer.
                AllControls(frmReport.UltraExplorerBar1).OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                frmReport.Close()
            End Using
        End Using
        ' Nothing here means the viewer never became visible.
        Assert.NotNull(strShown)
        Assert.StartsWith("rptQuoteByEmployee", strShown)
    End Sub

#End Region

#Region " E-mail "

    ''' <summary>A draft .eml parsed just enough: its headers, and its parts (headers + decoded body).</summary>
    Private Class MailDraft
        ''' <summary>
        ''' Header names are matched without regard to case; a header given twice keeps its last
        ''' value.
        ''' </summary>
        Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' One pair for each base64 part: its header block as text and its decoded bytes.
        ''' </summary>
        Public Parts As New List(Of KeyValuePair(Of String, Byte()))

        Public Sub New(ByVal strFile As String)
            ' Line endings are reduced to LF before splitting, so the message can use CRLF or LF.
            Dim astrLines As String() = File.ReadAllText(strFile).Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            Dim intLine As Integer = 0
            ' The message's own headers end at the first blank line; each is split at its first
            ' colon.
            Do While astrLines(intLine).Length > 0
                Dim intColon As Integer = astrLines(intLine).IndexOf(":"c)
                Headers(astrLines(intLine).Substring(0, intColon)) = astrLines(intLine).Substring(intColon + 1).Trim
                intLine += 1
            Loop
            ' Leaf parts: a header block holding Content-Transfer-Encoding, a blank line, base64 lines.
            For intIndex As Integer = 0 To astrLines.Length - 1
                ' Every Content-Type line starts a candidate part, the message's own and multipart
                ' ones included; those not sent as base64 are skipped below.
                If Not astrLines(intIndex).StartsWith("Content-Type:") Then Continue For
                Dim sbHeaders As New StringBuilder
                Dim intBody As Integer = intIndex
                Do While astrLines(intBody).Length > 0
                    sbHeaders.AppendLine(astrLines(intBody))
                    intBody += 1
                Loop
                ' Only base64 parts are kept.
                If Not sbHeaders.ToString.Contains("Content-Transfer-Encoding: base64") Then Continue For
                Dim sbData As New StringBuilder
                ' Skips the blank line between a part's headers and its body.
                intBody += 1
                ' The body ends at a boundary line, a blank line or the end of the file.
                Do While intBody < astrLines.Length AndAlso Not astrLines(intBody).StartsWith("--") AndAlso astrLines(intBody).Length > 0
                    sbData.Append(astrLines(intBody))
                    intBody += 1
                Loop
                Parts.Add(New KeyValuePair(Of String, Byte())(sbHeaders.ToString, Convert.FromBase64String(sbData.ToString)))
            Next
        End Sub

        ''' <summary>
        ''' Single throws unless exactly one part's headers contain the text.
        ''' </summary>
        Public Function Part(ByVal strHeaderText As String) As KeyValuePair(Of String, Byte())
            Return Parts.Single(Function(kv) kv.Key.Contains(strHeaderText))
        End Function

        Public ReadOnly Property HtmlBody As String
            Get
                ' The HTML part's bytes decode as UTF-8.
                Return Encoding.UTF8.GetString(Part("Content-Type: text/html").Value)
            End Get
        End Property
    End Class

    <Fact>
    Public Sub QuoteAndFollowupEmailsAreWrittenToTheOutbox()
        Dim qiIDs As QuoteIDs = AddQuote()
        ' The report, logo, both templates and the item table stylesheet are all read from the
        ' program's folder.
        For Each strFile In {g_strQuoteReportFileName, "Company Logo.png", "EmailTemplate.html", "FollowupTemplate.html", "QuoteItemTable.xslt"}
            BesideApp(strFile)
        Next
        Dim strOutbox As String = NewTempFolder()
        Dim strPdfFolder As String = NewTempFolder()
        ' Drafts are expected as .eml files in the folder this variable names.
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", strOutbox)
        ' A copy of the quote PDF is expected in this folder.
        SetConfiguration("Report PDF Path", strPdfFolder)
        ' No message template has this ID, so the templates shipped beside the program are used.
        g_intEmailTemplateID = Integer.MaxValue
        g_intEmailFollowupTemplateID = Integer.MaxValue
        ' BCC is switched on with this address, which the Bcc header is checked against.
        g_blnEnableBCCEmail = True
        g_strBCCEmailAddress = "office@example.com"
        g_strLoggedInUsername = "tester"
        ' The sending user is linked to the quote's employee contact.
        g_lngLoggedInUserID = Insert("xUsers", "UserName", Unique("u"), "UserPassword", "x", "UserIsActive", True, "PrivilegeID", 1L)
        Insert("qUserContact", "UserID", g_lngLoggedInUserID, "ContactID", qiIDs.EmployeeContactID)

        mdlEmail.SendQuoteEmail(qiIDs.QuoteID)

        Dim astrDrafts As String() = Directory.GetFiles(strOutbox, "*.eml")
        ' Sending the quote e-mail leaves exactly one draft.
        Assert.Single(astrDrafts)
        Dim mdQuote As New MailDraft(astrDrafts(0))
        ' Quote No, the number, the company name and the description; the PDF attachment and its
        ' saved copy are named after this subject too.
        Dim strSubject As String = "Quote No " & qiIDs.QuoteNo & " - Client Pty Ltd - Report quote"
        ' The customer contact's e-mail address.
        Assert.Equal("Carl@example.com", mdQuote.Headers("To"))
        Assert.Equal("office@example.com", mdQuote.Headers("Bcc"))
        Assert.Equal(strSubject, mdQuote.Headers("Subject"))
        Assert.Equal("high", mdQuote.Headers("Importance"))
        ' The draft is marked as an unsent message.
        Assert.Equal("1", mdQuote.Headers("X-Unsent"))

        ' The template, with every field filled from the quote's rows and the quote header as the message.
        Dim strHtml As String = mdQuote.HtmlBody
        ' The greeting uses the contact's first name.
        Assert.Contains("Dear Carl,", strHtml)
        Assert.Contains("<p>Thank you for your enquiry.</p>", strHtml)
        Assert.Contains("Quote No " & qiIDs.QuoteNo & ": Report quote", strHtml)
        ' The quote's date in the current culture's long date format, D.
        Assert.Contains(New Date(2022, 5, 6).ToString("D"), strHtml)
        Assert.Contains("Emma Employee", strHtml)
        Assert.Contains("Trading Co", strHtml)
        ' No placeholder such as {Quote} or {Quote.QuoteNo} is left unfilled.
        Assert.DoesNotMatch("\{[A-Za-z]+(\.[A-Za-z0-9]+)?\}", strHtml)

        ' The item table from QuoteItemTable.xslt: the section, both items, price, delivery, notes, image and brochure.
        Assert.Contains("<table", strHtml)
        Assert.Contains("Hardware", strHtml)
        Assert.Contains("First", strHtml)
        Assert.Contains("first note", strHtml)
        Assert.Contains("Second", strHtml)
        ' The price in the current culture's currency format with two decimals.
        Assert.Contains(12.5D.ToString("c2"), strHtml)
        Assert.Contains("3 days", strHtml)
        Assert.Contains("href=""http://example.com/a.pdf""", strHtml)
        ' The image's content ID is Item, the item's ID, then .png@EMBED.
        Dim strImageID As String = "Item" & qiIDs.ItemWithImageID & ".png@EMBED"
        Assert.Contains("src=""cid:" & strImageID & """", strHtml)
        Dim xdTable As New Xml.XmlDocument
        ' Cuts from the first <table to the end of the first </table>, whose 8 characters are
        ' added to the length, and parses it as XML, so the table must be well-formed.
        xdTable.LoadXml(strHtml.Substring(strHtml.IndexOf("<table"), strHtml.IndexOf("</table>") + 8 - strHtml.IndexOf("<table")))
        ' A heading row, the section row and one row per item.
        Assert.Equal(4, xdTable.SelectNodes("/table/tr").Count)

        ' The item's image inline under its Content-ID, and the quote report as a PDF attachment.
        Dim kvImage = mdQuote.Part("Content-ID: <" & strImageID & ">")
        Assert.Contains("Content-Type: image/png", kvImage.Key)
        ' The inline image holds exactly the bytes stored as the item's image.
        Assert.Equal(File.ReadAllBytes(BesideApp("Company Logo.png")), kvImage.Value)
        Dim kvPdf = mdQuote.Part("Content-Type: application/pdf")
        ' The report is attached under the subject with .pdf added.
        Assert.Contains("attachment; filename=""" & strSubject & ".pdf""", kvPdf.Key)
        ' The first five bytes of the attachment are a PDF header.
        Assert.Equal("%PDF-", Encoding.ASCII.GetString(kvPdf.Value, 0, 5))
        ' The same PDF is also saved in the configured report folder.
        Assert.True(File.Exists(Path.Combine(strPdfFolder, strSubject & ".pdf")))

        ' Sending is logged against the quote.
        Assert.Equal(1, CInt(Scalar(m_strConnectionString, "SELECT COUNT(*) FROM [qQuoteFollowup] WHERE [QuoteID] = @QuoteID AND [QuoteFollowupNote] = @Note",
                                     New SqlParameter("@QuoteID", qiIDs.QuoteID), New SqlParameter("@Note", "Quote Email was sent"))))

        mdlEmail.SendFollowupEmail(qiIDs.QuoteID)

        ' The follow-up draft is the one file in the outbox that is not the quote draft.
        Dim strFollowup As String = Directory.GetFiles(strOutbox, "*.eml").Single(Function(s) s <> astrDrafts(0))
        Dim strFollowupHtml As String = New MailDraft(strFollowup).HtmlBody
        ' The follow-up template names the quote by its number.
        Assert.Contains("following up on our quote No " & qiIDs.QuoteNo, strFollowupHtml)
        ' Item lines appear in the follow-up body too.
        Assert.Contains("Second", strFollowupHtml)
        Assert.DoesNotMatch("\{[A-Za-z]+(\.[A-Za-z0-9]+)?\}", strFollowupHtml)
        ' The follow-up is logged against the quote as its own note.
        Assert.Equal(1, CInt(Scalar(m_strConnectionString, "SELECT COUNT(*) FROM [qQuoteFollowup] WHERE [QuoteID] = @QuoteID AND [QuoteFollowupNote] = @Note",
                                     New SqlParameter("@QuoteID", qiIDs.QuoteID), New SqlParameter("@Note", "Email Followup was sent"))))
    End Sub

    <Fact>
    Public Sub TemplateFieldsAreFilledFromARow()
        ' A one-row table shaped like the quote's columns: text, a date, a decimal and a nullable
        ' text.
        Dim dtQuote As New DataTable
        dtQuote.Columns.Add("QuoteNo", GetType(String))
        dtQuote.Columns.Add("QuoteDateTime", GetType(Date))
        dtQuote.Columns.Add("QuoteGST", GetType(Decimal))
        dtQuote.Columns.Add("QuoteLostTo", GetType(String))
        ' QuoteLostTo is DBNull.
        Dim drQuote As DataRow = dtQuote.Rows.Add("Q-17", New Date(2021, 3, 4), 1234.5D, DBNull.Value)
        ' ReplaceFields is private and shared in mdlEmail, so it is called through reflection.
        Dim miReplace As MethodInfo = GetType(mdlEmail).GetMethod("ReplaceFields", BindingFlags.NonPublic Or BindingFlags.Static)

        ' The arguments are the template, the table name that placeholders must carry, and the
        ' row.
        Dim strOut As String = CStr(miReplace.Invoke(Nothing, New Object() {"No {Quote.QuoteNo} of {Quote.QuoteDateTime}, GST {Quote.QuoteGST}, lost to [{Quote.QuoteLostTo}], {Stage.StageDescription}", "Quote", drQuote}))

        ' Dates come out in the long date format D, decimals as currency c2, DBNull as an empty
        ' string, and a placeholder of another table is left as written.
        Assert.Equal("No Q-17 of " & New Date(2021, 3, 4).ToString("D") & ", GST " & 1234.5D.ToString("c2") & ", lost to [], {Stage.StageDescription}", strOut)
    End Sub

#End Region

#Region " HTML editor "

    ''' <summary>
    ''' Depth first; returns the first HTMLEditBox found, or Nothing.
    ''' </summary>
    Private Shared Function FindEditBox(ByVal ctlParent As Control) As HTMLEditBox
        For Each ctlChild As Control In ctlParent.Controls
            If TypeOf ctlChild Is HTMLEditBox Then Return CType(ctlChild, HTMLEditBox)
            Dim ebFound As HTMLEditBox = FindEditBox(ctlChild)
            If ebFound IsNot Nothing Then Return ebFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Selects the text, or with blnCaretAfter puts the caret just after it; the assert fails if
    ''' the text isn't in the box.
    ''' </summary>
    Private Shared Sub SelectText(ByVal ebBox As HTMLEditBox, ByVal strText As String, Optional ByVal blnCaretAfter As Boolean = False)
        Dim intAt As Integer = ebBox.Text.IndexOf(strText)
        Assert.True(intAt >= 0, strText & " not in " & ebBox.Text)
        If blnCaretAfter Then ebBox.Select(intAt + strText.Length, 0) Else ebBox.Select(intAt, strText.Length)
    End Sub

    <Fact>
    Public Sub EditorCommandsChangeTheHtmlItHandsOut()
        ' The editor is hosted on a form that is shown before use.
        Using frmHost As New Form
            Dim tecEditor As New TextEditorControl With {.Dock = DockStyle.Fill}
            frmHost.Controls.Add(tecEditor)
            frmHost.Show()

            ' What a caller sets is what it reads back.
            tecEditor.Html = "<p>Hello world</p>"
            Assert.Equal("<p>Hello world</p>", tecEditor.Html)
            ' Text is the HTML with its tags left out.
            Assert.Equal("Hello world", tecEditor.Text)

            ' The editing view shows the HTML; the toolbar acts on what is selected there.
            Dim ebBox As HTMLEditBox = FindEditBox(tecEditor)
            Assert.NotNull(ebBox)
            ' The view can be edited, not only read.
            Assert.False(ebBox.ReadOnly)
            Assert.Equal("<p>Hello world</p>", ebBox.Text)

            SelectText(ebBox, "world")
            ' Flipping the state button's Checked applies bold to the selection.
            Dim sbtBold As StateButtonTool = CType(tecEditor.utmToolbar.Tools("FontBold"), StateButtonTool)
            sbtBold.Checked = Not sbtBold.Checked
            Assert.Equal("<p>Hello <b>world</b></p>", tecEditor.Html)

            SelectText(ebBox, "Hello ", True)
            ' Setting the combo's value puts the field placeholder in at the caret, after Hello
            ' and its space.
            CType(tecEditor.utmToolbar.Tools("FormField"), ComboBoxTool).Value = "{Quote.QuoteNo}"
            Assert.Equal("<p>Hello {Quote.QuoteNo}<b>world</b></p>", tecEditor.Html)

            SelectText(ebBox, "Hello")
            Dim sbtCenter As StateButtonTool = CType(tecEditor.utmToolbar.Tools("AlignCenter"), StateButtonTool)
            ' Centring changes the paragraph holding the selection, shown as an align attribute on
            ' the p tag.
            sbtCenter.Checked = Not sbtCenter.Checked
            Assert.Equal("<p align=""center"">Hello {Quote.QuoteNo}<b>world</b></p>", tecEditor.Html)

            ' Typing in the view changes the HTML too.
            ebBox.Select(ebBox.TextLength, 0)
            ' Text typed at the end of the view becomes part of the HTML.
            ebBox.SelectedText = "<p>More</p>"
            Assert.Equal("<p align=""center"">Hello {Quote.QuoteNo}<b>world</b></p><p>More</p>", tecEditor.Html)
            ' Paragraphs come out of Text separated by CRLF.
            Assert.Equal("Hello {Quote.QuoteNo}world" & vbCrLf & "More", tecEditor.Text)

            ' Insert Column steps over a node between rows that is not a row (here a <br>) and gives every row
            ' its cell. The click runs on a task so that a loop that never ends fails the test.
            tecEditor.Html = "<table><tr><td>One</td></tr><br><tr><td>Two</td></tr></table>"
            ' The caret sits just after One, in the first row.
            SelectText(ebBox, "One", True)
            ' The Insert Column item is found by its text across every ToolStrip in the editor.
            Dim tsiColumn As ToolStripItem = AllControls(tecEditor).OfType(Of ToolStrip).SelectMany(Function(tsStrip) tsStrip.Items.Cast(Of ToolStripItem)).First(Function(tsiItem) tsiItem.Text = "InsertColumn")
            ' Wait returns false if the click has not finished within 10 seconds.
            Assert.True(Threading.Tasks.Task.Run(Sub() tsiColumn.PerformClick()).Wait(TimeSpan.FromSeconds(10)), "Insert Column did not end")
            ' Each row gains an empty cell, and the br between the rows stays where it was.
            Assert.Equal("<table><tr><td>One</td><td></td></tr><br><tr><td>Two</td><td></td></tr></table>", tecEditor.Html)

            frmHost.Close()
        End Using
    End Sub

#End Region

#Region " Updates "

    <Fact>
    Public Sub UpdateCheckSaysUpdatesAreUnsupported()
        ' The test run is not a network deployment.
        Assert.False(System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed)
        ' So CheckForUpdate reports updates as unsupported instead of checking for one.
        Assert.Equal(clsUpdateManager.UpdateStatus.UpdateUnsupported, clsUpdateManager.CheckForUpdate())
    End Sub

#End Region

End Class
