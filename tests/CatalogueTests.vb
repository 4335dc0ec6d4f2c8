' Tests of the catalogue jobs against the SQL Server stand-in (SqlServerFixture): catalogue items,
' companies with their trading names, addresses and contacts, one lookup list (departments, whose edit form
' checks both code and name for duplicates) and the users, each driven through the program's own forms; then
' the rules they rest on: the duplicate checks, the active/inactive filters, literal search text, and a
' contact's attachments (and picture and user link) kept under that contact.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' The forms hand IDs over in the program's globals and the tests answer modal dialogs with timers, so these
' tests run alone.
<CollectionDefinition("Catalogue jobs", DisableParallelization:=True)>
Public Class CatalogueJobsCollection
End Class

''' <summary>
''' Joins the collection defined above, whose DisableParallelization setting keeps these tests from
''' running at the same time as any other test collection. The tests share the program's globals and
''' the application's list of open forms, so they cannot run alongside other tests.
''' </summary>
<Collection("Catalogue jobs")>
Public Class CatalogueTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' xUnit builds one SqlServerFixture for the whole class and builds a new CatalogueTests for
    ''' each test. Each test therefore starts with empty step, seen and error lists, but sees the
    ''' same database.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        ' Scalar opens every connection from this global, so the global must be set before any
        ' helper or form touches the database.
        g_strConnectionString = fixture.ConnectionString
    End Sub

    ' ---------------- data helpers ----------------

    Private Shared Function Scalar(ByVal strSql As String, ByVal ParamArray aobjValues() As Object) As Object
        ' Each call opens its own connection. Using closes it even when the query or a parameter
        ' throws.
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSql, scConnection)
                For intIndex As Integer = 0 To aobjValues.Length - 1
                    ' Parameters are named by position: the first value binds to @p0, the second
                    ' to @p1, and so on. For example, Scalar("... WHERE [ItemCode] = @p0",
                    ' strCode) binds strCode to @p0, so the SQL must use these names in the same
                    ' order as the values.
                    scCommand.Parameters.AddWithValue("@p" & intIndex, aobjValues(intIndex))
                Next
                ' ExecuteScalar gives the first column of the first row, and Nothing when the
                ' query returns no rows.
                Dim objValue As Object = scCommand.ExecuteScalar()
                ' A database NULL also becomes Nothing, so callers cannot tell "no row" from "NULL
                ' value". For example, MAX over an empty table gives DBNull, this gives Nothing,
                ' and CLng(Nothing) is 0, which AddContact relies on.
                Return If(TypeOf objValue Is DBNull, Nothing, objValue)
            End Using
        End Using
    End Function

    ''' <summary>The ID of a shown company type, added as the start-up defaults would add it when missing.</summary>
    Private Shared Function CompanyTypeID(ByVal strType As String) As Long
        ' Looks up a type of that name first, so repeated tests reuse one row instead of adding
        ' another type with the same name.
        Dim drType As clsDbxCompanyTypes.clsDrxCompanyTypes = clsDbxCompanyTypes.GetDataRow(clsDbxCompanyTypes.ParamCompanyTypeName(strType))
        If drType IsNot Nothing Then Return drType.CompanyTypeID
        ' When the type is missing it is inserted, and Insert's return value is used as its ID.
        Return clsDbxCompanyTypes.Insert(strType, True)
    End Function

    Private Shared Function AddCompany(ByVal strType As String, ByVal strName As String) As Long
        ' The company code is the first three letters of the name in capitals followed by the
        ' name's length. For example, "Supplier 42" (11 characters) gives "SUP11". A name shorter
        ' than three characters makes Substring throw, and two names with the same start and
        ' length get the same code.
        Return clsDbxCompanies.Insert(strName.Substring(0, 3).ToUpper() & strName.Length, strName, "", Date.Now, True, "", CompanyTypeID(strType), "")
    End Function

    Private Shared Function AddContact(ByVal lngCompanyID As Long, ByVal strFirstName As String, ByVal abytPicture As Byte()) As Long
        ' Every contact added here gets a salutation of its own.
        Dim lngSalutationID As Long = clsDbxSalutation.Insert(Unique("Sal"))
        ' Takes the highest department ID. On an empty table MAX yields NULL, Scalar returns
        ' Nothing and CLng makes that 0.
        Dim lngDepartmentID As Long = CLng(Scalar("SELECT MAX([DepartmentID]) FROM [xDepartment]"))
        ' With no department stored yet, one is added, and the second MAX read returns its ID.
        If lngDepartmentID = 0 Then
            clsDatabaseFunctions.DepartmentInsert(Unique("D"), Unique("Department"))
            lngDepartmentID = CLng(Scalar("SELECT MAX([DepartmentID]) FROM [xDepartment]"))
        End If
        ' Only the first name, the fixed "Tester" after it, the salutation, company, department
        ' and picture are filled in. abytPicture may be Nothing for a contact without a picture.
        Return clsDbxContacts.Insert("", "", strFirstName, "Tester", "", "", "", "", "", "", "", True, lngSalutationID, lngCompanyID, lngDepartmentID, abytPicture)
    End Function

    ' ---------------- driving the forms ----------------
    ' A dialog opened with ShowDialog blocks the click that opened it, so what is done in each dialog is queued
    ' here and run, in order, by timers once that dialog is up; a step that opens a further dialog runs that
    ' dialog's step while it waits.

    Private Class DialogStep
        ''' <summary>
        ''' Decides whether an open form is the dialog this step is meant for.
        ''' </summary>
        Public Match As Func(Of Form, Boolean)
        ''' <summary>
        ''' The work done in the matched dialog. It may click a button that opens a further dialog,
        ''' so that dialog's step has to be queued before the click.
        ''' </summary>
        Public Run As Action(Of Form)
        ''' <summary>
        ''' The label used in error messages and in the list of steps that never ran.
        ''' </summary>
        Public What As String
    End Class

    ''' <summary>
    ''' Steps waiting to run. Only the first one is ever tried, so steps run strictly in the order
    ''' they were queued.
    ''' </summary>
    Private ReadOnly m_lstSteps As New List(Of DialogStep)
    ''' <summary>
    ''' Forms already handled. While a nested dialog runs, its outer dialog is still open and
    ''' visible, and this set stops a later step of the same form type from matching the outer form
    ''' again.
    ''' </summary>
    Private ReadOnly m_hsSeen As New HashSet(Of Form)
    ''' <summary>
    ''' Exceptions thrown by steps are caught on timer ticks and kept here. AssertStepsDone reports
    ''' them once control is back in the test.
    ''' </summary>
    Private ReadOnly m_lstErrors As New List(Of String)
    ''' <summary>
    ''' Time since the last progress. It is restarted whenever a step is queued or run, and
    ''' RunNextStep gives up after 30 seconds without progress.
    ''' </summary>
    Private m_swIdle As Stopwatch = Stopwatch.StartNew()

    ''' <summary>
    ''' Queues a step that matches any form of type T. For example, OnDialog(Of frmWarrantyAddEdit)
    ''' runs on the first visible, not yet handled form of that type.
    ''' </summary>
    Private Sub OnDialog(Of T As Form)(ByVal run As Action(Of T))
        Queue(GetType(T).Name, Function(f) TypeOf f Is T, Sub(f) run(DirectCast(f, T)))
    End Sub

    ''' <summary>
    ''' Matches a message box by its caption, and only once the named button exists, then clicks
    ''' that button.
    ''' </summary>
    Private Sub OnMessageBox(ByVal strCaption As String, ByVal strButton As String)
        Queue("message box " & strCaption,
              Function(f) f.Text = strCaption AndAlso FindButton(f, strButton) IsNot Nothing,
              Sub(f) FindButton(f, strButton).PerformClick())
    End Sub

    ''' <summary>
    ''' Steps must be queued before the click that opens their dialog, because that click does not
    ''' return until the dialog closes.
    ''' </summary>
    Private Sub Queue(ByVal strWhat As String, ByVal match As Func(Of Form, Boolean), ByVal run As Action(Of Form))
        m_lstSteps.Add(New DialogStep With {.Match = match, .Run = run, .What = strWhat})
        ' The idle clock counts from the moment this step was queued, so earlier waiting does not
        ' use up its 30 seconds.
        m_swIdle.Restart()
        ' Each queued step starts its own Windows Forms timer. Its ticks run on the UI thread
        ' through the message loop, and that loop keeps running inside a modal ShowDialog, which
        ' is how steps run while the opening click is blocked.
        Dim tmrStep As New Timer With {.Interval = 50}
        AddHandler tmrStep.Tick,
            Sub()
                ' A timer stops and disposes itself once the shared list is empty. Several timers
                ' may tick at once, but they all take the head of the same list, so order is kept.
                If m_lstSteps.Count = 0 Then
                    tmrStep.Stop()
                    tmrStep.Dispose()
                Else
                    RunNextStep()
                End If
            End Sub
        tmrStep.Start()
    End Sub

    Private Sub RunNextStep()
        ' Only the head step is tried. A later step never runs first, even when its dialog is
        ' already up.
        Dim stpNext As DialogStep = m_lstSteps(0)
        ' Works on a copy of the list, because running a step can open or close forms while the
        ' list is being walked.
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Skips hidden forms, forms already handled and forms the step does not match. For
            ' example, frmItemAddEdit stays in the seen set while its nested lead-time dialog is
            ' handled.
            If Not frmOpen.Visible OrElse m_hsSeen.Contains(frmOpen) OrElse Not stpNext.Match(frmOpen) Then Continue For
            m_hsSeen.Add(frmOpen)
            ' The step is removed before it runs. A nested ShowDialog inside Run keeps ticking
            ' into RunNextStep, and those ticks must move on to the next step rather than run this
            ' one again.
            m_lstSteps.RemoveAt(0)
            m_swIdle.Restart()
            Try
                ' This may block inside a nested ShowDialog until that dialog's own queued step
                ' has closed it.
                stpNext.Run(frmOpen)
            Catch ex As Exception
                ' On failure the error is recorded and the form is closed, so the ShowDialog
                ' waiting on it returns and the test reaches its assertions.
                m_lstErrors.Add(stpNext.What & ": " & ex.ToString())
                frmOpen.Close()
            End Try
            ' At most one step runs per tick.
            Return
        Next
        ' Nothing came up for a long time: close what is open so the waiting ShowDialog returns.
        If m_swIdle.Elapsed.TotalSeconds > 30 Then
            ' Every step still waiting is recorded by its label, and the list is cleared so all
            ' timers stop on their next tick.
            m_lstErrors.Add("no dialog for: " & String.Join(", ", m_lstSteps.Select(Function(s) s.What)))
            m_lstSteps.Clear()
            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' Only modal forms are closed. The test's own view form, opened non-modally with
                ' Show, stays open.
                If frmOpen.Modal Then frmOpen.Close()
            Next
        End If
    End Sub

    Private Sub AssertStepsDone()
        ' Errors are checked first, so a failure shows the step's exception text rather than only
        ' a list of steps that never ran.
        Assert.Empty(m_lstErrors)
        ' The steps are turned into their labels so a failure lists readable names.
        Assert.Empty(m_lstSteps.Select(Function(s) s.What))
    End Sub

    Private Shared Function FindButton(ByVal frm As Form, ByVal strText As String) As Button
        ' Ampersands are removed before comparing, so a button with the text "&Yes" matches "Yes".
        Return AllControls(frm).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = strText)
    End Function

    ''' <summary>Clicks an explorer-bar item as the user does: opens its group, then clicks the item's button.</summary>
    Private Shared Sub ClickItem(ByVal uebBar As UltraExplorerBar, ByVal strGroup As String, ByVal strItem As String)
        ' When strGroup is Nothing, the first group holding an item with that text is used. First
        ' throws when no group matches.
        Dim uebgGroup As UltraExplorerBarGroup = uebBar.Groups.Cast(Of UltraExplorerBarGroup)().
            First(Function(g) g.Text = strGroup OrElse (strGroup Is Nothing AndAlso g.Items.Cast(Of UltraExplorerBarItem)().Any(Function(i) i.Text = strItem)))
        uebgGroup.Selected = True
        uebgGroup.Expanded = True
        ' Lets pending messages from selecting and expanding the group be handled before the bar's
        ' buttons are searched.
        Application.DoEvents()
        Dim blnInGroup As Boolean = False
        ' The bar's buttons are read in order. A bold button counts as a group header, and the
        ' plain buttons after it count as that group's items until the next bold button. This way
        ' an item is clicked only under its own group's header.
        For Each btnBar As Button In uebBar.Controls.OfType(Of Button)()
            If btnBar.Font.Bold Then
                blnInGroup = (btnBar.Text = uebgGroup.Text)
            ElseIf blnInGroup AndAlso btnBar.Text = strItem Then
                btnBar.PerformClick()
                ' Lets messages from the click be handled, including a dialog the click opened
                ' non-modally.
                Application.DoEvents()
                Return
            End If
        Next
        ' Reached when the group exists but no button with the item's text follows its header.
        Throw New InvalidOperationException("No item """ & strItem & """ in group """ & uebgGroup.Text & """")
    End Sub

    Private Shared Function Column(ByVal ugGrid As UltraGrid, ByVal strKey As String) As List(Of String)
        ' Gives one string per grid row. Convert.ToString turns Nothing or DBNull into "", so an
        ' empty cell reads as "".
        Return ugGrid.Rows.Cast(Of UltraGridRow)().Select(Function(r) Convert.ToString(r.Cells(strKey).Value)).ToList()
    End Function

    Private Shared Sub Show(ByVal frm As Form)
        ' Shown non-modally so the test keeps control. DoEvents then handles the messages the
        ' showing produced before controls are touched.
        frm.Show()
        Application.DoEvents()
    End Sub

    ' ---------------- the jobs ----------------

    <Fact>
    Public Sub ItemJob_AddWithQuickAddsAndSupplierPick_ThenEditAndCopy()
        Dim strSupplier As String = Unique("Supplier ")
        ' Supplier the item will be linked to through the supplier picker, and later checked
        ' against the stored item.
        Dim lngSupplierID As Long = AddCompany("Supplier", strSupplier)
        Dim lngTypeID As Long = clsDbqItemType.Insert(Unique("Type"))
        Dim strLeadTime As String = Unique("weeks ")
        Dim strWarranty As String = Unique("months ")
        Dim strCode As String = Unique("IT")
        Dim strCopyCode As String = Unique("CP")

        Using frmView As New frmItemView()
            Show(frmView)
            ' Queued before the "Add New" click, which blocks while frmItemAddEdit is open.
            OnDialog(Of frmItemAddEdit)(
                Sub(frm)
                    ' the quick-add buttons get the empty combos' value and add
                    OnDialog(Of frmLeadTimeAddEdit)(
                        Sub(d)
                            d.txtLeadTimeDescription.Text = strLeadTime
                            d.btnSaveExit.PerformClick()
                        End Sub)
                    ' Blocks until the queued lead-time step has saved and closed its dialog, then
                    ' the warranty step follows the same way.
                    frm.btnItemLeadTime.PerformClick()
                    OnDialog(Of frmWarrantyAddEdit)(
                        Sub(d)
                            d.txtWarrantyDescription.Text = strWarranty
                            d.btnSaveExit.PerformClick()
                        End Sub)
                    frm.btnWarranty.PerformClick()
                    ' the supplier is picked from the suppliers
                    OnDialog(Of frmCompanyView)(
                        Sub(d)
                            ' Selects the supplier row in the company list, then uses the bar's
                            ' Select item to hand it back to the item form.
                            d.uspGrid.SelectedID = lngSupplierID
                            ClickItem(d.UltraExplorerBar1, "Supplier", "Select")
                        End Sub)
                    frm.btnItemSupplier.PerformClick()
                    ' The combos are set to the rows just quick-added, looked up by their
                    ' descriptions.
                    frm.cboItemLeadTime.Value = Scalar("SELECT [LeadTimeID] FROM [qLeadTime] WHERE [LeadTimeDescription] = @p0", strLeadTime)
                    frm.cboItemWarranty.Value = Scalar("SELECT [WarrantyID] FROM [qWarranty] WHERE [WarrantyDescription] = @p0", strWarranty)
                    frm.cboItemType.Value = lngTypeID
                    frm.txtItemCode.Text = strCode
                    frm.txtItemDescription.Text = "Hex bolt"
                    frm.txtItemPrice.Text = "7.5"
                    frm.txtBrochureUrl.Text = "http://example.com/bolt.pdf"
                    frm.btnSave.PerformClick()
                End Sub)
            ' Opens frmItemAddEdit modally. The click returns only after the queued steps have run
            ' and the dialog has closed.
            ClickItem(frmView.uebItem, "Item", "Add New")
            AssertStepsDone()
            Assert.Contains(strCode, Column(frmView.dg, "ItemCode"))
            ' The stored item is found by its code, and its supplier is checked both by ID and by
            ' name.
            Dim lngItemID As Long = CLng(Scalar("SELECT [ItemID] FROM [qItem] WHERE [ItemCode] = @p0", strCode))
            Assert.Equal(lngSupplierID, CLng(Scalar("SELECT [CompanyID] FROM [qItem] WHERE [ItemID] = @p0", lngItemID)))
            Assert.Equal(strSupplier, Scalar("SELECT [CompanyName] FROM [xCompanies] c JOIN [qItem] i ON i.[CompanyID] = c.[CompanyID] WHERE i.[ItemID] = @p0", lngItemID))

            ' edit: the form shows the stored item; after saving, the edited row stays selected
            frmView.uspGrid.SelectedID = lngItemID
            ' The edit dialog must come up filled from the stored row, including the supplier name
            ' shown in its combo.
            OnDialog(Of frmItemAddEdit)(
                Sub(frm)
                    Assert.Equal(strCode, frm.txtItemCode.Text)
                    Assert.Equal(strSupplier, frm.cboItemSupplier.Text)
                    frm.txtItemDescription.Text = "Hex bolt M10"
                    frm.btnSave.PerformClick()
                End Sub)
            ClickItem(frmView.uebItem, "Item", "Edit")
            AssertStepsDone()
            ' After the save the view selects the edited row again.
            Assert.Equal(lngItemID, frmView.uspGrid.SelectedID)
            Assert.Equal("Hex bolt M10", Scalar("SELECT [ItemDescription] FROM [qItem] WHERE [ItemID] = @p0", lngItemID))

            ' copy: the code is blanked, the rest is carried into a new row
            OnDialog(Of frmItemAddEdit)(
                Sub(frm)
                    ' A copy opens with the code blank, because the old code would clash with the
                    ' original item.
                    Assert.Equal("", frm.txtItemCode.Text)
                    frm.txtItemCode.Text = strCopyCode
                    frm.btnSave.PerformClick()
                End Sub)
            ClickItem(frmView.uebItem, "Item", "Copy")
            AssertStepsDone()
            ' The copy has its own row and carries the description, price and brochure link of the
            ' edited item.
            Dim lngCopyID As Long = CLng(Scalar("SELECT [ItemID] FROM [qItem] WHERE [ItemCode] = @p0", strCopyCode))
            Assert.NotEqual(lngItemID, lngCopyID)
            Assert.Equal("Hex bolt M10", Scalar("SELECT [ItemDescription] FROM [qItem] WHERE [ItemID] = @p0", lngCopyID))
            Assert.Equal(7.5D, CDec(Scalar("SELECT [ItemPrice] FROM [qItem] WHERE [ItemID] = @p0", lngCopyID)))
            Assert.Equal("http://example.com/bolt.pdf", Scalar("SELECT [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @p0", lngCopyID))
            ' Two items point at this supplier, the original and the copy.
            Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM [qItem] WHERE [CompanyID] = @p0", lngSupplierID)))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyJob_AddCompanyWithTradingNameAddressAndContact()
        ' Choosing this type in the view decides the type the new company form opens with, which
        ' the dialog step checks.
        Dim lngCustomerTypeID As Long = CompanyTypeID("Customer")
        Dim strCompany As String = Unique("Company ")
        Dim strCode As String = Unique("C")
        Dim strTradingCode As String = Unique("T")
        Dim strSuburb As String = Unique("Suburb ")
        Dim strPostcode As String = Unique("")
        Dim strState As String = Unique("State ")
        Dim strCountry As String = Unique("Country ")
        Dim strAddressType As String = Unique("Type ")
        Dim strSalutation As String = Unique("Sal")
        Dim lngDepartmentID As Long = clsDbxDepartment.Insert(Unique("D"), Unique("Department "))

        Using frmView As New frmCompanyView()
            Show(frmView)
            frmView.cboTypes.Value = lngCustomerTypeID
            OnDialog(Of frmQuoteCompanyEdit)(
                Sub(frm)
                    Assert.Equal("Customer", frm.cboCoType.Text)
                    frm.txtCode.Text = strCode
                    frm.txtName.Text = strCompany
                    ' Saved here, before any of the child lists below is added to.
                    ClickItem(frm.UltraExplorerBar1, "Company", "Save")

                    OnDialog(Of frmTradingNameAddEdit)(
                        Sub(d)
                            d.txtTradingNameCode.Text = strTradingCode
                            d.txtTradingNameDescription.Text = strCompany & " Trading"
                            d.btnSaveExit.PerformClick()
                        End Sub)
                    ClickItem(frm.UltraExplorerBar1, "Trading Names", "Add New")

                    ' The address dialog quick-adds every lookup it needs. Each nested step types
                    ' a new value and saves it, and the combo then holds the new row.
                    OnDialog(Of frmAddressEdit)(
                        Sub(d)
                            ' each lookup is quick-added, and the new row is what the combo then holds
                            OnDialog(Of frmAddressTypeEdit)(
                                Sub(q)
                                    q.txtAddressType.Text = strAddressType
                                    q.btnSaveExit.PerformClick()
                                End Sub)
                            d.btnAddressType.PerformClick()
                            OnDialog(Of frmSuburbEdit)(
                                Sub(q)
                                    q.txtSuburb.Text = strSuburb
                                    q.btnSaveExit.PerformClick()
                                End Sub)
                            d.btnSuburbs.PerformClick()
                            OnDialog(Of frmPostcodeEdit)(
                                Sub(q)
                                    q.txtPostcode.Text = strPostcode
                                    q.btnSaveExit.PerformClick()
                                End Sub)
                            d.btnPostcodes.PerformClick()
                            OnDialog(Of frmStateEdit)(
                                Sub(q)
                                    q.txtState.Text = strState
                                    q.btnSaveExit.PerformClick()
                                End Sub)
                            d.btnStates.PerformClick()
                            OnDialog(Of frmCountryEdit)(
                                Sub(q)
                                    ' The country code is the last four characters of the country
                                    ' name.
                                    q.txtCountryCode.Text = strCountry.Substring(strCountry.Length - 4)
                                    q.txtCountryName.Text = strCountry
                                    q.btnSaveExit.PerformClick()
                                End Sub)
                            d.btnCountries.PerformClick()
                            d.txtLine1.Text = "1 Main St"
                            d.btnSaveExit.PerformClick()
                        End Sub)
                    ClickItem(frm.UltraExplorerBar1, "Addresses", "Add New")

                    OnDialog(Of frmQuoteContactEdit)(
                        Sub(d)
                            OnDialog(Of frmSalutationEdit)(
                                Sub(q)
                                    q.txtSalutation.Text = strSalutation
                                    q.btnSaveExit.PerformClick()
                                End Sub)
                            d.btnSalutation.PerformClick()
                            ' The salutation just quick-added is looked up by name and chosen in
                            ' the combo.
                            d.cboSalutation.Value = clsDbxSalutation.GetDataRow(clsDbxSalutation.ParamSalutationName(strSalutation)).SalutationID
                            d.cboDepartment.Value = lngDepartmentID
                            d.txtFirstName.Text = "Jane"
                            d.txtLastName.Text = "Smith"
                            d.btnSaveExit.PerformClick()
                        End Sub)
                    ClickItem(frm.UltraExplorerBar1, "Contacts", "Add New")
                    ' Each child grid holds exactly the one row added for this company.
                    Assert.Equal(New List(Of String) From {strTradingCode}, Column(frm.dgTradingNames, "TradingNameCode"))
                    Assert.Equal(New List(Of String) From {strSuburb}, Column(frm.dgAddresses, "SuburbName"))
                    Assert.Equal(New List(Of String) From {"Jane"}, Column(frm.dgContacts, "ContactFirstName"))
                    ClickItem(frm.UltraExplorerBar1, "Contacts", "Close")
                End Sub)
            ' The group is found from the item's text, since no group name is passed.
            ClickItem(frmView.UltraExplorerBar1, Nothing, "Add New")
            AssertStepsDone()

            ' the company form closed with OK, so the list was refreshed with the new company
            Assert.Contains(strCompany, Column(frmView.dg, "CompanyName"))
        End Using
        ' The company is found by its unique code. The address is checked as one joined string,
        ' for example "Suburb a|1234|State b|Country c|Type d".
        Dim lngCompanyID As Long = CLng(Scalar("SELECT [CompanyID] FROM [xCompanies] WHERE [CompanyCode] = @p0", strCode))
        Assert.Equal(lngCustomerTypeID, CLng(Scalar("SELECT [CompanyTypeID] FROM [xCompanies] WHERE [CompanyID] = @p0", lngCompanyID)))
        Assert.Equal(strSuburb & "|" & strPostcode & "|" & strState & "|" & strCountry & "|" & strAddressType,
                     Scalar("SELECT s.[SuburbName] + '|' + p.[PostcodeNumber] + '|' + st.[StateName] + '|' + c.[CountryName] + '|' + t.[AddressTypeName] " &
                            "FROM [xAddresses] a JOIN [xSuburbs] s ON s.[SuburbID] = a.[SuburbID] JOIN [xPostcodes] p ON p.[PostcodeID] = a.[PostcodeID] " &
                            "JOIN [xStates] st ON st.[StateID] = a.[StateID] JOIN [xCountries] c ON c.[CountryID] = a.[CountryID] " &
                            "JOIN [xAddressTypes] t ON t.[AddressTypeID] = a.[AddressTypeID] WHERE a.[CompanyID] = @p0", lngCompanyID))
        ' The contact's salutation is the one quick-added in the contact dialog.
        Assert.Equal(strSalutation, Scalar("SELECT s.[SalutationName] FROM [xContacts] c JOIN [xSalutation] s ON s.[SalutationID] = c.[SalutationID] WHERE c.[CompanyID] = @p0", lngCompanyID))
    End Sub

    <Fact>
    Public Sub LookupJob_AddDepartment()
        Dim strDepartment As String = Unique("Dept ")

        Using frmView As New frmDepartmentView()
            Show(frmView)
            OnDialog(Of frmDepartmentEdit)(
                Sub(d)
                    ' The code is the name without its first five characters, that is without
                    ' "Dept ".
                    d.txtDepartmentCode.Text = strDepartment.Substring(5)
                    d.txtDepartmentName.Text = strDepartment
                    d.btnSaveExit.PerformClick()
                End Sub)
            ClickItem(frmView.UltraExplorerBar1, Nothing, "Add New")
            AssertStepsDone()
            Assert.Contains(strDepartment, Column(frmView.dg, "DepartmentName"))
        End Using
    End Sub

    <Fact>
    Public Sub UserJob_AddUserWithQuickAddedPrivilege()
        Dim strUser As String = Unique("user")
        Dim strPrivilege As String = Unique("Privilege ")
        Dim lngPrivilegeID As Long = 0

        Using frmView As New frmUsersView()
            Show(frmView)
            OnDialog(Of frmUserEdit)(
                Sub(d)
                    OnDialog(Of frmPrivilegeEdit)(
                        Sub(q)
                            ' A level no other privilege has, as two privileges can't share one.
                            q.txtPrivilegeLevel.Text = CStr(Scalar("SELECT MAX([PrivilegeLevel]) + 1 FROM [xPrivileges]"))
                            q.txtPrivilegeDescription.Text = strPrivilege
                            q.btnSaveExit.PerformClick()
                        End Sub)
                    d.btnPrivilege.PerformClick()
                    ' The new privilege's ID is read from the global, as left there after the
                    ' quick-add.
                    lngPrivilegeID = g_lngPrivilegeID
                    d.cboUserPrivilege.Value = lngPrivilegeID
                    d.txtUserName.Text = strUser
                    d.txtUserPassword.Text = "secret"
                    d.btnSaveExit.PerformClick()
                End Sub)
            ClickItem(frmView.UltraExplorerBar1, Nothing, "Add New")
            AssertStepsDone()
            Assert.Contains(strUser, Column(frmView.dg, "UserName"))
        End Using
        Assert.Equal(strPrivilege, Scalar("SELECT [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @p0", lngPrivilegeID))
        ' Password and privilege ID are compared as one string, for example "secret|12".
        Assert.Equal("secret|" & lngPrivilegeID,
                     Scalar("SELECT [UserPassword] + '|' + CAST([PrivilegeID] AS VARCHAR(20)) FROM [xUsers] WHERE [UserName] = @p0", strUser))
    End Sub

    ' ---------------- the rules they rest on ----------------

    <Fact>
    Public Sub DuplicateEntriesAreRefusedButARowMayKeepItsOwn()
        ' an item code already stored (in any case) is refused for a new item
        Dim lngSupplierID As Long = AddCompany("Supplier", Unique("Supplier "))
        Dim lngLeadTimeID As Long = clsDbqLeadTime.Insert(Unique("Lead "), True)
        Dim lngWarrantyID As Long = clsDbqWarranty.Insert(Unique("Warranty "), True)
        Dim lngTypeID As Long = clsDbqItemType.Insert(Unique("Type "))
        Dim strCode As String = Unique("DUP")
        ' An item with this code already exists before the form tries to save another one.
        clsDbqItem.Insert(strCode, "first", 1D, "", True, lngSupplierID, lngWarrantyID, lngLeadTimeID, True, lngTypeID, Nothing, "")
        Using frm As New frmItemAddEdit(-1, False)
            Show(frm)
            ' Typed in lower case, so the duplicate check must ignore case to refuse it.
            frm.txtItemCode.Text = strCode.ToLower()
            frm.cboItemSupplier.Value = lngSupplierID
            frm.cboItemLeadTime.Value = lngLeadTimeID
            frm.cboItemWarranty.Value = lngWarrantyID
            frm.cboItemType.Value = lngTypeID
            frm.txtItemPrice.Text = "1"
            frm.btnSave.PerformClick()
            ' A DialogResult of None means the save was refused and the form stayed open.
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
        ' Still only the first item has this code.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [qItem] WHERE [ItemCode] = @p0", strCode)))

        ' a lead time or a country name already stored is refused
        Dim strLeadTime As String = clsDbqLeadTime.GetDataRow(lngLeadTimeID).LeadTimeDescription
        Using frm As New frmLeadTimeAddEdit(0)
            Show(frm)
            frm.txtLeadTimeDescription.Text = strLeadTime
            frm.btnSaveExit.PerformClick()
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [qLeadTime] WHERE [LeadTimeDescription] = @p0", strLeadTime)))
        Dim strCountry As String = Unique("Country ")
        clsDbxCountries.Insert(strCountry, Unique(""))
        Using frm As New frmCountryEdit()
            Show(frm)
            frm.txtCountryCode.Text = Unique("")
            ' The country name differs from the stored one only in case.
            frm.txtCountryName.Text = strCountry.ToUpper()
            frm.btnSaveExit.PerformClick()
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [xCountries] WHERE [CountryName] = @p0", strCountry)))

        ' a trading-name code of another trading name is refused; a trading name keeps its own code
        Dim lngCompanyID As Long = AddCompany("Supplier", Unique("Trader "))
        Dim strTaken As String = Unique("TK")
        clsDbqTradingNames.Insert(Unique("Taken "), lngCompanyID, strTaken)
        Dim lngOwnID As Long = clsDbqTradingNames.Insert(Unique("Own "), lngCompanyID, Unique("OW"))
        ' Opens the company's own trading name, whose code the form shows.
        Using frm As New frmTradingNameAddEdit(lngCompanyID, lngOwnID)
            Show(frm)
            Dim strOwnCode As String = frm.txtTradingNameCode.Text
            frm.txtTradingNameCode.Text = strTaken
            frm.btnSaveExit.PerformClick()
            ' The other trading name's code is refused.
            Assert.Equal(DialogResult.None, frm.DialogResult)
            frm.txtTradingNameCode.Text = strOwnCode
            frm.txtTradingNameDescription.Text = "Renamed " & strOwnCode
            frm.btnSaveExit.PerformClick()
            ' Its own code is accepted on save.
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        ' LEFT(..., 7) of "Renamed OW..." is "Renamed".
        Assert.Equal("Renamed", Scalar("SELECT LEFT([TradingNameDescription], 7) FROM [qTradingNames] WHERE [TradingNameID] = @p0", lngOwnID))

        ' a user name already taken is refused for a new user; a user keeps their own name
        Dim strUser As String = Unique("user")
        clsDatabaseFunctions.UsersInsert(strUser, "pw", True, 1)
        Dim lngUserID As Long = CLng(Scalar("SELECT [UserID] FROM [xUsers] WHERE [UserName] = @p0", strUser))
        ' The user edit form is opened with 0 in this global for the new-user case, and with the
        ' stored user's ID further down for the edit case.
        g_lngUserID = 0
        Using frm As New frmUserEdit()
            Show(frm)
            ' The existing name in capitals is still refused.
            frm.txtUserName.Text = strUser.ToUpper()
            frm.txtUserPassword.Text = "x"
            frm.cboUserPrivilege.Value = 1L
            frm.btnSaveExit.PerformClick()
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
        g_lngUserID = lngUserID
        Using frm As New frmUserEdit()
            Show(frm)
            ' The form opened for the stored user shows that user's name.
            Assert.Equal(strUser, frm.txtUserName.Text)
            frm.txtUserPassword.Text = "changed"
            frm.btnSaveExit.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        ' Exactly one user has this name and the changed password.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [xUsers] WHERE [UserName] = @p0 AND [UserPassword] = 'changed'", strUser)))
    End Sub

    <Fact>
    Public Sub ActiveAndInactiveRowsAreListedApart()
        ' a company deleted from the list is only deactivated: it leaves the active list and shows under inactive
        Dim strPrefix As String = Unique("Filter ")
        Dim lngKeptID As Long = AddCompany("Supplier", strPrefix & " kept")
        ' Both names share the prefix, so searching for it finds exactly these two companies.
        Dim lngGoneID As Long = AddCompany("Supplier", strPrefix & " gone")
        Using frmView As New frmCompanyView()
            Show(frmView)
            frmView.txtName.Text = strPrefix
            frmView.btnSearch.PerformClick()
            Assert.Equal(2, frmView.dg.Rows.Count)
            frmView.uspGrid.SelectedID = lngGoneID
            ' Deleting asks a question first, and this step answers it with Yes.
            OnMessageBox("Delete Company", "Yes")
            ClickItem(frmView.UltraExplorerBar1, Nothing, "Delete")
            AssertStepsDone()
            ' The deleted company has left the active list.
            Assert.Equal(New List(Of String) From {strPrefix & " kept"}, Column(frmView.dg, "CompanyName"))
            ' With the box cleared, the search lists only the inactive company.
            frmView.chkIsActive.Checked = False
            frmView.btnSearch.PerformClick()
            Assert.Equal(New List(Of String) From {strPrefix & " gone"}, Column(frmView.dg, "CompanyName"))
        End Using
        ' The row still exists and is flagged inactive.
        Assert.False(CBool(Scalar("SELECT [CompanyIsActive] FROM [xCompanies] WHERE [CompanyID] = @p0", lngGoneID)))

        ' an inactive supplier, lead time or warranty is not offered for an item; an inactive item is not listed
        Dim lngActiveLeadID As Long = clsDbqLeadTime.Insert(Unique("Lead "), True)
        Dim lngInactiveLeadID As Long = clsDbqLeadTime.Insert(Unique("Lead "), False)
        Dim lngInactiveWarrantyID As Long = clsDbqWarranty.Insert(Unique("Warranty "), False)
        Dim lngWarrantyID As Long = clsDbqWarranty.Insert(Unique("Warranty "), True)
        Dim lngTypeID As Long = clsDbqItemType.Insert(Unique("Type "))
        Dim strCode As String = Unique("OFF")
        clsDbqItem.Insert(strCode, "inactive item", 1D, "", False, lngKeptID, lngWarrantyID, lngActiveLeadID, True, lngTypeID, Nothing, "")
        Using frm As New frmItemAddEdit(-1, False)
            Show(frm)
            ' Reads the IDs the combo offers, to check which lead times it lists.
            Dim lstLeadIDs = frm.cboItemLeadTime.Rows.Cast(Of UltraGridRow)().Select(Function(r) CLng(r.Cells("LeadTimeID").Value)).ToList()
            Assert.Contains(lngActiveLeadID, lstLeadIDs)
            Assert.DoesNotContain(lngInactiveLeadID, lstLeadIDs)
            Assert.DoesNotContain(lngInactiveWarrantyID, frm.cboItemWarranty.Rows.Cast(Of UltraGridRow)().Select(Function(r) CLng(r.Cells("WarrantyID").Value)))
            Dim lstSupplierIDs = frm.cboItemSupplier.Rows.Cast(Of UltraGridRow)().Select(Function(r) CLng(r.Cells("CompanyID").Value)).ToList()
            Assert.Contains(lngKeptID, lstSupplierIDs)
            Assert.DoesNotContain(lngGoneID, lstSupplierIDs)
        End Using
        Using frmView As New frmItemView()
            Show(frmView)
            frmView.txtItemCode.Text = strCode
            frmView.btnSearch.PerformClick()
            ' The item stored inactive is not found by a search for its own code.
            Assert.Equal(0, frmView.dg.Rows.Count)
        End Using

        ' the users list shows active or inactive users as the check box says
        Dim strUser As String = Unique("off")
        clsDatabaseFunctions.UsersInsert(strUser, "pw", False, 1)
        Using frmView As New frmUsersView()
            Show(frmView)
            frmView.txtUserName.Text = strUser
            frmView.btnSearch.PerformClick()
            ' The inactive user is not listed while the box is checked.
            Assert.Equal(0, frmView.dg.Rows.Count)
            frmView.chkIsActive.Checked = False
            frmView.btnSearch.PerformClick()
            Assert.Equal(New List(Of String) From {strUser}, Column(frmView.dg, "UserName"))
        End Using
    End Sub

    <Fact>
    Public Sub SearchTextIsMatchedLiterally()
        ' an underscore typed into a search box finds only an underscore, not any one character
        Dim strTag As String = Unique("")
        Dim lngSupplierID As Long = AddCompany("Supplier", Unique("Supplier "))
        Dim lngLeadTimeID As Long = clsDbqLeadTime.Insert(Unique("Lead "), True)
        Dim lngWarrantyID As Long = clsDbqWarranty.Insert(Unique("Warranty "), True)
        Dim lngTypeID As Long = clsDbqItemType.Insert("Type_" & strTag)
        clsDbqItemType.Insert("TypeX" & strTag)
        ' The codes differ only in "_" versus "X". A LIKE pattern "C_tag" would match both rows,
        ' so only the literal row coming back shows the underscore is searched as itself.
        clsDbqItem.Insert("C_" & strTag, "underscore", 1D, "", True, lngSupplierID, lngWarrantyID, lngLeadTimeID, True, lngTypeID, Nothing, "")
        clsDbqItem.Insert("CX" & strTag, "letter", 1D, "", True, lngSupplierID, lngWarrantyID, lngLeadTimeID, True, lngTypeID, Nothing, "")
        Using frmView As New frmItemView()
            Show(frmView)
            frmView.txtItemCode.Text = "C_" & strTag
            frmView.btnSearch.PerformClick()
            Assert.Equal(New List(Of String) From {"C_" & strTag}, Column(frmView.dg, "ItemCode"))
        End Using
        Using frmView As New frmItemTypeView()
            Show(frmView)
            ' The same check for item types, against the "TypeX" row added beside it.
            frmView.txtType.Text = "Type_" & strTag
            frmView.btnSearch.PerformClick()
            Assert.Equal(New List(Of String) From {"Type_" & strTag}, Column(frmView.dg, "ItemTypeName"))
        End Using
    End Sub

    <Fact>
    Public Sub AttachmentsAreStoredAndListedUnderTheirContact()
        Dim lngCompanyID As Long = AddCompany("Customer", Unique("Attach "))
        Dim lngContactID As Long = AddContact(lngCompanyID, "Ann", Nothing)
        Dim lngOtherID As Long = AddContact(lngCompanyID, "Bob", Nothing)
        Dim lngBrochureID As Long = clsDbxAttachmentType.Insert(Unique("Brochure "))
        Dim lngDrawingID As Long = clsDbxAttachmentType.Insert(Unique("Drawing "))
        ' A fresh temporary folder holds the file, and it is deleted at the end.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Unique("attach"))
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = Path.Combine(strFolder, "brochure.pdf")
        File.WriteAllText(strFile, "brochure")
        ' The save folder global is kept so it can be restored at the end.
        Dim strSavePath As String = g_strSavePath
        Try
            ' the globals still hold what another contact's attachment dialog left there
            g_lngContactID = lngOtherID
            g_lngAttachmentID = 999999
            Using frm As New frmQuoteContactEdit(lngCompanyID, "Customer", lngContactID)
                Show(frm)
                Assert.True(frm.UltraTabControl1.Tabs(1).Visible)
                frm.UltraTabControl1.Tabs(1).Selected = True
                Application.DoEvents()
                OnDialog(Of frmAttachmentEdit)(
                    Sub(d)
                        d.txtFileName.Text = strFile
                        d.cboType.Value = lngBrochureID
                        d.btnSaveExit.PerformClick()
                    End Sub)
                ' Opens the attachment dialog modally, and the queued step fills and saves it.
                frm.btnAdd.PerformClick()
                AssertStepsDone()
                Assert.Equal(New List(Of String) From {strFile}, Column(frm.dgAttachments, "AttachmentFileName"))
                Dim lngAttachmentID As Long = CLng(frm.dgAttachments.Rows(0).Cells("AttachmentID").Value)
                ' The stored attachment is tied to Ann, not to the contact named in the global.
                Assert.Equal(lngContactID, CLng(Scalar("SELECT [ForeignID] FROM [xAttachment] WHERE [AttachmentID] = @p0", lngAttachmentID)))

                ' update changes that row (opened with what is stored), not a new one
                frm.dgAttachments.ActiveRow = frm.dgAttachments.Rows(0)
                ' The update dialog must show the stored file name.
                OnDialog(Of frmAttachmentEdit)(
                    Sub(d)
                        Assert.Equal(strFile, d.txtFileName.Text)
                        d.cboType.Value = lngDrawingID
                        d.btnSaveExit.PerformClick()
                    End Sub)
                frm.btnUpdate.PerformClick()
                AssertStepsDone()
                ' The type changed, and the contact still has one attachment row.
                Assert.Equal(lngDrawingID, CLng(Scalar("SELECT [AttachmentTypeID] FROM [xAttachment] WHERE [ForeignID] = @p0", lngContactID)))
                Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [xAttachment] WHERE [ForeignID] = @p0", lngContactID)))

                ' the file is copied to the save folder and the row then names the copy
                g_strSavePath = Path.Combine(strFolder, "saved") & Path.DirectorySeparatorChar
                ' Files are saved into this subfolder of the temporary folder.
                Directory.CreateDirectory(g_strSavePath)
                frm.dgAttachments.ActiveRow = frm.dgAttachments.Rows(0)
                frm.btnToFile.PerformClick()
                Assert.True(File.Exists(g_strSavePath & "brochure.pdf"))
                ' The row now names the copied file.
                Assert.Equal(g_strSavePath & "brochure.pdf", Scalar("SELECT [AttachmentFileName] FROM [xAttachment] WHERE [AttachmentID] = @p0", lngAttachmentID))
            End Using

            ' the other contact has none; delete removes the row
            Using frm As New frmQuoteContactEdit(lngCompanyID, "Customer", lngOtherID)
                Show(frm)
                ' Bob's form lists none of Ann's attachments.
                Assert.Equal(0, frm.dgAttachments.Rows.Count)
            End Using
            Using frm As New frmQuoteContactEdit(lngCompanyID, "Customer", lngContactID)
                Show(frm)
                frm.UltraTabControl1.Tabs(1).Selected = True
                Application.DoEvents()
                frm.dgAttachments.ActiveRow = frm.dgAttachments.Rows(0)
                ' Deleting removes the only row from the grid.
                frm.btnDelete.PerformClick()
                Assert.Equal(0, frm.dgAttachments.Rows.Count)

                ' with no row left, Delete and Save to File report the error and leave the form open
                frm.dgAttachments.ActiveRow = Nothing
                ' Both buttons are clicked with no active row.
                For Each btnClicked As Button In {frm.btnDelete, frm.btnToFile}
                    Using tmrAnswer As Timer = AnswerMessageBox("Application Error!", "OK")
                        btnClicked.PerformClick()
                        Assert.False(tmrAnswer.Enabled)
                    End Using
                Next
                ' The form stays open after both errors.
                Assert.True(frm.Visible)
            End Using
            ' Ann has no attachment left in the database.
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM [xAttachment] WHERE [ForeignID] = @p0", lngContactID)))
        Finally
            ' Restored even when an assertion fails, and the temporary folder is removed with its
            ' contents.
            g_strSavePath = strSavePath
            Directory.Delete(strFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ContactKeepsItsOwnPictureAndOneUserLink()
        Dim lngCompanyID As Long = AddCompany("Employee", Unique("Staff "))
        Dim abytPicture As Byte()
        Using bmpPicture As New Bitmap(4, 3), msPicture As New MemoryStream()
            ' A blank 4-by-3 PNG is used as the stored picture.
            bmpPicture.Save(msPicture, Imaging.ImageFormat.Png)
            abytPicture = msPicture.ToArray()
        End Using
        Dim lngWithPictureID As Long = AddContact(lngCompanyID, "Pic", abytPicture)
        Dim lngContactID As Long = AddContact(lngCompanyID, "Link", Nothing)
        Dim strFirstUser As String = Unique("u")
        Dim strSecondUser As String = Unique("u")
        clsDatabaseFunctions.UsersInsert(strFirstUser, "pw", True, 1)
        clsDatabaseFunctions.UsersInsert(strSecondUser, "pw", True, 1)
        Dim lngFirstUserID As Long = CLng(Scalar("SELECT [UserID] FROM [xUsers] WHERE [UserName] = @p0", strFirstUser))
        Dim lngSecondUserID As Long = CLng(Scalar("SELECT [UserID] FROM [xUsers] WHERE [UserName] = @p0", strSecondUser))

        ' a contact saved without a picture gets none, even after a contact with one was opened
        Using frm As New frmQuoteContactEdit(lngCompanyID, "Employee", lngWithPictureID)
            ' Opening a contact with a picture first means a leftover picture would show up in the
            ' next new contact.
            Show(frm)
        End Using
        Using frm As New frmQuoteContactEdit(lngCompanyID, "Employee", -1)
            Show(frm)
            ' Takes the first salutation and department each combo offers.
            frm.cboSalutation.Value = frm.cboSalutation.Rows(0).Cells("SalutationID").Value
            frm.cboDepartment.Value = frm.cboDepartment.Rows(0).Cells("DepartmentID").Value
            frm.txtFirstName.Text = "New"
            frm.txtLastName.Text = "Contact"
            frm.btnSaveExit.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' The new contact's picture column is NULL, which Scalar gives as Nothing.
            Assert.Null(Scalar("SELECT [ContactPicture] FROM [xContacts] WHERE [ContactID] = @p0", frm.ContactID))
        End Using
        ' The first contact's picture is unchanged byte for byte.
        Assert.Equal(abytPicture, CType(Scalar("SELECT [ContactPicture] FROM [xContacts] WHERE [ContactID] = @p0", lngWithPictureID), Byte()))

        ' an employee contact is linked to one user login; choosing another user moves that link
        For Each lngUserID In {lngFirstUserID, lngSecondUserID}
            ' The same contact is saved twice, each time with a different user.
            Using frm As New frmQuoteContactEdit(lngCompanyID, "Employee", lngContactID)
                Show(frm)
                frm.cboUsername.Value = lngUserID
                frm.btnSaveExit.PerformClick()
            End Using
        Next
        ' The contact still has one user link row.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [qUserContact] WHERE [ContactID] = @p0", lngContactID)))
        Using frm As New frmQuoteContactEdit(lngCompanyID, "Employee", lngContactID)
            Show(frm)
            ' That link is to the second user.
            Assert.Equal(strSecondUser, frm.cboUsername.Text)
        End Using
    End Sub

End Class
