' Handles the commands of the quote editing form. A single explorer-bar click handler dispatches
' on group and item captions to save, preview, e-mail, revise and close the quote, and to add,
' edit and delete its items and followups. Items belong to sections. The form keeps an ordered
' list of section IDs plus an index into it, and the section buttons add, delete and step through
' that list, each time refreshing the section counter and the item grid. A quote ID of -1 marks an
' unsaved quote, and together with the copy flags it gates most actions behind a save. Child
' dialogs are shown modally and disposed afterwards, and after an item change the subtotal shown
' on the form is written back to the current section record.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class frmQuoteAddEdit
    Inherits System.Windows.Forms.Form

#Region "Form Variables"

    ''' <summary>
    ''' Stays -1 until the quote exists in the database. Every save-before-acting check below
    ''' compares against -1, and Add Item creates the quote itself while it is still -1.
    ''' </summary>
    Private m_lngQuoteID As Long = -1
    ''' <summary>
    ''' ID of the section that new items are inserted into. It is set when the first section is
    ''' inserted or a section is added, and it is passed to the section edit dialog.
    ''' </summary>
    Private m_lngQuoteSessionID As Long = -1
    ''' <summary>
    ''' Set while the form holds a copy that has not been saved yet. Add Item and Add Section save
    ''' first when it is set, while Preview, Email and the item and followup edit and delete actions
    ''' refuse to run.
    ''' </summary>
    Private m_blnCopyQuote As Boolean = False
    ''' <summary>
    ''' Whether a copy carries the source quote's items. Add Revision sets it and passes it to
    ''' CopyThisQuoteToNewQuote.
    ''' </summary>
    Private m_blnCopyQuoteWithItems As Boolean = False
    ''' <summary>
    ''' Raised at the start of Add Revision and cleared again at its end or when its copy fails.
    ''' </summary>
    Private m_blnCopyQuoteNewRevison As Boolean = False
    Private m_blnOutlookNeedsClose As Boolean = False
    Private m_lngUserID As Long = -1
    Private m_lngUserContactID As Long = -1
    Private m_lngUserCompanyID As Long = -1
    ''' <summary>
    ''' Section IDs in display order. m_intCurrentSectionIndex picks the section whose items are
    ''' shown and whose subtotal is written back after item changes.
    ''' </summary>
    Private m_lstSectionIDList As New List(Of Long)
    ''' <summary>
    ''' The previous and next buttons keep this between 0 and Count - 1. After a section is deleted
    ''' it is pulled back to the new last index when it ran past the end.
    ''' </summary>
    Private m_intCurrentSectionIndex As Integer = 0
    Private m_lngParentQuoteID As Long = -1
    Private m_intRevisionNo As Integer = -1
    ''' <summary>
    ''' Decides the Close result: OK when something changed, Cancel otherwise. Any click in the
    ''' Items group sets it, Close included.
    ''' </summary>
    Private m_blnDataChanged As Boolean = False

#End Region

#Region "Form Constructor"

    ''' <summary>
    ''' Every argument is optional, so with the defaults the form starts with quote ID -1. The two
    ''' copy flags are only stored here and are read by the handlers below.
    ''' </summary>
    Public Sub New(Optional ByVal lngQuoteID As Long = -1, Optional ByVal blnCopyQuote As Boolean = False, Optional ByVal blnCopyQuoteWithItems As Boolean = False)
        InitializeComponent()

        m_lngQuoteID = lngQuoteID
        m_blnCopyQuote = blnCopyQuote
        m_blnCopyQuoteWithItems = blnCopyQuoteWithItems

    End Sub

#End Region

