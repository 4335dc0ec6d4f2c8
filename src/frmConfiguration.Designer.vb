<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguration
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
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("HomeRibbon")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("HomeGroup")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save And Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cancel")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save And Close")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cancel")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tabGeneral = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnGeneralBrowseFollowupTemplate = New System.Windows.Forms.Button()
        Me.btnGeneralBrowseEmailTemplate = New System.Windows.Forms.Button()
        Me.btnGeneralBrowseLogoFile = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmailFollowupTemplate = New System.Windows.Forms.TextBox()
        Me.txtEmailTemplate = New System.Windows.Forms.TextBox()
        Me.txtGeneralCompanyLogoFile = New System.Windows.Forms.TextBox()
        Me.tabOptions = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtOptionBccEmail = New System.Windows.Forms.TextBox()
        Me.chkOptionEnableBccEmail = New System.Windows.Forms.CheckBox()
        Me._frmConfiguration_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmConfiguration_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmConfiguration_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tabMainControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtExLabelAppPath = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtExLabelTemplatePath = New System.Windows.Forms.TextBox()
        Me.txtExLabelDataPath = New System.Windows.Forms.TextBox()
        Me.btnExLabelAppPathBrowse = New System.Windows.Forms.Button()
        Me.btnExLabelTemplatePathBrowse = New System.Windows.Forms.Button()
        Me.btnExLabelDataPathBrowse = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.numSyncServiceInterval = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSMTPHost = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtSMTPPort = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSMTPUsername = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSMTPPassword = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSMTPTo = New System.Windows.Forms.TextBox()
        Me.btnTestEmail = New System.Windows.Forms.Button()
        Me.chkSMTPRequireSecureConnection = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSMTPSubject = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSMTPFrom = New System.Windows.Forms.TextBox()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.tabGeneral.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        CType(Me.tabMainControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMainControl.SuspendLayout()
        CType(Me.numSyncServiceInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.btnGeneralBrowseFollowupTemplate)
        Me.tabGeneral.Controls.Add(Me.btnGeneralBrowseEmailTemplate)
        Me.tabGeneral.Controls.Add(Me.btnGeneralBrowseLogoFile)
        Me.tabGeneral.Controls.Add(Me.Label3)
        Me.tabGeneral.Controls.Add(Me.Label2)
        Me.tabGeneral.Controls.Add(Me.Label1)
        Me.tabGeneral.Controls.Add(Me.txtEmailFollowupTemplate)
        Me.tabGeneral.Controls.Add(Me.txtEmailTemplate)
        Me.tabGeneral.Controls.Add(Me.txtGeneralCompanyLogoFile)
        Me.tabGeneral.Location = New System.Drawing.Point(2, 24)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(712, 409)
        '
        'btnGeneralBrowseFollowupTemplate
        '
        Me.btnGeneralBrowseFollowupTemplate.Location = New System.Drawing.Point(622, 63)
        Me.btnGeneralBrowseFollowupTemplate.Name = "btnGeneralBrowseFollowupTemplate"
        Me.btnGeneralBrowseFollowupTemplate.Size = New System.Drawing.Size(75, 23)
        Me.btnGeneralBrowseFollowupTemplate.TabIndex = 2
        Me.btnGeneralBrowseFollowupTemplate.Text = "..."
        Me.btnGeneralBrowseFollowupTemplate.UseVisualStyleBackColor = True
        '
        'btnGeneralBrowseEmailTemplate
        '
        Me.btnGeneralBrowseEmailTemplate.Location = New System.Drawing.Point(622, 37)
        Me.btnGeneralBrowseEmailTemplate.Name = "btnGeneralBrowseEmailTemplate"
        Me.btnGeneralBrowseEmailTemplate.Size = New System.Drawing.Size(75, 23)
        Me.btnGeneralBrowseEmailTemplate.TabIndex = 2
        Me.btnGeneralBrowseEmailTemplate.Text = "..."
        Me.btnGeneralBrowseEmailTemplate.UseVisualStyleBackColor = True
        '
        'btnGeneralBrowseLogoFile
        '
        Me.btnGeneralBrowseLogoFile.Location = New System.Drawing.Point(622, 11)
        Me.btnGeneralBrowseLogoFile.Name = "btnGeneralBrowseLogoFile"
        Me.btnGeneralBrowseLogoFile.Size = New System.Drawing.Size(75, 23)
        Me.btnGeneralBrowseLogoFile.TabIndex = 2
        Me.btnGeneralBrowseLogoFile.Text = "..."
        Me.btnGeneralBrowseLogoFile.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Folow Up Template:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Email Template:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Company Logo File:"
        '
        'txtEmailFollowupTemplate
        '
        Me.txtEmailFollowupTemplate.Location = New System.Drawing.Point(128, 65)
        Me.txtEmailFollowupTemplate.Name = "txtEmailFollowupTemplate"
        Me.txtEmailFollowupTemplate.ReadOnly = True
        Me.txtEmailFollowupTemplate.Size = New System.Drawing.Size(488, 20)
        Me.txtEmailFollowupTemplate.TabIndex = 1
        '
        'txtEmailTemplate
        '
        Me.txtEmailTemplate.Location = New System.Drawing.Point(128, 39)
        Me.txtEmailTemplate.Name = "txtEmailTemplate"
        Me.txtEmailTemplate.ReadOnly = True
        Me.txtEmailTemplate.Size = New System.Drawing.Size(488, 20)
        Me.txtEmailTemplate.TabIndex = 1
        '
        'txtGeneralCompanyLogoFile
        '
        Me.txtGeneralCompanyLogoFile.Location = New System.Drawing.Point(128, 13)
        Me.txtGeneralCompanyLogoFile.Name = "txtGeneralCompanyLogoFile"
        Me.txtGeneralCompanyLogoFile.Size = New System.Drawing.Size(488, 20)
        Me.txtGeneralCompanyLogoFile.TabIndex = 1
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.Label19)
        Me.tabOptions.Controls.Add(Me.Label11)
        Me.tabOptions.Controls.Add(Me.txtOptionBccEmail)
        Me.tabOptions.Controls.Add(Me.chkOptionEnableBccEmail)
        Me.tabOptions.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Size = New System.Drawing.Size(712, 409)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(125, 63)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(509, 20)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "(A list of email addresses will be Bcc when sending quote. Seperate by a semicolo" &
    "n)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Bcc To Recipients:"
        '
        'txtOptionBccEmail
        '
        Me.txtOptionBccEmail.Enabled = False
        Me.txtOptionBccEmail.Location = New System.Drawing.Point(128, 13)
        Me.txtOptionBccEmail.Multiline = True
        Me.txtOptionBccEmail.Name = "txtOptionBccEmail"
        Me.txtOptionBccEmail.Size = New System.Drawing.Size(506, 47)
        Me.txtOptionBccEmail.TabIndex = 1
        '
        'chkOptionEnableBccEmail
        '
        Me.chkOptionEnableBccEmail.AutoSize = True
        Me.chkOptionEnableBccEmail.Location = New System.Drawing.Point(640, 16)
        Me.chkOptionEnableBccEmail.Name = "chkOptionEnableBccEmail"
        Me.chkOptionEnableBccEmail.Size = New System.Drawing.Size(15, 14)
        Me.chkOptionEnableBccEmail.TabIndex = 2
        Me.chkOptionEnableBccEmail.UseVisualStyleBackColor = True
        '
        '_frmConfiguration_Toolbars_Dock_Area_Left
        '
        Me._frmConfiguration_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConfiguration_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConfiguration_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmConfiguration_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmConfiguration_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._frmConfiguration_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmConfiguration_Toolbars_Dock_Area_Left.Name = "_frmConfiguration_Toolbars_Dock_Area_Left"
        Me._frmConfiguration_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 435)
        Me._frmConfiguration_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmConfiguration_Toolbars_Dock_Area_Right
        '
        Me._frmConfiguration_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConfiguration_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConfiguration_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmConfiguration_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmConfiguration_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmConfiguration_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(724, 162)
        Me._frmConfiguration_Toolbars_Dock_Area_Right.Name = "_frmConfiguration_Toolbars_Dock_Area_Right"
        Me._frmConfiguration_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 435)
        Me._frmConfiguration_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmConfiguration_Toolbars_Dock_Area_Top
        '
        Me._frmConfiguration_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConfiguration_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConfiguration_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmConfiguration_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmConfiguration_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmConfiguration_Toolbars_Dock_Area_Top.Name = "_frmConfiguration_Toolbars_Dock_Area_Top"
        Me._frmConfiguration_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(732, 162)
        Me._frmConfiguration_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmConfiguration_Toolbars_Dock_Area_Bottom
        '
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 597)
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.Name = "_frmConfiguration_Toolbars_Dock_Area_Bottom"
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(732, 8)
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'tabMainControl
        '
        Me.tabMainControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabMainControl.Controls.Add(Me.tabGeneral)
        Me.tabMainControl.Controls.Add(Me.tabOptions)
        Me.tabMainControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMainControl.Location = New System.Drawing.Point(8, 162)
        Me.tabMainControl.Name = "tabMainControl"
        Me.tabMainControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabMainControl.Size = New System.Drawing.Size(716, 435)
        Me.tabMainControl.TabIndex = 9
        UltraTab1.TabPage = Me.tabGeneral
        UltraTab1.Text = "General"
        UltraTab2.TabPage = Me.tabOptions
        UltraTab2.Text = "Options"
        Me.tabMainControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabMainControl.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(712, 409)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.TabIndex = 40
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 13)
        Me.Label9.TabIndex = 40
        '
        'txtExLabelAppPath
        '
        Me.txtExLabelAppPath.Location = New System.Drawing.Point(128, 13)
        Me.txtExLabelAppPath.Multiline = True
        Me.txtExLabelAppPath.Name = "txtExLabelAppPath"
        Me.txtExLabelAppPath.Size = New System.Drawing.Size(215, 47)
        Me.txtExLabelAppPath.TabIndex = 39
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 40
        '
        'txtExLabelTemplatePath
        '
        Me.txtExLabelTemplatePath.Location = New System.Drawing.Point(128, 66)
        Me.txtExLabelTemplatePath.Multiline = True
        Me.txtExLabelTemplatePath.Name = "txtExLabelTemplatePath"
        Me.txtExLabelTemplatePath.Size = New System.Drawing.Size(215, 47)
        Me.txtExLabelTemplatePath.TabIndex = 39
        '
        'txtExLabelDataPath
        '
        Me.txtExLabelDataPath.Location = New System.Drawing.Point(128, 119)
        Me.txtExLabelDataPath.Multiline = True
        Me.txtExLabelDataPath.Name = "txtExLabelDataPath"
        Me.txtExLabelDataPath.Size = New System.Drawing.Size(215, 47)
        Me.txtExLabelDataPath.TabIndex = 39
        '
        'btnExLabelAppPathBrowse
        '
        Me.btnExLabelAppPathBrowse.Location = New System.Drawing.Point(349, 11)
        Me.btnExLabelAppPathBrowse.Name = "btnExLabelAppPathBrowse"
        Me.btnExLabelAppPathBrowse.Size = New System.Drawing.Size(46, 23)
        Me.btnExLabelAppPathBrowse.TabIndex = 41
        Me.btnExLabelAppPathBrowse.Text = "..."
        Me.btnExLabelAppPathBrowse.UseVisualStyleBackColor = True
        '
        'btnExLabelTemplatePathBrowse
        '
        Me.btnExLabelTemplatePathBrowse.Location = New System.Drawing.Point(349, 64)
        Me.btnExLabelTemplatePathBrowse.Name = "btnExLabelTemplatePathBrowse"
        Me.btnExLabelTemplatePathBrowse.Size = New System.Drawing.Size(46, 23)
        Me.btnExLabelTemplatePathBrowse.TabIndex = 41
        Me.btnExLabelTemplatePathBrowse.Text = "..."
        Me.btnExLabelTemplatePathBrowse.UseVisualStyleBackColor = True
        '
        'btnExLabelDataPathBrowse
        '
        Me.btnExLabelDataPathBrowse.Location = New System.Drawing.Point(350, 122)
        Me.btnExLabelDataPathBrowse.Name = "btnExLabelDataPathBrowse"
        Me.btnExLabelDataPathBrowse.Size = New System.Drawing.Size(46, 23)
        Me.btnExLabelDataPathBrowse.TabIndex = 41
        Me.btnExLabelDataPathBrowse.Text = "..."
        Me.btnExLabelDataPathBrowse.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(262, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 8
        '
        'numSyncServiceInterval
        '
        Me.numSyncServiceInterval.Location = New System.Drawing.Point(128, 14)
        Me.numSyncServiceInterval.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numSyncServiceInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSyncServiceInterval.Name = "numSyncServiceInterval"
        Me.numSyncServiceInterval.Size = New System.Drawing.Size(128, 20)
        Me.numSyncServiceInterval.TabIndex = 10
        Me.numSyncServiceInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(5, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 38
        '
        'txtSMTPHost
        '
        Me.txtSMTPHost.Location = New System.Drawing.Point(128, 13)
        Me.txtSMTPHost.Name = "txtSMTPHost"
        Me.txtSMTPHost.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPHost.TabIndex = 25
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 37
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.Location = New System.Drawing.Point(128, 39)
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPPort.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 155)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 13)
        Me.Label14.TabIndex = 36
        '
        'txtSMTPUsername
        '
        Me.txtSMTPUsername.Location = New System.Drawing.Point(128, 152)
        Me.txtSMTPUsername.Name = "txtSMTPUsername"
        Me.txtSMTPUsername.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPUsername.TabIndex = 30
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 181)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 35
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.Location = New System.Drawing.Point(128, 178)
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSMTPPassword.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPPassword.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 207)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 34
        '
        'txtSMTPTo
        '
        Me.txtSMTPTo.Location = New System.Drawing.Point(128, 204)
        Me.txtSMTPTo.Name = "txtSMTPTo"
        Me.txtSMTPTo.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPTo.TabIndex = 32
        '
        'btnTestEmail
        '
        Me.btnTestEmail.Location = New System.Drawing.Point(128, 230)
        Me.btnTestEmail.Name = "btnTestEmail"
        Me.btnTestEmail.Size = New System.Drawing.Size(160, 23)
        Me.btnTestEmail.TabIndex = 33
        Me.btnTestEmail.Text = "Test Email"
        Me.btnTestEmail.UseVisualStyleBackColor = True
        '
        'chkSMTPRequireSecureConnection
        '
        Me.chkSMTPRequireSecureConnection.AutoSize = True
        Me.chkSMTPRequireSecureConnection.Location = New System.Drawing.Point(128, 72)
        Me.chkSMTPRequireSecureConnection.Name = "chkSMTPRequireSecureConnection"
        Me.chkSMTPRequireSecureConnection.Size = New System.Drawing.Size(157, 17)
        Me.chkSMTPRequireSecureConnection.TabIndex = 27
        Me.chkSMTPRequireSecureConnection.Text = "Require Secure Connection"
        Me.chkSMTPRequireSecureConnection.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(5, 103)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 13)
        Me.Label18.TabIndex = 40
        '
        'txtSMTPSubject
        '
        Me.txtSMTPSubject.Location = New System.Drawing.Point(128, 100)
        Me.txtSMTPSubject.Name = "txtSMTPSubject"
        Me.txtSMTPSubject.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPSubject.TabIndex = 28
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 129)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 13)
        Me.Label17.TabIndex = 39
        '
        'txtSMTPFrom
        '
        Me.txtSMTPFrom.Location = New System.Drawing.Point(128, 126)
        Me.txtSMTPFrom.Name = "txtSMTPFrom"
        Me.txtSMTPFrom.Size = New System.Drawing.Size(215, 20)
        Me.txtSMTPFrom.TabIndex = 29
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = ""
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.UltraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.UltraToolbarsManager1.Ribbon.Visible = True
        Appearance1.Image = Global.My.Resources.Resources.DatabaseConfigure
        Me.UltraToolbarsManager1.ToolbarSettings.Appearance = Appearance1
        Appearance2.Image = Global.My.Resources.Resources.Save
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        ButtonTool3.SharedPropsInternal.Caption = "Save And Close"
        Appearance3.Image = Global.My.Resources.Resources.IconClose
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        ButtonTool4.SharedPropsInternal.Caption = "Cancel"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'frmConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 605)
        Me.Controls.Add(Me.tabMainControl)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration"
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabOptions.ResumeLayout(False)
        Me.tabOptions.PerformLayout()
        CType(Me.tabMainControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMainControl.ResumeLayout(False)
        CType(Me.numSyncServiceInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents txtGeneralCompanyLogoFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabMainControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabGeneral As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtExLabelAppPath As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtExLabelTemplatePath As System.Windows.Forms.TextBox
    Friend WithEvents txtExLabelDataPath As System.Windows.Forms.TextBox
    Friend WithEvents btnExLabelAppPathBrowse As System.Windows.Forms.Button
    Friend WithEvents btnExLabelTemplatePathBrowse As System.Windows.Forms.Button
    Friend WithEvents btnExLabelDataPathBrowse As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numSyncServiceInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPHost As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPTo As System.Windows.Forms.TextBox
    Friend WithEvents btnTestEmail As System.Windows.Forms.Button
    Friend WithEvents chkSMTPRequireSecureConnection As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPFrom As System.Windows.Forms.TextBox
    Friend WithEvents tabOptions As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtOptionBccEmail As System.Windows.Forms.TextBox
    Friend WithEvents chkOptionEnableBccEmail As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnGeneralBrowseLogoFile As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEmailFollowupTemplate As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailTemplate As System.Windows.Forms.TextBox
    Friend WithEvents btnGeneralBrowseFollowupTemplate As System.Windows.Forms.Button
    Friend WithEvents btnGeneralBrowseEmailTemplate As System.Windows.Forms.Button
End Class
