<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserEdit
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
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserEdit))
        Me.txtUserName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtUserPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboUserPrivilege = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkIsActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnExit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSaveExit = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrivilege = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblUsernameLabel = New System.Windows.Forms.Label()
        Me.lblPasswordLabel = New System.Windows.Forms.Label()
        Me.lblPrivilegeLabel = New System.Windows.Forms.Label()
        Me.epError = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUserPrivilege, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(70, 19)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(242, 21)
        Me.txtUserName.TabIndex = 1
        '
        'txtUserPassword
        '
        Me.txtUserPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserPassword.Location = New System.Drawing.Point(70, 46)
        Me.txtUserPassword.Name = "txtUserPassword"
        Me.txtUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword.Size = New System.Drawing.Size(242, 21)
        Me.txtUserPassword.TabIndex = 3
        '
        'cboUserPrivilege
        '
        Me.cboUserPrivilege.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboUserPrivilege.DisplayLayout.Appearance = Appearance1
        Me.cboUserPrivilege.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboUserPrivilege.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboUserPrivilege.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboUserPrivilege.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.cboUserPrivilege.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboUserPrivilege.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.cboUserPrivilege.DisplayLayout.MaxColScrollRegions = 1
        Me.cboUserPrivilege.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboUserPrivilege.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboUserPrivilege.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.cboUserPrivilege.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboUserPrivilege.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.cboUserPrivilege.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboUserPrivilege.DisplayLayout.Override.CellAppearance = Appearance7
        Me.cboUserPrivilege.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboUserPrivilege.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.cboUserPrivilege.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance10.TextHAlignAsString = "Left"
        Me.cboUserPrivilege.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cboUserPrivilege.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboUserPrivilege.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cboUserPrivilege.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cboUserPrivilege.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboUserPrivilege.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cboUserPrivilege.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboUserPrivilege.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboUserPrivilege.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboUserPrivilege.Location = New System.Drawing.Point(70, 73)
        Me.cboUserPrivilege.Name = "cboUserPrivilege"
        Me.cboUserPrivilege.Size = New System.Drawing.Size(210, 22)
        Me.cboUserPrivilege.TabIndex = 5
        '
        'chkIsActive
        '
        Me.chkIsActive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsActive.Checked = True
        Me.chkIsActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsActive.Location = New System.Drawing.Point(70, 101)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(242, 20)
        Me.chkIsActive.TabIndex = 7
        Me.chkIsActive.Text = "Is Active"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(230, 147)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 30)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        '
        'btnSaveExit
        '
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.Location = New System.Drawing.Point(124, 147)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(100, 30)
        Me.btnSaveExit.TabIndex = 1
        Me.btnSaveExit.Text = "Save/Exit"
        '
        'btnPrivilege
        '
        Me.btnPrivilege.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrivilege.Location = New System.Drawing.Point(286, 73)
        Me.btnPrivilege.Name = "btnPrivilege"
        Me.btnPrivilege.Size = New System.Drawing.Size(26, 22)
        Me.btnPrivilege.TabIndex = 6
        Me.btnPrivilege.Text = "..."
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.lblUsernameLabel)
        Me.UltraGroupBox1.Controls.Add(Me.lblPasswordLabel)
        Me.UltraGroupBox1.Controls.Add(Me.lblPrivilegeLabel)
        Me.UltraGroupBox1.Controls.Add(Me.btnPrivilege)
        Me.UltraGroupBox1.Controls.Add(Me.txtUserPassword)
        Me.UltraGroupBox1.Controls.Add(Me.chkIsActive)
        Me.UltraGroupBox1.Controls.Add(Me.txtUserName)
        Me.UltraGroupBox1.Controls.Add(Me.cboUserPrivilege)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(318, 129)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Details"
        '
        'lblUsernameLabel
        '
        Me.lblUsernameLabel.AutoSize = True
        Me.lblUsernameLabel.Location = New System.Drawing.Point(6, 23)
        Me.lblUsernameLabel.Name = "lblUsernameLabel"
        Me.lblUsernameLabel.Size = New System.Drawing.Size(58, 13)
        Me.lblUsernameLabel.TabIndex = 0
        Me.lblUsernameLabel.Text = "Username:"
        '
        'lblPasswordLabel
        '
        Me.lblPasswordLabel.AutoSize = True
        Me.lblPasswordLabel.Location = New System.Drawing.Point(6, 50)
        Me.lblPasswordLabel.Name = "lblPasswordLabel"
        Me.lblPasswordLabel.Size = New System.Drawing.Size(56, 13)
        Me.lblPasswordLabel.TabIndex = 2
        Me.lblPasswordLabel.Text = "Password:"
        '
        'lblPrivilegeLabel
        '
        Me.lblPrivilegeLabel.AutoSize = True
        Me.lblPrivilegeLabel.Location = New System.Drawing.Point(6, 78)
        Me.lblPrivilegeLabel.Name = "lblPrivilegeLabel"
        Me.lblPrivilegeLabel.Size = New System.Drawing.Size(50, 13)
        Me.lblPrivilegeLabel.TabIndex = 4
        Me.lblPrivilegeLabel.Text = "Privilege:"
        '
        'epError
        '
        Me.epError.ContainerControl = Me
        '
        'frmUserEdit
        '
        Me.AcceptButton = Me.btnSaveExit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(342, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSaveExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUserEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "User Edit"
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUserPrivilege, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtUserName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtUserPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboUserPrivilege As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkIsActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnExit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveExit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnPrivilege As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblPrivilegeLabel As System.Windows.Forms.Label
    Friend WithEvents lblUsernameLabel As System.Windows.Forms.Label
    Friend WithEvents lblPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents epError As System.Windows.Forms.ErrorProvider
End Class
