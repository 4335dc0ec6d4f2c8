' Tests of the quote jobs against the SQL Server stand-in (SqlServerFixture): a quote made through the
' program's quote form with two items picked from the catalogue, then the rules it rests on: the quote number,
' the section subtotals and the quote total, the revision numbers, and the copy with items.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinExplorerBar
Imports Xunit

' The quote form reads the logged-in user from the program's globals, numbers quotes by counting the day's
' quotes, and the tests answer its dialogs with timers, so these tests run alone.
<CollectionDefinition("Quote jobs", DisableParallelization:=True)>
Public Class QuoteJobsCollection
End Class

''' <summary>
''' Every test here shares one collection so none runs beside another. xUnit builds a new instance
''' of the class for each test, so the dialog queue and error list start empty each time, while the
''' shared s_data keeps one set of rows for the whole run.
''' </summary>
<Collection("Quote jobs")>
Public Class QuoteTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>What the quote form needs, made once through the program's classes: a user whose contact
    ''' belongs to a company with two trading names, a customer with a contact, catalogue items, payment terms,
    ''' a referral, and a GST rate of 10 for this machine.</summary>
    Private Class QuoteData
        ''' <summary>
        ''' IDs of the rows made once in the constructor. Tests read them from s_data instead of
        ''' looking the rows up again, and compare them with what the form stores.
        ''' </summary>
        Public UserID, EmployeeContactID, TradingA, TradingB, CustomerID, CustomerContactID As Long
        Public ItemA, ItemB, LeadTime2, LeadTime4, PaymentID, ReferralID, StageID As Long
        Public CodeA, CodeB As String

        ''' <summary>
        ''' LoadProgramDefaults is a non-public shared method of the mdlStartUp module, so it is
        ''' found by name on the program's assembly and invoked through reflection. It runs before
        ''' any insert below.
        ''' </summary>
        Public Sub New()
            GetType(frmLogin).Assembly.GetType("mdlStartUp").GetMethod("LoadProgramDefaults", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
            ' Six hex characters of a new GUID are added to every name and code, so rows left by
            ' earlier runs against the same database never clash with these.
            Dim strU As String = Guid.NewGuid().ToString("N").Substring(0, 6)
            ' The privilege row is created inline and its ID is handed straight to the user
            ' insert.
            UserID = clsDbxUsers.Insert("quoter" & strU, "pw", True, clsDbxPrivileges.Insert(1, "Quotes " & strU))
            Dim lngEmployer As Long = clsDbxCompanies.Insert("EMP", "Employer " & strU, "", Now, True, "", TypeID("Employee"), "")
            EmployeeContactID = clsDbxContacts.Insert("", "", "Quinn", "Tester", "", "", "", "", "", "", "", True, 0, lngEmployer, 0, Nothing)
            ' This link from user to contact is what the form follows to fill in the employee;
            ' CreateQuote then expects EmployeeContactID in qEmployeeContactContactID.
            clsDbqUserContact.Insert(EmployeeContactID, UserID)
            ' Two trading names of one employer, coded TA and TB. The quote-number tests expect
            ' the chosen name's code to lead the number: TA on a new quote, TB after switching.
            TradingA = clsDbqTradingNames.Insert("Trading A " & strU, lngEmployer, "TA")
            TradingB = clsDbqTradingNames.Insert("Trading B " & strU, lngEmployer, "TB")
            CustomerID = clsDbxCompanies.Insert("CUS", "Customer " & strU, "", Now, True, "", TypeID("Customer"), "")
            CustomerContactID = clsDbxContacts.Insert("", "", "Cara", "Client", "", "08 9000 0000", "", "", "", "cara@example.com", "", True, 0, CustomerID, 0, Nothing)
            Dim lngSupplier As Long = clsDbxCompanies.Insert("SUP", "Supplier " & strU, "", Now, True, "", TypeID("Supplier"), "")
            ' Two different lead times, so a test can tell that each quote line took its own
            ' item's lead time: item A has the first, item B the second.
            LeadTime2 = clsDbqLeadTime.Insert("2 weeks " & strU, True)
            LeadTime4 = clsDbqLeadTime.Insert("4 weeks " & strU, True)
            Dim lngWarranty As Long = clsDbqWarranty.Insert("12 months " & strU, True)
            CodeA = "PUMP" & strU
            CodeB = "VALVE" & strU
            ' Catalogue prices 120 and 15.5. CreateQuote keeps 120 for item A but types 14 over
            ' item B's price, so the stored prices show which one came from the catalogue.
            ItemA = clsDbqItem.Insert(CodeA, "Pump", 120D, "", True, lngSupplier, lngWarranty, LeadTime2, True, Nothing, Nothing, "")
            ItemB = clsDbqItem.Insert(CodeB, "Valve", 15.5D, "", True, lngSupplier, lngWarranty, LeadTime4, True, Nothing, Nothing, "")
            PaymentID = clsDbqPayment.Insert("Net 30 " & strU, True)
            ReferralID = clsDbqReferral.Insert("Web " & strU, True)
            ' The Pending stage is looked up by its description, not inserted, so it must already
            ' exist in the database.
            StageID = clsDbqStage.GetDataRow(clsDbqStage.ParamStageDescription("Pending")).StageID
            ' A GST rate of 10 percent: every GST the tests expect is the quote total divided by
            ' 10.
            clsDatabaseFunctions.ConfigurationSetValue("GST", "10")
        End Sub

        ''' <summary>
        ''' Resolves a company type name to its ID; GetDataRow is asked for the existing type, none
        ''' is created.
        ''' </summary>
        Private Shared Function TypeID(ByVal strType As String) As Long
            Return clsDbxCompanyTypes.GetDataRow(clsDbxCompanyTypes.ParamCompanyTypeName(strType)).CompanyTypeID
        End Function
    End Class

    ''' <summary>
    ''' Shared so that the setup runs once per test run rather than once per test; tests of this
    ''' collection run one at a time, so the Nothing check in the constructor is not raced.
    ''' </summary>
    Private Shared s_data As QuoteData

    ''' <summary>
    ''' The program's globals are set again for each test: the connection string from the fixture
    ''' and the logged-in user, which the form reads for the employee and the quote number.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        g_strConnectionString = fixture.ConnectionString
        If s_data Is Nothing Then s_data = New QuoteData()
        g_lngLoggedInUserID = s_data.UserID
        g_strLoggedInUsername = "quoter"
    End Sub

    ' ---------------- helpers ----------------

    Private Shared Function Scalar(ByVal strSql As String, ByVal ParamArray aobjValues() As Object) As Object
        ' Opens its own connection per call. Values bind by position to @p0, @p1 and so on, and
        ' ExecuteScalar returns the first column of the first row.
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSql, scConnection)
                For intIndex As Integer = 0 To aobjValues.Length - 1
                    scCommand.Parameters.AddWithValue("@p" & intIndex, aobjValues(intIndex))
                Next
                Return scCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same positional parameters as Scalar. The connection is never opened here because
    ''' SqlDataAdapter.Fill opens and closes a closed connection itself.
    ''' </summary>
    Private Shared Function Rows(ByVal strSql As String, ByVal ParamArray aobjValues() As Object) As List(Of DataRow)
        Using scConnection As New SqlConnection(g_strConnectionString)
            Using scCommand As New SqlCommand(strSql, scConnection)
                For intIndex As Integer = 0 To aobjValues.Length - 1
                    scCommand.Parameters.AddWithValue("@p" & intIndex, aobjValues(intIndex))
                Next
                Dim dtRows As New DataTable
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dtRows)
                End Using
                ' The rows are handed out as a list; each DataRow still refers to its table, so
                ' its columns stay readable after the adapter and connection are gone.
                Return dtRows.Rows.Cast(Of DataRow)().ToList()
            End Using
        End Using
    End Function

    ''' <summary>The number of quotes dated today, as stored.</summary>
    Private Shared Function QuotesToday() As Integer
        ' Counts from today's midnight to tomorrow's midnight, both ends included, with no filter
        ' on QuoteIsActive, so inactive quotes count too. With 4 quotes already dated today, the
        ' next number expected ends in QT5.
        Return CInt(Scalar("SELECT COUNT(*) FROM [qQuote] WHERE [QuoteDateTime] >= @p0 AND [QuoteDateTime] <= @p1", Date.Today, Date.Today.AddDays(1)))
    End Function

    ''' <summary>A quote of the test customer stored through the program's classes, with a section per
    ''' array of (item, quantity, price) lines; returns its ID.</summary>
    Private Shared Function StoredQuote(ByVal strQuoteNo As String, ByVal ParamArray aSections()() As Object) As Long
        ' The header goes in through the program's own insert: today's date, the test customer and
        ' contact, the employee contact, the Pending stage, the referral, the payment terms and
        ' trading name A.
        Dim lngQuoteID As Long = clsDbqQuote.Insert(strQuoteNo, "Stored quote", Date.Today, True, True, False, Nothing, 50D, "", "", "",
                                                    s_data.CustomerID, s_data.CustomerContactID, s_data.EmployeeContactID, True, s_data.StageID,
                                                    s_data.ReferralID, s_data.PaymentID, s_data.TradingA, Nothing, 50, Nothing, "", 0, 0, True)
        ' Each array passed after the quote number becomes one section, in the order given.
        For intSection As Integer = 0 To aSections.Length - 1
            ' Sections start with a subtotal of 0. The code joins S, the section index and the
            ' quote number, so the second section of quote TOT3 gets S1TOT3 and no two quotes
            ' share a code.
            Dim lngSectionID As Long = clsDbqQuoteSection.Insert(lngQuoteID, "Section " & (intSection + 1), 0D, "S" & intSection & strQuoteNo, False)
            ' Lines come in threes: item ID, then quantity, then price. For example {ItemA, 2,
            ' 10.125D, ItemB, 1, 5D} gives two lines. Every line gets the first lead time and a
            ' note numbered by its index in the array.
            For intLine As Integer = 0 To aSections(intSection).Length - 1 Step 3
                clsDbqQuoteItem.Insert("Line " & intLine, CDec(aSections(intSection)(intLine + 2)), CInt(aSections(intSection)(intLine + 1)),
                                       CLng(aSections(intSection)(intLine)), lngQuoteID, lngSectionID, s_data.LeadTime2, "note " & intLine)
            Next
        Next
        Return lngQuoteID
    End Function

    ' A dialog opened with ShowDialog blocks the click that opened it, so what is done in each dialog is queued
    ' and run, in order, by a timer once that dialog is up.
    Private ReadOnly m_lstSteps As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    ''' <summary>
    ''' Failures inside a dialog step are stored here rather than thrown, so that AssertStepsDone
    ''' reports them on the test's own path instead of inside the dialog's message loop.
    ''' </summary>
    Private ReadOnly m_lstErrors As New List(Of String)

    ''' <summary>
    ''' Queues one step keyed by the dialog type it expects; the wrapper casts the open form to T.
    ''' Every call starts its own timer, and that timer takes exactly one step, always the head of
    ''' the shared queue, so steps run in the order they were queued.
    ''' </summary>
    Private Sub OnDialog(Of T As Form)(ByVal run As Action(Of T))
        m_lstSteps.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) run(DirectCast(f, T))))
        ' Measured from the moment the step is queued, not from when its dialog opens.
        Dim swWait As Stopwatch = Stopwatch.StartNew()
        ' A Windows Forms timer ticks on the UI thread, so it keeps ticking while ShowDialog runs
        ' its modal loop. That is how a step runs while the click that opened the dialog is still
        ' blocked.
        Dim tmrStep As New Timer With {.Interval = 50}
        AddHandler tmrStep.Tick,
            Sub()
                ' The dialog in front is the last open form that is both visible and modal.
                Dim frmUp As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
                ' A step is taken when the head of the queue expects the type of the dialog in
                ' front. After 20 seconds any modal dialog is taken anyway, so a wrong dialog is
                ' recorded and closed instead of leaving the test hanging; for example, a message
                ' box up when frmItemView was expected.
                If m_lstSteps.Count > 0 AndAlso frmUp IsNot Nothing AndAlso (m_lstSteps(0).Key.IsAssignableFrom(frmUp.GetType()) OrElse swWait.Elapsed.TotalSeconds > 20) Then
                    Dim stpNext = m_lstSteps(0)
                    m_lstSteps.RemoveAt(0)
                    ' Stopped before the action runs, because an action that opens another dialog
                    ' pumps messages; without this the same timer could tick again and take the
                    ' next step meant for another timer.
                    tmrStep.Stop()
                    Try
                        ' Only reached on the 20-second path; the message names both the expected
                        ' type and the dialog actually up.
                        If Not stpNext.Key.IsAssignableFrom(frmUp.GetType()) Then Throw New InvalidOperationException("expected " & stpNext.Key.Name & ", up: " & frmUp.GetType().Name & " " & frmUp.Text)
                        stpNext.Value.Invoke(frmUp)
                    Catch ex As Exception
                        m_lstErrors.Add(ex.ToString())
                        ' Closing the failed dialog lets its ShowDialog return, so the click that
                        ' opened it and the test can go on.
                        frmUp.Close()
                    End Try
                End If
            End Sub
        tmrStep.Start()
    End Sub

    ''' <summary>
    ''' Both lists must be empty: no step failed, and every queued dialog actually appeared and was
    ''' handled.
    ''' </summary>
    Private Sub AssertStepsDone()
        Assert.Empty(m_lstErrors)
        Assert.Empty(m_lstSteps)
    End Sub

    ''' <summary>
    ''' Depth first: the parent's own buttons, then those of each child in turn, nested containers
    ''' included.
    ''' </summary>
    Private Shared Function Buttons(ByVal ctlParent As Control) As List(Of Button)
        Dim lstButtons As List(Of Button) = ctlParent.Controls.OfType(Of Button)().ToList()
        For Each ctlChild As Control In ctlParent.Controls
            lstButtons.AddRange(Buttons(ctlChild))
        Next
        Return lstButtons
    End Function

    ''' <summary>Clicks an explorer-bar item as the user does: opens its group, then clicks the item's button.</summary>
    Private Shared Sub ClickItem(ByVal uebBar As UltraExplorerBar, ByVal strGroup As String, ByVal strItem As String)
        ' First throws if the bar has no group with that caption.
        Dim uebgGroup As UltraExplorerBarGroup = uebBar.Groups.Cast(Of UltraExplorerBarGroup)().First(Function(g) g.Text = strGroup)
        uebgGroup.Selected = True
        uebgGroup.Expanded = True
        ' Lets the bar lay out the expanded group's buttons before they are searched.
        Application.DoEvents()
        Dim blnInGroup As Boolean = False
        ' The bar's buttons run in order; bold ones are group headers. blnInGroup becomes true
        ' after the wanted header and false at the next header, so only that group's items can
        ' match.
        For Each btnBar As Button In uebBar.Controls.OfType(Of Button)()
            If btnBar.Font.Bold Then
                blnInGroup = (btnBar.Text = strGroup)
            ElseIf blnInGroup AndAlso btnBar.Text = strItem Then
                btnBar.PerformClick()
                Application.DoEvents()
                Return
            End If
        Next
        ' Reached when the group has no such item or the group's header button was not found.
        Throw New InvalidOperationException("No item """ & strItem & """ in group """ & strGroup & """")
    End Sub

    ''' <summary>
    ''' A quote ID of -1 opens the form for a new quote. The copy flags open an existing quote as a
    ''' plain copy or as a copy with its items, both saved under a new ID.
    ''' </summary>
    Private Shared Function ShowQuote(ByVal lngQuoteID As Long, Optional ByVal blnCopy As Boolean = False, Optional ByVal blnCopyWithItems As Boolean = False) As frmQuoteAddEdit
        Dim frm As New frmQuoteAddEdit(lngQuoteID, blnCopy, blnCopyWithItems)
        ' Shown modeless so the test keeps control; DoEvents lets the form's Load run before any
        ' field is read.
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Brings a tab of the quote form to the front, so its buttons can be clicked.</summary>
    Private Shared Sub ShowTab(ByVal frm As frmQuoteAddEdit, ByVal strKey As String)
        ' First throws if no tab has that key.
        frm.tabQuote.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab)().First(Function(t) t.Key = strKey).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>Picks an item in the catalogue picker and enters the quote line as the item dialog shows it.</summary>
    Private Sub AddItem(ByVal frm As frmQuoteAddEdit, ByVal lngItemID As Long, ByVal strQty As String, ByVal strPrice As String, ByVal strNotes As String)
        ' Both dialogs are queued before the click because they open one after the other from the
        ' Add Item click: the catalogue picker first, then the line editor it leads to.
        OnDialog(Of frmItemView)(
            Sub(d)
                d.uspGrid.SelectedID = lngItemID
                ClickItem(d.uebItem, "Item", "Select")
            End Sub)
        OnDialog(Of frmQuoteItemEdit)(
            Sub(d)
                d.txtQuoteItemQty.Text = strQty
                ' Nothing leaves the price the dialog shows, the catalogue price.
                If strPrice IsNot Nothing Then d.txtQuoteItemPrice.Text = strPrice
                d.txtNotes.Text = strNotes
                d.btnSave.PerformClick()
            End Sub)
        ClickItem(frm.uebQuote, "Items", "Add Item")
        ' Checks that both dialogs appeared and that neither step failed.
        AssertStepsDone()
    End Sub

    ' ---------------- the job ----------------

    <Fact>
    Public Sub CreateQuote_TwoCatalogueItems_StoredWithNumberSubtotalAndTotal()
        ' Counted before the form saves, so the new quote is the next number of the day.
        Dim intSequence As Integer = QuotesToday() + 1
        Using frm As frmQuoteAddEdit = ShowQuote(-1)
            frm.cboCustomer.Value = s_data.CustomerID
            frm.cboCustomerFirstName.Value = s_data.CustomerContactID
            frm.cboPayment.Value = s_data.PaymentID
            frm.cboReferral.Value = s_data.ReferralID
            frm.txtQuoteDescription.Text = "Pump station"
            ' The first Save stores the header, which gives the quote an ID for its sections and
            ' lines.
            ClickItem(frm.uebQuote, "Quote", "Save")
            ' the first section is named through its dialog, then two items are picked from the catalogue
            OnDialog(Of frmQuoteSessionAddEdit)(
                Sub(d)
                    d.txtSessionName.Text = "Pumps"
                    d.btnSaveExit.PerformClick()
                End Sub)
            ShowTab(frm, "Items")
            ' Opens the section dialog queued just above.
            frm.btnEditSection.PerformClick()
            AssertStepsDone()
            ' Item A: quantity 2 at its catalogue price of 120, so 240.
            AddItem(frm, s_data.ItemA, "2", Nothing, "stainless")
            ' Item B: quantity 3 at 14 typed over its catalogue price, so 42.
            AddItem(frm, s_data.ItemB, "3", "14.00", "")
            ' The second Save writes the section subtotal and GST from the two lines.
            ClickItem(frm.uebQuote, "Quote", "Save")

            Dim drQuote As DataRow = Rows("SELECT * FROM [qQuote] WHERE [QuoteID] = @p0", frm.QuoteID).Single()
            ' Trading code, date as yyMMdd, QT, then the day's count plus one; with 4 quotes
            ' earlier today and trading name A this is TA, the date, QT5.
            Assert.Equal("TA" & Date.Today.ToString("yyMMdd") & "QT" & intSequence, drQuote("QuoteNo"))
            Assert.Equal(s_data.CustomerContactID, CLng(drQuote("qCustomerContactContactID")))
            Assert.Equal(s_data.EmployeeContactID, CLng(drQuote("qEmployeeContactContactID")))
            Assert.Equal(s_data.TradingA, CLng(drQuote("TradingNameID")))
            Assert.Equal(s_data.PaymentID, CLng(drQuote("PaymentID")))
            ' GST at 10 percent of 282 is 28.2.
            Assert.Equal(28.2D, CDec(drQuote("QuoteGST")))
            Dim lstLines = Rows("SELECT [ItemID], [QuoteItemQty], [QuoteItemPrice], [qLeadLeadTimeID], [Notes], [QuoteSectionID] FROM [qQuoteItem] WHERE [QuoteID] = @p0 ORDER BY [QuoteItemID]", frm.QuoteID)
            Assert.Equal({s_data.ItemA, s_data.ItemB}, lstLines.Select(Function(r) CLng(r("ItemID"))))
            Assert.Equal({2, 3}, lstLines.Select(Function(r) CInt(r("QuoteItemQty"))))
            Assert.Equal({120D, 14D}, lstLines.Select(Function(r) CDec(r("QuoteItemPrice"))))
            ' Each line carries its own item's lead time: 2 weeks for the pump, 4 weeks for the
            ' valve.
            Assert.Equal({s_data.LeadTime2, s_data.LeadTime4}, lstLines.Select(Function(r) CLng(r("qLeadLeadTimeID"))))
            Assert.Equal("stainless", lstLines(0)("Notes"))
            Dim drSection As DataRow = Rows("SELECT * FROM [qQuoteSection] WHERE [QuoteID] = @p0", frm.QuoteID).Single()
            Assert.Equal("Pumps", drSection("QuoteSectionDesc"))
            ' 240 + 42 = 282, the subtotal of the only section.
            Assert.Equal(282D, CDec(drSection("QuoteSectionSubTotal")))
            Assert.True(lstLines.All(Function(r) CLng(r("QuoteSectionID")) = CLng(drSection("QuoteSectionID"))))
            ' The label is formatted with N2 in the current culture, hence the comparison through
            ' ToString.
            Assert.Equal(282D.ToString("N2"), frm.lblSubTotal.Text)
            Assert.Equal(282D, CDec(frm.txtEstimatedValue.Text))
            Assert.Equal(28.2D, CDec(frm.txtGST.Text))
        End Using
    End Sub

    <Fact>
    Public Sub InsertUnderAChosenQuoteID_StoresTheQuoteUnderThatID()
        ' 1000 above the highest existing ID, so no quote has it yet. This overload of Insert
        ' takes the ID as its first argument.
        Dim lngQuoteID As Long = CLng(Scalar("SELECT ISNULL(MAX([QuoteID]), 0) FROM [qQuote]")) + 1000
        clsDbqQuote.Insert(lngQuoteID, "OWN" & QuotesToday(), "Chosen ID", Date.Today, True, True, False, Nothing, 50D, "", "", "",
                           s_data.CustomerID, s_data.CustomerContactID, s_data.EmployeeContactID, True, s_data.StageID,
                           s_data.ReferralID, s_data.PaymentID, s_data.TradingA, Nothing, 50, Nothing, "", 0, 0, True)
        Assert.Equal("Chosen ID", Scalar("SELECT [QuoteDescription] FROM [qQuote] WHERE [QuoteID] = @p0", lngQuoteID))
    End Sub

    ' ---------------- the rules ----------------

    <Fact>
    Public Sub QuoteNumber_IsTradingCodeDateInitialsAndTheDaysCountOfQuotesPlusOne()
        Dim strDay As String = Date.Today.ToString("yyMMdd")
        Using frm As frmQuoteAddEdit = ShowQuote(-1)
            ' A new quote opens on trading name A, and its number is filled in at once with the
            ' day's count plus one.
            Assert.Equal("TA" & strDay & "QT" & (QuotesToday() + 1), frm.txtQuoteNo.Text)
            ' Switching the trading name changes only the leading code; the sequence stays the
            ' same.
            frm.cboTradingName.Value = s_data.TradingB
            Assert.Equal("TB" & strDay & "QT" & (QuotesToday() + 1), frm.txtQuoteNo.Text)
        End Using
        ' every quote of the day counts, a deleted one too
        Dim intBefore As Integer = QuotesToday()
        ' The stored quote is made and then marked inactive; it is already counted in intBefore
        ' plus one, so the next number ends in intBefore plus two.
        clsDbqQuote.Update(StoredQuote("GONE" & intBefore), clsDbqQuote.ParamQuoteIsActive(False))
        Using frm As frmQuoteAddEdit = ShowQuote(-1)
            Assert.Equal("TA" & strDay & "QT" & (intBefore + 2), frm.txtQuoteNo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Totals_SectionSubtotalIsItsOwnLines_QuoteTotalAndGstSpanAllSections()
        ' Section 1 holds 2 × 10.125 + 1 × 5 = 25.25; section 2 holds 3 × 7.333 = 21.999.
        Dim lngQuoteID As Long = StoredQuote("TOT" & QuotesToday(),
                                             New Object() {s_data.ItemA, 2, 10.125D, s_data.ItemB, 1, 5D},
                                             New Object() {s_data.ItemB, 3, 7.333D})
        Using frm As frmQuoteAddEdit = ShowQuote(lngQuoteID)
            ' The form opens on the first of the two sections.
            Assert.Equal("Section 1 of 2", frm.lblSectionStatus.Text)
            ' The subtotal label shows only the section on view: 25.25.
            Assert.Equal(25.25D.ToString("N2"), frm.lblSubTotal.Text)
            ' The estimated value spans both sections: 25.25 + 21.999 = 47.249, shown rounded to
            ' 47.25.
            Assert.Equal(Math.Round(47.249D, 2), CDec(frm.txtEstimatedValue.Text))
            ' GST is 10 percent of the unrounded total: 4.7249, shown as 4.72.
            Assert.Equal(Math.Round(4.7249, 2), CDbl(frm.txtGST.Text))
            ShowTab(frm, "Items")
            frm.btnNextSection.PerformClick()
            Assert.Equal("Section 2 of 2", frm.lblSectionStatus.Text)
            ' 21.999 appears as 22.00 in the label.
            Assert.Equal(22D.ToString("N2"), frm.lblSubTotal.Text)
            ' saving writes the shown section's subtotal from its own lines
            ClickItem(frm.uebQuote, "Quote", "Save")
            ' Section 1 keeps the 0 it was stored with, because only the section on view is
            ' written; section 2 gets its lines' sum unrounded, 21.999.
            Assert.Equal({0D, 21.999D}, Rows("SELECT [QuoteSectionSubTotal] FROM [qQuoteSection] WHERE [QuoteID] = @p0 ORDER BY [QuoteSectionID]", lngQuoteID).Select(Function(r) CDec(r(0))))
            ' The stored subtotals add up to only 21.999, so this total of 47.249 comes from the
            ' lines of every section, not from the subtotals.
            Assert.Equal(47.249D, clsDatabaseFunctions.QuoteGetTotalValue(lngQuoteID))
        End Using
    End Sub

    <Fact>
    Public Sub Revisions_AreNumberedOneAboveTheHighestActiveOne_OnlyTheNewestIsCurrent()
        ' Every revision keeps this quote number; the rows are told apart by RevisionNo.
        Dim strQuoteNo As String = "REV" & QuotesToday()
        Dim lngFirstID As Long = StoredQuote(strQuoteNo, New Object() {s_data.ItemA, 1, 100D})
        Using frm As frmQuoteAddEdit = ShowQuote(lngFirstID)
            ' Each Add Revision adds a new row under the same number and moves the form to it.
            ClickItem(frm.uebQuote, "Quote", "Add Revision")
            ClickItem(frm.uebQuote, "Quote", "Add Revision")
            Dim lstRevisions = Rows("SELECT [QuoteID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteNo] = @p0 ORDER BY [QuoteID]", strQuoteNo)
            ' The first row is revision 0, then 1 and 2.
            Assert.Equal({0, 1, 2}, lstRevisions.Select(Function(r) CInt(r("RevisionNo"))))
            ' Only the newest revision is current.
            Assert.Equal({False, False, True}, lstRevisions.Select(Function(r) CBool(r("RevisionIsActive"))))
            ' After the second revision the form shows the third row.
            Assert.Equal(CLng(lstRevisions(2)("QuoteID")), frm.QuoteID)
            ' The revision brings its lines along: 1 × 100 = 100.
            Assert.Equal(100D, clsDatabaseFunctions.QuoteGetTotalValue(frm.QuoteID))
            ' The revision grid lists all three rows of the quote number.
            Assert.Equal(3, frm.dgRevision.Rows.Count)
            ' a deleted revision no longer counts
            ShowTab(frm, "Revision")
            ' Selects the current revision, number 2, for deletion.
            frm.uspRevision.SelectedID = frm.QuoteID
            ' The confirmation is a message box, not one of the program's forms, so the step waits
            ' for any Form and clicks the button whose text, with & removed, is Yes.
            OnDialog(Of Form)(Sub(d) Buttons(d).First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
            frm.btnDeleteRevision.PerformClick()
            AssertStepsDone()
            ClickItem(frm.uebQuote, "Quote", "Add Revision")
            ' Revision 2 is now inactive; the highest active one is 1, so the new row is numbered
            ' 2 again, giving four rows: 0, 1, 2, 2.
            Assert.Equal({0, 1, 2, 2}, Rows("SELECT [RevisionNo] FROM [qQuote] WHERE [QuoteNo] = @p0 ORDER BY [QuoteID]", strQuoteNo).Select(Function(r) CInt(r(0))))
            ' Exactly one row of the quote number is both active and the current revision.
            Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [qQuote] WHERE [QuoteNo] = @p0 AND [QuoteIsActive] = 1 AND [RevisionIsActive] = 1", strQuoteNo)))
        End Using
    End Sub

    <Fact>
    Public Sub CopyWithItems_GetsANewNumber_NewSectionsAndTheSameLines_SourceKept()
        ' Three lines in two sections: one in the first, two in the second.
        Dim lngSourceID As Long = StoredQuote("SRC" & QuotesToday(),
                                              New Object() {s_data.ItemA, 2, 99.5D},
                                              New Object() {s_data.ItemB, 4, 12D, s_data.ItemA, 1, 80D})
        ' The copy is the next quote of the day, so its number ends in the count plus one.
        Dim intSequence As Integer = QuotesToday() + 1
        ' The copy-with-items flag is set and the plain copy flag is not.
        Using frm As frmQuoteAddEdit = ShowQuote(lngSourceID, False, True)
            ClickItem(frm.uebQuote, "Quote", "Save")
            ' Saving a copy stores a new quote; the source ID is not reused.
            Assert.NotEqual(lngSourceID, frm.QuoteID)
            Assert.Equal("TA" & Date.Today.ToString("yyMMdd") & "QT" & intSequence, Scalar("SELECT [QuoteNo] FROM [qQuote] WHERE [QuoteID] = @p0", frm.QuoteID))
            Dim strSections As String = "SELECT s.[QuoteSectionDesc], s.[QuoteSectionCode], i.[ItemID], i.[QuoteItemQty], i.[QuoteItemPrice], i.[qLeadLeadTimeID], i.[Notes] " &
                                        "FROM [qQuoteSection] s JOIN [qQuoteItem] i ON i.[QuoteSectionID] = s.[QuoteSectionID] WHERE s.[QuoteID] = @p0 ORDER BY s.[QuoteSectionID], i.[QuoteItemID]"
            Dim lstSource = Rows(strSections, lngSourceID)
            Dim lstCopy = Rows(strSections, frm.QuoteID)
            ' All three lines of the source come across.
            Assert.Equal(3, lstCopy.Count)
            ' Both lists are ordered by section ID then line ID, so line n of the copy is compared
            ' with line n of the source.
            For intLine As Integer = 0 To 2
                For Each strColumn In {"QuoteSectionDesc", "ItemID", "QuoteItemQty", "QuoteItemPrice", "qLeadLeadTimeID", "Notes"}
                    ' Description, item, quantity, price, lead time and notes are copied as they
                    ' were.
                    Assert.Equal(lstSource(intLine)(strColumn), lstCopy(intLine)(strColumn))
                Next
                ' Every copied section is given a code of its own, different from its source
                ' section's code.
                Assert.NotEqual(lstSource(intLine)("QuoteSectionCode"), lstCopy(intLine)("QuoteSectionCode"))
            Next
            ' Two new sections, one for each section of the source.
            Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM [qQuoteSection] WHERE [QuoteID] = @p0", frm.QuoteID)))
            ' The source keeps all three of its lines.
            Assert.Equal(3, Rows(strSections, lngSourceID).Count)
        End Using
        ' a plain copy takes the header only
        Using frm As frmQuoteAddEdit = ShowQuote(lngSourceID, True, False)
            ClickItem(frm.uebQuote, "Quote", "Save")
            ' A plain copy brings no sections, and so no lines.
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM [qQuoteSection] WHERE [QuoteID] = @p0", frm.QuoteID)))
            ' The header, including the description, does come across.
            Assert.Equal("Stored quote", Scalar("SELECT [QuoteDescription] FROM [qQuote] WHERE [QuoteID] = @p0", frm.QuoteID))
        End Using
    End Sub

    <Fact>
    Public Sub SavingAStoredQuote_KeepsTheCentsOfItsFreight()
        ' A quote with a single line of 10.
        Dim lngQuoteID As Long = StoredQuote("FRT" & QuotesToday(), New Object() {s_data.ItemA, 1, 10D})
        ' Freight with cents is set after storing, straight through the program's update.
        clsDbqQuote.Update(lngQuoteID, clsDbqQuote.ParamQuoteFreight(12.34D))
        Using frm As frmQuoteAddEdit = ShowQuote(lngQuoteID)
            ClickItem(frm.uebQuote, "Quote", "Save")
        End Using
        ' The freight must come through the form's load and save unchanged, cents included.
        Assert.Equal(12.34D, CDec(Scalar("SELECT [QuoteFreight] FROM [qQuote] WHERE [QuoteID] = @p0", lngQuoteID)))
    End Sub

    <Fact>
    Public Sub EditOrDeleteWithNoRowChosen_AsksForOne()
        Dim lngQuoteID As Long = StoredQuote("SEL" & QuotesToday(), New Object() {s_data.ItemA, 1, 10D})
        ' One follow-up, so that the follow-up grid has a row that could be picked.
        clsDatabaseFunctions.QuoteFollowupInsert(Date.Today.ToShortDateString, "10:00:00", "Phoned", "quoter", lngQuoteID)
        Using frm As frmQuoteAddEdit = ShowQuote(lngQuoteID)
            ShowTab(frm, "Items")
            ' The one line StoredQuote made.
            Assert.Equal(1, frm.dgItems.Rows.Count)
            ' With no active row, Edit and Delete report through the status bar instead of acting.
            frm.dgItems.ActiveRow = Nothing
            ClickItem(frm.uebQuote, "Items", "Edit")
            Assert.Equal("Please select an item to edit.", frm.sStatus.lblMessage.Text)
            ShowTab(frm, "Followup")
            Assert.Equal(1, frm.dgFollowup.Rows.Count)
            frm.dgFollowup.ActiveRow = Nothing
            ClickItem(frm.uebQuote, "Followup", "Edit")
            Assert.Equal("Please select a followup to edit.", frm.sStatus.lblMessage.Text)
            frm.dgFollowup.ActiveRow = Nothing
            ClickItem(frm.uebQuote, "Followup", "Delete")
            Assert.Equal("Please select a followup to delete.", frm.sStatus.lblMessage.Text)
        End Using
        ' Delete with no row chosen removed nothing.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [qQuoteFollowup] WHERE [QuoteID] = @p0", lngQuoteID)))
    End Sub

    <Fact>
    Public Sub QuoteItemWithoutAQuantity_IsAskedForAgain()
        Dim lngQuoteID As Long = StoredQuote("QTY" & QuotesToday(), New Object() {s_data.ItemA, 1, 10D})
        Using frm As frmQuoteAddEdit = ShowQuote(lngQuoteID)
            ShowTab(frm, "Items")
            ' Three steps are queued before the click: the catalogue picker, the line editor, then
            ' the message box that the empty quantity brings up.
            OnDialog(Of frmItemView)(
                Sub(d)
                    d.uspGrid.SelectedID = s_data.ItemB
                    ClickItem(d.uebItem, "Item", "Select")
                End Sub)
            OnDialog(Of frmQuoteItemEdit)(
                Sub(d)
                    ' An empty quantity is refused on Save.
                    d.txtQuoteItemQty.Text = ""
                    ' Save shows the message box modally while this step is still running. Its own
                    ' timer is stopped, but the third step is now at the head of the queue and its
                    ' timer still ticks, so it answers OK and this click returns.
                    d.btnSave.PerformClick()
                    ' the message is answered below; the dialog stays open for a quantity
                    Assert.True(d.Visible)
                    d.txtQuoteItemQty.Text = "3"
                    d.btnSave.PerformClick()
                End Sub)
            ' Waits for any Form, since the message box is not one of the program's forms, and
            ' clicks the button whose text, with & removed, is OK.
            OnDialog(Of Form)(Sub(d) Buttons(d).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick())
            ClickItem(frm.uebQuote, "Items", "Add Item")
            AssertStepsDone()
        End Using
        ' The stored line with quantity 1, then the new one with the quantity entered on the
        ' second try, 3.
        Assert.Equal({1, 3}, Rows("SELECT [QuoteItemQty] FROM [qQuoteItem] WHERE [QuoteID] = @p0 ORDER BY [QuoteItemID]", lngQuoteID).Select(Function(r) CInt(r(0))))
    End Sub

End Class
