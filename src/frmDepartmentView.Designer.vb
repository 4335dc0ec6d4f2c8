<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepartmentView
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.dg = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.gridNav = New ucGridNavigation
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtDepartmentName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtDepartmentCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.uspGrid = New UgSelectionPreserve(Me.components)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.txtDepartmentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDepartmentCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg
        '
        Me.dg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dg.DisplayLayout.Appearance = Appearance42
        Me.dg.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dg.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance43.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance43.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance43.BorderColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.GroupByBox.Appearance = Appearance43
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dg.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance44
        Me.dg.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance45.BackColor2 = System.Drawing.SystemColors.Control
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dg.DisplayLayout.GroupByBox.PromptAppearance = Appearance45
        Me.dg.DisplayLayout.MaxColScrollRegions = 1
        Me.dg.DisplayLayout.MaxRowScrollRegions = 1
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dg.DisplayLayout.Override.ActiveCellAppearance = Appearance46
        Appearance47.BackColor = System.Drawing.SystemColors.Highlight
        Appearance47.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dg.DisplayLayout.Override.ActiveRowAppearance = Appearance47
        Me.dg.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dg.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.dg.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        Me.dg.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dg.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.Override.CardAreaAppearance = Appearance48
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Appearance49.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dg.DisplayLayout.Override.CellAppearance = Appearance49
        Me.dg.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dg.DisplayLayout.Override.CellPadding = 0
        Appearance50.BackColor = System.Drawing.SystemColors.Control
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.dg.DisplayLayout.Override.GroupByRowAppearance = Appearance50
        Appearance51.TextHAlignAsString = "Left"
        Me.dg.DisplayLayout.Override.HeaderAppearance = Appearance51
        Me.dg.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dg.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.BorderColor = System.Drawing.Color.Silver
        Me.dg.DisplayLayout.Override.RowAppearance = Appearance52
        Me.dg.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        Me.dg.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dg.DisplayLayout.Override.TemplateAddRowAppearance = Appearance53
        Me.dg.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dg.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dg.Location = New System.Drawing.Point(3, 73)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(678, 471)
        Me.dg.TabIndex = 1
        Me.dg.Text = "UltraGrid1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridNav)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dg)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(818, 593)
        Me.SplitContainer1.SplitterDistance = 688
        Me.SplitContainer1.TabIndex = 0
        '
        'gridNav
        '
        Me.gridNav.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridNav.Location = New System.Drawing.Point(3, 550)
        Me.gridNav.MyGrid = Nothing
        Me.gridNav.Name = "gridNav"
        Me.gridNav.Size = New System.Drawing.Size(239, 36)
        Me.gridNav.TabIndex = 2
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.txtDepartmentName)
        Me.UltraGroupBox1.Controls.Add(Me.txtDepartmentCode)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Controls.Add(Me.btnSearch)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(678, 64)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Filter"
        '
        'txtDepartmentName
        '
        Me.txtDepartmentName.Location = New System.Drawing.Point(393, 26)
        Me.txtDepartmentName.Name = "txtDepartmentName"
        Me.txtDepartmentName.Size = New System.Drawing.Size(160, 21)
        Me.txtDepartmentName.TabIndex = 3
        '
        'txtDepartmentCode
        '
        Me.txtDepartmentCode.Location = New System.Drawing.Point(108, 26)
        Me.txtDepartmentCode.Name = "txtDepartmentCode"
        Me.txtDepartmentCode.Size = New System.Drawing.Size(160, 21)
        Me.txtDepartmentCode.TabIndex = 1
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(290, 28)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(102, 17)
        Me.UltraLabel2.TabIndex = 2
        Me.UltraLabel2.Text = "Department Name:"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 28)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(101, 17)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Department Code :"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(567, 22)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 30)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "Search"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance40.Image = Global.My.Resources.Resources.IconInsert
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance40
        UltraExplorerBarItem2.Text = "Add New"
        Appearance41.Image = Global.My.Resources.Resources.IconEdit
        UltraExplorerBarItem3.Settings.AppearancesLarge.Appearance = Appearance41
        UltraExplorerBarItem3.Text = "Edit"
        UltraExplorerBarItem4.Key = "Delete"
        Appearance54.Image = Global.My.Resources.Resources.IconDelete
        UltraExplorerBarItem4.Settings.AppearancesLarge.Appearance = Appearance54
        UltraExplorerBarItem4.Text = "Delete"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4})
        UltraExplorerBarGroup2.Key = "Department"
        UltraExplorerBarGroup2.Text = "Department"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup2})
        Me.UltraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(60, 60)
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(122, 589)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.Listbar
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'uspGrid
        '
        Me.uspGrid.GridControl = Me.dg
        Me.uspGrid.IDColumnName = Nothing
        '
        'frmDepartmentView
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 593)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDepartmentView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Departments"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.txtDepartmentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDepartmentCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtDepartmentCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDepartmentName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gridNav As ucGridNavigation
    Friend WithEvents uspGrid As UgSelectionPreserve
End Class
