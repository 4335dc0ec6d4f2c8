<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem16 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem17 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem14 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem15 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("HomeRibbon")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("HomeGroup")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Configuration")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Logout")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Configuration")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Logout")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database Setup")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activate Software")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Check For Updates")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database Setup")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activate Software")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Check For Updates")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.imlLoadingAnimation = New System.Windows.Forms.ImageList(Me.components)
        Me.timLoadingAnimation = New System.Windows.Forms.Timer(Me.components)
        Me.UltraTabbedMdiManager1 = New Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager(Me.components)
        Me.uebLeftMenu = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssFirstColumn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssTotalRecords = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssDBName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssServerName = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.UltraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uebLeftMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlLoadingAnimation
        '
        Me.imlLoadingAnimation.ImageStream = CType(resources.GetObject("imlLoadingAnimation.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlLoadingAnimation.TransparentColor = System.Drawing.Color.Transparent
        Me.imlLoadingAnimation.Images.SetKeyName(0, "0.png")
        Me.imlLoadingAnimation.Images.SetKeyName(1, "1.png")
        Me.imlLoadingAnimation.Images.SetKeyName(2, "2.png")
        Me.imlLoadingAnimation.Images.SetKeyName(3, "3.png")
        Me.imlLoadingAnimation.Images.SetKeyName(4, "4.png")
        Me.imlLoadingAnimation.Images.SetKeyName(5, "5.png")
        Me.imlLoadingAnimation.Images.SetKeyName(6, "6.png")
        Me.imlLoadingAnimation.Images.SetKeyName(7, "7.png")
        '
        'timLoadingAnimation
        '
        Me.timLoadingAnimation.Enabled = True
        '
        'UltraTabbedMdiManager1
        '
        Me.UltraTabbedMdiManager1.MdiParent = Me
        Me.UltraTabbedMdiManager1.ViewStyle = Infragistics.Win.UltraWinTabbedMdi.ViewStyle.Office2007
        '
        'uebLeftMenu
        '
        Me.uebLeftMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.uebLeftMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UltraExplorerBarItem1.Checked = True
        UltraExplorerBarItem1.Key = "Quotes"
        Appearance1.Image = Global.My.Resources.Resources.IconQuote
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = Global.My.Resources.Resources.SpreadsheetEmpty24
        UltraExplorerBarItem1.Settings.AppearancesSmall.Appearance = Appearance2
        UltraExplorerBarItem1.Text = "Quotes"
        UltraExplorerBarItem2.Key = "Items"
        Appearance3.Image = Global.My.Resources.Resources.IconQuote
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = Global.My.Resources.Resources.Application24
        UltraExplorerBarItem2.Settings.AppearancesSmall.Appearance = Appearance4
        UltraExplorerBarItem2.Text = "Items"
        UltraExplorerBarItem3.Key = "Companies"
        Appearance7.Image = Global.My.Resources.Resources.IconQuote
        UltraExplorerBarItem3.Settings.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = Global.My.Resources.Resources.Warehouse24
        UltraExplorerBarItem3.Settings.AppearancesSmall.Appearance = Appearance8
        UltraExplorerBarItem3.Text = "Companies"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3})
        UltraExplorerBarGroup1.Key = "Quotation"
        UltraExplorerBarGroup1.Text = "Quotation"
        UltraExplorerBarItem4.Key = "Report Quote"
        Appearance11.Image = Global.My.Resources.Resources.ReportWithChart
        UltraExplorerBarItem4.Settings.AppearancesLarge.Appearance = Appearance11
        Appearance12.Image = Global.My.Resources.Resources.ReportWithChart24
        UltraExplorerBarItem4.Settings.AppearancesSmall.Appearance = Appearance12
        UltraExplorerBarItem4.Text = "Quote Report"
        UltraExplorerBarItem5.Key = "Report Quote By Employee"
        Appearance15.Image = Global.My.Resources.Resources.ReportWithChart
        UltraExplorerBarItem5.Settings.AppearancesLarge.Appearance = Appearance15
        Appearance16.Image = Global.My.Resources.Resources.ReportWithChart24
        UltraExplorerBarItem5.Settings.AppearancesSmall.Appearance = Appearance16
        UltraExplorerBarItem5.Text = "Quote Report By Employee"
        UltraExplorerBarItem5.Visible = False
        UltraExplorerBarItem6.Key = "Report Referral"
        Appearance19.Image = Global.My.Resources.Resources.ReportWithChart
        UltraExplorerBarItem6.Settings.AppearancesLarge.Appearance = Appearance19
        Appearance20.Image = Global.My.Resources.Resources.ReportWithChart24
        UltraExplorerBarItem6.Settings.AppearancesSmall.Appearance = Appearance20
        UltraExplorerBarItem6.Text = "Referral Report"
        UltraExplorerBarItem6.Visible = False
        UltraExplorerBarItem7.Key = "Quote Conversion Timeframe"
        Appearance23.Image = Global.My.Resources.Resources.ReportWithChart
        UltraExplorerBarItem7.Settings.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = Global.My.Resources.Resources.ReportWithChart24
        UltraExplorerBarItem7.Settings.AppearancesSmall.Appearance = Appearance24
        UltraExplorerBarItem7.Text = "Quote Conversion Timeframe"
        UltraExplorerBarItem7.Visible = False
        UltraExplorerBarItem8.Key = "Quote Forecast"
        Appearance27.Image = Global.My.Resources.Resources.ReportWithChart
        UltraExplorerBarItem8.Settings.AppearancesLarge.Appearance = Appearance27
        Appearance28.Image = Global.My.Resources.Resources.ReportWithChart24
        UltraExplorerBarItem8.Settings.AppearancesSmall.Appearance = Appearance28
        UltraExplorerBarItem8.Text = "Quote Forecast"
        UltraExplorerBarItem8.Visible = False
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem4, UltraExplorerBarItem5, UltraExplorerBarItem6, UltraExplorerBarItem7, UltraExplorerBarItem8})
        UltraExplorerBarGroup2.Key = "Reports"
        UltraExplorerBarGroup2.Text = "Reports"
        UltraExplorerBarItem9.Key = "Departments"
        Appearance31.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem9.Settings.AppearancesLarge.Appearance = Appearance31
        Appearance32.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem9.Settings.AppearancesSmall.Appearance = Appearance32
        UltraExplorerBarItem9.Text = "Departments"
        UltraExplorerBarItem10.Key = "Salutation"
        Appearance35.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem10.Settings.AppearancesLarge.Appearance = Appearance35
        Appearance36.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem10.Settings.AppearancesSmall.Appearance = Appearance36
        UltraExplorerBarItem10.Text = "Salutation"
        UltraExplorerBarItem11.Key = "Company Type"
        Appearance41.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem11.Settings.AppearancesLarge.Appearance = Appearance41
        Appearance42.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem11.Settings.AppearancesSmall.Appearance = Appearance42
        UltraExplorerBarItem11.Text = "Company Type"
        UltraExplorerBarItem12.Key = "Item Type"
        Appearance43.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem12.Settings.AppearancesLarge.Appearance = Appearance43
        Appearance44.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem12.Settings.AppearancesSmall.Appearance = Appearance44
        UltraExplorerBarItem12.Text = "Item Type"
        UltraExplorerBarItem13.Key = "Message Template"
        Appearance45.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem13.Settings.AppearancesLarge.Appearance = Appearance45
        Appearance46.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem13.Settings.AppearancesSmall.Appearance = Appearance46
        UltraExplorerBarItem13.Text = "Message Template"
        UltraExplorerBarItem16.Key = "Defaults"
        Appearance50.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem16.Settings.AppearancesLarge.Appearance = Appearance50
        Appearance51.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem16.Settings.AppearancesSmall.Appearance = Appearance51
        UltraExplorerBarItem16.Text = "Defaults"
        UltraExplorerBarItem17.Key = "Attachment Type"
        Appearance52.Image = Global.My.Resources.Resources.Settings
        UltraExplorerBarItem17.Settings.AppearancesLarge.Appearance = Appearance52
        Appearance53.Image = Global.My.Resources.Resources.Settings24
        UltraExplorerBarItem17.Settings.AppearancesSmall.Appearance = Appearance53
        UltraExplorerBarItem17.Text = "Attachment Type"
        UltraExplorerBarGroup3.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem9, UltraExplorerBarItem10, UltraExplorerBarItem11, UltraExplorerBarItem12, UltraExplorerBarItem13, UltraExplorerBarItem16, UltraExplorerBarItem17})
        UltraExplorerBarGroup3.Key = "Maintenance"
        UltraExplorerBarGroup3.Text = "Maintenance"
        UltraExplorerBarItem14.Key = "Users"
        Appearance47.Image = Global.My.Resources.Resources.IconUserAccounts
        UltraExplorerBarItem14.Settings.AppearancesLarge.Appearance = Appearance47
        Appearance48.Image = Global.My.Resources.Resources.Group_of_Users24
        UltraExplorerBarItem14.Settings.AppearancesSmall.Appearance = Appearance48
        UltraExplorerBarItem14.Text = "Users"
        UltraExplorerBarItem15.Key = "User Privileges"
        Appearance49.Image = Global.My.Resources.Resources.Group_of_Users_Locked__Yellow_24
        UltraExplorerBarItem15.Settings.AppearancesSmall.Appearance = Appearance49
        UltraExplorerBarItem15.Text = "User Privileges"
        UltraExplorerBarGroup4.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem14, UltraExplorerBarItem15})
        UltraExplorerBarGroup4.Key = "Administration"
        UltraExplorerBarGroup4.Text = "Administration"
        Me.uebLeftMenu.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.uebLeftMenu.ImageSizeLarge = New System.Drawing.Size(60, 60)
        Me.uebLeftMenu.ImageSizeSmall = New System.Drawing.Size(20, 20)
        Appearance6.ImageBackgroundAlpha = Infragistics.Win.Alpha.Translucent
        Appearance6.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.uebLeftMenu.ItemSettings.AppearancesLarge.Appearance = Appearance6
        Me.uebLeftMenu.ItemSettings.HotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uebLeftMenu.ItemSettings.HotTrackStyle = Infragistics.Win.UltraWinExplorerBar.ItemHotTrackStyle.ColorBackground
        Me.uebLeftMenu.ItemSettings.ShowToolTips = Infragistics.Win.DefaultableBoolean.[False]
        Me.uebLeftMenu.Location = New System.Drawing.Point(8, 156)
        Me.uebLeftMenu.Name = "uebLeftMenu"
        Me.uebLeftMenu.Size = New System.Drawing.Size(226, 556)
        Me.uebLeftMenu.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.OutlookNavigationPane
        Me.uebLeftMenu.TabIndex = 4
        Me.uebLeftMenu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.uebLeftMenu.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2007
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.Location = New System.Drawing.Point(234, 156)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(6, 556)
        Me.UltraSplitter1.TabIndex = 5
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._frmMain_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 156)
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 556)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.Office2007UICompatibility = False
        Me.UltraToolbarsManager1.Ribbon.GroupBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance9.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Me.UltraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance9
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = ""
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool7.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.UltraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.UltraToolbarsManager1.Ribbon.Visible = True
        Appearance38.Image = Global.My.Resources.Resources.Settings32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance38
        ButtonTool4.SharedPropsInternal.Caption = "Configuration"
        Appearance39.Image = Global.My.Resources.Resources.User32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance39
        ButtonTool5.SharedPropsInternal.Caption = "Logout"
        Appearance40.Image = Global.My.Resources.Resources.DatabaseConfigure32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance40
        ButtonTool6.SharedPropsInternal.Caption = "Database"
        Appearance54.Image = Global.My.Resources.Resources.IconDatabaseSettings
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance54
        ButtonTool12.SharedPropsInternal.Caption = "Database Setup"
        Appearance55.Image = Global.My.Resources.Resources.IconUserPermissions
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance55
        ButtonTool13.SharedPropsInternal.Caption = "Activate Software"
        Appearance56.Image = Global.My.Resources.Resources.IconProcess
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance56
        ButtonTool14.SharedPropsInternal.Caption = "Check For Updates"
        Appearance57.Image = Global.My.Resources.Resources.CompanyInfo
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance57
        ButtonTool15.SharedPropsInternal.Caption = "About"
        Appearance58.Image = Global.My.Resources.Resources.IconClose
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance58
        ButtonTool16.SharedPropsInternal.Caption = "Exit"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16})
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmMain_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1008, 156)
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 556)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1016, 156)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 712)
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1016, 0)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.GripMargin = New System.Windows.Forms.Padding(0, 2, 2, 2)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssFirstColumn, Me.tssTotalRecords, Me.tssUser, Me.tssVersion, Me.tssDBName, Me.tssServerName})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 712)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 15
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssFirstColumn
        '
        Me.tssFirstColumn.AutoSize = False
        Me.tssFirstColumn.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssFirstColumn.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssFirstColumn.Name = "tssFirstColumn"
        Me.tssFirstColumn.Size = New System.Drawing.Size(226, 19)
        '
        'tssTotalRecords
        '
        Me.tssTotalRecords.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssTotalRecords.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssTotalRecords.Name = "tssTotalRecords"
        Me.tssTotalRecords.Size = New System.Drawing.Size(266, 19)
        Me.tssTotalRecords.Spring = True
        Me.tssTotalRecords.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssUser
        '
        Me.tssUser.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssUser.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssUser.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tssUser.ForeColor = System.Drawing.Color.Blue
        Me.tssUser.Name = "tssUser"
        Me.tssUser.Size = New System.Drawing.Size(70, 19)
        Me.tssUser.Text = "User: Alex"
        '
        'tssVersion
        '
        Me.tssVersion.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssVersion.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssVersion.Name = "tssVersion"
        Me.tssVersion.Size = New System.Drawing.Size(79, 19)
        Me.tssVersion.Text = "Version: 1.0.1"
        '
        'tssDBName
        '
        Me.tssDBName.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssDBName.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssDBName.Name = "tssDBName"
        Me.tssDBName.Size = New System.Drawing.Size(209, 19)
        Me.tssDBName.Text = "Database: SampleDB"
        '
        'tssServerName
        '
        Me.tssServerName.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssServerName.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssServerName.Name = "tssServerName"
        Me.tssServerName.Size = New System.Drawing.Size(151, 19)
        Me.tssServerName.Text = "Server Name: .\SQLExpress"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 736)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.uebLeftMenu)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MinimumSize = New System.Drawing.Size(976, 736)
        Me.Name = "frmMain"
        Me.Text = "Main"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.UltraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uebLeftMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imlLoadingAnimation As System.Windows.Forms.ImageList
    Friend WithEvents timLoadingAnimation As System.Windows.Forms.Timer
    Friend WithEvents UltraTabbedMdiManager1 As Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager
    Friend WithEvents uebLeftMenu As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssFirstColumn As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssTotalRecords As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssDBName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssServerName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssUser As System.Windows.Forms.ToolStripStatusLabel

End Class
