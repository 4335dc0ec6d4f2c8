<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuoteCompanyEdit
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
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTypeID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTypeName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTypeShow")
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem14 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuoteCompanyEdit))
        Me.dgAddresses = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dgContacts = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtWebsite = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboCoType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNote = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtABN = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gridNavAddress = New ucGridNavigation()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.sStatus = New ucStatus()
        Me.gridNavContact = New ucGridNavigation()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gridNavTrading = New ucGridNavigation()
        Me.dgTradingNames = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.uspTradingNames = New UgSelectionPreserve(Me.components)
        Me.uspAddresses = New UgSelectionPreserve(Me.components)
        Me.uspContacts = New UgSelectionPreserve(Me.components)
        CType(Me.dgAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.txtWebsite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCoType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtABN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.dgTradingNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAddresses
        '
        Me.dgAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAddresses.DisplayLayout.Appearance = Appearance18
        Me.dgAddresses.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgAddresses.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAddresses.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAddresses.DisplayLayout.GroupByBox.Appearance = Appearance25
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAddresses.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.dgAddresses.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance26.BackColor2 = System.Drawing.SystemColors.Control
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAddresses.DisplayLayout.GroupByBox.PromptAppearance = Appearance26
        Me.dgAddresses.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAddresses.DisplayLayout.MaxRowScrollRegions = 1
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAddresses.DisplayLayout.Override.ActiveCellAppearance = Appearance27
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAddresses.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.dgAddresses.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgAddresses.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgAddresses.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgAddresses.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAddresses.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Me.dgAddresses.DisplayLayout.Override.CardAreaAppearance = Appearance30
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Appearance37.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAddresses.DisplayLayout.Override.CellAppearance = Appearance37
        Me.dgAddresses.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAddresses.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAddresses.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.ForeColor = System.Drawing.Color.Red
        Appearance36.TextHAlignAsString = "Left"
        Me.dgAddresses.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.dgAddresses.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAddresses.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.dgAddresses.DisplayLayout.Override.RowAppearance = Appearance31
        Me.dgAddresses.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        Me.dgAddresses.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAddresses.DisplayLayout.Override.TemplateAddRowAppearance = Appearance33
        Me.dgAddresses.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAddresses.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgAddresses.Location = New System.Drawing.Point(3, 16)
        Me.dgAddresses.Name = "dgAddresses"
        Me.dgAddresses.Size = New System.Drawing.Size(777, 123)
        Me.dgAddresses.TabIndex = 0
        Me.dgAddresses.Text = "UltraGrid1"
        '
        'UltraLabel1
        '
        Appearance15.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel1.Appearance = Appearance15
        Me.UltraLabel1.Location = New System.Drawing.Point(300, 51)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(98, 23)
        Me.UltraLabel1.TabIndex = 6
        Me.UltraLabel1.Text = "Company Name :"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(404, 49)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(371, 21)
        Me.txtName.TabIndex = 7
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(9, 22)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(93, 23)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Company Code :"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(108, 22)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(172, 21)
        Me.txtCode.TabIndex = 1
        '
        'dgContacts
        '
        Me.dgContacts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContacts.DisplayLayout.Appearance = Appearance50
        Me.dgContacts.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgContacts.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContacts.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance57.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContacts.DisplayLayout.GroupByBox.Appearance = Appearance57
        Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContacts.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance60
        Me.dgContacts.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance58.BackColor2 = System.Drawing.SystemColors.Control
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContacts.DisplayLayout.GroupByBox.PromptAppearance = Appearance58
        Me.dgContacts.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContacts.DisplayLayout.MaxRowScrollRegions = 1
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContacts.DisplayLayout.Override.ActiveCellAppearance = Appearance59
        Appearance61.BackColor = System.Drawing.SystemColors.Highlight
        Appearance61.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContacts.DisplayLayout.Override.ActiveRowAppearance = Appearance61
        Me.dgContacts.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgContacts.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgContacts.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgContacts.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContacts.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Me.dgContacts.DisplayLayout.Override.CardAreaAppearance = Appearance62
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContacts.DisplayLayout.Override.CellAppearance = Appearance69
        Me.dgContacts.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContacts.DisplayLayout.Override.CellPadding = 0
        Appearance67.BackColor = System.Drawing.SystemColors.Control
        Appearance67.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance67.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance67.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContacts.DisplayLayout.Override.GroupByRowAppearance = Appearance67
        Appearance68.ForeColor = System.Drawing.Color.Red
        Appearance68.TextHAlignAsString = "Left"
        Me.dgContacts.DisplayLayout.Override.HeaderAppearance = Appearance68
        Me.dgContacts.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContacts.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.BorderColor = System.Drawing.Color.Silver
        Me.dgContacts.DisplayLayout.Override.RowAppearance = Appearance70
        Me.dgContacts.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        Me.dgContacts.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContacts.DisplayLayout.Override.TemplateAddRowAppearance = Appearance73
        Me.dgContacts.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContacts.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContacts.Location = New System.Drawing.Point(3, 16)
        Me.dgContacts.Name = "dgContacts"
        Me.dgContacts.Size = New System.Drawing.Size(777, 92)
        Me.dgContacts.TabIndex = 0
        Me.dgContacts.Text = "UltraGrid1"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox1.Controls.Add(Me.txtWebsite)
        Me.UltraGroupBox1.Controls.Add(Me.cboCoType)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox1.Controls.Add(Me.txtNote)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel6)
        Me.UltraGroupBox1.Controls.Add(Me.txtABN)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel5)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Controls.Add(Me.txtCode)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Controls.Add(Me.txtName)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(783, 136)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Details"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(9, 106)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(93, 23)
        Me.UltraLabel4.TabIndex = 10
        Me.UltraLabel4.Text = "Website :"
        '
        'txtWebsite
        '
        Me.txtWebsite.Location = New System.Drawing.Point(108, 105)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(667, 21)
        Me.txtWebsite.TabIndex = 11
        '
        'cboCoType
        '
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Appearance92.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCoType.DisplayLayout.Appearance = Appearance92
        UltraGridBand3.ColHeadersVisible = False
        UltraGridColumn7.Header.Editor = Nothing
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Company Type"
        UltraGridColumn8.Header.Editor = Nothing
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn8.Width = 172
        UltraGridColumn5.Header.Editor = Nothing
        UltraGridColumn5.Header.VisiblePosition = 2
        UltraGridColumn5.Hidden = True
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8, UltraGridColumn5})
        Me.cboCoType.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cboCoType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCoType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance93.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance93.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance93.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCoType.DisplayLayout.GroupByBox.Appearance = Appearance93
        Appearance94.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCoType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance94
        Me.cboCoType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance95.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance95.BackColor2 = System.Drawing.SystemColors.Control
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance95.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCoType.DisplayLayout.GroupByBox.PromptAppearance = Appearance95
        Me.cboCoType.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCoType.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboCoType.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCoType.DisplayLayout.Override.ActiveCellAppearance = Appearance96
        Appearance97.BackColor = System.Drawing.SystemColors.Highlight
        Appearance97.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCoType.DisplayLayout.Override.ActiveRowAppearance = Appearance97
        Me.cboCoType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCoType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Me.cboCoType.DisplayLayout.Override.CardAreaAppearance = Appearance98
        Appearance99.BorderColor = System.Drawing.Color.Silver
        Appearance99.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCoType.DisplayLayout.Override.CellAppearance = Appearance99
        Me.cboCoType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCoType.DisplayLayout.Override.CellPadding = 0
        Appearance102.BackColor = System.Drawing.SystemColors.Control
        Appearance102.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance102.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance102.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance102.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCoType.DisplayLayout.Override.GroupByRowAppearance = Appearance102
        Appearance100.TextHAlignAsString = "Left"
        Me.cboCoType.DisplayLayout.Override.HeaderAppearance = Appearance100
        Me.cboCoType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCoType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance101.BackColor = System.Drawing.SystemColors.Window
        Appearance101.BorderColor = System.Drawing.Color.Silver
        Me.cboCoType.DisplayLayout.Override.RowAppearance = Appearance101
        Me.cboCoType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCoType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance103
        Me.cboCoType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCoType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCoType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCoType.Location = New System.Drawing.Point(404, 22)
        Me.cboCoType.Name = "cboCoType"
        Me.cboCoType.Size = New System.Drawing.Size(172, 22)
        Me.cboCoType.TabIndex = 3
        '
        'UltraLabel3
        '
        Appearance104.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel3.Appearance = Appearance104
        Me.UltraLabel3.Location = New System.Drawing.Point(300, 22)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(98, 23)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Company Type :"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(108, 77)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(667, 21)
        Me.txtNote.TabIndex = 9
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(9, 78)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(93, 23)
        Me.UltraLabel6.TabIndex = 8
        Me.UltraLabel6.Text = "Company Note :"
        '
        'txtABN
        '
        Me.txtABN.Location = New System.Drawing.Point(108, 49)
        Me.txtABN.Name = "txtABN"
        Me.txtABN.Size = New System.Drawing.Size(172, 21)
        Me.txtABN.TabIndex = 5
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(9, 51)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(93, 23)
        Me.UltraLabel5.TabIndex = 4
        Me.UltraLabel5.Text = "Company ABN :"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox2.Controls.Add(Me.gridNavAddress)
        Me.UltraGroupBox2.Controls.Add(Me.dgAddresses)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(10, 307)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(783, 187)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "Addresses"
        '
        'gridNavAddress
        '
        Me.gridNavAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridNavAddress.Location = New System.Drawing.Point(6, 145)
        Me.gridNavAddress.MyGrid = Nothing
        Me.gridNavAddress.Name = "gridNavAddress"
        Me.gridNavAddress.Size = New System.Drawing.Size(239, 36)
        Me.gridNavAddress.TabIndex = 1
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox3.Controls.Add(Me.sStatus)
        Me.UltraGroupBox3.Controls.Add(Me.gridNavContact)
        Me.UltraGroupBox3.Controls.Add(Me.dgContacts)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(10, 496)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(783, 156)
        Me.UltraGroupBox3.TabIndex = 3
        Me.UltraGroupBox3.Text = "Contacts"
        '
        'sStatus
        '
        Me.sStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sStatus.Location = New System.Drawing.Point(253, 114)
        Me.sStatus.Margin = New System.Windows.Forms.Padding(5)
        Me.sStatus.Name = "sStatus"
        Me.sStatus.Size = New System.Drawing.Size(527, 36)
        Me.sStatus.TabIndex = 39
        '
        'gridNavContact
        '
        Me.gridNavContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridNavContact.Location = New System.Drawing.Point(6, 114)
        Me.gridNavContact.MyGrid = Nothing
        Me.gridNavContact.Name = "gridNavContact"
        Me.gridNavContact.Size = New System.Drawing.Size(239, 36)
        Me.gridNavContact.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 659)
        Me.SplitContainer1.SplitterDistance = 800
        Me.SplitContainer1.TabIndex = 0
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox4.Controls.Add(Me.gridNavTrading)
        Me.UltraGroupBox4.Controls.Add(Me.dgTradingNames)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(10, 145)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(783, 160)
        Me.UltraGroupBox4.TabIndex = 1
        Me.UltraGroupBox4.Text = "Trading Names"
        '
        'gridNavTrading
        '
        Me.gridNavTrading.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridNavTrading.Location = New System.Drawing.Point(6, 118)
        Me.gridNavTrading.MyGrid = Nothing
        Me.gridNavTrading.Name = "gridNavTrading"
        Me.gridNavTrading.Size = New System.Drawing.Size(239, 36)
        Me.gridNavTrading.TabIndex = 1
        '
        'dgTradingNames
        '
        Me.dgTradingNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgTradingNames.DisplayLayout.Appearance = Appearance74
        Me.dgTradingNames.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgTradingNames.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgTradingNames.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance141.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance141.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance141.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance141.BorderColor = System.Drawing.SystemColors.Window
        Me.dgTradingNames.DisplayLayout.GroupByBox.Appearance = Appearance141
        Appearance105.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgTradingNames.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance105
        Me.dgTradingNames.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance106.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance106.BackColor2 = System.Drawing.SystemColors.Control
        Appearance106.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance106.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgTradingNames.DisplayLayout.GroupByBox.PromptAppearance = Appearance106
        Me.dgTradingNames.DisplayLayout.MaxColScrollRegions = 1
        Me.dgTradingNames.DisplayLayout.MaxRowScrollRegions = 1
        Appearance107.BackColor = System.Drawing.SystemColors.Window
        Appearance107.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTradingNames.DisplayLayout.Override.ActiveCellAppearance = Appearance107
        Appearance108.BackColor = System.Drawing.SystemColors.Highlight
        Appearance108.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgTradingNames.DisplayLayout.Override.ActiveRowAppearance = Appearance108
        Me.dgTradingNames.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgTradingNames.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgTradingNames.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgTradingNames.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgTradingNames.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance109.BackColor = System.Drawing.SystemColors.Window
        Me.dgTradingNames.DisplayLayout.Override.CardAreaAppearance = Appearance109
        Appearance110.BorderColor = System.Drawing.Color.Silver
        Appearance110.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgTradingNames.DisplayLayout.Override.CellAppearance = Appearance110
        Me.dgTradingNames.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgTradingNames.DisplayLayout.Override.CellPadding = 0
        Appearance111.BackColor = System.Drawing.SystemColors.Control
        Appearance111.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance111.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance111.BorderColor = System.Drawing.SystemColors.Window
        Me.dgTradingNames.DisplayLayout.Override.GroupByRowAppearance = Appearance111
        Appearance117.ForeColor = System.Drawing.Color.Red
        Appearance117.TextHAlignAsString = "Left"
        Me.dgTradingNames.DisplayLayout.Override.HeaderAppearance = Appearance117
        Me.dgTradingNames.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgTradingNames.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Me.dgTradingNames.DisplayLayout.Override.RowAppearance = Appearance118
        Me.dgTradingNames.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        Me.dgTradingNames.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgTradingNames.DisplayLayout.Override.TemplateAddRowAppearance = Appearance119
        Me.dgTradingNames.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgTradingNames.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgTradingNames.Location = New System.Drawing.Point(3, 16)
        Me.dgTradingNames.Name = "dgTradingNames"
        Me.dgTradingNames.Size = New System.Drawing.Size(777, 96)
        Me.dgTradingNames.TabIndex = 0
        Me.dgTradingNames.Text = "dgTradingNames"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.AnimationEnabled = False
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance115.Image = Global.My.Resources.Resources.Save
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance115
        UltraExplorerBarItem1.Text = "Save"
        Appearance116.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance116
        UltraExplorerBarItem2.Text = "Close"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2})
        UltraExplorerBarGroup1.Key = "Company"
        UltraExplorerBarGroup1.Text = "Company"
        Appearance112.Image = Global.My.Resources.Resources.IconInsert
        UltraExplorerBarItem3.Settings.AppearancesLarge.Appearance = Appearance112
        UltraExplorerBarItem3.Text = "Add New"
        Appearance113.Image = Global.My.Resources.Resources.IconEdit
        UltraExplorerBarItem4.Settings.AppearancesLarge.Appearance = Appearance113
        UltraExplorerBarItem4.Text = "Edit"
        Appearance114.Image = Global.My.Resources.Resources.IconDelete
        UltraExplorerBarItem5.Settings.AppearancesLarge.Appearance = Appearance114
        UltraExplorerBarItem5.Text = "Delete"
        Appearance42.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem6.Settings.AppearancesLarge.Appearance = Appearance42
        UltraExplorerBarItem6.Text = "Close"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5, UltraExplorerBarItem6})
        UltraExplorerBarGroup2.Key = "Trading Names"
        UltraExplorerBarGroup2.Text = "Trading Names"
        Appearance44.Image = Global.My.Resources.Resources.IconInsert
        UltraExplorerBarItem7.Settings.AppearancesLarge.Appearance = Appearance44
        UltraExplorerBarItem7.Text = "Add New"
        Appearance45.Image = Global.My.Resources.Resources.IconEdit
        UltraExplorerBarItem8.Settings.AppearancesLarge.Appearance = Appearance45
        UltraExplorerBarItem8.Text = "Edit"
        Appearance47.Image = Global.My.Resources.Resources.IconDelete
        UltraExplorerBarItem9.Settings.AppearancesLarge.Appearance = Appearance47
        UltraExplorerBarItem9.Text = "Delete"
        Appearance49.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem10.Settings.AppearancesLarge.Appearance = Appearance49
        UltraExplorerBarItem10.Text = "Close"
        UltraExplorerBarGroup3.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem7, UltraExplorerBarItem8, UltraExplorerBarItem9, UltraExplorerBarItem10})
        UltraExplorerBarGroup3.Key = "Addresses"
        UltraExplorerBarGroup3.Text = "Addresses"
        Appearance51.Image = Global.My.Resources.Resources.IconInsert
        UltraExplorerBarItem12.Settings.AppearancesLarge.Appearance = Appearance51
        UltraExplorerBarItem12.Text = "Add New"
        Appearance52.Image = Global.My.Resources.Resources.IconEdit
        UltraExplorerBarItem13.Settings.AppearancesLarge.Appearance = Appearance52
        UltraExplorerBarItem13.Text = "Edit"
        Appearance54.Image = Global.My.Resources.Resources.IconDelete
        UltraExplorerBarItem11.Settings.AppearancesLarge.Appearance = Appearance54
        UltraExplorerBarItem11.Text = "Delete"
        Appearance53.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem14.Settings.AppearancesLarge.Appearance = Appearance53
        UltraExplorerBarItem14.Text = "Close"
        UltraExplorerBarGroup4.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem12, UltraExplorerBarItem13, UltraExplorerBarItem11, UltraExplorerBarItem14})
        UltraExplorerBarGroup4.Key = "Contacts"
        UltraExplorerBarGroup4.Text = "Contacts"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.UltraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(60, 60)
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(192, 655)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.Listbar
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'uspTradingNames
        '
        Me.uspTradingNames.GridControl = Me.dgTradingNames
        Me.uspTradingNames.IDColumnName = Nothing
        Me.uspTradingNames.SelectedID = CType(0, Long)
        '
        'uspAddresses
        '
        Me.uspAddresses.GridControl = Me.dgAddresses
        Me.uspAddresses.IDColumnName = Nothing
        Me.uspAddresses.SelectedID = CType(0, Long)
        '
        'uspContacts
        '
        Me.uspContacts.GridControl = Me.dgContacts
        Me.uspContacts.IDColumnName = Nothing
        Me.uspContacts.SelectedID = CType(0, Long)
        '
        'frmQuoteCompanyEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 659)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmQuoteCompanyEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Company Edit"
        CType(Me.dgAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.txtWebsite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCoType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtABN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        CType(Me.dgTradingNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgAddresses As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgContacts As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtNote As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtABN As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cboCoType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtWebsite As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dgTradingNames As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents gridNavAddress As ucGridNavigation
    Friend WithEvents gridNavContact As ucGridNavigation
    Friend WithEvents gridNavTrading As ucGridNavigation
    Friend WithEvents uspTradingNames As UgSelectionPreserve
    Friend WithEvents uspAddresses As UgSelectionPreserve
    Friend WithEvents uspContacts As UgSelectionPreserve
    Friend WithEvents sStatus As ucStatus
End Class
