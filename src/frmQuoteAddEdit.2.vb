' Code-behind for the quote add/edit form: it loads configuration and the logged-in user's
' company, fills the combos, builds quote numbers and section codes, and saves quotes and sections
' through the database helper classes. Several fields carry shared state between the methods.
' m_lngQuoteID is -1 until a quote is inserted; m_lstSectionIDList with m_intCurrentSectionIndex
' picks the current section; m_lngQuoteSessionID mirrors that section or -1 when there is none.
' SaveQuote branches between copying, inserting and updating. The revision handlers switch the
' form to another revision of the same quote number and reload it through PopulateForm.
Imports System.Data.SqlClient

Partial Public Class frmQuoteAddEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wraps m_lngQuoteID, which SaveQuote and LoadSectionIDList treat as an unsaved quote when it
    ''' holds -1.
    ''' </summary>
    Public Property QuoteID() As Long
        Get
            Return m_lngQuoteID
        End Get
        Set(ByVal value As Long)
            m_lngQuoteID = value
        End Set
    End Property

    Private Function GenerateSectionCode() As String
        ' Use the employee initials and the current date & time to generate a code that should be unique
        Dim strEmployeeFirstName As String = cboEmployeeFirstName.Text
        Dim strEmployeeLastName As String = txtEmployeeLastName.Text
        Return (strEmployeeFirstName.Substring(0, 1) + strEmployeeLastName.Substring(0, 1)) + Now.ToString("yyyyMMddHHmmss")
    End Function

    Private Function GenerateQuoteNo() As String
        ' Quote number = trading name code + yyMMdd + employee initials + sequence number of the day

        Dim strQuoteNo As String
        ' Without both an employee and a trading name there is nothing to build from, so an empty
        ' string is returned instead of a partial number.
        If cboEmployeeFirstName.Value Is Nothing Or cboTradingName.Value Is Nothing Then
            strQuoteNo = String.Empty
        Else
            ' Looks up the selected trading name's row to get its short code and reads the first
            ' matching row only. An ID with no row would raise an exception here.
            Dim strTradingName As String = CStr(clsDbqTradingNames.GetDataSet(clsDbqTradingNames.ParamTradingNameID(CLng(cboTradingName.Value))).Tables(0).Rows(0)("TradingNameCode"))
            Dim strEmployeeFirstName As String = cboEmployeeFirstName.Text
            Dim strEmployeeLastName As String = txtEmployeeLastName.Text
            Dim strInitials As String = strEmployeeFirstName.Substring(0, 1) + strEmployeeLastName.Substring(0, 1)
            ' For example, code "ABC", initials "JS" and sequence 4 give "ABC" + today's yyMMdd +
            ' "JS4". The sequence is not zero-padded, so 9 and 10 differ in length.
            strQuoteNo = strTradingName + Convert.ToDateTime(Now).ToString("yyMMdd") + strInitials + CStr(GetQuoteSequence())
        End If

        Return strQuoteNo
    End Function

    Private Function GetQuoteSequence() As Integer


        ' The range runs from midnight today to midnight tomorrow, so every quote dated today
        ' falls inside it.
        Dim dtFrom As Date = Now.Date
        Dim dtTo As Date = dtFrom.AddDays(1)

        ' Fetch all the quotes made today. Note that this may include revisions but it's the simplest way to do it at the moment. 
        Dim dsQuote As DataSet = clsDatabaseFunctions.QuoteGetAllQuoteID(dtFrom, dtTo)
        Dim intNumberOfQuotes As Integer = dsQuote.Tables(0).Rows.Count

        ' Quotes counted today plus one. With three quotes already today this returns 4, and with
        ' none it returns 1.
        Return intNumberOfQuotes + 1


    End Function

    Private Sub DisplayRightMenu()
        ' Each tab key selects the matching explorer-bar group. Items and Followup only get
        ' selected when DisplaySectionCount has set a real section ID, because without a section
        ' those groups are hidden.
        Select Case tabQuote.ActiveTab.Key
            Case "Header"
                uebQuote.Groups("Quote").Selected = True
            Case "Items"
                If m_lngQuoteSessionID <> -1 Then uebQuote.Groups("Items").Selected = True
            Case "Followup"
                If m_lngQuoteSessionID <> -1 Then uebQuote.Groups("Followup").Selected = True
            Case Else
        End Select
    End Sub

    Private Sub LoadConfiguration()
        ' Both values are read from the configuration table. CDbl raises an exception if the GST
        ' setting is missing or not numeric.
        m_strReportPDFPath = clsDatabaseFunctions.ConfigurationGetValue("Report PDF Path")
        m_dblTaxPercentage = CDbl(clsDatabaseFunctions.ConfigurationGetValue("GST"))

        ' The company lookup below depends on the contact ID found here. If the user has no
        ' UserContact row, m_lngUserContactID keeps whatever it held before.
        m_lngUserID = g_lngLoggedInUserID
        ' get the associated user contact using the user id from dbo.UserContact
        Dim dsUserContact As DataSet = clsDbqUserContact.GetDataSet(clsDbqUserContact.ParamUserID(m_lngUserID))
        If dsUserContact.Tables(0).Rows.Count > 0 Then
            ' get the contact id
            m_lngUserContactID = CLng(dsUserContact.Tables(0).Rows(0)("ContactID"))
        End If
        dsUserContact.Dispose()
        dsUserContact = Nothing

        ' get the company id for the web ordering stuff
        Dim dsCompany As DataSet = clsDbxContacts.GetDataSet(m_lngUserContactID)
        If dsCompany.Tables(0).Rows.Count > 0 Then
            m_lngUserCompanyID = CLng(dsCompany.Tables(0).Rows(0)("CompanyID"))
        End If

        dsCompany.Dispose()
        dsCompany = Nothing

    End Sub

    Private Sub DisplayQuoteTotal()
        ' The total comes from the database, not from the grid, so it reflects only saved items.
        Dim decTotal As Decimal = clsDatabaseFunctions.QuoteGetTotalValue(m_lngQuoteID)
        txtEstimatedValue.Text = Math.Round(decTotal, 2)
        ' GST is the total times the configured percentage over 100. For example, a total of 200
        ' with a percentage of 10 shows 20.
        txtGST.Text = Math.Round(Convert.ToDouble(decTotal) * m_dblTaxPercentage / 100, 2)
    End Sub

    Private Sub RecalculateSectionTotal()
        Dim decSubTotal As Decimal = 0
        ' With no sections, the database is not touched and the label shows 0.00.
        If m_lstSectionIDList.Count > 0 Then
            Dim lngSectionID As Long = m_lstSectionIDList.Item(m_intCurrentSectionIndex)
            Dim dsQuoteItems As DataSet = clsDatabaseFunctions.QuoteItemGetDatasetBySectionID(lngSectionID)
            For Each drQuoteItems As DataRow In dsQuoteItems.Tables(0).Rows
                ' Sums the stored line totals of the current section. For example, items of 100
                ' and 50.25 give 150.25.
                decSubTotal += drQuoteItems.Item("QuoteItemTotalPrice")
            Next

            Dim dsQuoteSection As DataSet = clsDatabaseFunctions.QuoteSectionGetDatasetBySectionID(lngSectionID)
            ' Writes the subtotal back to the section row. It re-sends the stored description
            ' unchanged and takes the hide-price flag from the checkbox, so the checkbox's current
            ' state is saved with it.
            clsDbqQuoteSection.Update(lngSectionID, _
                                    clsDbqQuoteSection.ParamQuoteSectionDesc(dsQuoteSection.Tables(0).Rows(0).Item("QuoteSectionDesc")), _
                                    clsDbqQuoteSection.ParamQuoteSectionSubTotal(decSubTotal), _
                                    clsDbqQuoteSection.ParamHideQuoteItemPrice(chkHideQuoteItemPrice.Checked))

        End If

        lblSubTotal.Text = decSubTotal.ToString("N2")
    End Sub

    Private Function CreateQuote(Optional ByVal lngParentID As Long = 0, Optional ByVal intRevisionNo As Integer = 0) As Long
        ' Inserts the header from the form's current values and returns the new quote ID. A new
        ' quote passes parent 0 and revision 0. The success-rate track bar is scaled by 25, so a
        ' value of 3 is stored as 75.
        Return clsDbqQuote.Insert(txtQuoteNo.Text, txtQuoteDescription.Text, CDate(cboQuoteDate.Value).Date, True, True, chkQuoteIsVerbal.Checked, _
                               ObjectToDataNullable(Of Decimal)(txtGST.Value), ObjectToDataNullable(Of Decimal)(txtFreight.Value), _
                               txtProfIndemnity.Text, txtCurrencyVariation.Text, txtLostTo.Text, cboCustomer.Value, cboCustomerFirstName.Value, _
                               cboEmployeeFirstName.Value, True, cboStage.Value, cboReferral.Value, cboPayment.Value, cboTradingName.Value, _
                               ObjectToDataNullable(Of DateTime)(cboEstConversionDate.Value), tbSuccessPercentage.Value * 25, ObjectToDataNullable(Of DateTime)(cboActConversionDate.Value), tecHeader.Html, lngParentID, intRevisionNo, True)
    End Function


    ''' <summary>
    ''' Main updating of quote/section
    ''' chkHideQuoteItemPrice_CheckedChanged will do updating while in main QA screen, but SaveQuote ensures that if user doesn't change the value, it is saved
    ''' </summary>
    Private Function SaveQuote() As Boolean
        ' Returns True whenever validation passes and a copy is saved. Database failures on the
        ' update path show only as sStatus messages, not in the return value.
        If ValidateForm() Then
            ' Copying takes priority over the new and update paths. The flags are cleared after a
            ' successful copy so that the next save does not copy again.
            If m_blnCopyQuote Or m_blnCopyQuoteWithItems Then
                If Not CopyThisQuoteToNewQuote(m_blnCopyQuoteWithItems) Then Return False
                DisplaySectionCount()
                RecalculateSectionTotal()
                PopulateItemsDisplay()
                PopulateRevisionGrid(txtQuoteNo.Text.Trim)
                sStatus.ShowSuccess("New quote has been saved")
                m_blnCopyQuote = False
                m_blnCopyQuoteWithItems = False
            ElseIf m_lngQuoteID = -1 Then
                ' new quote
                m_lngQuoteID = CreateQuote()
                ' A new quote is always given a first section from the section fields on the form.
                ' That section becomes the only entry in the list, at index 0, so
                ' DisplaySectionCount shows "Section 1 of 1".
                m_lngQuoteSessionID = clsDbqQuoteSection.Insert(m_lngQuoteID, _
                                            txtSectionDesc.Text, _
                                            clsGeneralMethods.ConvertToDecimal(lblSubTotal.Text), _
                                            txtSectionCode.Text, _
                                            chkHideQuoteItemPrice.Checked)
                m_lstSectionIDList.Add(m_lngQuoteSessionID)
                m_intCurrentSectionIndex = 0

                DisplaySectionCount()
                PopulateRevisionGrid(txtQuoteNo.Text.Trim)
                sStatus.ShowSuccess("New quote has been saved")
            Else
                ' The inner handler reports a failed header update but still lets the section
                ' display refresh. The outer handler catches failures in that refresh and adds the
                ' exception message.
                Try

                    ' updating
                    Try
                        ' Every header field is re-sent on each update, whether or not it changed.
                        ' Optional dates pass through DBNullToNothing and GST through
                        ' ObjectToDataNullable, so empty controls become nulls.
                        clsDbqQuote.Update(m_lngQuoteID, _
                                           clsDbqQuote.ParamQuoteNo(txtQuoteNo.Text), _
                                           clsDbqQuote.ParamQuoteDateTime(CDate(cboQuoteDate.Value).Date), _
                                           clsDbqQuote.ParamQuoteEstConversionDate(DBNullToNothing(cboEstConversionDate.Value)), _
                                           clsDbqQuote.ParamQuoteEstSuccessRate(tbSuccessPercentage.Value * 25), _
                                           clsDbqQuote.ParamQuoteActConversionDate(DBNullToNothing(cboActConversionDate.Value)), _
                                           clsDbqQuote.ParamqQuoteCustomerCompanyCompanyID(CLng(cboCustomer.Value)), _
                                           clsDbqQuote.ParamqCustomerContactContactID(CLng(cboCustomerFirstName.Value)), _
                                           clsDbqQuote.ParamTradingNameID(CLng(cboTradingName.Value)), _
                                           clsDbqQuote.ParamqEmployeeContactContactID(CLng(cboEmployeeFirstName.Value)), _
                                           clsDbqQuote.ParamQuoteFreight(CDec(txtFreight.Value)), _
                                           clsDbqQuote.ParamQuoteProfIndemnity(txtProfIndemnity.Text), _
                                           clsDbqQuote.ParamQuoteDescription(txtQuoteDescription.Text), _
                                           clsDbqQuote.ParamQuoteCurrencyVariation(txtCurrencyVariation.Text), _
                                           clsDbqQuote.ParamPaymentID(CLng(cboPayment.Value)), _
                                           clsDbqQuote.ParamStageID(CLng(cboStage.Value)), _
                                           clsDbqQuote.ParamQuoteGST(ObjectToDataNullable(Of Decimal)(txtGST.Value)), _
                                           clsDbqQuote.ParamReferralID(CLng(cboReferral.Value)), _
                                           clsDbqQuote.ParamQuoteLostTo(txtLostTo.Text), _
                                           clsDbqQuote.ParamQuoteIsVerbal(chkQuoteIsVerbal.Checked), _
                                           clsDbqQuote.ParamQuoteHeader(tecHeader.Html))

                        sStatus.ShowSuccess("Quote updated")
                    Catch ex As Exception
                        sStatus.ShowError("Quote update failed")
                    End Try

                    DisplaySectionCount()
                    RecalculateSectionTotal()
                Catch ex As Exception
                    sStatus.ShowError("Quote update failed: " + ex.Message)
                End Try


            End If

            ' Set on every path that passes validation, even when the update inside failed.
            m_blnDataChanged = True

            Return True
        End If

        Return False

    End Function

    Private Function DisplaySectionCount()
        Dim lngSessionID As Long
        Try
            Dim blnHasSection As Boolean = False
            ' For example, index 1 in a list of three shows "Section 2 of 3". The index must be
            ' inside the list's range, or Item raises an exception, which goes to
            ' ExceptionHandler.
            If m_lstSectionIDList.Count > 0 Then
                lblSectionStatus.Text = "Section " + (m_intCurrentSectionIndex + 1).ToString + " of " + m_lstSectionIDList.Count.ToString
                m_lngQuoteSessionID = m_lstSectionIDList.Item(m_intCurrentSectionIndex)
                blnHasSection = True

            Else
                lblSectionStatus.Text = "No sections"
                ' -1 marks "no section". DisplayRightMenu tests this value before selecting the
                ' Items or Followup group.
                m_lngQuoteSessionID = -1
                blnHasSection = False
            End If
            btnEditSection.Enabled = blnHasSection
            btnDeleteSection.Enabled = blnHasSection
            ' The Items and Followup groups are only visible while the quote has at least one
            ' section.
            uebQuote.Groups("Items").Visible = blnHasSection
            uebQuote.Groups("Followup").Visible = blnHasSection
        Catch ex As System.Exception
            ExceptionHandler(ex)
        End Try
        Return lngSessionID
    End Function

    Private Sub LoadSectionIDList()
        ' Only a saved quote has sections to load. For an unsaved quote the list and the current
        ' index are left untouched.
        If m_lngQuoteID <> -1 Then
            Dim dsQuote As DataSet = clsDbqQuoteSection.GetQuoteSessionByQuoteID(m_lngQuoteID)
            ' The list is cleared before it is refilled so that section IDs are not duplicated on
            ' reload. The order follows the rows the query returns, and that order is what the
            ' section index walks through.
            m_lstSectionIDList.Clear()
            For Each drQ As DataRow In dsQuote.Tables(0).Rows
                m_lstSectionIDList.Add(drQ("QuoteSectionID"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Use to: | Clear the error in the error provider
    '''         | Set the icon aligment
    ''' </summary>
    ''' <param name="cControl">The control to process</param>
    ''' <param name="strError">
    ''' No value - clears the error 
    ''' Has a value - displays the error in the icon
    ''' </param>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        ' The icon alignment is set on every call. SetError with Nothing or an empty string
        ' removes the icon.
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

    Private Sub SetEmployeeComboValue()
        ' Get the contact ID of the current user
        Dim dsUserContact As DataSet = clsDbqUserContact.GetDataSet(clsDbqUserContact.ParamUserID(m_lngUserID))

        ' if found the user then set the combo
        If dsUserContact IsNot Nothing AndAlso dsUserContact.Tables(0).Rows.Count > 0 Then
            ' Defaults the employee to the logged-in user's contact. PopulateComboBoxes calls this
            ' after PopulateEmployeeFirstName, so the combo is already bound when the value is
            ' set.
            cboEmployeeFirstName.Value = dsUserContact.Tables(0).Rows(0)("ContactID")
        End If

    End Sub

    ''' <summary>
    ''' Loads all quote items belonging to the currently selected section.
    ''' </summary>
    Private Sub PopulateItemsDisplay()
        Dim dblSubTotal As Double = 0
        If m_lstSectionIDList.Count > 0 Then
            Dim lngSectionID As Long = m_lstSectionIDList.Item(m_intCurrentSectionIndex)
            Dim dsQuoteItems As DataSet = clsDatabaseFunctions.QuoteItemGetDatasetBySectionID(lngSectionID)
            ' Tax Amount is added to the fetched table only for display and is not saved.
            dsQuoteItems.Tables(0).Columns.Add("Tax Amount", GetType(Decimal))
            For Each drQuoteItems As DataRow In dsQuoteItems.Tables(0).Rows
                dblSubTotal += drQuoteItems.Item("QuoteItemTotalPrice")
                ' Per-line tax is unit price times the percentage over 100 times the quantity. For
                ' example, price 20, quantity 3 and 10 percent give 6.
                drQuoteItems.Item("Tax Amount") = drQuoteItems.Item("QuoteItemPrice") * m_dblTaxPercentage / 100 * drQuoteItems.Item("QuoteItemQty")
            Next
            uspItems.Populate(dsQuoteItems)

            ' The following is to show the default section in the quote item tab
            Dim dsQuoteSection As DataSet = clsDatabaseFunctions.QuoteSectionGetDatasetBySectionID(lngSectionID)
            ' The current section's code, description and hide-price flag are loaded into the edit
            ' fields so that SaveQuote and RecalculateSectionTotal work on them.
            txtSectionCode.Text = dsQuoteSection.Tables(0).Rows(0).Item("QuoteSectionCode")
            txtSectionDesc.Text = dsQuoteSection.Tables(0).Rows(0).Item("QuoteSectionDesc")
            chkHideQuoteItemPrice.Checked = dsQuoteSection.Tables(0).Rows(0).Item("HideQuoteItemPrice")
            btnEditSection.Enabled = True
            btnDeleteSection.Enabled = True
        Else
            ' There is no section so clear all the fields
            Dim dsQuoteItem As New DataSet
            ' Builds an empty table with the item column names so that the items grid is cleared
            ' without querying the database.
            Dim dtQuoteItems As DataTable = dsQuoteItem.Tables.Add


            dtQuoteItems.Columns.Add("QuoteItemID", GetType(Long))
            dtQuoteItems.Columns.Add("ItemCode", GetType(String))
            dtQuoteItems.Columns.Add("QuoteItemQty", GetType(Integer))
            dtQuoteItems.Columns.Add("QuoteItemDescription", GetType(String))
            dtQuoteItems.Columns.Add("QuoteItemPrice", GetType(Decimal))
            dtQuoteItems.Columns.Add("QuoteItemTotalPrice", GetType(Decimal))
            dtQuoteItems.Columns.Add("ItemID", GetType(Long))
            dtQuoteItems.Columns.Add("QuoteID", GetType(Long))
            dtQuoteItems.Columns.Add("QuoteSectionID", GetType(Long))
            dtQuoteItems.Columns.Add("LeadTimeDescription", GetType(String))
            dtQuoteItems.Columns.Add("WarrantyDescription", GetType(String))
            dtQuoteItems.Columns.Add("LeadTimeID", GetType(Long))
            uspItems.Populate(dsQuoteItem)
            ' The index goes back to 0 so that a section added later becomes the current one.
            m_intCurrentSectionIndex = 0
            txtSectionCode.Text = ""
            txtSectionDesc.Text = ""
            btnEditSection.Enabled = False
            btnDeleteSection.Enabled = False
        End If

        ' This subtotal is only shown. RecalculateSectionTotal is the method that also writes it
        ' to the section row.
        lblSubTotal.Text = dblSubTotal.ToString("N2")
    End Sub

    Private Sub PopulateFollowupGrid(ByVal lngQuoteID As Long)
        uspFollowup.Populate(clsDatabaseFunctions.QuoteFollowupGetDatasetByQuoteID(lngQuoteID))

    End Sub

    Private Sub dgFollowup_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgFollowup.InitializeLayout
        dgFollowup.DisplayLayout.BorderStyle = CType(11, Infragistics.Win.UIElementBorderStyle)
        ' The column keys must match the follow-up dataset's column names, or the lookup raises an
        ' exception.
        dgFollowup.DisplayLayout.Bands(0).Columns("QuoteFollowupID").Hidden = True
        dgFollowup.DisplayLayout.Bands(0).Columns("QuoteID").Hidden = True
        dgFollowup.DisplayLayout.Bands(0).Columns("QuoteFollowupDate").Header.Caption = "Date"
        dgFollowup.DisplayLayout.Bands(0).Columns("QuoteFollowupTime").Header.Caption = "Time"
        dgFollowup.DisplayLayout.Bands(0).Columns("QuoteFollowupNote").Header.Caption = "Note"
        dgFollowup.DisplayLayout.Bands(0).Columns("QuoteFollowupPerson").Header.Caption = "Username"
    End Sub

    Private Sub PopulateRevisionGrid(ByVal strQuoteNo As String)
        ' Loads every revision that shares this quote number, which is the list the revision
        ' buttons act on.
        uspRevision.Populate(clsDbqQuote.GetQuoteRevisions(strQuoteNo))
    End Sub


    Private Sub dgRevision_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgRevision.InitializeLayout

        With dgRevision.DisplayLayout.Bands(0)
            ' Only the ID is hidden. The grid's selected ID is still read through
            ' uspRevision.SelectedID.
            .Columns("QuoteID").Hidden = True
            .Columns("QuoteDateTime").Header.Caption = "Date"
            .Columns("RevisionIsActive").Header.Caption = "Current Active Quote"
            .Columns("QuoteTotalValue").Header.Caption = "Value"
            .Columns("QuoteTotalValue").Format = "c"

        End With

    End Sub

    Private Sub btnUseThisRevision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUseThisRevision.Click
        If dgRevision.ActiveRow IsNot Nothing Then

            If MessageBox.Show("Are you sure you want to use this revision?", _
                                    "Confirmation", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                ' The current ID is kept so it can be restored if the switch fails.
                Dim lngPreviousQuoteID As Long = m_lngQuoteID
                m_lngQuoteID = uspRevision.SelectedID

                m_blnCopyQuote = False
                m_blnCopyQuoteWithItems = False

                Using objConnection As New SqlConnection(g_strConnectionString)

                    Dim objTxn As SqlTransaction

                    Try

                        objConnection.Open()

                        ' Deactivating all revisions and activating the chosen one run in one
                        ' transaction. A failure rolls back both, so the quote number is never
                        ' left with no active revision or two of them.
                        objTxn = objConnection.BeginTransaction("Load Quote Revision")
                        If m_lngQuoteID <> -1 Then
                            ' Revisions are found by the quote number currently on the form, which
                            ' is the number the revision grid was loaded with.
                            clsDbqQuote.DeactivateAllRevisions(objConnection, objTxn, txtQuoteNo.Text)
                        End If
                        clsDbqQuote.Update(objConnection, objTxn, m_lngQuoteID, _
                                                  clsDbqQuote.ParamRevisionIsActive(True))
                        objTxn.Commit()

                    Catch ex As Exception

                        Try
                            ' objTxn is still Nothing if Open or BeginTransaction threw, so
                            ' Rollback can throw too. The empty inner handler absorbs that, and
                            ' only the original error is reported.
                            objTxn.Rollback()
                        Catch exRollback As Exception
                        End Try
                        ' Restores the earlier ID so the form keeps showing the quote it had
                        ' before the failed switch.
                        m_lngQuoteID = lngPreviousQuoteID
                        MessageBox.Show("Revision could not be loaded: " + ex.Message, "Error")
                        Exit Sub
                    End Try

                End Using

                ' The index is reset before reloading because the chosen revision may have fewer
                ' sections than the one that was shown.
                m_intCurrentSectionIndex = 0
                PopulateForm()
                MessageBox.Show("Revision has been loaded successfully!", "Information")
            End If



        End If
    End Sub


    Private Sub btnPreviewRevision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewRevision.Click
        If dgRevision.ActiveRow IsNot Nothing Then
            ' Shows the report for the selected revision modally. Using disposes the viewer once
            ' the dialog closes.
            Using frmRevisionPreview As New frmReportViewer(uspRevision.SelectedID, g_strQuoteReportFileName)
                frmRevisionPreview.ShowDialog()
            End Using
        End If
    End Sub


    Private Sub btnDeleteRevision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteRevision.Click
        If dgRevision.ActiveRow IsNot Nothing Then

            If MessageBox.Show("Are you sure you want to delete this revision?", _
                                    "Confirmation", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                ' The revision is only flagged inactive and not removed, then the form reloads to
                ' refresh the grid.
                clsDbqQuote.Update(uspRevision.SelectedID, clsDbqQuote.ParamQuoteIsActive(False))
                PopulateForm()

            End If

        End If
    End Sub


#Region " Populating Combos "

    Private Sub PopulateComboBoxes()
        ' The order matters: the employee list must be bound before SetEmployeeComboValue sets its
        ' default, and the trading names depend on the company ID from LoadConfiguration.
        PopulateTradingName()
        PopulateEmployeeFirstName()
        SetEmployeeComboValue()
        PopulateCustomer()
        PopulateStage()
        PopulatePayment()
        PopulateReferral()
    End Sub

    Private Sub PopulateTradingName()
        ' Only trading names of the logged-in user's company are offered.
        Dim dsTradingNames As DataSet = clsDbqTradingNames.GetDataSet(clsDbqTradingNames.ParamCompanyID(m_lngUserCompanyID))


        cboTradingName.DataSource = dsTradingNames
        cboTradingName.ValueMember = "TradingNameID"
        cboTradingName.DisplayMember = "TradingNameDescription"
        cboTradingName.DataBind()


        ' The first column of the first row becomes the default. With no rows the combo stays
        ' empty, and GenerateQuoteNo then returns an empty string.
        If dsTradingNames.Tables(0).Rows.Count > 0 Then
            cboTradingName.Value = dsTradingNames.Tables(0).Rows(0)(0)
        End If


    End Sub

    ''' <summary>
    ''' Creates the column that drives the checking process
    ''' </summary>
    ''' <param name="objUltraCombo">The control that has a column added to it</param>
    Private Sub AddCheckedColumn(ByVal objUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo)
        ' add the boolean 
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = objUltraCombo.DisplayLayout.Bands(0).Columns.Add()
        ' set the column key
        col.Key = "Selected"
        ' don't display a caption
        col.Header.Caption = String.Empty
        ' indicate that a checkbox should display in the column header
        col.Header.CheckBoxVisibility = CType(2, Infragistics.Win.UltraWinGrid.HeaderCheckBoxVisibility)
        ' indicate that the column is of type Boolean
        col.DataType = GetType(Boolean)
        ' position this column first
        col.Header.VisiblePosition = 0
        ' set the column that provides the check state
        objUltraCombo.CheckedListSettings.CheckStateMember = "Selected"
        ' required as we show selection in text when dropdown is closed
        objUltraCombo.CheckedListSettings.EditorValueSource = CType(1, Infragistics.Win.EditorWithComboValueSource)
        ' show the selected items in the text portion of the combo
        objUltraCombo.CheckedListSettings.ListSeparator = " / "
        ' The Selected column is unbound and exists only on the combo's layout, so the check state
        ' lives in the control and not in the bound data.
        objUltraCombo.CheckedListSettings.ItemCheckArea = CType(1, Infragistics.Win.ItemCheckArea)


    End Sub

#End Region

End Class
