' Lists quotes in an Infragistics grid filtered by the search fields, saves inline grid edits back
' to the database, and carries out the explorer bar actions on the chosen quotes. PopulateDG is
' the one refresh path: load, Search and every dialog that returns OK call it with the current
' filter controls. Grid edits go through dg_AfterCellUpdate, which rebuilds the whole quote record
' from the row's cells plus the stored record. Single-quote actions use uspGrid.SelectedID, while
' the email actions use the QuoteID cell of each row from GetSelectedRows.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Public Class frmQuoteView

    ' .Net
    Private WithEvents m_oaOutlookApp As Microsoft.Office.Interop.Outlook.Application
    Private m_blnKillOutlook As Boolean = True
    ' Objects
    Dim m_omiEmail As Microsoft.Office.Interop.Outlook.MailItem

    ' General
    Private m_strQuoteNo As String
    Private m_strQuoteDescription As String
    Private m_strQuoteCustomer As String
    Private m_strEmployeeFirstName As String
    Private m_strEmployeeLastName As String
    Private m_strEmployeeEmail As String
    Private m_strEmployeePosition As String
    Private m_strCustomerFirstName As String
    Private m_strCustomerLastName As String
    Private m_strCustomerEmail As String

#Region "Form Level Events"

    ''' <summary>
    ''' PopulateDG runs before PopulateComboBoxes, so the first query reads cboStage.Text before the
    ''' stage list is bound to the combo.
    ''' </summary>
    Private Sub frmQuoteView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set date range default values
        dtpFrom.Value = Now.Date.AddMonths(-1)
        ' The range starts at midnight but ends at the current time, e.g. on 15 March at 10:30 it
        ' covers 15 February 00:00 through 15 March 10:30.
        dtpTo.Value = Now()

        PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)
        PopulateComboBoxes()

        dg.Focus()

    End Sub

#End Region

