' Lets the user create or edit one address for a company. On load it fills five lookup combos from
' data-access tables, then, if an existing address id was supplied, copies that stored row into
' the fields. The side buttons open child edit dialogs; when one returns OK, the matching combo is
' reloaded and the new entry is selected. Saving first validates every field, showing an error
' icon on each failure, then inserts or updates and closes the dialog with OK.
Imports System.Data.SqlClient

Public Class frmAddressEdit
    ''' <summary>
    ''' Company that owns the address. It is passed to both Insert and Update, so the constructor
    ''' must set it before the user can save.
    ''' </summary>
    Private m_lngCompanyID As Long = -1
    ''' <summary>
    ''' A value of -1 marks an unsaved address, and the save button chooses insert or update on it.
    ''' After an insert it holds the returned id, so a later save updates that record.
    ''' </summary>
    Private m_lngAddressID As Long = -1

    ''' <summary>
    ''' Lets the caller read the saved id after the dialog returns OK. If it is set before Load, it
    ''' also decides which record PopulateForm shows.
    ''' </summary>
    Public Property AddressID As Long
        Get
            Return m_lngAddressID
        End Get
        Set(value As Long)
            m_lngAddressID = value
        End Set
    End Property

    ''' <summary>
    ''' Leaving lngAddressID at its default of -1 opens the form for a new address.
    ''' </summary>
    Public Sub New(ByVal lngCompanyID As Long, _
                   Optional ByVal lngAddressID As Long = -1)
        InitializeComponent()

        m_lngCompanyID = lngCompanyID
        m_lngAddressID = lngAddressID
    End Sub

    Private Sub frmAddressEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The lookups are bound before PopulateForm because assigning Value to a combo only
        ' selects something once its list holds rows with those ids.
        Call PoplulateAddressTypes()
        Call PoplulateSuburbs()
        Call PoplulatePostcodes()
        Call PoplulateStates()
        Call PoplulateCountries()
        Call PopulateForm(m_lngAddressID)

        'Need to set next focus so they can change addresses using the keyboard
        txtLine1.Focus()
    End Sub

    Private Sub PoplulateAddressTypes()
        Dim DTX As clsDbxAddressTypes.clsDtxAddressTypes

        ' The filter is passed as a SqlParameter array, so only types matching the show flag are
        ' offered.
        DTX = clsDbxAddressTypes.GetDataTable(New SqlParameter() {clsDbxAddressTypes.ParamAddressTypeShow(True)})
        cboAddressTypes.DataSource = DTX
        ' The combo displays names but its Value carries the id column, and the rest of the form
        ' reads and writes Value as an id.
        cboAddressTypes.DisplayMember = "AddressTypeName"
        cboAddressTypes.ValueMember = "AddressTypeID"
        cboAddressTypes.DataBind()
    End Sub

    Private Sub PoplulateSuburbs()
        Dim DTX As clsDbxSuburbs.clsDtxSuburbs

        DTX = clsDbxSuburbs.GetDataTable()
        cboSuburbs.DataSource = DTX
        cboSuburbs.DisplayMember = "SuburbName"
        cboSuburbs.ValueMember = "SuburbID"
        cboSuburbs.DataBind()
    End Sub

    Private Sub PoplulatePostcodes()
        Dim DTX As clsDbxPostcodes.clsDtxPostcodes

        DTX = clsDbxPostcodes.GetDataTable()
        cboPostcode.DataSource = DTX
        cboPostcode.DisplayMember = "PostcodeNumber"
        cboPostcode.ValueMember = "PostcodeID"
        cboPostcode.DataBind()
    End Sub

    Private Sub PoplulateStates()
        Dim DTX As clsDbxStates.clsDtxStates

        DTX = clsDbxStates.GetDataTable()
        cboStates.DataSource = DTX
        cboStates.DisplayMember = "StateName"
        cboStates.ValueMember = "StateID"
        cboStates.DataBind()
    End Sub

    Private Sub PoplulateCountries()
        Dim DTX As clsDbxCountries.clsDtxCountries

        DTX = clsDbxCountries.GetDataTable()
        cboCountries.DataSource = DTX
        cboCountries.DisplayMember = "CountryName"
        cboCountries.ValueMember = "CountryID"
        cboCountries.DataBind()
    End Sub

    Private Sub PopulateForm(ByVal lngAddressID As Long)
        Dim DRX As clsDbxAddresses.clsDrxAddresses

        ' An id of zero or less, including the default -1, leaves every field blank for a new
        ' entry.
        If lngAddressID > 0 Then
            DRX = clsDbxAddresses.GetDataRow(lngAddressID)
            With DRX
                cboAddressTypes.Value = .AddressTypeID
                txtLine1.Text = .AddressLine1
                txtLine2.Text = .AddressLine2
                cboSuburbs.Value = .SuburbID
                cboPostcode.Value = .PostcodeID
                cboStates.Value = .StateID
                cboCountries.Value = .CountryID
            End With
        End If
    End Sub

    Private Sub btnAddressType_Click(sender As System.Object, e As System.EventArgs) Handles btnAddressType.Click
        Dim DR As System.Windows.Forms.DialogResult
        Dim lngAddressTypeID As Long

        ' AddressTypeID is read inside the Using block, before the dialog is disposed, but it is
        ' only applied when the result is OK.
        Using AddressTypeBox As New frmAddressTypeEdit
            DR = AddressTypeBox.ShowDialog()
            lngAddressTypeID = AddressTypeBox.AddressTypeID
        End Using

        If DR = Windows.Forms.DialogResult.OK Then
            ' The list is reloaded before Value is set so the newly added id exists among the rows
            ' and can be selected.
            Call PoplulateAddressTypes()

            cboAddressTypes.Value = lngAddressTypeID
        End If
    End Sub

    Private Sub btnSuburbs_Click(sender As System.Object, e As System.EventArgs) Handles btnSuburbs.Click
        Using SuburbBox As New frmSuburbEdit
            ' The same pattern as address types: refresh the list, then select the id the child
            ' dialog reports.
            If SuburbBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call PoplulateSuburbs()
                cboSuburbs.Value = SuburbBox.SuburbID
            End If
        End Using
    End Sub

    Private Sub btnPostcodes_Click(sender As System.Object, e As System.EventArgs) Handles btnPostcodes.Click
        Using PostcodeBox As New frmPostcodeEdit
            If PostcodeBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call PoplulatePostcodes()
                cboPostcode.Value = PostcodeBox.PostcodeID
            End If
        End Using
    End Sub

    Private Sub btnStates_Click(sender As System.Object, e As System.EventArgs) Handles btnStates.Click
        Using StateBox As New frmStateEdit
            If StateBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call PoplulateStates()
                cboStates.Value = StateBox.StateID
            End If
        End Using
    End Sub

    Private Sub btnCountries_Click(sender As System.Object, e As System.EventArgs) Handles btnCountries.Click
        Using CountryBox As New frmCountryEdit
            If CountryBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call PoplulateCountries()
                cboCountries.Value = CountryBox.CountryID
            End If
        End Using
    End Sub

    Private Function ValidateForm() As Boolean
        Dim blnValid As Boolean = True

        Try
            ' ActiveRow is Nothing when the combo's text does not match any row in its list.
            If cboAddressTypes.ActiveRow Is Nothing Then
                Call SetClearError(cboAddressTypes, "Please enter a valid address type.")
                cboAddressTypes.Focus()
                blnValid = False
            Else
                ' Calling without a message removes any icon left by an earlier failed attempt.
                Call SetClearError(cboAddressTypes)
            End If

            ' Only empty text fails here; text made only of spaces passes.
            If String.IsNullOrEmpty(txtLine1.Text) Then
                Call SetClearError(txtLine1, "Please enter an address line.")
                If blnValid Then txtLine1.Focus()
                blnValid = False
            Else
                Call SetClearError(txtLine1)
            End If

            If cboSuburbs.ActiveRow Is Nothing Then
                Call SetClearError(cboSuburbs, "Please enter a valid suburb.")
                If blnValid Then cboSuburbs.Focus()
                blnValid = False
            Else
                Call SetClearError(cboSuburbs)
            End If

            If cboPostcode.ActiveRow Is Nothing Then
                Call SetClearError(cboPostcode, "Please enter a valid postcode.")
                If blnValid Then cboPostcode.Focus()
                blnValid = False
            Else
                Call SetClearError(cboPostcode)
            End If

            If cboStates.ActiveRow Is Nothing Then
                Call SetClearError(cboStates, "Please enter a valid state.")
                If blnValid Then cboStates.Focus()
                blnValid = False
            Else
                Call SetClearError(cboStates)
            End If

            If cboCountries.ActiveRow Is Nothing Then
                Call SetClearError(cboCountries, "Please enter a valid country.")
                If blnValid Then cboCountries.Focus()
                blnValid = False
            Else
                Call SetClearError(cboCountries)
            End If
        Catch ex As Exception
            ' Any exception counts as invalid, so the caller will not save.
            ExceptionHandler(ex)
            blnValid = False
        End Try

        Return blnValid
    End Function

    Private Sub btnSaveExit_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                ' Only the -1 marker triggers an insert; any other id is updated in place.
                If m_lngAddressID = -1 Then
                    ' Insert takes its ids positionally in the order suburb, state, address type,
                    ' postcode, country, company, so the arguments must keep this sequence.
                    m_lngAddressID = clsDbxAddresses.Insert(txtLine1.Text, _
                                                            txtLine2.Text, _
                                                            CLng(cboSuburbs.Value), _
                                                            CLng(cboStates.Value), _
                                                            CLng(cboAddressTypes.Value), _
                                                            CLng(cboPostcode.Value), _
                                                            CLng(cboCountries.Value), _
                                                            m_lngCompanyID)
                Else
                    ' Update takes the id plus named parameters built by helper methods, so their
                    ' order in the array carries no meaning.
                    clsDbxAddresses.Update(m_lngAddressID, _
                                           New SqlParameter() {clsDbxAddresses.ParamAddressLine1(txtLine1.Text), _
                                                               clsDbxAddresses.ParamAddressLine2(txtLine2.Text), _
                                                               clsDbxAddresses.ParamAddressTypeID(CLng(cboAddressTypes.Value)), _
                                                               clsDbxAddresses.ParamSuburbID(CLng(cboSuburbs.Value)), _
                                                               clsDbxAddresses.ParamStateID(CLng(cboStates.Value)), _
                                                               clsDbxAddresses.ParamPostcodeID(CLng(cboPostcode.Value)), _
                                                               clsDbxAddresses.ParamCountryID(CLng(cboCountries.Value)), _
                                                               clsDbxAddresses.ParamCompanyID(m_lngCompanyID)})
                End If

                ' Setting DialogResult closes the modal form and returns OK to the caller. It is
                ' reached only when validation passed and the database call did not throw.
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ' On failure the form stays open with the user's entries intact, so they can retry.
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        ' The icon alignment is set on every call so each control shows its icon on the left,
        ' whether the error is being set or cleared.
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        ' A Nothing message clears the icon, which is what the one-argument calls in ValidateForm
        ' rely on.
        epError.SetError(cControl, strError)
    End Sub
End Class
