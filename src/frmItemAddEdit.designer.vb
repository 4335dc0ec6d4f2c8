<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemAddEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmItemAddEdit))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnItemSupplier = New Infragistics.Win.Misc.UltraButton()
        Me.txtItemCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtItemDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtItemNote = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboItemSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtBrochureUrl = New System.Windows.Forms.TextBox()
        Me.butImageBrowse = New System.Windows.Forms.Button()
        Me.pbProductImage = New System.Windows.Forms.PictureBox()
        Me.cboItemType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblItemTypeLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.txtItemPrice = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnWarranty = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkIsTaxable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkItemActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnItemLeadTime = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboItemLeadTime = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboItemWarranty = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnExit = New Infragistics.Win.Misc.UltraButton()
        Me.epError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItemSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.pbProductImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItemType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsTaxable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkItemActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItemLeadTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItemWarranty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 11)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(846, 503)
        Me.UltraGroupBox1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 393.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 393.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 393.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 393.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(834, 491)
        Me.TableLayoutPanel1.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UltraLabel2)
        Me.Panel1.Controls.Add(Me.UltraLabel3)
        Me.Panel1.Controls.Add(Me.btnItemSupplier)
        Me.Panel1.Controls.Add(Me.txtItemCode)
        Me.Panel1.Controls.Add(Me.txtItemDescription)
        Me.Panel1.Controls.Add(Me.UltraLabel4)
        Me.Panel1.Controls.Add(Me.txtItemNote)
        Me.Panel1.Controls.Add(Me.UltraLabel8)
        Me.Panel1.Controls.Add(Me.cboItemSupplier)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(417, 491)
        Me.Panel1.TabIndex = 0
        '
        'UltraLabel2
        '
        Appearance1.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel2.Appearance = Appearance1
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 3)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(66, 23)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Item Code:"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(3, 29)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(92, 23)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Item Description:"
        '
        'btnItemSupplier
        '
        Me.btnItemSupplier.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnItemSupplier.Location = New System.Drawing.Point(370, 465)
        Me.btnItemSupplier.Name = "btnItemSupplier"
        Me.btnItemSupplier.Size = New System.Drawing.Size(31, 23)
        Me.btnItemSupplier.TabIndex = 8
        Me.btnItemSupplier.Text = "..."
        '
        'txtItemCode
        '
        Me.txtItemCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemCode.Location = New System.Drawing.Point(101, 3)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(300, 21)
        Me.txtItemCode.TabIndex = 1
        '
        'txtItemDescription
        '
        Me.txtItemDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemDescription.Location = New System.Drawing.Point(101, 32)
        Me.txtItemDescription.Multiline = True
        Me.txtItemDescription.Name = "txtItemDescription"
        Me.txtItemDescription.Size = New System.Drawing.Size(300, 398)
        Me.txtItemDescription.TabIndex = 3
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel4.Location = New System.Drawing.Point(3, 436)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(70, 23)
        Me.UltraLabel4.TabIndex = 4
        Me.UltraLabel4.Text = "Item Note:"
        '
        'txtItemNote
        '
        Me.txtItemNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemNote.Location = New System.Drawing.Point(101, 436)
        Me.txtItemNote.Name = "txtItemNote"
        Me.txtItemNote.Size = New System.Drawing.Size(300, 21)
        Me.txtItemNote.TabIndex = 5
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance13.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel8.Appearance = Appearance13
        Me.UltraLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.Location = New System.Drawing.Point(3, 466)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(80, 23)
        Me.UltraLabel8.TabIndex = 6
        Me.UltraLabel8.Text = "Item Supplier:"
        '
        'cboItemSupplier
        '
        Me.cboItemSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboItemSupplier.DisplayLayout.Appearance = Appearance9
        Me.cboItemSupplier.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboItemSupplier.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemSupplier.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemSupplier.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.cboItemSupplier.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemSupplier.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.cboItemSupplier.DisplayLayout.MaxColScrollRegions = 1
        Me.cboItemSupplier.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboItemSupplier.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboItemSupplier.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.cboItemSupplier.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboItemSupplier.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemSupplier.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboItemSupplier.DisplayLayout.Override.CellAppearance = Appearance22
        Me.cboItemSupplier.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboItemSupplier.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemSupplier.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.cboItemSupplier.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.cboItemSupplier.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboItemSupplier.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.cboItemSupplier.DisplayLayout.Override.RowAppearance = Appearance25
        Me.cboItemSupplier.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboItemSupplier.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.cboItemSupplier.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboItemSupplier.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboItemSupplier.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboItemSupplier.Location = New System.Drawing.Point(101, 465)
        Me.cboItemSupplier.MaxDropDownItems = 100
        Me.cboItemSupplier.Name = "cboItemSupplier"
        Me.cboItemSupplier.Size = New System.Drawing.Size(261, 22)
        Me.cboItemSupplier.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.UltraLabel5)
        Me.Panel2.Controls.Add(Me.UltraLabel1)
        Me.Panel2.Controls.Add(Me.txtBrochureUrl)
        Me.Panel2.Controls.Add(Me.butImageBrowse)
        Me.Panel2.Controls.Add(Me.pbProductImage)
        Me.Panel2.Controls.Add(Me.cboItemType)
        Me.Panel2.Controls.Add(Me.UltraLabel7)
        Me.Panel2.Controls.Add(Me.lblItemTypeLabel)
        Me.Panel2.Controls.Add(Me.txtItemPrice)
        Me.Panel2.Controls.Add(Me.btnWarranty)
        Me.Panel2.Controls.Add(Me.UltraLabel6)
        Me.Panel2.Controls.Add(Me.chkIsTaxable)
        Me.Panel2.Controls.Add(Me.chkItemActive)
        Me.Panel2.Controls.Add(Me.btnItemLeadTime)
        Me.Panel2.Controls.Add(Me.UltraLabel9)
        Me.Panel2.Controls.Add(Me.cboItemLeadTime)
        Me.Panel2.Controls.Add(Me.cboItemWarranty)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(417, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(417, 491)
        Me.Panel2.TabIndex = 1
        '
        'txtBrochureUrl
        '
        Me.txtBrochureUrl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBrochureUrl.Location = New System.Drawing.Point(115, 114)
        Me.txtBrochureUrl.Multiline = True
        Me.txtBrochureUrl.Name = "txtBrochureUrl"
        Me.txtBrochureUrl.Size = New System.Drawing.Size(287, 45)
        Me.txtBrochureUrl.TabIndex = 11
        '
        'butImageBrowse
        '
        Me.butImageBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butImageBrowse.Location = New System.Drawing.Point(371, 424)
        Me.butImageBrowse.Name = "butImageBrowse"
        Me.butImageBrowse.Size = New System.Drawing.Size(31, 23)
        Me.butImageBrowse.TabIndex = 15
        Me.butImageBrowse.Text = "..."
        Me.butImageBrowse.UseVisualStyleBackColor = True
        '
        'pbProductImage
        '
        Me.pbProductImage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbProductImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbProductImage.Location = New System.Drawing.Point(27, 239)
        Me.pbProductImage.Name = "pbProductImage"
        Me.pbProductImage.Size = New System.Drawing.Size(375, 179)
        Me.pbProductImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbProductImage.TabIndex = 37
        Me.pbProductImage.TabStop = False
        '
        'cboItemType
        '
        Me.cboItemType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboItemType.DisplayLayout.Appearance = Appearance2
        Me.cboItemType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboItemType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemType.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.cboItemType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemType.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.cboItemType.DisplayLayout.MaxColScrollRegions = 1
        Me.cboItemType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboItemType.DisplayLayout.Override.ActiveCellAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.SystemColors.Highlight
        Appearance15.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboItemType.DisplayLayout.Override.ActiveRowAppearance = Appearance15
        Me.cboItemType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboItemType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemType.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboItemType.DisplayLayout.Override.CellAppearance = Appearance17
        Me.cboItemType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboItemType.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemType.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance31.TextHAlignAsString = "Left"
        Me.cboItemType.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.cboItemType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboItemType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.cboItemType.DisplayLayout.Override.RowAppearance = Appearance3
        Me.cboItemType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboItemType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance4
        Me.cboItemType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboItemType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboItemType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboItemType.Location = New System.Drawing.Point(115, 86)
        Me.cboItemType.MaxDropDownItems = 100
        Me.cboItemType.Name = "cboItemType"
        Me.cboItemType.Size = New System.Drawing.Size(287, 22)
        Me.cboItemType.TabIndex = 9
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(5, 7)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(96, 17)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Item Price ($):"
        '
        'lblItemTypeLabel
        '
        Appearance32.ForeColor = System.Drawing.Color.Red
        Me.lblItemTypeLabel.Appearance = Appearance32
        Me.lblItemTypeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemTypeLabel.Location = New System.Drawing.Point(5, 90)
        Me.lblItemTypeLabel.Name = "lblItemTypeLabel"
        Me.lblItemTypeLabel.Size = New System.Drawing.Size(96, 18)
        Me.lblItemTypeLabel.TabIndex = 8
        Me.lblItemTypeLabel.Text = "Item Type:"
        '
        'txtItemPrice
        '
        Me.txtItemPrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItemPrice.Location = New System.Drawing.Point(115, 3)
        Me.txtItemPrice.Name = "txtItemPrice"
        Me.txtItemPrice.Size = New System.Drawing.Size(287, 21)
        Me.txtItemPrice.TabIndex = 1
        '
        'btnWarranty
        '
        Me.btnWarranty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWarranty.Location = New System.Drawing.Point(371, 58)
        Me.btnWarranty.Name = "btnWarranty"
        Me.btnWarranty.Size = New System.Drawing.Size(31, 22)
        Me.btnWarranty.TabIndex = 7
        Me.btnWarranty.Text = "..."
        '
        'UltraLabel6
        '
        Appearance33.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel6.Appearance = Appearance33
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(5, 33)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(96, 19)
        Me.UltraLabel6.TabIndex = 2
        Me.UltraLabel6.Text = "Item Lead Time:"
        '
        'chkIsTaxable
        '
        Me.chkIsTaxable.Checked = True
        Me.chkIsTaxable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsTaxable.Location = New System.Drawing.Point(5, 165)
        Me.chkIsTaxable.Name = "chkIsTaxable"
        Me.chkIsTaxable.Size = New System.Drawing.Size(96, 20)
        Me.chkIsTaxable.TabIndex = 12
        Me.chkIsTaxable.Text = "Is Taxable"
        '
        'chkItemActive
        '
        Me.chkItemActive.Checked = True
        Me.chkItemActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkItemActive.Location = New System.Drawing.Point(5, 191)
        Me.chkItemActive.Name = "chkItemActive"
        Me.chkItemActive.Size = New System.Drawing.Size(96, 20)
        Me.chkItemActive.TabIndex = 13
        Me.chkItemActive.Text = "Item Active"
        '
        'btnItemLeadTime
        '
        Me.btnItemLeadTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnItemLeadTime.Location = New System.Drawing.Point(371, 30)
        Me.btnItemLeadTime.Name = "btnItemLeadTime"
        Me.btnItemLeadTime.Size = New System.Drawing.Size(31, 22)
        Me.btnItemLeadTime.TabIndex = 4
        Me.btnItemLeadTime.Text = "..."
        '
        'UltraLabel9
        '
        Appearance34.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel9.Appearance = Appearance34
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(5, 61)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(96, 19)
        Me.UltraLabel9.TabIndex = 5
        Me.UltraLabel9.Text = "Item Warranty:"
        '
        'cboItemLeadTime
        '
        Me.cboItemLeadTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboItemLeadTime.DisplayLayout.Appearance = Appearance35
        Me.cboItemLeadTime.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboItemLeadTime.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemLeadTime.DisplayLayout.GroupByBox.Appearance = Appearance36
        Appearance37.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemLeadTime.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance37
        Me.cboItemLeadTime.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance38.BackColor2 = System.Drawing.SystemColors.Control
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemLeadTime.DisplayLayout.GroupByBox.PromptAppearance = Appearance38
        Me.cboItemLeadTime.DisplayLayout.MaxColScrollRegions = 1
        Me.cboItemLeadTime.DisplayLayout.MaxRowScrollRegions = 1
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboItemLeadTime.DisplayLayout.Override.ActiveCellAppearance = Appearance39
        Appearance40.BackColor = System.Drawing.SystemColors.Highlight
        Appearance40.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboItemLeadTime.DisplayLayout.Override.ActiveRowAppearance = Appearance40
        Me.cboItemLeadTime.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboItemLeadTime.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemLeadTime.DisplayLayout.Override.CardAreaAppearance = Appearance41
        Appearance42.BorderColor = System.Drawing.Color.Silver
        Appearance42.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboItemLeadTime.DisplayLayout.Override.CellAppearance = Appearance42
        Me.cboItemLeadTime.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboItemLeadTime.DisplayLayout.Override.CellPadding = 0
        Appearance43.BackColor = System.Drawing.SystemColors.Control
        Appearance43.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance43.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemLeadTime.DisplayLayout.Override.GroupByRowAppearance = Appearance43
        Appearance45.TextHAlignAsString = "Left"
        Me.cboItemLeadTime.DisplayLayout.Override.HeaderAppearance = Appearance45
        Me.cboItemLeadTime.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboItemLeadTime.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Me.cboItemLeadTime.DisplayLayout.Override.RowAppearance = Appearance46
        Me.cboItemLeadTime.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboItemLeadTime.DisplayLayout.Override.TemplateAddRowAppearance = Appearance47
        Me.cboItemLeadTime.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboItemLeadTime.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboItemLeadTime.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboItemLeadTime.Location = New System.Drawing.Point(115, 30)
        Me.cboItemLeadTime.MaxDropDownItems = 100
        Me.cboItemLeadTime.Name = "cboItemLeadTime"
        Me.cboItemLeadTime.Size = New System.Drawing.Size(250, 22)
        Me.cboItemLeadTime.TabIndex = 3
        '
        'cboItemWarranty
        '
        Me.cboItemWarranty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboItemWarranty.DisplayLayout.Appearance = Appearance48
        Me.cboItemWarranty.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboItemWarranty.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemWarranty.DisplayLayout.GroupByBox.Appearance = Appearance49
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemWarranty.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance50
        Me.cboItemWarranty.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance27.BackColor2 = System.Drawing.SystemColors.Control
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboItemWarranty.DisplayLayout.GroupByBox.PromptAppearance = Appearance27
        Me.cboItemWarranty.DisplayLayout.MaxColScrollRegions = 1
        Me.cboItemWarranty.DisplayLayout.MaxRowScrollRegions = 1
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboItemWarranty.DisplayLayout.Override.ActiveCellAppearance = Appearance28
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboItemWarranty.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.cboItemWarranty.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboItemWarranty.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemWarranty.DisplayLayout.Override.CardAreaAppearance = Appearance30
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboItemWarranty.DisplayLayout.Override.CellAppearance = Appearance44
        Me.cboItemWarranty.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboItemWarranty.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.cboItemWarranty.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.cboItemWarranty.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.cboItemWarranty.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboItemWarranty.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.cboItemWarranty.DisplayLayout.Override.RowAppearance = Appearance53
        Me.cboItemWarranty.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboItemWarranty.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.cboItemWarranty.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboItemWarranty.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboItemWarranty.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboItemWarranty.Location = New System.Drawing.Point(115, 58)
        Me.cboItemWarranty.MaxDropDownItems = 100
        Me.cboItemWarranty.Name = "cboItemWarranty"
        Me.cboItemWarranty.Size = New System.Drawing.Size(250, 22)
        Me.cboItemWarranty.TabIndex = 6
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(652, 520)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(758, 520)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 30)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Close"
        '
        'epError
        '
        Me.epError.ContainerControl = Me
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(5, 117)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(96, 17)
        Me.UltraLabel1.TabIndex = 38
        Me.UltraLabel1.Text = "Brochure URL:"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(5, 216)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(96, 17)
        Me.UltraLabel5.TabIndex = 39
        Me.UltraLabel5.Text = "Product Image:"
        '
        'frmItemAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 562)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItemAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Item"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItemSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pbProductImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItemType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsTaxable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkItemActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItemLeadTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItemWarranty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnItemSupplier As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnWarranty As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkIsTaxable As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnItemLeadTime As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboItemLeadTime As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboItemWarranty As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboItemSupplier As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkItemActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtItemNote As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtItemPrice As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtItemDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtItemCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboItemType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblItemTypeLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pbProductImage As System.Windows.Forms.PictureBox
    Friend WithEvents butImageBrowse As System.Windows.Forms.Button
    Friend WithEvents txtBrochureUrl As System.Windows.Forms.TextBox
    Friend WithEvents epError As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
