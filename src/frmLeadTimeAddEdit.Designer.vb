<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLeadTimeAddEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLeadTimeAddEdit))
        Me.btnExit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSaveExit = New Infragistics.Win.Misc.UltraButton()
        Me.txtLeadTimeDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkLeadTimeActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.epError = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtLeadTimeDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLeadTimeActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(280, 90)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 30)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Cancel"
        '
        'btnSaveExit
        '
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.Location = New System.Drawing.Point(174, 90)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(100, 30)
        Me.btnSaveExit.TabIndex = 1
        Me.btnSaveExit.Text = "Save / Exit"
        '
        'txtLeadTimeDescription
        '
        Me.txtLeadTimeDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLeadTimeDescription.Location = New System.Drawing.Point(86, 19)
        Me.txtLeadTimeDescription.Name = "txtLeadTimeDescription"
        Me.txtLeadTimeDescription.Size = New System.Drawing.Size(278, 21)
        Me.txtLeadTimeDescription.TabIndex = 1
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(74, 21)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Lead Time :"
        '
        'chkLeadTimeActive
        '
        Me.chkLeadTimeActive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLeadTimeActive.Checked = True
        Me.chkLeadTimeActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLeadTimeActive.Location = New System.Drawing.Point(86, 46)
        Me.chkLeadTimeActive.Name = "chkLeadTimeActive"
        Me.chkLeadTimeActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLeadTimeActive.Size = New System.Drawing.Size(278, 20)
        Me.chkLeadTimeActive.TabIndex = 2
        Me.chkLeadTimeActive.Text = "Active"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.chkLeadTimeActive)
        Me.UltraGroupBox1.Controls.Add(Me.txtLeadTimeDescription)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(370, 72)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Details"
        '
        'epError
        '
        Me.epError.ContainerControl = Me
        '
        'frmLeadTimeAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 132)
        Me.ControlBox = False
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSaveExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLeadTimeAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Lead Time"
        CType(Me.txtLeadTimeDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLeadTimeActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveExit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtLeadTimeDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkLeadTimeActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents epError As System.Windows.Forms.ErrorProvider
End Class