#Region "Population"

    ''' <summary>
    ''' Picks the query by the item filters: if both item fields are blank after trimming (e.g. code
    ''' "  " and description ""), QuoteActiveGetDataset runs without item criteria, otherwise
    ''' QuoteGetDataset also filters on item code and description.
    ''' </summary>
    Private Sub PopulateDG(ByVal strQuoteNo As String, ByVal strCustomer As String, ByVal strCustomerFirstName As String, ByVal strCustomerLastName As String, ByVal strStage As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strItemCode As String, ByVal strItemDesc As String)

        Dim dsQuote As DataSet = Nothing

        If strItemCode.Trim.Length = 0 And strItemDesc.Trim.Length = 0 Then
            dsQuote = clsDatabaseFunctions.QuoteActiveGetDataset(strQuoteNo, strCustomer, strCustomerFirstName, strCustomerLastName, strStage, dtFrom, dtTo)
        Else
            dsQuote = clsDatabaseFunctions.QuoteGetDataset(strQuoteNo, strCustomer, strCustomerFirstName, strCustomerLastName, strStage, dtFrom, dtTo, strItemCode, strItemDesc)
        End If

        uspGrid.Populate(dsQuote)
        ' The navigator is reattached to dg after each repopulation.
        gridNav.MyGrid = dg

    End Sub

    ''' <summary>
    ''' Any committed cell edit saves the whole row, taking most values from the row's cells but
    ''' TradingNameID, PaymentID and ReferralID from the stored quote, because the grid row does not
    ''' supply them.
    ''' </summary>
    Private Sub dg_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dg.AfterCellUpdate

        Try

            ' The stored quote is looked up by its QuoteNo, and only the first returned row is
            ' used.
            Dim dsQuote As DataSet = clsDbqQuote.GetDataSet(clsDbqQuote.ParamQuoteNo(CStr(e.Cell.Row.Cells("QuoteNo").Value)))

            Dim dr As DataRow = Nothing

            If Not dsQuote Is Nothing Then
                If dsQuote.Tables.Count > 0 Then
                    If dsQuote.Tables(0).Rows.Count > 0 Then
                        dr = dsQuote.Tables(0).Rows(0)
                    End If
                End If
            End If

            If Not dr Is Nothing Then

                Dim lngStageID As Long

                With e.Cell.Row

                    ' A stage cell chosen from the value list holds the numeric StageID, while
                    ' other values are treated as description text and resolved to an ID through
                    ' StageGetDataset.
                    If IsNumeric(.Cells("StageDescription").Value) Then

                        lngStageID = Long.Parse(CStr(.Cells("StageDescription").Value))

                    Else

                        Dim dsStage As DataSet = clsDatabaseFunctions.StageGetDataset(CStr(.Cells("StageDescription").Value))

                        If Not dsStage Is Nothing AndAlso dsStage.Tables.Count > 0 AndAlso dsStage.Tables(0).Rows.Count > 0 Then
                            lngStageID = CLng(dsStage.Tables(0).Rows(0).Item("StageID"))
                        Else
                            ' An unknown stage description leaves without saving anything, so the
                            ' database keeps its previous stage.
                            Exit Sub
                        End If

                    End If

                    ' Empty conversion dates and GST pass through DBNullToNothing into nullable
                    ' values, and the success rate is narrowed to Short, matching the 0 to 100
                    ' value list.
                    clsDbqQuote.Update(CLng(.Cells("QuoteID").Value), clsDbqQuote.ParamQuoteNo(CStr(.Cells("QuoteNo").Value)), clsDbqQuote.ParamQuoteDateTime(CDate(.Cells("QuoteDateTime").Value)), clsDbqQuote.ParamQuoteEstConversionDate(CType(mdlDeclarations.DBNullToNothing(.Cells("QuoteEstConversionDate").Value), Date?)), clsDbqQuote.ParamQuoteEstSuccessRate(CShort(.Cells("QuoteEstSuccessRate").Value)), clsDbqQuote.ParamQuoteActConversionDate(CType(mdlDeclarations.DBNullToNothing(.Cells("QuoteActConversionDate").Value), Date?)), clsDbqQuote.ParamqQuoteCustomerCompanyCompanyID(CLng(.Cells("qQuoteCustomerCompanyCompanyID").Value)), clsDbqQuote.ParamqCustomerContactContactID(CLng(.Cells("qCustomerContactContactID").Value)), clsDbqQuote.ParamTradingNameID(CLng(dr.Item("TradingNameID"))), clsDbqQuote.ParamqEmployeeContactContactID(CLng(.Cells("qEmployeeContactContactID").Value)), clsDbqQuote.ParamQuoteFreight(CType(.Cells("QuoteFreight").Value, Decimal?)), clsDbqQuote.ParamQuoteProfIndemnity(CStr(.Cells("QuoteProfIndemnity").Value)), clsDbqQuote.ParamQuoteDescription(CStr(.Cells("QuoteDescription").Value)), clsDbqQuote.ParamQuoteCurrencyVariation(CStr(.Cells("QuoteCurrencyVariation").Value)), clsDbqQuote.ParamPaymentID(CLng(dr.Item("PaymentID"))), clsDbqQuote.ParamStageID(lngStageID), clsDbqQuote.ParamQuoteGST(CType(mdlDeclarations.DBNullToNothing(.Cells("QuoteGST").Value), Decimal?)), clsDbqQuote.ParamReferralID(CLng(dr.Item("ReferralID"))), clsDbqQuote.ParamQuoteLostTo(CStr(.Cells("QuoteLostTo").Value)), clsDbqQuote.ParamQuoteIsVerbal(CBool(.Cells("QuoteIsVerbal").Value)))

                End With

            Else
                Debugger.Break()

            End If

        Catch ex As Exception
            ' Any failure in the lookup, the conversions or the update goes to ExceptionHandler
            ' instead of escaping the grid event.
            ExceptionHandler(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds drop-down lists for the two editable columns each time the grid layout is
    ''' initialised, which happens again after a repopulation rebinds the grid.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        Dim vlSuccessRate As New Infragistics.Win.ValueList
        Dim vlStage As New Infragistics.Win.ValueList

        ' Create success rates list
        vlSuccessRate.ValueListItems.Add(New Infragistics.Win.ValueListItem(0, "0%"))
        ' Success rates are stored as whole numbers and shown as percentages, e.g. value 75
        ' displays as "75%".
        vlSuccessRate.ValueListItems.Add(New Infragistics.Win.ValueListItem(25, "25%"))
        vlSuccessRate.ValueListItems.Add(New Infragistics.Win.ValueListItem(50, "50%"))
        vlSuccessRate.ValueListItems.Add(New Infragistics.Win.ValueListItem(75, "75%"))
        vlSuccessRate.ValueListItems.Add(New Infragistics.Win.ValueListItem(100, "100%"))

        ' Assign combo list to column
        dg.DisplayLayout.Bands(0).Columns("QuoteEstSuccessRate").ValueList = vlSuccessRate

        ' Create stage list
        Dim dsQuote As DataSet = clsDatabaseFunctions.StageGetDataset("")

        ' This requires StageGetDataset to return at least one table. Each item's value is StageID
        ' and its text StageDescription, so an edited stage cell holds the ID that
        ' AfterCellUpdate's numeric branch expects.
        For Each dr As DataRow In dsQuote.Tables(0).Rows
            vlStage.ValueListItems.Add(New Infragistics.Win.ValueListItem(dr.Item("StageID"), CStr(dr.Item("StageDescription"))))
        Next

        ' Assign combo list to column
        dg.DisplayLayout.Bands(0).Columns("StageDescription").ValueList = vlStage

    End Sub

    Private Sub PopulateComboBoxes()

        PopulateStage()

    End Sub

    ''' <summary>
    ''' The combo binds StageID as value and StageDescription as display, and searches pass
    ''' cboStage.Text, the displayed description.
    ''' </summary>
    Private Sub PopulateStage()

        Dim dsStage As DataSet = clsDatabaseFunctions.StageGetDataset("")

        cboStage.DataSource = dsStage
        cboStage.ValueMember = "StageID"
        cboStage.DisplayMember = "StageDescription"
        cboStage.DataBind()

    End Sub

#End Region

#Region "Get"

    ''' <summary>
    ''' Merges whole selected rows with the rows of selected cells, skipping duplicates, and falls
    ''' back to the active row only when nothing is selected. With row 3 selected plus two cells in
    ''' row 3 and one in row 5, the result is row 3, row 5. It may return an empty list.
    ''' </summary>
    Private Function GetSelectedRows() As List(Of Infragistics.Win.UltraWinGrid.UltraGridRow)

        Dim lstUltraGridRow As New List(Of Infragistics.Win.UltraWinGrid.UltraGridRow)

        For Each currentUltraGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.dg.Selected.Rows
            lstUltraGridRow.Add(currentUltraGridRow)
        Next

        For Each currentUltraGridCell As Infragistics.Win.UltraWinGrid.UltraGridCell In Me.dg.Selected.Cells
            If Not lstUltraGridRow.Contains(currentUltraGridCell.Row) Then
                lstUltraGridRow.Add(currentUltraGridCell.Row)
            End If
        Next

        If lstUltraGridRow.Count = 0 Then
            If Not Me.dg.ActiveRow Is Nothing Then
                lstUltraGridRow.Add(Me.dg.ActiveRow)
            End If
        End If

        Return lstUltraGridRow

    End Function

#End Region

#Region "Search"

    ''' <summary>
    ''' Reruns the query with whatever the filter controls hold now.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)

    End Sub

#End Region

#Region "Explorer Bar Events"

    ''' <summary>
    ''' Only the "Quote" group is handled, and items are matched by their displayed text. The active
    ''' row only gates the single-quote actions, which act on uspGrid.SelectedID, while the email
    ''' items work on every row GetSelectedRows returns.
    ''' </summary>
    Private Sub uebQuote_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebQuote.ItemClick

        Dim lstUltraGridRow As List(Of Infragistics.Win.UltraWinGrid.UltraGridRow) = GetSelectedRows()
        Dim ultraGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.dg.ActiveRow
        Dim strGroupName As String = e.Item.Group.Text

        Select Case strGroupName

            Case "Quote"

                Select Case e.Item.Text

                    Case "Add New"
                        ' -1 is passed as the ID for a new quote. After OK, the grid is refreshed
                        ' and the quote returned by the dialog is reselected.
                        Using frmQuoteAddEdit As New frmQuoteAddEdit(-1, False, False)
                            If frmQuoteAddEdit.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)
                                uspGrid.SelectedID = frmQuoteAddEdit.QuoteID
                            End If
                        End Using

                    Case "Edit"
                        If ultraGridRow Is Nothing Then
                            Exit Sub
                        End If
                        Using frmQuoteAddEdit As New frmQuoteAddEdit(uspGrid.SelectedID, False, False)
                            If frmQuoteAddEdit.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)
                                uspGrid.SelectedID = frmQuoteAddEdit.QuoteID
                            End If
                        End Using

                    Case "Copy"
                        If ultraGridRow Is Nothing Then
                            Exit Sub
                        End If
                        ' Copy passes True for the first flag, while Copy with Items passes True
                        ' for the second flag instead.
                        Using frmQuoteAddEdit As New frmQuoteAddEdit(uspGrid.SelectedID, True, False)
                            If frmQuoteAddEdit.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)
                                uspGrid.SelectedID = frmQuoteAddEdit.QuoteID
                            End If
                        End Using


                    Case "Copy with Items"
                        If ultraGridRow Is Nothing Then
                            Exit Sub
                        End If
                        Using frmQuoteAddEdit As New frmQuoteAddEdit(uspGrid.SelectedID, False, True)
                            If frmQuoteAddEdit.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)
                                uspGrid.SelectedID = frmQuoteAddEdit.QuoteID
                            End If
                        End Using

                    Case "Preview"
                        If ultraGridRow Is Nothing Then
                            Exit Sub
                        End If
                        ' Opens the report viewer for the selected quote, using the global quote
                        ' report file name.
                        Using frmReportViewer As New frmReportViewer(uspGrid.SelectedID, g_strQuoteReportFileName)
                            frmReportViewer.ShowDialog()
                        End Using

                    Case "Delete"
                        ' OrElse keeps the confirmation box from showing when there is no active
                        ' row.
                        If ultraGridRow Is Nothing OrElse _
                        MsgBox("Are you sure you want to delete this quote?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Quote") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                        ' Deleting only marks the quote inactive rather than removing the record,
                        ' then the grid is refreshed.
                        clsDbqQuote.Update(uspGrid.SelectedID, clsDbqQuote.ParamQuoteIsActive(False))
                        PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)

                    Case "Email Quote"
                        ' Zero rows exit, one row sends at once, and more than one row asks first,
                        ' exiting unless the user answers Yes.
                        If lstUltraGridRow.Count <= 0 OrElse _
                        (lstUltraGridRow.Count > 1 AndAlso MsgBox("You are e-mailing multiple quotes." + ControlChars.CrLf + "Are you sure you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Email Quote") <> MsgBoxResult.Yes) Then
                            Exit Sub
                        End If
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In lstUltraGridRow
                            SendQuoteEmail(CLng(row.Cells("QuoteID").Value))
                        Next

                    ' Uses the same rule as Email Quote, written as nested conditions: one row
                    ' sends directly, and several rows need a Yes answer.
                    Case "Email Followup"
                        If lstUltraGridRow.Count > 0 Then
                            If lstUltraGridRow.Count <= 1 OrElse MsgBox("You are e-mailing multiple followups." + ControlChars.CrLf + "Are you sure you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Email Followup") = MsgBoxResult.Yes Then
                                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In lstUltraGridRow
                                    SendFollowupEmail(CLng(row.Cells("QuoteID").Value))
                                Next
                            End If
                        End If

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Opens the edit dialog like the Edit action, but after OK it only refreshes and does not
    ''' reselect the saved quote.
    ''' </summary>
    Private Sub dg_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dg.DoubleClickRow

        If Not Me.dg.ActiveRow Is Nothing Then

            Using frmQuoteAddEdit As New frmQuoteAddEdit(uspGrid.SelectedID, False, False)
                If frmQuoteAddEdit.ShowDialog = System.Windows.Forms.DialogResult.OK Then PopulateDG(txtQuoteNo.Text, txtCustomer.Text, txtFirstName.Text, txtLastName.Text, cboStage.Text, dtpFrom.Value, dtpTo.Value, txtItemCode.Text, txtItemDesc.Text)
            End Using

        End If

    End Sub

#End Region

End Class
