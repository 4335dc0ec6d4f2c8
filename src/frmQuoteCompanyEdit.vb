' Lets the user create or edit one company record, and manage that company's trading names,
' addresses and contacts, from a single dialog. The constructor stores a company type text and an
' optional company ID. On load the type combo is bound first, and only when an ID was given are
' the detail fields and the three child grids filled. Every action arrives through one
' explorer-bar click handler that branches on group text and then on item text. That handler saves
' the company through clsDbxCompanies, or opens child edit dialogs whose OK result causes the
' matching grid to be reloaded. The shared company ID field is the mode switch: while it is -1 the
' company is new, Save inserts and the child groups refuse to act; once Save stores the returned
' ID, later saves update instead.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid

Public Class frmQuoteCompanyEdit

#Region "Property"
    ''' <summary>
    ''' Type name chosen by the caller; PopulateCompanyType writes it into the combo's text so a new
    ''' company starts with that type shown.
    ''' </summary>
    Dim m_strCompanyType As String = ""
    ''' <summary>
    ''' Company being edited, with -1 meaning not yet saved. Save replaces it with the inserted ID,
    ''' which switches later saves to update, unlocks the child groups and makes Close return OK.
    ''' </summary>
    Dim m_lngCompanyID As Long = -1
#End Region

#Region "Function Form Specific"

    ''' <summary>
    ''' Both values are only stored here; nothing is read from the database until the Load event,
    ''' after InitializeComponent has created the controls.
    ''' </summary>
    Public Sub New(ByVal strCompanyType As String, _
                    Optional ByVal lngCompanyID As Long = -1)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_lngCompanyID = lngCompanyID
        m_strCompanyType = strCompanyType
    End Sub

#End Region

