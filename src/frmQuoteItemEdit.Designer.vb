<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuoteItemEdit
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuoteItemEdit))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblNotesLabel = New System.Windows.Forms.Label()
        Me.btnQuoteItemLeadTime = New Infragistics.Win.Misc.UltraButton()
        Me.cboQuoteItemLeadTime = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtQuoteItemQty = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtQuoteItemPrice = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtQuoteItemDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnExit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cboQuoteItemLeadTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuoteItemQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuoteItemPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuoteItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.txtNotes)
        Me.UltraGroupBox1.Controls.Add(Me.lblNotesLabel)
        Me.UltraGroupBox1.Controls.Add(Me.btnQuoteItemLeadTime)
        Me.UltraGroupBox1.Controls.Add(Me.cboQuoteItemLeadTime)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel6)
        Me.UltraGroupBox1.Controls.Add(Me.txtQuoteItemQty)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Controls.Add(Me.txtQuoteItemPrice)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox1.Controls.Add(Me.txtQuoteItemDescription)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(452, 281)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Details"
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(76, 169)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(370, 106)
        Me.txtNotes.TabIndex = 10
        '
        'lblNotesLabel
        '
        Me.lblNotesLabel.AutoSize = True
        Me.lblNotesLabel.Location = New System.Drawing.Point(6, 172)
        Me.lblNotesLabel.Name = "lblNotesLabel"
        Me.lblNotesLabel.Size = New System.Drawing.Size(38, 13)
        Me.lblNotesLabel.TabIndex = 9
        Me.lblNotesLabel.Text = "Notes:"
        '
        'btnQuoteItemLeadTime
        '
        Me.btnQuoteItemLeadTime.Location = New System.Drawing.Point(256, 141)
        Me.btnQuoteItemLeadTime.Name = "btnQuoteItemLeadTime"
        Me.btnQuoteItemLeadTime.Size = New System.Drawing.Size(31, 23)
        Me.btnQuoteItemLeadTime.TabIndex = 8
        Me.btnQuoteItemLeadTime.Text = "..."
        '
        'cboQuoteItemLeadTime
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboQuoteItemLeadTime.DisplayLayout.Appearance = Appearance1
        Me.cboQuoteItemLeadTime.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboQuoteItemLeadTime.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboQuoteItemLeadTime.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboQuoteItemLeadTime.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cboQuoteItemLeadTime.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboQuoteItemLeadTime.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cboQuoteItemLeadTime.DisplayLayout.MaxColScrollRegions = 1
        Me.cboQuoteItemLeadTime.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboQuoteItemLeadTime.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cboQuoteItemLeadTime.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboQuoteItemLeadTime.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboQuoteItemLeadTime.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboQuoteItemLeadTime.Location = New System.Drawing.Point(76, 141)
        Me.cboQuoteItemLeadTime.MaxDropDownItems = 100
        Me.cboQuoteItemLeadTime.Name = "cboQuoteItemLeadTime"
        Me.cboQuoteItemLeadTime.Size = New System.Drawing.Size(176, 22)
        Me.cboQuoteItemLeadTime.TabIndex = 7
        '
        'UltraLabel6
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Me.UltraLabel6.Appearance = Appearance13
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(7, 143)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel6.TabIndex = 6
        Me.UltraLabel6.Text = "Lead Time :"
        '
        'txtQuoteItemQty
        '
        Me.txtQuoteItemQty.Location = New System.Drawing.Point(76, 46)
        Me.txtQuoteItemQty.Name = "txtQuoteItemQty"
        Me.txtQuoteItemQty.Size = New System.Drawing.Size(176, 21)
        Me.txtQuoteItemQty.TabIndex = 3
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(7, 47)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel1.TabIndex = 2
        Me.UltraLabel1.Text = "Quantity :"
        '
        'txtQuoteItemPrice
        '
        Me.txtQuoteItemPrice.Location = New System.Drawing.Point(76, 20)
        Me.txtQuoteItemPrice.Name = "txtQuoteItemPrice"
        Me.txtQuoteItemPrice.Size = New System.Drawing.Size(176, 21)
        Me.txtQuoteItemPrice.TabIndex = 1
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(7, 21)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Item Price :"
        '
        'txtQuoteItemDescription
        '
        Me.txtQuoteItemDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuoteItemDescription.Location = New System.Drawing.Point(76, 72)
        Me.txtQuoteItemDescription.Multiline = True
        Me.txtQuoteItemDescription.Name = "txtQuoteItemDescription"
        Me.txtQuoteItemDescription.Size = New System.Drawing.Size(370, 64)
        Me.txtQuoteItemDescription.TabIndex = 5
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(7, 71)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel3.TabIndex = 4
        Me.UltraLabel3.Text = "Description :"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(364, 299)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 30)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(258, 299)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save / Exit "
        '
        'frmQuoteItemEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 341)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmQuoteItemEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Quote Item"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.cboQuoteItemLeadTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuoteItemQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuoteItemPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuoteItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtQuoteItemQty As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtQuoteItemPrice As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtQuoteItemDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnQuoteItemLeadTime As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboQuoteItemLeadTime As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnExit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblNotesLabel As System.Windows.Forms.Label
End Class