#Region "Ultra Explorer Bar Button Click"

    ''' <summary>
    ''' Dispatches on the group caption and then the item caption, so these strings must match the
    ''' explorer bar texts exactly. An unmatched caption does nothing beyond clearing the status
    ''' line.
    ''' </summary>
    Private Sub uebQuote_ItemClick(ByVal sender As System.Object, ByVal e As ItemEventArgs) Handles uebQuote.ItemClick

        Dim strGroupName As String
        Dim strItemName As String
        Dim lngTempQuoteItemID As Long
        Dim result As DialogResult
        Dim frmTemporaryItemView As frmItemView
        sStatus.Clear()
        strGroupName = e.Item.Group.Text
        Select Case strGroupName
            Case "Quote"
                'Save,Email,Preview
                strItemName = e.Item.Text
                Select Case strItemName
                    Case "Save"
                        ' SaveQuote's Boolean result is not used here, whereas Add Item and Add
                        ' Section stop when it returns False.
                        Call SaveQuote()
                    Case "Preview"
                        ' The constructor stores the source quote's ID in m_lngQuoteID alongside
                        ' the copy flag. Because of that, preview is refused for a pending copy
                        ' even though the ID is not -1.
                        If m_blnCopyQuote Then
                            sStatus.ShowError("Please save quote before previewing.")
                            Exit Sub
                        Else
                            If m_lngQuoteID = -1 Then
                                sStatus.ShowError("Please save quote before previewing.")
                                Exit Sub
                            End If

                            ' Create Preview Form
                            Using frmTemporaryNewQuotePreview As New frmReportViewer(m_lngQuoteID, g_strQuoteReportFileName)

                                ' Show form
                                frmTemporaryNewQuotePreview.ShowDialog()
                            End Using
                        End If
                    Case "Email"
                        If m_blnCopyQuote Then
                            sStatus.ShowError("Please save quote before e-mailing.")
                            Exit Sub
                        Else
                            ' The followup grid is refreshed afterwards whenever the quote has an
                            ' ID, so any followup written during the send appears.
                            If m_lngQuoteID = -1 Then
                                sStatus.ShowError("Please save quote before e-mailing.")
                            Else
                                'Email quote
                                SendQuoteEmail(m_lngQuoteID)
                            End If
                            'Record followup
                            If m_lngQuoteID <> -1 Then
                                PopulateFollowupGrid(m_lngQuoteID)
                            End If
                        End If
                    Case "Close"
                        ' Setting DialogResult on a modally shown form closes it and returns this
                        ' value to the caller.
                        If m_blnDataChanged Then
                            DialogResult = DialogResult.OK
                        Else
                            DialogResult = DialogResult.Cancel
                        End If
                    Case "Add Revision"
                        ' The flags are raised before CopyThisQuoteToNewQuote runs and are lowered
                        ' again on failure and at the end, so they are true only during this
                        ' operation.
                        m_blnCopyQuote = True
                        m_blnCopyQuoteWithItems = True
                        m_blnCopyQuoteNewRevison = True
                        If Not CopyThisQuoteToNewQuote(m_blnCopyQuoteWithItems) Then
                            m_blnCopyQuote = False
                            m_blnCopyQuoteWithItems = False
                            m_blnCopyQuoteNewRevison = False
                            Exit Sub
                        End If

                        ' When the copy carries no items, a new section is inserted from the
                        ' current section fields and subtotal, appended to the list, and the index
                        ' is reset to 0.
                        If Not m_blnCopyQuoteWithItems Then
                            m_lngQuoteSessionID = clsDbqQuoteSection.Insert(m_lngQuoteID, txtSectionDesc.Text, clsGeneralMethods.ConvertToDecimal(lblSubTotal.Text), txtSectionCode.Text, chkHideQuoteItemPrice.Checked)
                            m_lstSectionIDList.Add(m_lngQuoteSessionID)
                            m_intCurrentSectionIndex = 0
                        End If

                        ' Refresh order is the section counter, the section subtotal, the item
                        ' grid, and then the revision grid keyed by the trimmed quote number.
                        DisplaySectionCount()
                        RecalculateSectionTotal()
                        PopulateItemsDisplay()
                        PopulateRevisionGrid(txtQuoteNo.Text.Trim)

                        sStatus.ShowSuccess("New revison has been created saved")
                        m_blnCopyQuote = False
                        m_blnCopyQuoteWithItems = False
                        m_blnCopyQuoteNewRevison = False
                End Select
            Case "Items"
                'Add Item, Edit, Delete
                m_blnDataChanged = True
                strItemName = e.Item.Text
                Select Case strItemName
                    Case "Add Item"
                        ' A pending copy is saved before an item is added, and if that save fails
                        ' nothing is added.
                        If m_blnCopyQuote Or m_blnCopyQuoteWithItems Then
                            If Not SaveQuote() Then
                                Exit Sub
                            End If
                        End If
                        ' An empty customer selection stops the add before any quote or section
                        ' record is created.
                        If cboCustomerFirstName.Value = Nothing Then
                            sStatus.ShowError("Please select a valid customer.")
                            cboCustomerFirstName.Focus()
                            Exit Sub
                        End If

                        If txtSectionDesc.Text.Trim.Length = 0 Then
                            sStatus.ShowError("Please enter a section name.")
                            txtSectionDesc.Focus()
                            Exit Sub
                        End If

                        ' The quote record is created on first use so the new item has a quote to
                        ' belong to.
                        If m_lngQuoteID = -1 Then
                            m_lngQuoteID = CreateQuote(0, 0)
                        End If

                        ' A quote without sections gets one built from the current section fields,
                        ' and it becomes current at index 0.
                        If m_lstSectionIDList.Count = 0 Then
                            m_lngQuoteSessionID = clsDbqQuoteSection.Insert(m_lngQuoteID, txtSectionDesc.Text, clsGeneralMethods.ConvertToDecimal(lblSubTotal.Text), txtSectionCode.Text, chkHideQuoteItemPrice.Checked)
                            m_lstSectionIDList.Add(m_lngQuoteSessionID)
                            m_intCurrentSectionIndex = 0
                            DisplaySectionCount()
                        End If

                        ' Two nested modal dialogs run here: the item picker first, then the quote
                        ' item editor in insert mode bound to the current quote and section. Each
                        ' dialog is disposed in its own Finally.
                        frmTemporaryItemView = New frmItemView(FormMode.Select)
                        Try
                            result = frmTemporaryItemView.ShowDialog()
                            ' The section record is updated with the lblSubTotal value after the
                            ' item editor closes. This happens whenever the picker returned OK,
                            ' even if the item editor itself was cancelled.
                            If result = DialogResult.OK Then
                                Dim frmTemporaryQuoteItemEdit2 As New frmQuoteItemEdit(frmTemporaryItemView.ItemID, FormMode.Insert, m_lngQuoteID, m_lngQuoteSessionID)

                                Try
                                    result = frmTemporaryQuoteItemEdit2.ShowDialog

                                    If result = DialogResult.OK Then
                                        ' The new ID is captured before the grid reload so the new
                                        ' row can be highlighted afterwards.
                                        lngTempQuoteItemID = frmTemporaryQuoteItemEdit2.QuoteItemID

                                        'Populate Items
                                        PopulateItemsDisplay()
                                        'Update subtotal
                                        RecalculateSectionTotal()
                                        DisplayQuoteTotal()
                                        'Highlight item added
                                        uspItems.SelectedID = lngTempQuoteItemID
                                    End If
                                Finally
                                    If Not frmTemporaryQuoteItemEdit2 Is Nothing Then
                                        CType(frmTemporaryQuoteItemEdit2, IDisposable).Dispose()
                                    End If
                                End Try

                                'Update subtotal
                                clsDbqQuoteSection.Update(m_lstSectionIDList(m_intCurrentSectionIndex), clsDbqQuoteSection.ParamQuoteSectionDesc(txtSectionDesc.Text),
                                                           clsDbqQuoteSection.ParamQuoteSectionSubTotal(clsGeneralMethods.ConvertToDecimal(lblSubTotal.Text)),
                                                                  clsDbqQuoteSection.ParamHideQuoteItemPrice(chkHideQuoteItemPrice.Checked))
                            End If
                        Finally
                            If Not frmTemporaryItemView Is Nothing Then
                                CType(frmTemporaryItemView, IDisposable).Dispose()
                            End If
                        End Try

                    Case "Edit"
                        If m_blnCopyQuote Or m_blnCopyQuoteWithItems Then
                            sStatus.ShowError("Please save quote before editing items.")
                            Exit Sub
                        End If

                        If dgItems.Rows.Count <> 0 Then
                            ' The active row must have a value in its first cell, so a blank row
                            ' counts as no selection.
                            If dgItems.ActiveRow Is Nothing OrElse dgItems.ActiveRow.Cells(0).Value Is Nothing Then
                                sStatus.ShowError("Please select an item to edit.")
                            Else
                                ' The item ID is published through the shared ApplicationVariables
                                ' before the editor opens, in addition to being passed to its
                                ' constructor. In edit mode -1 is passed for the quote and the
                                ' section.
                                ApplicationVariables.g_lngQuoteItemID = uspItems.SelectedID
                                Using frmTemporaryQuoteItemEdit = New frmQuoteItemEdit(uspItems.SelectedID, FormMode.Edit, -1, -1)
                                    result = frmTemporaryQuoteItemEdit.ShowDialog
                                End Using

                                ' result still holds the editor's return value after the Using
                                ' block has disposed the form. On OK the grid and totals are
                                ' refreshed and the section subtotal is written back.
                                If result = DialogResult.OK Then
                                    'Populate Items
                                    PopulateItemsDisplay()
                                    'Update subtotal
                                    RecalculateSectionTotal()
                                    DisplayQuoteTotal()
                                    'Update subtotal
                                    clsDbqQuoteSection.Update(m_lstSectionIDList(m_intCurrentSectionIndex), clsDbqQuoteSection.ParamQuoteSectionDesc(txtSectionDesc.Text),
                                                           clsDbqQuoteSection.ParamQuoteSectionSubTotal(clsGeneralMethods.ConvertToDecimal(lblSubTotal.Text)),
                                                                  clsDbqQuoteSection.ParamHideQuoteItemPrice(chkHideQuoteItemPrice.Checked))
                                End If
                            End If
                        Else
                            sStatus.ShowError("There are no items to edit.")
                        End If

                    Case "Delete"
                        If m_blnCopyQuote Or m_blnCopyQuoteWithItems Then
                            sStatus.ShowError("Please save quote before deleting items.")
                            Exit Sub
                        End If

                        If dgItems.Rows.Count <> 0 Then
                            If dgItems.ActiveRow IsNot Nothing AndAlso dgItems.ActiveRow.Cells(0).Value IsNot Nothing Then
                                Dim msgResult = MsgBox("Are you sure you want to delete this item?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Item")
                                If msgResult = vbYes Then
                                    ' A failed delete only reports the error. The grid, the totals
                                    ' and the section record are refreshed either way.
                                    If Not clsDatabaseFunctions.QuoteItemDelete(uspItems.SelectedID) Then sStatus.ShowError("Failed to delete item.")
                                    'Refresh Grid
                                    PopulateItemsDisplay()
                                    'Update subtotal
                                    RecalculateSectionTotal()
                                    DisplayQuoteTotal()
                                    'Update subtotal
                                    clsDbqQuoteSection.Update(m_lstSectionIDList(m_intCurrentSectionIndex), clsDbqQuoteSection.ParamQuoteSectionDesc(txtSectionDesc.Text),
                                                           clsDbqQuoteSection.ParamQuoteSectionSubTotal(clsGeneralMethods.ConvertToDecimal(lblSubTotal.Text)),
                                                                  clsDbqQuoteSection.ParamHideQuoteItemPrice(chkHideQuoteItemPrice.Checked))
                                End If
                            Else
                                sStatus.ShowError("Please select an item to delete.")
                            End If
                        Else
                            sStatus.ShowError("There are no items to delete.")
                        End If

                    Case "Close"
                        If m_blnDataChanged Then
                            DialogResult = DialogResult.OK
                        Else
                            DialogResult = DialogResult.Cancel
                        End If

                End Select
            Case "Followup"
                'Followup By Email, Edit, Delete
                strItemName = e.Item.Text
                Select Case strItemName
                    Case "By Phone"
                        ' Both save conditions are checked in one test here. A followup row is
                        ' then written directly, stamped with the current date string, time string
                        ' and logged-in user name.
                        If m_blnCopyQuote Or m_lngQuoteID = -1 Then
                            sStatus.ShowError("Please save quote before recording followups.")
                            Exit Sub
                        Else
                            clsDatabaseFunctions.QuoteFollowupInsert(DateTime.Now.ToShortDateString, DateTime.Now.ToLongTimeString, "Phone Followup was sent", g_strLoggedInUsername, m_lngQuoteID)
                            PopulateFollowupGrid(m_lngQuoteID)
                        End If
                    Case "By Email"
                        If m_blnCopyQuote Then
                            sStatus.ShowError("Please save quote before e-mailing.")
                            Exit Sub
                        Else
                            ' Uses the same save checks as the quote e-mail. The grid refresh here
                            ' is repeated by the shared refresh after the Select.
                            If m_lngQuoteID = -1 Then
                                sStatus.ShowError("Please save quote before e-mailing.")
                            Else
                                'Email Followup
                                SendFollowupEmail(m_lngQuoteID)
                            End If
                            'Record followup
                            If m_lngQuoteID <> -1 Then
                                PopulateFollowupGrid(m_lngQuoteID)
                            End If
                        End If
                    Case "Edit"
                        If m_blnCopyQuote Then
                            sStatus.ShowError("Please save quote before editing followups.")
                            Exit Sub
                        Else
                            If dgFollowup.Rows.Count <> 0 Then
                                If dgFollowup.ActiveRow Is Nothing OrElse dgFollowup.ActiveRow.Cells(0).Value Is Nothing Then
                                    sStatus.ShowError("Please select a followup to edit.")
                                Else
                                    ' The followup editor is constructed without arguments, so the
                                    ' followup ID is handed over only through this shared variable
                                    ' and must be set before the dialog is created.
                                    ApplicationVariables.g_lngQuoteFollowupID = uspFollowup.SelectedID
                                    Using frmTemporaryQuoteFollowupEdit = New frmQuoteFollowupEdit
                                        result = frmTemporaryQuoteFollowupEdit.ShowDialog
                                    End Using

                                    If result = DialogResult.OK Then
                                        'Populate Items
                                        PopulateFollowupGrid(m_lngQuoteID)
                                    End If
                                End If
                            Else
                                sStatus.ShowError("There are no followups to edit.")
                            End If
                        End If

                    Case "Delete"
                        If m_blnCopyQuote Then
                            sStatus.ShowError("Please save quote before deleting followups.")
                            Exit Sub
                        Else
                            If dgFollowup.Rows.Count <> 0 Then
                                If dgFollowup.ActiveRow IsNot Nothing AndAlso dgFollowup.ActiveRow.Cells(0).Value IsNot Nothing Then
                                    Dim msgResult = MsgBox("Are you sure you want to delete this followup?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Followup")
                                    If msgResult = vbYes Then
                                        ' As with items, a failed delete is reported and the grid
                                        ' still reloads.
                                        If Not clsDatabaseFunctions.QuoteFollowupDelete(uspFollowup.SelectedID) Then sStatus.ShowError("Failed to delete followup.")
                                        'Refresh Grid
                                        PopulateFollowupGrid(m_lngQuoteID)
                                    End If
                                Else
                                    sStatus.ShowError("Please select a followup to delete.")
                                End If
                            Else
                                sStatus.ShowError("There are no followups to delete.")
                            End If
                        End If

                    Case "Close"
                        If m_blnDataChanged Then
                            DialogResult = DialogResult.OK
                        Else
                            DialogResult = DialogResult.Cancel
                        End If
                End Select

                ' Runs after every Followup entry, Close included, so the grid reflects any
                ' change. A quote that was never saved is skipped.
                If m_lngQuoteID <> -1 Then
                    PopulateFollowupGrid(m_lngQuoteID)
                End If
        End Select

    End Sub

#End Region

#Region " Sections "
    Private Sub btnAddSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSection.Click
        Dim sCode As String
        sStatus.Clear()
        ' Adding a section needs a saved quote, so an unsaved quote or a pending copy is saved
        ' first. A failed save stops here.
        If m_lngQuoteID = -1 Or m_blnCopyQuote Or m_blnCopyQuoteWithItems Then
            If SaveQuote() = False Then Exit Sub
        End If
        ' The code is generated before the dialog opens and is passed with section ID -1, the
        ' new-section case. The same code is put into the form when the dialog returns OK.
        sCode = GenerateSectionCode()
        Using frmTempSectionAddEdit = New frmQuoteSessionAddEdit(m_lngQuoteID, sCode, -1)
            If frmTempSectionAddEdit.ShowDialog() = DialogResult.OK Then
                'Reset form
                lblSubTotal.Text = String.Format("0.00", "0")
                txtSectionCode.Text = sCode
                txtSectionDesc.Text = ""
                'Add new session to list
                m_lngQuoteSessionID = frmTempSectionAddEdit.QuoteSessionID
                'Insert into list and update index
                m_lstSectionIDList.Add(m_lngQuoteSessionID)
                ' The new section is appended and becomes current. For example, with two existing
                ' sections the index becomes 2.
                m_intCurrentSectionIndex = m_lstSectionIDList.Count - 1
                'NEWSEC
                DisplaySectionCount()

                PopulateItemsDisplay()
            End If
        End Using
    End Sub

    Private Sub btnEditSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSection.Click
        Dim sCode As String
        Try
            sStatus.Clear()
            ' The dialog gets the current section ID rather than -1, so it edits that section.
            ' Only the description is copied back on OK.
            sCode = txtSectionCode.Text.Trim

            Using frmTempSectionAddEdit = New frmQuoteSessionAddEdit(m_lngQuoteID, sCode, m_lngQuoteSessionID)
                If frmTempSectionAddEdit.ShowDialog() = DialogResult.OK Then
                    txtSectionDesc.Text = frmTempSectionAddEdit.QuoteSessionDesc
                End If
            End Using
        Catch ex As Exception
            ' Errors here go to a message box rather than the status bar.
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnDeleteSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSection.Click
        ' Read inside the Try block, once the quote is known to be saved.
        Dim iSectionID As Long
        sStatus.Clear()
        Try
            If m_lngQuoteID = -1 Then
                sStatus.ShowError("Please save quote before deleting sections.")
                Exit Sub
            End If
            ' The ID is read before the confirmation, so the item deletes and the section delete
            ' both use this same ID.
            iSectionID = m_lstSectionIDList(m_intCurrentSectionIndex)
            If MessageBox.Show("Are you sure you want to delete this session?", "Delete Session", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                'NEWSEC
                'Delete items in section
                Dim ds As DataSet = clsDatabaseFunctions.QuoteItemGetDatasetBySectionID(m_lstSectionIDList(m_intCurrentSectionIndex))
                ' Items are deleted one by one before the section itself. A missing dataset or
                ' table skips straight to the section delete, and the result of each item delete
                ' is not checked.
                If Not ds Is Nothing Then
                    If ds.Tables.Count > 0 Then
                        For Each row As DataRow In ds.Tables(0).Rows
                            ' Delete Quote Item
                            clsDatabaseFunctions.QuoteItemDelete(CType(row("QuoteItemID"), Long))
                        Next
                    End If
                End If

                'NEWSEC
                'Delete section
                If clsDatabaseFunctions.QuoteSectionDelete(iSectionID) Then
                    ' List.Remove removes the first entry equal to this ID value, not an entry at
                    ' a given index.
                    m_lstSectionIDList.Remove(iSectionID)
                    'Handle index as last or last item moved down
                    If m_intCurrentSectionIndex >= m_lstSectionIDList.Count Then
                        m_intCurrentSectionIndex = m_lstSectionIDList.Count - 1
                    End If
                    'Set form controls
                    DisplaySectionCount()
                    PopulateItemsDisplay()
                    DisplayQuoteTotal()
                    sStatus.ShowSuccess("Section has been deleted.")
                Else
                    sStatus.ShowError("Failed to delete section: SectionID not found.")
                End If

            End If

        Catch ex As Exception
            ' Exceptions from any step go to ExceptionHandler. Steps already done, such as item
            ' deletes, stay done.
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub btnPrevSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevSection.Click
        sStatus.Clear()
        ' The bounds test comes before the save check, so on the first section the click does
        ' nothing at all.
        If m_intCurrentSectionIndex > 0 Then
            If m_lngQuoteID = -1 Then
                sStatus.ShowError("Please save quote before navigating sections.")
                Exit Sub
            End If
            m_intCurrentSectionIndex -= 1

            DisplaySectionCount()
            PopulateItemsDisplay()

        End If
    End Sub

    Private Sub btnNextSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextSection.Click
        sStatus.Clear()
        ' Moves only while a later section exists, which keeps the index at most Count - 1.
        If m_intCurrentSectionIndex < m_lstSectionIDList.Count - 1 Then
            If m_lngQuoteID = -1 Then
                sStatus.ShowError("Please save quote before navigating sections.")
                Exit Sub
            End If
            m_intCurrentSectionIndex += 1
            DisplaySectionCount()
            PopulateItemsDisplay()
        End If
    End Sub

    Private Sub txtSectionDesc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSectionDesc.ValueChanged
        sStatus.Clear()
        ' The right-hand menu is refreshed whenever the section name or the item selection
        ' changes.
        DisplayRightMenu()
    End Sub

    Private Sub dgItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgItems.Click
        DisplayRightMenu()
    End Sub

    Private Sub dgItems_AfterCellActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgItems.AfterCellActivate
        DisplayRightMenu()
    End Sub
#End Region

    ''' <summary>
    ''' Any edit to a quote header field clears a stale status message, and nothing else changes.
    ''' </summary>
    Private Sub txtQuoteDescription_TextChanged(sender As System.Object, e As System.EventArgs) Handles cboQuoteDate.TextChanged, txtQuoteNo.TextChanged,
        cboReferral.TextChanged, cboStage.TextChanged, txtLostTo.TextChanged, cboPayment.TextChanged, txtCurrencyVariation.TextChanged, txtQuoteDescription.TextChanged,
        chkQuoteIsVerbal.CheckedChanged, txtGST.TextChanged, txtProfIndemnity.TextChanged, txtPhone.TextChanged, txtEstimatedValue.TextChanged, txtRevision.TextChanged
        sStatus.Clear()
    End Sub

    Private Sub cboEstConversionDate_Enter(sender As Object, e As System.EventArgs) Handles cboEstConversionDate.Enter, cboActConversionDate.Enter
        ' Selecting the first explorer bar group brings the Quote commands forward while the user
        ' works in header fields. The focus and mouse-click handlers below do the same.
        uebQuote.Groups(0).Selected = True
    End Sub

    Private Sub chkQuoteIsVerbal_GotFocus(sender As System.Object, e As System.EventArgs) Handles cboQuoteDate.GotFocus, cboReferral.GotFocus, cboEmployeeFirstName.GotFocus, cboStage.GotFocus, txtFreight.GotFocus, txtLostTo.GotFocus, cboPayment.GotFocus, txtCurrencyVariation.GotFocus, txtQuoteDescription.GotFocus, chkQuoteIsVerbal.GotFocus, txtGST.GotFocus, txtProfIndemnity.GotFocus, cboCustomer.GotFocus, cboCustomerFirstName.GotFocus, cboTradingName.GotFocus, txtEstimatedValue.GotFocus, cboEstConversionDate.GotFocus, cboActConversionDate.GotFocus
        uebQuote.Groups(0).Selected = True
    End Sub

    Private Sub cboEstConversionDate_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles cboEstConversionDate.MouseClick, cboActConversionDate.MouseClick
        uebQuote.Groups(0).Selected = True
    End Sub

#Region "Form Loading"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Loads Configuration
    ''' </summary>
    ''' 
    ''' <param name="sender">Standard .</param>
    ''' <param name="e">Standard . </param>
    ''' -----------------------------------------------------------------------------
    Private Sub frmQuoteAddEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The quote date defaults to now first, and then configuration, combo lists and form data
        ' load in that order. An exception in any step skips the remaining steps and is shown in a
        ' message box.
        Try
            cboQuoteDate.Value = Date.Now

            LoadConfiguration()
            PopulateComboBoxes()
            PopulateForm()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

#End Region

End Class
