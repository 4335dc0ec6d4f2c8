' Lists items in a grid filtered by item code, description and supplier text, and lets the user
' add, edit or copy items through frmItemAddEdit dialogs, refreshing the grid whenever a dialog
' returns OK. In Select mode the form acts as a fixed-size picker: the active row's ID is stored
' in ItemID and DialogResult becomes OK, while Close returns Cancel. Explorer-bar clicks are
' dispatched on caption text, so the group and item captions must match the strings tested here
' exactly. Load reads the tax setting before filling the grid and the supplier list.
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid

Public Class frmItemView

    ''' <summary>
    ''' Stays Insert when the parameterless constructor is used; only Select changes which
    ''' explorer-bar items show.
    ''' </summary>
    Private m_formMode As FormMode = FormMode.Insert
    ''' <summary>
    ''' Left at 0 when the GST setting is missing or not a number, because TryParse writes 0 on
    ''' failure.
    ''' </summary>
    Private m_dblTaxPercentage As Double

    ''' <summary>
    ''' -1 means no item was chosen, so callers should read ItemID only after a DialogResult of OK.
    ''' </summary>
    Private m_lngItemID As Long = -1 'ID to return to caller

    Public Property ItemID() As Long
        Get
            Return m_lngItemID
        End Get
        Set(ByVal value As Long)
            m_lngItemID = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Select mode shows the Select and Close items and fixes the border, so the form behaves as a
    ''' modal picker.
    ''' </summary>
    Public Sub New(ByVal objformMode As FormMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Store the form mode.
        m_formMode = objformMode

        'Show relevant UEB buttons.
        If objformMode = FormMode.Select Then
            Me.uebItem.Groups.Item("Item").Items.Item("Select").Visible = True
            Me.uebItem.Groups.Item("Item").Items.Item("Close").Visible = True

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            Me.WindowState = FormWindowState.Normal
        End If

    End Sub

    Private Sub frmItemView_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' This handler only catches failures from the configuration read; PopulateDG reports its
        ' own errors.
        Try
            'Get the tax percentage.
            Dim strTemp As String = clsDatabaseFunctions.ConfigurationGetValue("GST")
            If strTemp IsNot Nothing Then
                Double.TryParse(strTemp, m_dblTaxPercentage)
            End If

            ' Runs before PopulateItemSupplier, so the first supplier filter uses the combo's text
            ' before it is bound.
            PopulateDG(Me.txtItemCode.Text, Me.txtItemDescription.Text, Me.cboItemSupplier.Text)

        Catch ex As Exception
            mdlLogging.ExceptionHandler(ex)
        End Try

        'Populate the supplier control.
        PopulateItemSupplier()

        'Set initial focus.
        Me.dg.Focus()

    End Sub

    Private Sub PopulateItemSupplier()

        'Get the suppliers.
        Dim objDataSet As DataSet = clsDatabaseFunctions.CompanyGetDataset("", "", "Supplier", True, True)

        'Bind combo.
        Me.cboItemSupplier.DataSource = objDataSet
        ' The combo's value is CompanyID, but every search passes its Text, the displayed company
        ' name.
        Me.cboItemSupplier.ValueMember = "CompanyID"
        Me.cboItemSupplier.DisplayMember = "CompanyName"
        Me.cboItemSupplier.DataBind()

    End Sub

    ''' <summary>
    ''' Populates the datagrid.
    ''' </summary>
    Private Sub PopulateDG(ByVal strItemCode As String, ByVal strItemDescription As String, ByVal strSupplier As String)
        Try

            ' Filters come straight from the search boxes; the supplier argument is the display
            ' text, not an ID.
            Dim ds As DataSet = clsDatabaseFunctions.ItemGetDataset(strItemCode, strItemDescription, strSupplier)

            'Store the current selected id.
            uspGrid.Populate(ds)

            'Bind nav bar.
            gridNav.MyGrid = Me.dg

        Catch ex As Exception
            ' Errors are shown to the user rather than logged, so Load's catch never sees them.
            MessageBox.Show("PopulateDG: " & ex.Message)
        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' Clears any earlier status error before a new search.
        sStatus.Clear()

        'Refresh the grid.
        Call PopulateDG(Me.txtItemCode.Text, Me.txtItemDescription.Text, Me.cboItemSupplier.Text)

    End Sub

    Private Sub uebItem_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebItem.ItemClick

        sStatus.Clear()

        Select Case e.Item.Group.Text
            Case "Item"
                Select Case e.Item.Text

                    Case "Select"
                        ' With no active row the click is silently ignored.
                        If Me.dg.ActiveRow Is Nothing Then
                        Else
                            m_lngItemID = uspGrid.SelectedID
                            ' A SelectedID of -1 keeps the form open with an error instead of
                            ' returning OK.
                            If m_lngItemID = -1 Then
                                sStatus.ShowError("Select an item.")
                            Else
                                ' Setting DialogResult on a modally shown form closes it and
                                ' returns OK to the caller.
                                Me.DialogResult = Windows.Forms.DialogResult.OK
                            End If
                        End If

                    Case "Add New"
                        'Add new.
                        Using frmItemAddEdit As New frmItemAddEdit(-1, False)
                            If frmItemAddEdit.ShowDialog = Windows.Forms.DialogResult.OK Then

                                'Refresh the grid.
                                Call Me.PopulateDG(Me.txtItemCode.Text, Me.txtItemDescription.Text, Me.cboItemSupplier.Text)

                            Else
                                'Nothing.
                            End If
                        End Using

                    Case "Edit"
                        If Me.dg.ActiveRow Is Nothing Then
                        Else
                            'Edit from dg.
                            Using objItem As New frmItemAddEdit(uspGrid.SelectedID, False)
                                If objItem.ShowDialog = Windows.Forms.DialogResult.OK Then

                                    'Refresh the grid.
                                    Call PopulateDG(Me.txtItemCode.Text, Me.txtItemDescription.Text, Me.cboItemSupplier.Text)
                                    ' Reselects the edited item after the refresh, using the ID
                                    ' reported by the dialog.
                                    uspGrid.SelectedID = objItem.ItemID

                                Else
                                    'Nothing.
                                End If
                            End Using
                        End If

                    Case "Copy"
                        If Me.dg.ActiveRow Is Nothing Then
                        Else
                            'Copy
                            Using objItem As New frmItemAddEdit(uspGrid.SelectedID, True)
                                If objItem.ShowDialog = Windows.Forms.DialogResult.OK Then

                                    'Refresh the grid.
                                    Call PopulateDG(Me.txtItemCode.Text, Me.txtItemDescription.Text, Me.cboItemSupplier.Text)

                                Else
                                    'Nothing.
                                End If
                            End Using
                        End If

                    Case "Close"
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Same as the Edit item, except the selection is not restored after the refresh.
    ''' </summary>
    Private Sub dg_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dg.DoubleClickRow

        If Me.dg.ActiveRow Is Nothing Then
        Else
            'Edit from dg.
            Using objItem As New frmItemAddEdit(uspGrid.SelectedID, False)
                If objItem.ShowDialog = Windows.Forms.DialogResult.OK Then

                    'Refresh the grid.
                    Call PopulateDG(Me.txtItemCode.Text, Me.txtItemDescription.Text, Me.cboItemSupplier.Text)

                Else
                    'Nothing.
                End If
            End Using
        End If
    End Sub

End Class
