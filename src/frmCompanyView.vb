' Shows a searchable grid of companies of one customer type, filtered by code, name and an active
' flag, and lets the user add, edit or logically delete companies, or pick one when the form is
' used as a dialog. The constructor stores the company ID, customer type and form mode, and in
' Select mode turns the form into a fixed picker with Select and Close items. Load and each path
' that can change data go through PopulateDG, which requeries with the current filter values. A
' caller reads CompanyID after an OK result to learn which company was picked.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinEditors

Public Class frmCompanyView

#Region " Declarations "

    Private m_lngCompanyID As Long = 0
    Private m_strCustomerType As String = ""
    ''' <summary>
    ''' Defaults to Insert, so the parameterless constructor gives the full management layout rather
    ''' than the picker.
    ''' </summary>
    Private m_FormMode As FormMode = FormMode.Insert

#End Region

#Region " Methods "

    ''' <summary>
    ''' After a successful Select this holds uspGrid.SelectedID; otherwise it keeps the constructor
    ''' value, or 0.
    ''' </summary>
    Public Property CompanyID() As Long
        Get
            Return m_lngCompanyID
        End Get
        Set(ByVal value As Long)
            m_lngCompanyID = value
        End Set
    End Property

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal lngCompanyID As Long, _
            ByVal strCustomerType As String, _
            ByVal objFormMode As FormMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_lngCompanyID = lngCompanyID
        ' The customer type sets the window and group titles and is also the type filter for every
        ' grid query; the combo is not used as a filter.
        m_strCustomerType = strCustomerType

        m_FormMode = objFormMode

        'Set our Form and Explorer Bar Titles
        Me.Text = m_strCustomerType
        Me.UltraExplorerBar1.Groups(0).Text = m_strCustomerType

        ' Select mode hides the type combo and active checkbox, so the user can only filter by
        ' code and name.
        If m_FormMode = FormMode.Select Then
            Me.UltraExplorerBar1.Groups(0).Items("Select").Visible = True
            Me.UltraExplorerBar1.Groups(0).Items("Close").Visible = True
            Me.lblCompanyType.Visible = False
            Me.cboTypes.Visible = False
            Me.chkIsActive.Visible = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub frmCompanyView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Default to Is Active
        Me.chkIsActive.Checked = True

        ' The grid is filled in both modes, but the combo is only bound when it is visible.
        If m_FormMode = FormMode.Select Then
            PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
        Else
            PopulateCombo()
            PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
        End If
    End Sub

    Private Sub PopulateDG(ByVal strCode As String, _
            ByVal strName As String, _
            ByVal strType As String, _
            ByVal blnIsActive As Boolean)
        Dim ds As DataSet = clsDatabaseFunctions.CompanyGetDataset(strCode, strName, strType, blnIsActive, True)

        Me.uspGrid.Populate(ds)

        'Tell the DG Nav control which grid to work with
        Me.gridNav.MyGrid = Me.dg
    End Sub

    Private Sub PopulateCombo()
        Dim ds As DataSet = clsDbxCompanyTypes.GetDataSet()
        ' The combo's Text, the displayed type name, is what gets passed to the edit dialog.
        cboTypes.DataSource = ds
        cboTypes.DisplayMember = "CompanyTypeName"
        cboTypes.ValueMember = "CompanyTypeID"
        cboTypes.DataBind()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        'Which button was clicked??
        Select Case e.Item.Text
            Case "Select"
                'Select item and return
                If Not Me.dg.ActiveRow Is Nothing Then
                    ' A SelectedID of -1 is treated as no selection: an error is shown and the
                    ' dialog stays open.
                    m_lngCompanyID = Me.uspGrid.SelectedID

                    If m_lngCompanyID = -1 Then
                        sStatus.ShowError("Select an item.")
                    Else
                        ' Setting DialogResult on a modal form closes it, and the caller then
                        ' reads CompanyID.
                        DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
            Case "Add New"
                'Open Edit form in Insert mode
                Using dlg As New frmQuoteCompanyEdit(cboTypes.Text, -1)
                    If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
                    End If
                End Using
            Case "Edit"
                'Open Edit form in Edit mode
                If Not Me.dg.ActiveRow Is Nothing Then
                    Using dlg As New frmQuoteCompanyEdit(cboTypes.Text, Me.uspGrid.SelectedID)
                        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
                        End If
                    End Using
                End If
            Case "Delete"
                If Not Me.dg.ActiveRow Is Nothing Then
                    If MsgBox("Are you sure you want to delete this company?", vbQuestion + vbYesNo, "Delete Company") = MsgBoxResult.Yes Then
                        'Do a logical delete
                        Try
                            ' Only the IsActive flag is cleared, so with the active filter checked
                            ' the company disappears on refresh. If the update throws, the refresh
                            ' is skipped and the grid keeps its current rows.
                            clsDbxCompanies.Update(Me.uspGrid.SelectedID, clsDbxCompanies.ParamCompanyIsActive(False))

                            'Refresh Grid
                            PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
                        Catch ex As Exception
                            ExceptionHandler(ex)
                        End Try
                    End If
                End If
            Case "Close"
                'Close the form
                DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking a row does the same as the Edit item, reloading the grid only on OK.
    ''' </summary>
    Private Sub dg_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dg.DoubleClickRow
        If Not Me.dg.ActiveRow Is Nothing Then
            Using dlg As New frmQuoteCompanyEdit(cboTypes.Text, Me.uspGrid.SelectedID)
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    PopulateDG(txtCode.Text, txtName.Text, m_strCustomerType, chkIsActive.Checked)
                End If
            End Using
        End If
    End Sub

End Class
