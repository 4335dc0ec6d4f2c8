<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessageTemplateAddEdit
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
        Me.butOk = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.lblNameLabel = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.epError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.sStatus = New ucStatus()
        Me.tecTemplate = New TextEditorControl()
        Me.HorizontalSeparator1 = New HorizontalSeparator()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.Location = New System.Drawing.Point(783, 525)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(75, 23)
        Me.butOk.TabIndex = 4
        Me.butOk.Text = "OK"
        Me.butOk.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(864, 525)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 5
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'lblNameLabel
        '
        Me.lblNameLabel.AutoSize = True
        Me.lblNameLabel.Location = New System.Drawing.Point(9, 42)
        Me.lblNameLabel.Name = "lblNameLabel"
        Me.lblNameLabel.Size = New System.Drawing.Size(85, 13)
        Me.lblNameLabel.TabIndex = 0
        Me.lblNameLabel.Text = "Template Name:"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(100, 39)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(839, 20)
        Me.txtName.TabIndex = 1
        '
        'epError
        '
        Me.epError.ContainerControl = Me
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Template Type:"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(100, 12)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(334, 21)
        Me.cboType.TabIndex = 0
        '
        'sStatus
        '
        Me.sStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sStatus.Location = New System.Drawing.Point(14, 525)
        Me.sStatus.Margin = New System.Windows.Forms.Padding(5)
        Me.sStatus.Name = "sStatus"
        Me.sStatus.Size = New System.Drawing.Size(761, 23)
        Me.sStatus.TabIndex = 39
        Me.sStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tecTemplate
        '
        Me.tecTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tecTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tecTemplate.EnableTemplates = False
        Me.tecTemplate.Location = New System.Drawing.Point(12, 66)
        Me.tecTemplate.Name = "tecTemplate"
        Me.tecTemplate.Size = New System.Drawing.Size(927, 445)
        Me.tecTemplate.TabIndex = 2
        '
        'HorizontalSeparator1
        '
        Me.HorizontalSeparator1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HorizontalSeparator1.Location = New System.Drawing.Point(12, 517)
        Me.HorizontalSeparator1.MaximumSize = New System.Drawing.Size(65535, 2)
        Me.HorizontalSeparator1.MinimumSize = New System.Drawing.Size(0, 2)
        Me.HorizontalSeparator1.Name = "HorizontalSeparator1"
        Me.HorizontalSeparator1.Size = New System.Drawing.Size(927, 2)
        Me.HorizontalSeparator1.TabIndex = 3
        '
        'frmMessageTemplateAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(951, 560)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.sStatus)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblNameLabel)
        Me.Controls.Add(Me.tecTemplate)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.HorizontalSeparator1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessageTemplateAddEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Message Template"
        CType(Me.epError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HorizontalSeparator1 As HorizontalSeparator
    Friend WithEvents butOk As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents tecTemplate As TextEditorControl
    Friend WithEvents lblNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents epError As System.Windows.Forms.ErrorProvider
    Friend WithEvents sStatus As ucStatus
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