#Region "Form Load"

    Private Sub frmQuoteCompanyEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Populate Combo
        Call PopulateCompanyType()
        ' A new company (-1) gets only the bound type combo. The combo is bound before
        ' PopulateForm so that assigning the stored type ID to its Value can match a bound row,
        ' replacing the caller's type text.
        If m_lngCompanyID <> -1 Then
            Call PopulateForm(m_lngCompanyID)
            Call PopulateTradingNamesGrid(m_lngCompanyID)
            Call PopulateAddressGrid(m_lngCompanyID)
            Call PopulateContactGrid(m_lngCompanyID)
        End If

    End Sub

    ''' <summary>
    ''' Copies one company row's fields into the edit controls. Any error from the lookup or the
    ''' assignments is shown in a message box, and the form stays open with whatever fields were set
    ''' before the failure.
    ''' </summary>
    Private Sub PopulateForm(ByVal lngID As Long)
        Const strFUNCTION_NAME As String = "PopulateForm"

        ' An ID of 0 returns before any lookup, leaving the fields blank.
        If lngID = 0 Then Exit Sub

        Dim drxCompany As clsDbxCompanies.clsDrxCompanies
        Try
            drxCompany = clsDbxCompanies.GetDataRow(lngID)
            With drxCompany
                txtCode.Text = .CompanyCode
                txtName.Text = .CompanyName
                txtABN.Text = .CompanyABN
                txtNote.Text = .CompanyNote
                ' Value is matched against the combo's ValueMember, CompanyTypeID, so the combo
                ' shows the matching type name rather than the number.
                cboCoType.Value = .CompanyTypeID
                txtWebsite.Text = .CompanyWebsite
            End With
        Catch ex As Exception
            MessageBox.Show("Error " & strFUNCTION_NAME & ex.Message)
        End Try
    End Sub

#End Region

#Region "Trading Names"

    ''' <summary>
    ''' Loads the company's trading names into the grid through uspTradingNames and links the
    ''' navigator gridNavTrading to dgTradingNames. It is called on load and again after each add,
    ''' edit or delete, so the grid is rebuilt from the database rather than patched in place.
    ''' </summary>
    Private Sub PopulateTradingNamesGrid(ByVal lngCompanyID As Long)
        Dim dst As DataSet = Nothing
        ' -1 marks an unsaved company, which can have no trading names yet.
        If lngCompanyID = -1 Then
            Exit Sub
        End If

        Try
            dst = clsDbqTradingNames.GetTradingNamesByCompanyID(lngCompanyID)
            ' Populate receives the whole data set, and the navigator link is reassigned on every
            ' reload.
            uspTradingNames.Populate(dst)
            gridNavTrading.MyGrid = dgTradingNames
        Catch ex As Exception
            MessageBox.Show("Error PopulateTradingNamesGrid " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the grid lays out its bound data. The column keys here must match the column names
    ''' in the data set from GetTradingNamesByCompanyID; the ID column is hidden from view but stays
    ''' in the row.
    ''' </summary>
    Private Sub dgTradingNames_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgTradingNames.InitializeLayout

        Me.dgTradingNames.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.dgTradingNames.DisplayLayout.Bands(0).Columns("TradingNameID").Hidden = True
        Me.dgTradingNames.DisplayLayout.Bands(0).Columns("TradingNameCode").Header.Caption = "Code"
        Me.dgTradingNames.DisplayLayout.Bands(0).Columns("TradingNameDescription").Header.Caption = "Trading Name"

    End Sub

#End Region

#Region "Addresses"

    ''' <summary>
    ''' Same pattern as the trading names grid: fetch by company ID, hand the data set to
    ''' uspAddresses and link the navigator to dgAddresses. It has no local error handler, so a
    ''' failure here propagates to the caller; when called from the menu handler, that handler's
    ''' outer catch reports it.
    ''' </summary>
    Private Sub PopulateAddressGrid(ByVal lngCompanyID As Long)
        Dim dst As DataSet = Nothing
        If lngCompanyID = -1 Then
            Exit Sub
        End If

        dst = clsDbxAddresses.GetAddressesByCompanyID(lngCompanyID)
        uspAddresses.Populate(dst)
        gridNavAddress.MyGrid = dgAddresses

    End Sub

    ''' <summary>
    ''' Hides the address key and gives each visible column a caption and a width of 100; each key
    ''' must exist in the data set from GetAddressesByCompanyID.
    ''' </summary>
    Private Sub dgAddresses_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgAddresses.InitializeLayout

        Me.dgAddresses.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressID").Hidden = True

        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressTypeName").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressTypeName").Header.Caption = "Type"
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressLine2").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("SuburbName").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("SuburbName").Header.Caption = "Suburb"
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("PostcodeNumber").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("PostcodeNumber").Header.Caption = "Postcode"
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("StateName").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("StateName").Header.Caption = "State"
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("CountryName").Width = 100
        Me.dgAddresses.DisplayLayout.Bands(0).Columns("CountryName").Header.Caption = "Country"

    End Sub

#End Region

#Region "Contacts"

    ''' <summary>
    ''' Loads the company's contacts the same way as the other child grids, through uspContacts with
    ''' gridNavContact linked to dgContacts; errors propagate to the caller.
    ''' </summary>
    Private Sub PopulateContactGrid(ByVal lngCompanyID As Long)
        Dim dst As DataSet = Nothing
        If lngCompanyID = -1 Then
            Exit Sub
        End If

        'Populate grid with data
        dst = clsDbxContacts.GetContactByCompanyID(lngCompanyID)
        uspContacts.Populate(dst)
        gridNavContact.MyGrid = dgContacts

    End Sub

    ''' <summary>
    ''' Hides ContactID and sets a caption and a width of 100 on each visible contact column, keyed
    ''' by the names returned from GetContactByCompanyID.
    ''' </summary>
    Private Sub dgContacts_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgContacts.InitializeLayout

        Me.dgContacts.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactID").Hidden = True
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactCode").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactCode").Header.Caption = "Code"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactPosition").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactPosition").Header.Caption = "Position"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("SalutationName").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("SalutationName").Header.Caption = "Salute"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactFirstName").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactFirstName").Header.Caption = "First Name"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactLastName").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactLastName").Header.Caption = "Last Name"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactPhone1").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactPhone1").Header.Caption = "Phone 1"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactPhone2").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactPhone2").Header.Caption = "Phone 2"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactMobile").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactMobile").Header.Caption = "Mobile"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactFax").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactFax").Header.Caption = "Fax"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactEmail").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactEmail").Header.Caption = "Email"
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactNote").Width = 100
        Me.dgContacts.DisplayLayout.Bands(0).Columns("ContactNote").Header.Caption = "Note"

    End Sub

#End Region

#Region "Company Type Combo"

    ''' <summary>
    ''' Binds the company type combo to the rows returned with the ParamCompanyTypeShow(True)
    ''' filter, storing CompanyTypeID as the value and showing CompanyTypeName.
    ''' </summary>
    Private Sub PopulateCompanyType()
        Dim dst As DataSet = Nothing
        dst = clsDbxCompanyTypes.GetDataSet(New SqlParameter() {clsDbxCompanyTypes.ParamCompanyTypeShow(True)})
        'With Ultra drop down
        cboCoType.DataSource = dst
        cboCoType.ValueMember = "CompanyTypeID"
        cboCoType.DisplayMember = "CompanyTypeName"
        cboCoType.DataBind()
        ' Applied after DataBind so the bound list is already in place. For an existing company,
        ' PopulateForm then sets Value by ID, which takes precedence because it runs later.
        cboCoType.Text = m_strCompanyType

    End Sub

    ''' <summary>
    ''' Layout is set by position, not by name: the first column of the type data set is hidden and
    ''' the second is widened to 200, so reordering the query's columns changes which one shows.
    ''' </summary>
    Private Sub cboCoType_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboCoType.InitializeLayout
        Me.cboCoType.DisplayLayout.Bands(0).Columns(0).Hidden = True
        Me.cboCoType.DisplayLayout.Bands(0).Columns(1).Width = 200

    End Sub

#End Region


#Region "Ultra Explorer Bar"

    ''' <summary>
    ''' Single dispatcher for every explorer-bar item: the group caption picks the area and the item
    ''' caption picks the action, so these string literals must match the captions configured on
    ''' UltraExplorerBar1. Any exception thrown inside, including those rethrown below, ends in the
    ''' message box at the bottom.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        ' Clears the last status message so each click shows only its own result.
        sStatus.Clear()
        Try
            Select Case e.Item.Group.Text
                Case "Company"
                    Select Case e.Item.Text
                        Case "Save"
                            ' -1 means this dialog has not saved the company yet, so it inserts;
                            ' the returned ID is kept so the next Save takes the update branch.
                            If m_lngCompanyID = -1 Then
                                'Insert into table
                                m_lngCompanyID = clsDbxCompanies.Insert(txtCode.Text, _
                                                                        txtName.Text, _
                                                                        txtABN.Text, _
                                                                        Date.Now, _
                                                                        True, _
                                                                        txtNote.Text, _
                                                                        CLng(cboCoType.Value), _
                                                                        txtWebsite.Text)
                                sStatus.ShowSuccess("Company created.")
                            Else
                                'Update
                                'Populate Sql Parameters
                                Dim arPrm(6) As SqlParameter
                                ' The array bounds 0 to 6 give seven parameters; the company ID
                                ' goes to Update separately. The active flag is always sent as
                                ' True, as in the insert.
                                arPrm(0) = clsDbxCompanies.ParamCompanyCode(txtCode.Text)
                                arPrm(1) = clsDbxCompanies.ParamCompanyName(txtName.Text)
                                arPrm(2) = clsDbxCompanies.ParamCompanyABN(txtABN.Text)
                                arPrm(3) = clsDbxCompanies.ParamCompanyIsActive(True)
                                arPrm(4) = clsDbxCompanies.ParamCompanyNote(txtNote.Text)
                                arPrm(5) = clsDbxCompanies.ParamCompanyTypeID(CLng(cboCoType.Value))
                                arPrm(6) = clsDbxCompanies.ParamCompanyWebsite(txtWebsite.Text)
                                clsDbxCompanies.Update(m_lngCompanyID, arPrm)
                                sStatus.ShowSuccess("Company updated.")
                            End If
                        Case "Close"
                            ' Setting DialogResult closes the modal dialog. The caller gets OK
                            ' only if a company exists by now, whether loaded or just inserted,
                            ' and Cancel if nothing was ever saved.
                            Me.DialogResult = If(m_lngCompanyID = -1, DialogResult.Cancel, DialogResult.OK)
                    End Select

                Case "Trading Names"
                    'Need to create company first
                    If m_lngCompanyID = -1 Then
                        ' Child records need a saved company ID to attach to, so every item in
                        ' this group, Close included, is refused until Save has run.
                        MessageBox.Show("Please create/save a company first!", "Error")
                        Exit Sub
                    End If
                    Select Case e.Item.Text
                        Case "Add New"
                            ' -1 as the second argument opens the child form for a new trading
                            ' name. After OK the grid is reloaded first and only then is the new
                            ' ID selected, because the new row must be in the refreshed data
                            ' before it can be selected.
                            Using frm As New frmTradingNameAddEdit(m_lngCompanyID, -1)
                                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                    PopulateTradingNamesGrid(m_lngCompanyID)
                                    uspTradingNames.SelectedID = frm.TradingNameID
                                End If
                            End Using

                        Case "Edit"
                            ' Two guards apply: the grid must have rows, and its active row's
                            ' first cell must hold a value. The record passed to the edit form
                            ' comes from uspTradingNames.SelectedID, not from that cell.
                            If dgTradingNames.Rows.Count <> 0 Then
                                If dgTradingNames.ActiveRow.Cells(0).Value IsNot Nothing Then

                                    Using frm As New frmTradingNameAddEdit(m_lngCompanyID, _
                                                                            uspTradingNames.SelectedID)
                                        If frm.ShowDialog() = DialogResult.OK Then
                                            PopulateTradingNamesGrid(m_lngCompanyID)
                                        End If
                                        ' Exit Select leaves the item Select Case, and the Using
                                        ' block still disposes the form on the way out.
                                        Exit Select
                                    End Using
                                Else
                                    sStatus.ShowError("Please select a record to update.")
                                End If
                            Else
                                sStatus.ShowError("There are no records to update.")
                            End If

                        Case "Delete"
                            'Delete the selected record
                            If dgTradingNames.Rows.Count <> 0 Then
                                If dgTradingNames.ActiveRow.Cells(0).Value IsNot Nothing Then
                                    Dim msgQ As MsgBoxResult
                                    ' Nothing is deleted unless the user answers Yes; the grid is
                                    ' reloaded afterwards so the removed row disappears.
                                    msgQ = MsgBox("Are you sure you want to delete this trading name?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Trading Name")
                                    If msgQ = MsgBoxResult.Yes Then

                                        ' Deletes by the ID held by uspTradingNames rather than
                                        ' the grid cell checked above.
                                        clsDbqTradingNames.Delete(uspTradingNames.SelectedID)
                                        PopulateTradingNamesGrid(m_lngCompanyID)
                                        sStatus.ShowSuccess("Trading name deleted.")

                                    End If
                                Else
                                    sStatus.ShowError("Please select a record to delete.")
                                End If
                            Else
                                sStatus.ShowError("There are no records to delete.")
                            End If
                        Case "Close"
                            'Close the window
                            Me.DialogResult = If(m_lngCompanyID = -1, DialogResult.Cancel, DialogResult.OK)
                    End Select

                Case "Addresses"
                    'Need to create company first
                    If m_lngCompanyID = -1 Then
                        MessageBox.Show("Please create/save a company first!", "Error")
                        Exit Sub
                    End If

                    Select Case e.Item.Text

                        Case "Add New"
                            ' Same add flow as for trading names: -1 requests a new address, and
                            ' the refreshed grid then selects the ID the dialog reports.
                            Using frm As New frmAddressEdit(m_lngCompanyID, -1)
                                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    Call PopulateAddressGrid(m_lngCompanyID)
                                    Me.uspAddresses.SelectedID = frm.AddressID
                                End If
                            End Using

                        Case "Edit"
                            If dgAddresses.Rows.Count <> 0 Then
                                If dgAddresses.ActiveRow.Cells(0).Value IsNot Nothing Then

                                    Using frm As New frmAddressEdit(m_lngCompanyID, uspAddresses.SelectedID)
                                        If frm.ShowDialog() = DialogResult.OK Then
                                            Call PopulateAddressGrid(m_lngCompanyID)
                                        End If
                                        Exit Select
                                    End Using
                                Else
                                    sStatus.ShowError("Please select a record to update.")
                                End If
                            Else
                                sStatus.ShowError("There are no records to update.")
                            End If

                        Case "Delete"
                            If dgAddresses.Rows.Count <> 0 Then
                                If dgAddresses.ActiveRow.Cells(0).Value IsNot Nothing Then
                                    Dim msgQ As MsgBoxResult
                                    msgQ = MsgBox("Are you sure you want to delete this company address?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Data")
                                    If msgQ = MsgBoxResult.Yes Then
                                        ' The catch only rethrows, so a failed delete or reload
                                        ' skips the success message and is reported by the
                                        ' handler's outer catch.
                                        Try
                                            clsDbxAddresses.Delete(uspAddresses.SelectedID)
                                            Call PopulateAddressGrid(m_lngCompanyID)
                                            sStatus.ShowSuccess("Company address deleted.")
                                        Catch ex As Exception
                                            Throw
                                        End Try
                                    End If
                                Else
                                    sStatus.ShowError("Please select a record to delete.")
                                End If
                            Else
                                sStatus.ShowError("There are no records to delete.")
                            End If
                        Case "Close"
                            'Exit
                            Me.DialogResult = If(m_lngCompanyID = -1, DialogResult.Cancel, DialogResult.OK)
                    End Select

                Case "Contacts"
                    'Need to create company first
                    If m_lngCompanyID = -1 Then
                        MessageBox.Show("Please create/save a company first!", "Error")
                        Exit Sub
                    End If
                    Select Case e.Item.Text

                        Case "Add New"
                            ' The contact form also receives the combo's current text, which may
                            ' differ from the saved type if the user changed it without saving.
                            Using frm As New frmQuoteContactEdit(m_lngCompanyID, cboCoType.Text, -1)
                                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    Call PopulateContactGrid(m_lngCompanyID)
                                    Me.uspContacts.SelectedID = frm.ContactID
                                End If
                            End Using

                        Case "Edit"
                            If dgContacts.Rows.Count <> 0 Then
                                If dgContacts.ActiveRow.Cells(0).Value IsNot Nothing Then

                                    ' Editing passes the contact ID from uspContacts along with
                                    ' the company ID and the current type text.
                                    Using frm As New frmQuoteContactEdit(m_lngCompanyID, cboCoType.Text, uspContacts.SelectedID)
                                        If frm.ShowDialog() = DialogResult.OK Then
                                            Call PopulateContactGrid(m_lngCompanyID)
                                        End If
                                        Exit Select
                                    End Using
                                Else
                                    sStatus.ShowError("Please select a record to update.")
                                End If
                            Else
                                sStatus.ShowError("There are no records to update.")
                            End If

                        Case "Delete"
                            If dgContacts.Rows.Count <> 0 Then
                                If dgContacts.ActiveRow.Cells(0).Value IsNot Nothing Then
                                    ' Asks and deletes in one step; the reload after Delete keeps
                                    ' the grid in step with the database.
                                    If MsgBox("Are you sure you want to delete this company contact?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Data") = MsgBoxResult.Yes Then
                                        clsDbxContacts.Delete(uspContacts.SelectedID)
                                        Call PopulateContactGrid(m_lngCompanyID)
                                        sStatus.ShowSuccess("Company Contact deleted.")
                                    End If
                                Else
                                    sStatus.ShowError("Please select a record to update.")
                                End If
                            Else
                                sStatus.ShowError("There are no records to update.")
                            End If
                        Case "Close"
                            ' Same Close rule as the other groups, but this line is reached only
                            ' once the company exists, so here it always returns OK.
                            Me.DialogResult = If(m_lngCompanyID = -1, DialogResult.Cancel, DialogResult.OK)
                    End Select
            End Select
        Catch e1 As Exception
            ' Shows the failure for any action without closing the dialog; the message text is
            ' appended directly after the caption.
            MessageBox.Show("Error Accessing Menu" & e1.Message)
        End Try

    End Sub

#End Region

#Region "Enter Event"

    ''' <summary>
    ''' Clicking a grid selects its explorer-bar group, so the actions shown match the list the user
    ''' is working in; the group keys must equal the captions tested in ItemClick.
    ''' </summary>
    Private Sub dgTradingNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgTradingNames.Click
        Me.UltraExplorerBar1.Groups("Trading Names").Selected = True
    End Sub
    Private Sub dgContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgContacts.Click
        Me.UltraExplorerBar1.Groups("Contacts").Selected = True
    End Sub
    Private Sub dgAddresses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAddresses.Click
        Me.UltraExplorerBar1.Groups("Addresses").Selected = True
    End Sub
    ''' <summary>
    ''' Entering any company field, or clicking the type combo, selects the Company group, whose
    ''' items include Save and Close.
    ''' </summary>
    Private Sub txtCode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.Enter
        Me.UltraExplorerBar1.Groups("Company").Selected = True
    End Sub
    Private Sub cboCoType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCoType.Click
        Me.UltraExplorerBar1.Groups("Company").Selected = True
    End Sub
    Private Sub txtABN_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtABN.Enter
        Me.UltraExplorerBar1.Groups("Company").Selected = True
    End Sub
    Private Sub txtName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.Enter
        Me.UltraExplorerBar1.Groups("Company").Selected = True
    End Sub
    Private Sub txtNote_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.Enter
        Me.UltraExplorerBar1.Groups("Company").Selected = True
    End Sub
    Private Sub txtWebsite_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWebsite.Enter
        Me.UltraExplorerBar1.Groups("Company").Selected = True
    End Sub

#End Region

End Class
