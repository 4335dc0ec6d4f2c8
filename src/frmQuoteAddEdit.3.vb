' Backs the quote add/edit form: it fills the lookup combos, reacts to combo, button and grid
' events, loads a stored quote into the controls, saves a copy as a new revision and checks the
' required fields before saving. m_lngQuoteID is the shared key; -1 means no stored quote yet, so
' refreshes that depend on a saved quote are skipped. PopulateForm reads a quote into the
' controls. CopyThisQuoteToNewQuote then inserts a new quote row and moves m_lngQuoteID to it.
' When items are included, CopyItemsSectionsToThisQuote rebuilds m_lstSectionIDList from the old
' section IDs. Child dialogs receive their record IDs through ApplicationVariables fields set just
' before they are shown.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinSchedule

Partial Public Class frmQuoteAddEdit
    Inherits System.Windows.Forms.Form

#Region "Private Subs and Functions"

#Region "Data Population"

    ''' <summary>
    ''' Lists the contacts of the user's own company (m_lngUserCompanyID) as employees and
    ''' preselects m_lngUserContactID.
    ''' </summary>
    Private Sub PopulateEmployeeFirstName()
        'cbo employee first name INVENTORY
        Dim dstEmployee As DataSet = clsDbxContacts.GetDataSet(clsDbxContacts.ParamCompanyID(m_lngUserCompanyID))
        ' When the company has no contacts the combo is not rebound and keeps whatever list it
        ' already had.
        If dstEmployee.Tables(0).Rows.Count > 0 Then
            cboEmployeeFirstName.DataSource = dstEmployee
            cboEmployeeFirstName.ValueMember = "ContactID"
            cboEmployeeFirstName.DisplayMember = "ContactFirstName"
            cboEmployeeFirstName.DataBind()
            cboEmployeeFirstName.Value = m_lngUserContactID
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the customer list from scratch with no row selected, so it can be called again to
    ''' pick up companies added elsewhere.
    ''' </summary>
    Private Sub PopulateCustomer()
        Dim dst As DataSet
        dst = clsDatabaseFunctions.CompanyGetDataset("", "", "Customer", True, True)
        cboCustomer.DataSource = dst
        cboCustomer.ValueMember = "CompanyID"
        cboCustomer.DisplayMember = "CompanyName"
        cboCustomer.DataBind()
    End Sub

    ''' <summary>
    ''' A company ID of 0 means no customer is chosen. Instead of unbinding the combo, the rows of
    ''' the contact table already bound to it are cleared, so the combo keeps its columns but shows
    ''' no contacts.
    ''' </summary>
    Private Sub PopulateCustomerFirstName(intCompanyID As Integer)
        If intCompanyID <> 0 Then
            Dim dtbContacts As clsDbxContacts.clsDtxContacts = clsDbxContacts.GetDataTable(clsDbxContacts.ParamCompanyID(intCompanyID))
            cboCustomerFirstName.DataSource = dtbContacts
            cboCustomerFirstName.ValueMember = "ContactID"
            cboCustomerFirstName.DisplayMember = "ContactFirstName"
            cboCustomerFirstName.DataBind()
        Else
            If cboCustomerFirstName.DataSource IsNot Nothing Then
                CType(cboCustomerFirstName.DataSource, clsDbxContacts.clsDtxContacts).Rows.Clear()
            End If
        End If
        ' Cleared in both branches so that a contact chosen for the previous customer never stays
        ' visible after the customer changes.
        cboCustomerFirstName.Text = ""
    End Sub

    ''' <summary>
    ''' Whenever the stage list is non-empty, the stage with ID 1 is preselected.
    ''' </summary>
    Private Sub PopulateStage()
        'cbo cboStage
        Dim dst As DataSet = clsDatabaseFunctions.StageGetDataset("")
        cboStage.DataSource = dst
        cboStage.ValueMember = "StageID"
        cboStage.DisplayMember = "StageDescription"
        cboStage.DataBind()
        If dst.Tables(0).Rows.Count > 0 Then
            cboStage.Value = 1
        End If
    End Sub

    ''' <summary>
    ''' Only active payment terms, sorted by description, so the preselected first row is the
    ''' alphabetically first active term.
    ''' </summary>
    Private Sub PopulatePayment()
        'cbo Payment
        Dim dst As clsDsqPayment = clsDbqPayment.GetDataSetSort("PaymentDescription", clsDbqPayment.ParamPaymentIsActive(True))
        cboPayment.DataSource = dst
        cboPayment.ValueMember = "PaymentID"
        cboPayment.DisplayMember = "PaymentDescription"
        cboPayment.DataBind()
        If dst.qPayment.Rows.Count > 0 Then
            cboPayment.Value = CType(dst.qPayment.Rows(0), clsDbqPayment.clsDrqPayment).PaymentID
        End If
    End Sub

    ''' <summary>
    ''' Only active referral types; the first row returned is preselected.
    ''' </summary>
    Private Sub PopulateReferral()
        'cbo Referral
        Dim dst As clsDsqReferral = clsDbqReferral.GetDataSet(clsDbqReferral.ParamReferralIsActive(True))
        cboReferral.DataSource = dst
        cboReferral.ValueMember = "ReferralID"
        cboReferral.DisplayMember = "ReferralDescription"
        cboReferral.DataBind()
        If dst.qReferral.Rows.Count > 0 Then
            cboReferral.Value = CType(dst.qReferral.Rows(0), clsDbqReferral.clsDrqReferral).ReferralID
        End If
    End Sub

#End Region

#End Region

#Region "Event Handlers Form"

#Region "Load Add Buttons"

    ''' <summary>
    ''' The current payment ID reaches the edit dialog only through the global field. After the
    ''' dialog closes the list is reloaded, and that reload moves the selection back to the first
    ''' active payment term.
    ''' </summary>
    Private Sub btnPayment_Click(sender As Object, e As EventArgs) Handles btnPayment.Click
        ApplicationVariables.g_lngPaymentID = cboPayment.Value
        Dim frmPayment As New frmPaymentAddEdit
        frmPayment.ShowDialog()
        PopulatePayment()
    End Sub

    ''' <summary>
    ''' Same pattern as the payment button; the reload afterwards selects stage ID 1 again.
    ''' </summary>
    Private Sub btnStage_Click(sender As Object, e As EventArgs) Handles btnStage.Click
        ApplicationVariables.g_lngStageID = cboStage.Value
        Dim frmStage As New frmStageAddEdit
        frmStage.ShowDialog()
        PopulateStage()
    End Sub

    ''' <summary>
    ''' Same pattern as the payment button; the reload afterwards selects the first active referral
    ''' again.
    ''' </summary>
    Private Sub btnReferral_Click(sender As Object, e As EventArgs) Handles btnReferral.Click
        ApplicationVariables.g_lngReferralID = cboReferral.Value
        Dim frmReferral As New frmReferralAddEdit
        frmReferral.ShowDialog()
        PopulateReferral()
    End Sub

    ''' <summary>
    ''' Opens the company list in select mode on the current customer. Only an OK result reloads the
    ''' customers, so a newly added company is present, and selects the returned CompanyID.
    ''' </summary>
    Private Sub btnCustomer_Click(sender As Object, e As EventArgs) Handles btnCustomer.Click
        Using frmCompany As New frmCompanyView(CLng(cboCustomer.Value), "Customer", FormMode.Select)
            If frmCompany.ShowDialog = Windows.Forms.DialogResult.OK Then
                PopulateCustomer()
                cboCustomer.Value = frmCompany.CompanyID
            End If
        End Using
        ' Runs whether the dialog was accepted or cancelled, so the contact list is rebuilt and
        ' the chosen contact cleared whenever a customer row is selected.
        If cboCustomer.SelectedRow IsNot Nothing Then
            PopulateCustomerFirstName(CInt(CLng(cboCustomer.Value)))
        End If
    End Sub

#End Region

#Region "Select Row Changed"

    ''' <summary>
    ''' Changing or clearing the customer reloads or empties the contact combo, and this discards
    ''' the previously chosen contact.
    ''' </summary>
    Private Sub cboCustomer_RowSelected(sender As Object, e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCustomer.RowSelected
        sStatus.Clear()
        'When customer changed refresh contact
        If cboCustomer.SelectedRow IsNot Nothing Then
            PopulateCustomerFirstName(CInt(CLng(cboCustomer.Value)))
        Else
            PopulateCustomerFirstName(0)
        End If
    End Sub

    ''' <summary>
    ''' Fetches the chosen contact's full row by ID to fill the last name, phone, fax and email
    ''' boxes; with no contact selected all four are blanked.
    ''' </summary>
    Private Sub cboCustomerFirstName_RowSelected(sender As Object, e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCustomerFirstName.RowSelected
        Dim drxContact As clsDbxContacts.clsDrxContacts
        sStatus.Clear()
        If cboCustomerFirstName.SelectedRow IsNot Nothing Then
            drxContact = clsDbxContacts.GetDataRow(CLng(cboCustomerFirstName.Value))
            txtCustomerLastName.Text = drxContact.ContactLastName
            txtPhone.Text = drxContact.ContactPhone1
            txtFax.Text = drxContact.ContactFax
            txtEmail.Text = drxContact.ContactEmail
        Else
            txtCustomerLastName.Text = String.Empty
            txtPhone.Text = String.Empty
            txtFax.Text = String.Empty
            txtEmail.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Choosing an employee also regenerates the quote number.
    ''' </summary>
    Private Sub cboEmployeeFirstName_RowSelected(sender As Object, e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEmployeeFirstName.RowSelected
        Dim drxContact As clsDbxContacts.clsDrxContacts
        sStatus.Clear()
        If cboEmployeeFirstName.SelectedRow IsNot Nothing Then
            drxContact = clsDbxContacts.GetDataRow(CLng(cboEmployeeFirstName.Value))
            txtEmployeeLastName.Text = drxContact.ContactLastName
            txtQuoteNo.Text = GenerateQuoteNo()
        Else
            txtEmployeeLastName.Text = String.Empty
        End If
    End Sub

#End Region

#Region "Other"

    ''' <summary>
    ''' The quote number is regenerated whenever the trading name text changes, just as it is when
    ''' an employee is chosen.
    ''' </summary>
    Private Sub cboTradingName_TextChanged(sender As Object, e As EventArgs) Handles cboTradingName.TextChanged
        txtQuoteNo.Text = GenerateQuoteNo()
    End Sub

    ''' <summary>
    ''' A double-click with no active row does nothing. A row whose first cell is empty only shows a
    ''' status error.
    ''' </summary>
    Private Sub dgItems_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgItems.MouseDoubleClick
        If dgItems.ActiveRow IsNot Nothing Then
            If dgItems.ActiveRow.Cells(0).Value IsNot Nothing Then
                ' The first cell holds the item ID. It is stored globally and also passed to the
                ' dialog through the QuoteItemID column.
                ApplicationVariables.g_lngQuoteItemID = dgItems.ActiveRow.Cells(0).Value
                Using frmInven As New frmQuoteItemEdit(CLng(dgItems.ActiveRow.Cells("QuoteItemID").Value), FormMode.Edit, -1, -1)
                    frmInven.ShowDialog()
                End Using
                ' Items, section totals and the quote total are refreshed only for a saved quote,
                ' and in that order, so the totals are worked out from the reloaded items.
                If m_lngQuoteID <> -1 Then
                    PopulateItemsDisplay()
                    RecalculateSectionTotal()
                    DisplayQuoteTotal()
                End If
            Else
                sStatus.ShowError("No item selected for updating.")
            End If
        End If
    End Sub

    Private Sub dgFollowup_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgFollowup.MouseDoubleClick
        If dgFollowup.ActiveRow IsNot Nothing Then
            If dgFollowup.ActiveRow.Cells(0).Value IsNot Nothing Then
                ' The follow-up dialog receives its record ID only through this global field, so
                ' it must be set before the dialog is created.
                ApplicationVariables.g_lngQuoteFollowupID = dgFollowup.ActiveRow.Cells(0).Value
                Dim quoutAdd As New frmQuoteFollowupEdit
                quoutAdd.ShowDialog()
                If m_lngQuoteID <> -1 Then
                    PopulateFollowupGrid(m_lngQuoteID)
                End If
            Else
                sStatus.ShowError("No item selected for updating.")
            End If
        End If
    End Sub

    Private Sub tabQuote_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabQuote.SelectedTabChanged
        DisplayRightMenu()
    End Sub

    ''' <summary>
    ''' Maps a list-bar group caption to a tab: "Items" selects the first tab and "Followup" the
    ''' second. Any other caption is ignored.
    ''' </summary>
    Private Sub lstbarAction_GroupSelected(sender As Object, e As Infragistics.Win.UltraWinListBar.GroupEventArgs)
        Select Case e.Group.Text
            Case "Items"
                tabQuote.Tabs(0).Selected = True
            Case "Followup"
                tabQuote.Tabs(1).Selected = True
        End Select
    End Sub

    Private Sub uebQuote_GroupClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles uebQuote.GroupClick

    End Sub

#End Region

#End Region

#Region "Private Subs and Functions"

    ''' <summary>
    ''' A quote ID of -1 means a new quote, so defaults are taken from configuration. Otherwise the
    ''' first row returned for the ID fills the controls. Copy modes give the quote a fresh number
    ''' and today's date.
    ''' </summary>
    Private Sub PopulateForm()
        Try
            If m_lngQuoteID = -1 Then
                'Default values
                txtQuoteNo.Text = GenerateQuoteNo()
                ' Freight is converted to Double and rounded to two places, so a configured value
                ' of 12.3456 shows as 12.35.
                txtFreight.Text = CStr(Math.Round(CDbl(clsDatabaseFunctions.ConfigurationGetValue("Freight")), 2))
                txtCurrencyVariation.Text = clsDatabaseFunctions.ConfigurationGetValue("Currency Variation")
                txtProfIndemnity.Text = clsDatabaseFunctions.ConfigurationGetValue("Professional Indemnity")
                ' DBNull leaves both conversion date pickers empty.
                cboEstConversionDate.Value = DBNull.Value
                cboActConversionDate.Value = DBNull.Value
                DisplaySectionCount()
            Else
                Dim dtr As DataRow
                dtr = clsDbqQuote.GetQuoteByQuoteID(m_lngQuoteID).Tables(0).Rows(0)
                cboTradingName.Value = dtr("TradingNameID")
                ' Trading name and employee are set before the stored quote number is written. If
                ' these assignments regenerate the number through their events, the stored number
                ' written afterwards wins.
                cboEmployeeFirstName.Value = dtr("qEmployeeContactContactID")
                If m_blnCopyQuote Or m_blnCopyQuoteWithItems Then
                    txtQuoteNo.Text = GenerateQuoteNo()
                    cboQuoteDate.Value = Now.Date
                Else
                    txtQuoteNo.Text = CStr(dtr("QuoteNo"))
                    cboQuoteDate.Value = CDate(dtr("QuoteDateTime")).Date
                End If
                cboCustomer.Value = dtr("qQuoteCustomerCompanyCompanyID")
                cboCustomerFirstName.Value = dtr("qCustomerContactContactID")
                DisplayQuoteTotal()
                txtQuoteDescription.Text = CStr(dtr("QuoteDescription"))
                cboEstConversionDate.Value = dtr("QuoteEstConversionDate")
                ' The stored success rate is a percentage and the track bar works in steps of 25.
                ' For example, 75 maps to 3, and 60 maps to 2 because CInt rounds 2.4 down. Saving
                ' multiplies the step by 25, so 60 would be written back as 50.
                tbSuccessPercentage.Value = CInt(dtr("QuoteEstSuccessRate") / 25)

                cboActConversionDate.Value = dtr("QuoteActConversionDate")
                Me.txtFreight.Text = Math.Round(dtr("QuoteFreight"), 2)
                cboStage.Value = dtr("StageID")
                cboPayment.Value = dtr("PaymentID")
                cboReferral.Value = dtr("ReferralID")
                ' Currency variation and professional indemnity are always reloaded from
                ' configuration rather than from the stored quote.
                txtCurrencyVariation.Text = clsDatabaseFunctions.ConfigurationGetValue("Currency Variation")
                txtLostTo.Text = dtr("QuoteLostTo")
                txtProfIndemnity.Text = clsDatabaseFunctions.ConfigurationGetValue("Professional Indemnity")
                chkQuoteIsVerbal.Checked = dtr("QuoteIsVerbal")
                If Not dtr.IsNull("QuoteHeader") Then
                    tecHeader.Html = dtr("QuoteHeader")
                End If
                ' A plain copy does not load the section list, so the list stays empty. Editing
                ' and copy-with-items load it, and CopyThisQuoteToNewQuote uses it to copy the
                ' sections.
                If Not m_blnCopyQuote Then
                    LoadSectionIDList()
                End If
                DisplaySectionCount()
                PopulateItemsDisplay()
                ' Follow-ups and revisions belong to the source quote, so they are shown only when
                ' it is not being copied.
                If m_blnCopyQuote = False And m_blnCopyQuoteWithItems = False Then
                    PopulateFollowupGrid(m_lngQuoteID)
                    PopulateRevisionGrid(txtQuoteNo.Text)
                End If
                ' Used when copying quotes and items
                m_lngParentQuoteID = clsGeneralMethods.ConvertToLong(dtr("ParentID") & "")
                m_intRevisionNo = clsGeneralMethods.ConvertToInteger(dtr("RevisionNo") & "")
                txtRevision.Text = m_intRevisionNo.ToString
                dtr = Nothing
            End If
        Catch ex As Exception
            ' Any failure, including a quote ID with no row, is passed to ExceptionHandler and
            ' leaves the controls partly filled.
            ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A list of Section IDs to copy the items from when copying a quote
    ''' </summary>
    Private Sub CopyItemsSectionsToThisQuote(lstSectionIDList As List(Of Long))
        Dim lngCurrentSectionID As Long
        Dim lngNewSectionID As Long
        Dim drrSection As clsDbqQuoteSection.clsDrqQuoteSection
        Dim dtbItem As clsDbqQuoteItem.clsDtqQuoteItem
        Dim drwItem As clsDbqQuoteItem.clsDrqQuoteItem

        ' Each source section is copied onto the quote now held in m_lngQuoteID. The copy gets a
        ' newly generated section code, and its hide-price flag comes from the checkbox rather
        ' than the source. Section IDs with no row are skipped.
        For Each lngCurrentSectionID In lstSectionIDList
            drrSection = clsDbqQuoteSection.GetDataRow(lngCurrentSectionID)
            If drrSection IsNot Nothing Then
                lngNewSectionID = clsDbqQuoteSection.Insert(
                    m_lngQuoteID,
                    drrSection.QuoteSectionDesc,
                    drrSection.QuoteSectionSubTotal,
                    GenerateSectionCode,
                    chkHideQuoteItemPrice.Checked)

                ' New section IDs are appended, so the caller must clear the member list first;
                ' CopyThisQuoteToNewQuote does so.
                m_lstSectionIDList.Add(lngNewSectionID)
                ' copy the items for this section
                dtbItem = clsDbqQuoteItem.GetDataTable(clsDbqQuoteItem.ParamQuoteSectionID(lngCurrentSectionID))
                ' Items are re-inserted under the new quote and section. A null lead time becomes
                ' 0 and null notes stay Nothing.
                For Each drwItem In dtbItem.Rows
                    clsDbqQuoteItem.Insert(
                 drwItem.QuoteItemDescription,
                 drwItem.QuoteItemPrice,
                 drwItem.QuoteItemQty,
                 drwItem.ItemID,
                 m_lngQuoteID,
                 lngNewSectionID,
                 If(drwItem.IsqLeadLeadTimeIDNull, 0, drwItem.qLeadLeadTimeID),
                 If(drwItem.IsNotesNull, Nothing, drwItem.Notes))
                Next

            End If
        Next
        ' Display restarts at the first section of the copied set.
        m_intCurrentSectionIndex = 0
    End Sub

    ''' <summary>
    ''' If the form is being used to copy a previous quote then make changes to this quote
    ''' Returns False when the new quote could not be saved; the form then stays on the source quote.
    ''' </summary>
    Private Function CopyThisQuoteToNewQuote(blnIncludeItems As Boolean) As Boolean
        Dim intNewRevisionNo As Long
        Dim lngCurrentQuoteID As Long
        Dim arrSectionID As List(Of Long) = New List(Of Long)

        ' The new revision is one more than the highest revision stored for the number in
        ' txtQuoteNo; if revisions 0 and 1 exist, the copy becomes revision 2.
        intNewRevisionNo = clsDbqQuote.GetMaxRevisionNo(txtQuoteNo.Text)
        intNewRevisionNo += 1
        ' revision numbers start at 0 
        lngCurrentQuoteID = m_lngQuoteID
        ' A quote with no parent (-1) becomes the parent of its copies.
        If m_lngParentQuoteID = -1 Then
            ' An existing parent is kept, so repeated copies all point to the same root quote
            ' rather than forming a chain.
            m_lngParentQuoteID = m_lngQuoteID
        End If
        ' must have a parent
        ' Insert new Quote 
        Using cn As New SqlConnection(g_strConnectionString)
            Dim tra As SqlTransaction
            Try
                cn.Open()
                ' Deactivating the old revisions and inserting the new active one share one
                ' transaction, so either both are committed or neither is.
                tra = cn.BeginTransaction("Insert Quote Revision")
                ' deactivate the current quote they are now a parent revision - so that only one quote is active 
                If lngCurrentQuoteID <> -1 Then
                    clsDbqQuote.DeactivateAllRevisions(cn, tra, txtQuoteNo.Text)
                End If
                ' The new row's ID replaces m_lngQuoteID here, so the section and item copies
                ' below attach to the new quote. Those copies run outside the transaction.
                m_lngQuoteID = clsDbqQuote.Insert(
                            cn,
                            tra,
                            txtQuoteNo.Text,
                            txtQuoteDescription.Text,
                            CDate(cboQuoteDate.Value).Date,
                            True,
                            True,
                            chkQuoteIsVerbal.Checked,
                            ObjectToDataNullable(Of Decimal)(txtGST.Value),
                            ObjectToDataNullable(Of Decimal)(txtFreight.Value),
                            txtProfIndemnity.Text,
                            txtCurrencyVariation.Text,
                            txtLostTo.Text,
                            CLng(cboCustomer.Value),
                            CLng(cboCustomerFirstName.Value),
                            CLng(cboEmployeeFirstName.Value),
                            True,
                            CLng(cboStage.Value),
                            CLng(cboReferral.Value),
                            CLng(cboPayment.Value),
                            CLng(cboTradingName.Value),
                            ObjectToDataNullable(Of Date)(cboEstConversionDate.Value),
                            CShort(tbSuccessPercentage.Value * 25),
                            ObjectToDataNullable(Of Date)(cboActConversionDate.Value),
                            tecHeader.Html,
                            m_lngParentQuoteID,
                            CInt(intNewRevisionNo),
                            True)
                tra.Commit()
            Catch exError As Exception
                ' Rollback errors are swallowed, including the case where Open failed before any
                ' transaction existed, so the original error is the one reported.
                Try
                    tra.Rollback()
                Catch exRollback As Exception
                End Try
                ExceptionHandler(exError)
                Return False
            End Try
        End Using
        If blnIncludeItems Then
            ' Old section IDs are moved into a local list before the member list is cleared,
            ' because the copy appends the new IDs to that member list.
            arrSectionID.AddRange(m_lstSectionIDList)
            m_lstSectionIDList.Clear()
            CopyItemsSectionsToThisQuote(arrSectionID)
            m_intCurrentSectionIndex = 0
            DisplaySectionCount()
            PopulateItemsDisplay()
        Else
            ' Without items, the new quote starts with no sections.
            m_lstSectionIDList.Clear()
        End If
        Return True
    End Function


    ''' <summary>
    ''' Every check runs, rather than stopping at the first failure, so all errors are shown at
    ''' once. Each failing check takes focus, so focus ends on the last failing control in this
    ''' order. Freight is checked last.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim Quantity As Decimal
        ValidateForm = True
        If cboTradingName.ActiveRow Is Nothing Then
            SetClearError(cboTradingName, "Trading name required.")
            cboTradingName.Focus()
            ValidateForm = False
        Else
            SetClearError(cboTradingName, Nothing)
        End If

        If cboEmployeeFirstName.ActiveRow Is Nothing Then
            SetClearError(cboEmployeeFirstName, "Employee required.")
            cboEmployeeFirstName.Focus()
            ValidateForm = False
        Else
            SetClearError(cboEmployeeFirstName, Nothing)
        End If

        If String.IsNullOrEmpty(txtQuoteNo.Text) Then
            SetClearError(txtQuoteNo, "Quote number required.")
            txtQuoteNo.Focus()
            ValidateForm = False
        Else
            SetClearError(txtQuoteNo, Nothing)
        End If

        If cboCustomer.ActiveRow Is Nothing Then
            SetClearError(cboCustomer, "Customer required.")
            cboCustomer.Focus()
            ValidateForm = False
        Else
            SetClearError(cboCustomer, Nothing)
        End If

        If cboCustomerFirstName.ActiveRow Is Nothing Then
            SetClearError(cboCustomerFirstName, "Contact required.")
            cboCustomerFirstName.Focus()
            ValidateForm = False
        Else
            SetClearError(cboCustomerFirstName, Nothing)
        End If

        If String.IsNullOrEmpty(txtQuoteDescription.Text) Then
            SetClearError(txtQuoteDescription, "Quote description required.")
            txtQuoteDescription.Focus()
            ValidateForm = False
        Else
            SetClearError(txtQuoteDescription, Nothing)
        End If

        If cboStage.ActiveRow Is Nothing Then
            SetClearError(cboStage, "Stage required.")
            cboStage.Focus()
            ValidateForm = False
        Else
            SetClearError(cboStage, Nothing)
        End If

        If cboReferral.ActiveRow Is Nothing Then
            SetClearError(cboReferral, "Referral type required.")
            cboReferral.Focus()
            ValidateForm = False
        Else
            SetClearError(cboReferral, Nothing)
        End If

        If cboPayment.ActiveRow Is Nothing Then
            SetClearError(cboPayment, "Payment terms required.")
            cboPayment.Focus()
            ValidateForm = False
        Else
            SetClearError(cboPayment, Nothing)
        End If

        ' Freight must parse as a Decimal under the current culture; blank or non-numeric text
        ' fails. Quantity serves only as the parse target.
        If Not Decimal.TryParse(txtFreight.Text, Quantity) Then
            SetClearError(txtFreight, "Invalid freight cost.")
            txtFreight.Focus()
            ValidateForm = False
        Else
            SetClearError(txtFreight, Nothing)
        End If

    End Function

#End Region

End Class
