<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseConfiguration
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
        Dim HomeRibbon As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("HomeRibbon")
        Dim HomeGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("HomeGroup")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save And Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cancel")
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save And Close")
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cancel")
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabDatabase = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnTestDBConnection = New System.Windows.Forms.Button()
        Me.rdbUseSQLAuth = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdbUseWindowsAuth = New System.Windows.Forms.RadioButton()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.txtConnectionTimeout = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me._frmConfiguration_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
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
        Me.tabDatabase.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMainControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMainControl.SuspendLayout()
        CType(Me.numSyncServiceInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabDatabase
        '
        Me.tabDatabase.Controls.Add(Me.btnTestDBConnection)
        Me.tabDatabase.Controls.Add(Me.rdbUseSQLAuth)
        Me.tabDatabase.Controls.Add(Me.Label1)
        Me.tabDatabase.Controls.Add(Me.rdbUseWindowsAuth)
        Me.tabDatabase.Controls.Add(Me.txtServerName)
        Me.tabDatabase.Controls.Add(Me.txtConnectionTimeout)
        Me.tabDatabase.Controls.Add(Me.Label2)
        Me.tabDatabase.Controls.Add(Me.Label5)
        Me.tabDatabase.Controls.Add(Me.txtDatabase)
        Me.tabDatabase.Controls.Add(Me.txtPassword)
        Me.tabDatabase.Controls.Add(Me.Label3)
        Me.tabDatabase.Controls.Add(Me.Label4)
        Me.tabDatabase.Controls.Add(Me.txtUserName)
        Me.tabDatabase.Location = New System.Drawing.Point(2, 24)
        Me.tabDatabase.Name = "tabDatabase"
        Me.tabDatabase.Size = New System.Drawing.Size(400, 281)
        '
        'btnTestDBConnection
        '
        Me.btnTestDBConnection.Location = New System.Drawing.Point(197, 210)
        Me.btnTestDBConnection.Name = "btnTestDBConnection"
        Me.btnTestDBConnection.Size = New System.Drawing.Size(160, 23)
        Me.btnTestDBConnection.TabIndex = 8
        Me.btnTestDBConnection.Text = "Test Database Connection"
        Me.btnTestDBConnection.UseVisualStyleBackColor = True
        '
        'rdbUseSQLAuth
        '
        Me.rdbUseSQLAuth.AutoSize = True
        Me.rdbUseSQLAuth.Location = New System.Drawing.Point(8, 94)
        Me.rdbUseSQLAuth.Name = "rdbUseSQLAuth"
        Me.rdbUseSQLAuth.Size = New System.Drawing.Size(173, 17)
        Me.rdbUseSQLAuth.TabIndex = 4
        Me.rdbUseSQLAuth.Text = "Use SQL Server Authentication"
        Me.rdbUseSQLAuth.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server Name:"
        '
        'rdbUseWindowsAuth
        '
        Me.rdbUseWindowsAuth.AutoSize = True
        Me.rdbUseWindowsAuth.Checked = True
        Me.rdbUseWindowsAuth.Location = New System.Drawing.Point(8, 70)
        Me.rdbUseWindowsAuth.Name = "rdbUseWindowsAuth"
        Me.rdbUseWindowsAuth.Size = New System.Drawing.Size(162, 17)
        Me.rdbUseWindowsAuth.TabIndex = 3
        Me.rdbUseWindowsAuth.TabStop = True
        Me.rdbUseWindowsAuth.Text = "Use Windows Authentication"
        Me.rdbUseWindowsAuth.UseVisualStyleBackColor = True
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(128, 13)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(229, 20)
        Me.txtServerName.TabIndex = 1
        '
        'txtConnectionTimeout
        '
        Me.txtConnectionTimeout.Location = New System.Drawing.Point(128, 172)
        Me.txtConnectionTimeout.Name = "txtConnectionTimeout"
        Me.txtConnectionTimeout.Size = New System.Drawing.Size(229, 20)
        Me.txtConnectionTimeout.TabIndex = 7
        Me.txtConnectionTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Database:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 175)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Connection timeout:"
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(128, 39)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(229, 20)
        Me.txtDatabase.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(128, 146)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(229, 20)
        Me.txtPassword.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Username:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Password:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(128, 120)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(229, 20)
        Me.txtUserName.TabIndex = 5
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
        Me._frmConfiguration_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 307)
        Me._frmConfiguration_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        HomeRibbon.Caption = "Home"
        HomeGroup.Caption = ""
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        HomeGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        HomeRibbon.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {HomeGroup})
        Me.UltraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {HomeRibbon})
        Me.UltraToolbarsManager1.Ribbon.Visible = True
        appearance3.Image = Global.My.Resources.Resources.DatabaseConfigure
        Me.UltraToolbarsManager1.ToolbarSettings.Appearance = appearance3
        appearance1.Image = Global.My.Resources.Resources.Save
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = appearance1
        ButtonTool3.SharedPropsInternal.Caption = "Save And Close"
        appearance2.Image = Global.My.Resources.Resources.IconClose
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = appearance2
        ButtonTool4.SharedPropsInternal.Caption = "Cancel"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        '_frmConfiguration_Toolbars_Dock_Area_Right
        '
        Me._frmConfiguration_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConfiguration_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConfiguration_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmConfiguration_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmConfiguration_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmConfiguration_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(412, 162)
        Me._frmConfiguration_Toolbars_Dock_Area_Right.Name = "_frmConfiguration_Toolbars_Dock_Area_Right"
        Me._frmConfiguration_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 307)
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
        Me._frmConfiguration_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(420, 162)
        Me._frmConfiguration_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmConfiguration_Toolbars_Dock_Area_Bottom
        '
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 469)
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.Name = "_frmConfiguration_Toolbars_Dock_Area_Bottom"
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(420, 8)
        Me._frmConfiguration_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'tabMainControl
        '
        Me.tabMainControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabMainControl.Controls.Add(Me.tabDatabase)
        Me.tabMainControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMainControl.Location = New System.Drawing.Point(8, 162)
        Me.tabMainControl.Name = "tabMainControl"
        Me.tabMainControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabMainControl.Size = New System.Drawing.Size(404, 307)
        Me.tabMainControl.TabIndex = 9
        UltraTab1.TabPage = Me.tabDatabase
        UltraTab1.Text = "Database"
        Me.tabMainControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.tabMainControl.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(400, 281)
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
        'frmDBConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 477)
        Me.Controls.Add(Me.tabMainControl)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmConfiguration_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBConfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Configuration"
        Me.tabDatabase.ResumeLayout(False)
        Me.tabDatabase.PerformLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMainControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMainControl.ResumeLayout(False)
        CType(Me.numSyncServiceInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmConfiguration_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtConnectionTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdbUseSQLAuth As System.Windows.Forms.RadioButton
    Friend WithEvents rdbUseWindowsAuth As System.Windows.Forms.RadioButton
    Friend WithEvents btnTestDBConnection As System.Windows.Forms.Button
    Friend WithEvents tabMainControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabDatabase As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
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
End Class
