''' <summary>
''' Lets the user create, edit or copy an item record in a modal dialog. The constructor stores the
''' item ID (-1 for a new item) and the copy flag. Load binds the four lookup dropdowns and, when an
''' ID was given, copies that item's row into the controls. Saving runs ValidateData, which marks
''' every failing field with the error provider, then SaveItem inserts or updates and closes the
''' dialog with OK. The image travels as a byte array in m_abytImage, taken from the stored row or a
''' browsed file, and after an insert callers can read the new ID through ItemID.
''' </summary>
Public Class frmItemAddEdit

#Region "Declarations"

    ''' <summary>
    ''' Image bytes passed to Insert or Update; stays Nothing until a stored image is loaded or a
    ''' file is browsed, so an item with no image is saved with Nothing.
    ''' </summary>
    Private m_abytImage As Byte()
    ''' <summary>
    ''' -1 marks a new item; Load, ValidateData and SaveItem compare against it, and SaveItem
    ''' replaces it with the ID that Insert returns.
    ''' </summary>
    Private m_lngItemID As Long = -1
    ''' <summary>
    ''' When True the loaded item is only a template: its code is blanked and saving inserts a new
    ''' record instead of updating the source item.
    ''' </summary>
    Private m_blnIsCopyItem As Boolean = False

#End Region


#Region "Properties"

    ''' <summary>
    ''' Lets a caller read the ID assigned by an insert once the dialog has returned OK.
    ''' </summary>
    Public Property ItemID() As Long
        Set(ByVal value As Long)
            m_lngItemID = value
        End Set
        Get
            Return m_lngItemID
        End Get
    End Property


#End Region


#Region "Constructors/Destructor"

    ''' <summary>
    ''' Both arguments are stored before Load runs; an existing ID with blnIsCopyItem True opens a
    ''' prefilled copy of that item.
    ''' </summary>
    Public Sub New(Optional ByVal lngItemID As Long = -1, Optional ByVal blnIsCopyItem As Boolean = False)
        InitializeComponent()
        m_lngItemID = lngItemID
        m_blnIsCopyItem = blnIsCopyItem
    End Sub

#End Region


#Region "Form Events"

    Private Sub frmItemAddEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The dropdowns are bound first so the lookup IDs assigned in PopulateForm have rows
            ' to select; any failure here is shown in a message box and the form stays open.
            PopulateComboBoxes()

            ' Editing or copying an item puts focus on the description, while a new item starts at
            ' the code field.
            If m_lngItemID <> -1 Then
                PopulateForm(m_lngItemID)
                txtItemDescription.Focus()
            Else
                txtItemCode.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub


    Private Sub PopulateComboBoxes()

        PopulateItemSupplier()
        PopulateLeadTime()
        PopulateWarranty()
        PopulateItemType()
    End Sub
    ''' <summary>
    ''' Loads the item's row and copies each column into its control; if no row comes back the
    ''' controls are left untouched. Nullable columns (type, image, brochure link) are tested with
    ''' their Is...Null members before being read.
    ''' </summary>
    Private Sub PopulateForm(ByVal lngItemID As Long)
        Dim drowItem As clsDbqItem.clsDrqItem

        drowItem = clsDbqItem.GetDataRow(lngItemID)

        If Not drowItem Is Nothing Then

            If m_blnIsCopyItem Then
                ' A copy gets a blank code so the user must enter a new one, which ValidateData
                ' then checks for uniqueness.
                txtItemCode.Text = ""
            Else
                txtItemCode.Text = drowItem.ItemCode
            End If

            txtItemNote.Text = drowItem.ItemNote
            txtItemDescription.Text = drowItem.ItemDescription
            ' Shown rounded to two decimals, e.g. a stored 12.3456 appears as 12.35.
            txtItemPrice.Text = Math.Round(drowItem.ItemPrice, 2)
            cboItemLeadTime.Value = drowItem.LeadTimeID
            cboItemSupplier.Value = drowItem.CompanyID
            cboItemWarranty.Value = drowItem.WarrantyID
            If drowItem.IsItemTypeIDNull Then
                cboItemType.Value = Nothing
            Else
                cboItemType.Value = drowItem.ItemTypeID
            End If
            chkItemActive.Checked = drowItem.ItemIsActive
            chkIsTaxable.Checked = drowItem.ItemIsTaxable
            If drowItem.IsItemImageNull Then
                pbProductImage.Image = Nothing
            Else
                ' The raw bytes are kept so a save writes the stored image back unchanged unless a
                ' new file is browsed.
                m_abytImage = drowItem.ItemImage
                pbProductImage.Image = modImage.ByteArrayToBitmap(m_abytImage)
            End If
            If drowItem.IsItemBrochureLinkNull Then
                txtBrochureUrl.Text = ""
            Else
                txtBrochureUrl.Text = drowItem.ItemBrochureLink
            End If

        End If

    End Sub


    ''' <summary>
    ''' Binds only active lead times, keyed by LeadTimeID and showing the description.
    ''' </summary>
    Private Sub PopulateLeadTime()
        Dim dtsLeadTime As DataSet

        dtsLeadTime = clsDbqLeadTime.GetDataSet(clsDbqLeadTime.ParamLeadTimeIsActive(True))

        Me.cboItemLeadTime.DataSource = dtsLeadTime
        Me.cboItemLeadTime.ValueMember = "LeadTimeID"
        Me.cboItemLeadTime.DisplayMember = "LeadTimeDescription"
        Me.cboItemLeadTime.DataBind()

    End Sub

    ''' <summary>
    ''' Binds companies of the "Supplier" type to the supplier dropdown, keyed by CompanyID and
    ''' showing the company name.
    ''' </summary>
    Private Sub PopulateItemSupplier()
        Dim dtsCompanies As DataSet

        dtsCompanies = clsDatabaseFunctions.CompanyGetDataset("", "", "Supplier", True, True)

        Me.cboItemSupplier.DataSource = dtsCompanies
        Me.cboItemSupplier.ValueMember = "CompanyID"
        Me.cboItemSupplier.DisplayMember = "CompanyName"
        Me.cboItemSupplier.DataBind()

    End Sub
    ''' <summary>
    ''' Binds only active warranties, keyed by WarrantyID.
    ''' </summary>
    Private Sub PopulateWarranty()
        Dim dtsWarranty As DataSet

        dtsWarranty = clsDbqWarranty.GetDataSet(clsDbqWarranty.ParamWarrantyIsActive(True))

        Me.cboItemWarranty.DataSource = dtsWarranty
        Me.cboItemWarranty.ValueMember = "WarrantyID"
        Me.cboItemWarranty.DisplayMember = "WarrantyDescription"
        Me.cboItemWarranty.DataBind()

    End Sub
    ''' <summary>
    ''' Unlike lead time and warranty, item types are bound with no active filter.
    ''' </summary>
    Private Sub PopulateItemType()

        Me.cboItemType.DataSource = clsDbqItemType.GetDataSet
        Me.cboItemType.ValueMember = "ItemTypeID"
        Me.cboItemType.DisplayMember = "ItemTypeName"
        Me.cboItemType.DataBind()

    End Sub

    ''' <summary>
    ''' Opens the warranty editor on the current selection, then rebinds the list whatever the
    ''' dialog result so added or changed warranties appear.
    ''' </summary>
    Private Sub btnWarranty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWarranty.Click

        Using fTemp As New frmWarrantyAddEdit(cboItemWarranty.Value)

            fTemp.ShowDialog()
        End Using

        PopulateWarranty()

    End Sub

    ''' <summary>
    ''' Dispatches list-bar clicks by group and item text; Save follows the same validate, save and
    ''' close path as btnSave, and errors go to ExceptionHandler.
    ''' </summary>
    Private Sub lstbarAction_ItemSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListBar.ItemEventArgs)

        Try
            Select Case e.Item.Group.Text
                Case "Item"
                    Select Case e.Item.Text
                        Case "Save"
                            If ValidateData() Then
                                SaveItem()
                                DialogResult = Windows.Forms.DialogResult.OK
                            End If

                        Case "Exit"
                            DialogResult = Windows.Forms.DialogResult.Cancel
                    End Select
            End Select
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the lead time editor on the current selection, then rebinds the list whatever the
    ''' dialog result so its changes appear.
    ''' </summary>
    Private Sub btnItemLeadTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemLeadTime.Click

        Using fTemp As New frmLeadTimeAddEdit(cboItemLeadTime.Value)

            fTemp.ShowDialog()
        End Using

        PopulateLeadTime()

    End Sub

    ''' <summary>
    ''' Loads the chosen file, scales it with limits read from configuration (width default 0,
    ''' height default 100), shows it and stores its bytes for saving.
    ''' </summary>
    Private Sub butImageBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImageBrowse.Click

        Using odlgImageSelect As New OpenFileDialog
            With odlgImageSelect

                .Title = "Select Item Image"
                .Filter = "Image Files|*.bmp;*.gif;*.png;*.jpg;*.jpeg|All Files (*.*)|*.*"
                .DefaultExt = "*.jpg"
                .Multiselect = False

                If .ShowDialog = Windows.Forms.DialogResult.OK Then

                    Try

                        ' The file bitmap is disposed when this block ends, after its resized
                        ' result has been shown and converted to bytes.
                        Using bmpItemImage As Bitmap = Bitmap.FromFile(.FileName)
                            Dim bmpResized As Bitmap

                            bmpResized = ResizeImage(bmpItemImage, Config.GetInteger("ItemImageMaxWidth", 0), Config.GetInteger("ItemImageMaxHeight", 100))

                            Me.pbProductImage.Image = bmpResized
                            Me.m_abytImage = modImage.BitmapToByteArray(bmpResized)
                        End Using

                    Catch ex As Exception
                        ' Any load, resize or conversion failure is reported here and the handler
                        ' ends without rethrowing.
                        MsgBox("Failed to set item image." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Edit Item")
                    End Try

                End If
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Only on OK is the supplier list reloaded and then set to the company returned by the dialog;
    ''' reloading first lets a company just added there be selected.
    ''' </summary>
    Private Sub btnItemSupplier_Click(sender As Object, e As EventArgs) Handles btnItemSupplier.Click

        Using fTemp As New frmCompanyView(Me.cboItemSupplier.Value, "Supplier", FormMode.Select)

            If fTemp.ShowDialog = Windows.Forms.DialogResult.OK Then
                PopulateItemSupplier()
                cboItemSupplier.Value = fTemp.CompanyID
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Makes the supplier dropdown read-only with whole-row selection, hides ID, type and status
    ''' columns, and sets captions and widths; the column names must match those in the supplier
    ''' dataset.
    ''' </summary>
    Private Sub cboItemSupplier_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboItemSupplier.InitializeLayout
        With cboItemSupplier.DisplayLayout

            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            .Bands(0).Columns("CompanyID").Hidden = True
            .Bands(0).Columns("CompanyDate").Hidden = True
            .Bands(0).Columns("CompanyTypeName").Hidden = True
            .Bands(0).Columns("CompanyIsActive").Hidden = True
            .Bands(0).Columns("CompanyTypeID").Hidden = True
            .Bands(0).Columns("CompanyTypeShow").Hidden = True

            .Bands(0).Columns("CompanyCode").Header.Caption = "Code"
            .Bands(0).Columns("CompanyCode").Width = 90

            .Bands(0).Columns("CompanyName").Header.Caption = "Name"
            .Bands(0).Columns("CompanyABN").Header.Caption = "ABN"
            .Bands(0).Columns("CompanyABN").Width = 100
            .Bands(0).Columns("CompanyNote").Header.Caption = "Note"
            .Bands(0).Columns("CompanyNote").Width = 70
            .Bands(0).Columns("CompanyWebsite").Header.Caption = "Website"
            .Bands(0).Columns("CompanyWebsite").Width = 100
        End With

    End Sub

    ''' <summary>
    ''' DialogResult is set only after a successful save, which closes the modal form; a failed
    ''' validation leaves it open with the error icons showing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If ValidateData() Then
            SaveItem()
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Runs every check even after one fails so all faulty fields get an error icon at once, and
    ''' clears the icon on fields that pass.
    ''' </summary>
    Private Function ValidateData()
        Dim drowSimilar As clsDbqItem.clsDrqItem
        Dim blnReturn As Boolean = True

        'Get similar item code
        drowSimilar = clsDbqItem.GetDataRow(clsDbqItem.ParamItemCode(txtItemCode.Text))

        ' In copy mode any row with this code is a duplicate, including the source item. Otherwise
        ' a match counts only when it belongs to another item: editing item 5 with a code held by
        ' item 5 passes, a code held by item 8 fails, and a new item at -1 fails on any match.
        If ((m_lngItemID = 0) Or m_blnIsCopyItem) AndAlso drowSimilar IsNot Nothing Then
            SetClearError(txtItemCode, "Item code already exists.")
            blnReturn = False
        ElseIf drowSimilar IsNot Nothing AndAlso drowSimilar.ItemID <> m_lngItemID Then
            SetClearError(txtItemCode, "Item code already exists.")
            blnReturn = False
        Else
            SetClearError(txtItemCode)
        End If

        ' Each required lookup is checked through its selected row rather than through its Value.
        If cboItemSupplier.ActiveRow Is Nothing Then
            SetClearError(cboItemSupplier, "Item supplier is required.")
            blnReturn = False
        Else
            SetClearError(cboItemSupplier)
        End If

        If cboItemLeadTime.ActiveRow Is Nothing Then
            SetClearError(cboItemLeadTime, "Lead time is required.")
            blnReturn = False
        Else
            SetClearError(cboItemLeadTime)
        End If

        If cboItemWarranty.ActiveRow Is Nothing Then
            SetClearError(cboItemWarranty, "Warranty is required.")
            blnReturn = False
        Else
            SetClearError(cboItemWarranty)
        End If

        If cboItemType.ActiveRow Is Nothing Then
            SetClearError(cboItemType, "Item type is required.")
            blnReturn = False
        Else
            SetClearError(cboItemType)
        End If

        Return blnReturn

    End Function

    ''' <summary>
    ''' Inserts when the item is new or a copy, otherwise updates the record with m_lngItemID; both
    ''' calls take the same fields from the controls plus the image bytes.
    ''' </summary>
    Private Sub SaveItem()
        If (m_lngItemID = -1) Or m_blnIsCopyItem Then
            m_lngItemID = clsDbqItem.Insert(txtItemCode.Text, _
                                            txtItemDescription.Text, _
                                            txtItemPrice.Text, _
                                            txtItemNote.Text, _
                                            chkItemActive.Checked, _
                                            cboItemSupplier.Value, _
                                            cboItemWarranty.Value, _
                                            cboItemLeadTime.Value, _
                                            chkIsTaxable.Checked, _
                                            cboItemType.Value, _
                                            m_abytImage, _
                                            txtBrochureUrl.Text)
            ' The new ID is kept and the copy flag cleared, so a later save from this form updates
            ' the inserted record instead of inserting again.
            m_blnIsCopyItem = False
        Else
            clsDbqItem.Update(m_lngItemID, _
                                txtItemCode.Text, _
                                txtItemDescription.Text, _
                                txtItemPrice.Text, _
                                txtItemNote.Text, _
                                chkItemActive.Checked, _
                                cboItemSupplier.Value, _
                                cboItemWarranty.Value, _
                                cboItemLeadTime.Value, _
                                chkIsTaxable.Checked, _
                                cboItemType.Value, _
                                m_abytImage, _
                                txtBrochureUrl.Text)
        End If
    End Sub


    ''' <summary>
    ''' Called with no message it clears the control's error; the icon is always placed to the left
    ''' of the control.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

    ''' <summary>
    ''' Makes the lead time dropdown read-only with whole-row selection and shows only the
    ''' description column under a "Lead Time" caption.
    ''' </summary>
    Private Sub cboItemLeadTime_InitializeLayout_1(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboItemLeadTime.InitializeLayout
        With cboItemLeadTime.DisplayLayout

            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            .Bands(0).Columns("LeadTimeID").Hidden = True
            .Bands(0).Columns("LeadTimeIsActive").Hidden = True

            .Bands(0).Columns("LeadTimeDescription").Header.Caption = "Lead Time"
            .Bands(0).Columns("LeadTimeDescription").Width = 200
        End With
    End Sub

    ''' <summary>
    ''' Same read-only setup for warranties, showing only the description column.
    ''' </summary>
    Private Sub cboItemWarranty_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboItemWarranty.InitializeLayout
        With cboItemWarranty.DisplayLayout

            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            .Bands(0).Columns("WarrantyID").Hidden = True
            .Bands(0).Columns("WarrantyIsActive").Hidden = True

            .Bands(0).Columns("WarrantyDescription").Header.Caption = "Warranty"
            .Bands(0).Columns("WarrantyDescription").Width = 200
        End With
    End Sub

    ''' <summary>
    ''' Same read-only setup for item types, hiding the ID and showing only the name.
    ''' </summary>
    Private Sub cboItemType_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboItemType.InitializeLayout
        With cboItemType.DisplayLayout

            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False

            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            .Bands(0).Columns("ItemTypeID").Hidden = True

            .Bands(0).Columns("ItemTypeName").Header.Caption = "Item Type"
            .Bands(0).Columns("ItemTypeName").Width = 200
        End With
    End Sub

#End Region


End Class
