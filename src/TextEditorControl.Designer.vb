<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextEditorControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Editor As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Editor")
        Dim FontFamily As Infragistics.Win.UltraWinToolbars.FontListTool = New Infragistics.Win.UltraWinToolbars.FontListTool("FontFamily")
        Dim FontSize As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FontSize")
        Dim FontBold As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FontBold", "")
        Dim FontItalic As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FontItalic", "")
        Dim FontUnderline As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FontUnderline", "")
        Dim AlignLeft As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignLeft", "")
        Dim AlignCenter As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignCenter", "")
        Dim AlignRight As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignRight", "")
        Dim AlignFull As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignJustify", "")
        Dim InsertTable As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertTable")
        Dim InsertTableColumn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertColumn")
        Dim InsertTableRow As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertRow")
        Dim TableBorders As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TableBorders", "")
        Dim FontColor As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontColor")
        Dim FontBackground As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontBackground")
        Dim InsertImage As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertImage")
        Dim InsertLink As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertLink")
        Dim FormField As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FormField")
        Dim PopupGalleryTool1 As Infragistics.Win.UltraWinToolbars.PopupGalleryTool = New Infragistics.Win.UltraWinToolbars.PopupGalleryTool("Templates")
        Dim FontFamily9 As Infragistics.Win.UltraWinToolbars.FontListTool = New Infragistics.Win.UltraWinToolbars.FontListTool("FontFamily")
        Dim FontBold10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FontBold", "")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextEditorControl))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FontItalic11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FontItalic", "")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FontUnderline12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("FontUnderline", "")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AlignLeft13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignLeft", "")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AlignRight14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignRight", "")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AlignCenter15 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignCenter", "")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AlignJustify16 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignJustify", "")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FontSize17 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FontSize")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim InsertImage18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertImage")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim InsertLink19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertLink")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FontColor20 As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontColor")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FontBackground21 As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontBackground")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FormField22 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FormField")
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim PopupGalleryTool2 As Infragistics.Win.UltraWinToolbars.PopupGalleryTool = New Infragistics.Win.UltraWinToolbars.PopupGalleryTool("Templates")
        Dim InsertTable23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertTable")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim InsertTableRow24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertRow")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DeleteTableRow As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteRow")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim InsertTableColumn25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertColumn")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DeleteTableColumn As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteColumn")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TableBorders26 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("TableBorders", "")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.wbEditor = New System.Windows.Forms.WebBrowser()
        Me.timFormStateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TextEditorControl_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.butSave = New System.Windows.Forms.Button()
        Me.butLoad = New System.Windows.Forms.Button()
        Me._TextEditorControl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TextEditorControl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TextEditorControl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.TextEditorControl_Fill_Panel.ClientArea.SuspendLayout()
        Me.TextEditorControl_Fill_Panel.SuspendLayout()
        CType(Me.utmToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'wbEditor
        '
        Me.wbEditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbEditor.Location = New System.Drawing.Point(0, 0)
        Me.wbEditor.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbEditor.Name = "wbEditor"
        Me.wbEditor.Size = New System.Drawing.Size(1070, 560)
        Me.wbEditor.TabIndex = 11
        '
        'timFormStateTimer
        '
        Me.timFormStateTimer.Enabled = True
        Me.timFormStateTimer.Interval = 200
        '
        'TextEditorControl_Fill_Panel
        '
        '
        'TextEditorControl_Fill_Panel.ClientArea
        '
        Me.TextEditorControl_Fill_Panel.ClientArea.Controls.Add(Me.butSave)
        Me.TextEditorControl_Fill_Panel.ClientArea.Controls.Add(Me.butLoad)
        Me.TextEditorControl_Fill_Panel.ClientArea.Controls.Add(Me.wbEditor)
        Me.TextEditorControl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextEditorControl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextEditorControl_Fill_Panel.Location = New System.Drawing.Point(0, 27)
        Me.TextEditorControl_Fill_Panel.Name = "TextEditorControl_Fill_Panel"
        Me.TextEditorControl_Fill_Panel.Size = New System.Drawing.Size(1070, 600)
        Me.TextEditorControl_Fill_Panel.TabIndex = 0
        '
        'butSave
        '
        Me.butSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSave.Location = New System.Drawing.Point(90, 569)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(75, 23)
        Me.butSave.TabIndex = 13
        Me.butSave.Text = "Save..."
        Me.butSave.UseVisualStyleBackColor = True
        '
        'butLoad
        '
        Me.butLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butLoad.Location = New System.Drawing.Point(9, 568)
        Me.butLoad.Name = "butLoad"
        Me.butLoad.Size = New System.Drawing.Size(75, 23)
        Me.butLoad.TabIndex = 12
        Me.butLoad.Text = "Load..."
        Me.butLoad.UseVisualStyleBackColor = True
        '
        '_TextEditorControl_Toolbars_Dock_Area_Left
        '
        Me._TextEditorControl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TextEditorControl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._TextEditorControl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TextEditorControl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TextEditorControl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._TextEditorControl_Toolbars_Dock_Area_Left.Name = "_TextEditorControl_Toolbars_Dock_Area_Left"
        Me._TextEditorControl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 600)
        Me._TextEditorControl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmToolbar
        '
        '_TextEditorControl_Toolbars_Dock_Area_Right
        '
        Me._TextEditorControl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TextEditorControl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._TextEditorControl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TextEditorControl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TextEditorControl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1070, 27)
        Me._TextEditorControl_Toolbars_Dock_Area_Right.Name = "_TextEditorControl_Toolbars_Dock_Area_Right"
        Me._TextEditorControl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 600)
        Me._TextEditorControl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmToolbar
        '
        '_TextEditorControl_Toolbars_Dock_Area_Top
        '
        Me._TextEditorControl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TextEditorControl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._TextEditorControl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TextEditorControl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TextEditorControl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TextEditorControl_Toolbars_Dock_Area_Top.Name = "_TextEditorControl_Toolbars_Dock_Area_Top"
        Me._TextEditorControl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1070, 27)
        Me._TextEditorControl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmToolbar
        '
        '_TextEditorControl_Toolbars_Dock_Area_Bottom
        '
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 627)
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.Name = "_TextEditorControl_Toolbars_Dock_Area_Bottom"
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1070, 0)
        Me._TextEditorControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmToolbar
        '
        'utmToolbar
        '
        Me.utmToolbar.DesignerFlags = 1
        Me.utmToolbar.DockWithinContainer = Me
        Me.utmToolbar.ShowFullMenusDelay = 500
        Editor.DockedColumn = 0
        Editor.DockedRow = 0
        Editor.FloatingLocation = New System.Drawing.Point(442, 515)
        Editor.FloatingSize = New System.Drawing.Size(350, 52)
        AlignLeft.InstanceProps.IsFirstInGroup = True
        InsertTable.InstanceProps.IsFirstInGroup = True
        TableBorders.Checked = True
        FontColor.InstanceProps.IsFirstInGroup = True
        InsertImage.InstanceProps.IsFirstInGroup = True
        FormField.InstanceProps.IsFirstInGroup = True
        Editor.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {FontFamily, FontSize, FontBold, FontItalic, FontUnderline, AlignLeft, AlignCenter, AlignRight, AlignFull, InsertTable, InsertTableColumn, InsertTableRow, TableBorders, FontColor, FontBackground, InsertImage, InsertLink, FormField, PopupGalleryTool1})
        Editor.Text = "Editor"
        Me.utmToolbar.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {Editor})
        Me.utmToolbar.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmToolbar.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmToolbar.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmToolbar.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmToolbar.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmToolbar.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Me.utmToolbar.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        Me.utmToolbar.ToolbarSettings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        FontFamily9.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        FontFamily9.SharedPropsInternal.Caption = "Font"
        FontFamily9.SharedPropsInternal.Category = "Font"
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        FontBold10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        FontBold10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        FontBold10.SharedPropsInternal.Caption = "Bold"
        FontBold10.SharedPropsInternal.Category = "Font"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        FontItalic11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        FontItalic11.SharedPropsInternal.Caption = "Italic"
        FontItalic11.SharedPropsInternal.Category = "Font"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        FontUnderline12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        FontUnderline12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        FontUnderline12.SharedPropsInternal.Caption = "Underline"
        FontUnderline12.SharedPropsInternal.Category = "Font"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        AlignLeft13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        AlignLeft13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        AlignLeft13.SharedPropsInternal.Caption = "Left"
        AlignLeft13.SharedPropsInternal.Category = "Align"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        AlignRight14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        AlignRight14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        AlignRight14.SharedPropsInternal.Caption = "Right"
        AlignRight14.SharedPropsInternal.Category = "Align"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        AlignCenter15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        AlignCenter15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        AlignCenter15.SharedPropsInternal.Caption = "Center"
        AlignCenter15.SharedPropsInternal.Category = "Align"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        AlignJustify16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        AlignJustify16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        AlignJustify16.SharedPropsInternal.Caption = "Justified"
        AlignJustify16.SharedPropsInternal.Category = "Align"
        FontSize17.SharedPropsInternal.Caption = "Size"
        FontSize17.SharedPropsInternal.Category = "Font"
        FontSize17.SharedPropsInternal.Width = 50
        ValueListItem1.DataValue = 1
        ValueListItem1.DisplayText = "7.5"
        ValueListItem2.DataValue = 2
        ValueListItem2.DisplayText = "10"
        ValueListItem3.DataValue = 3
        ValueListItem3.DisplayText = "12"
        ValueListItem4.DataValue = 4
        ValueListItem4.DisplayText = "13.5"
        ValueListItem5.DataValue = 5
        ValueListItem5.DisplayText = "18"
        ValueListItem6.DataValue = 6
        ValueListItem6.DisplayText = "24"
        ValueListItem7.DataValue = 7
        ValueListItem7.DisplayText = "36"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        FontSize17.ValueList = ValueList1
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        InsertImage18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        InsertImage18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        InsertImage18.SharedPropsInternal.Caption = "Insert Image"
        InsertImage18.SharedPropsInternal.Category = "Insert"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        InsertLink19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        InsertLink19.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        InsertLink19.SharedPropsInternal.Caption = "Insert Link"
        InsertLink19.SharedPropsInternal.Category = "Insert"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        FontColor20.PopupAppearance = Appearance18
        FontColor20.SelectedColor = System.Drawing.Color.Black
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        FontColor20.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        FontColor20.SharedPropsInternal.Caption = "Color"
        FontColor20.SharedPropsInternal.Category = "Font"
        FontBackground21.ReplaceableColor = System.Drawing.Color.Yellow
        FontBackground21.SelectedColor = System.Drawing.Color.Yellow
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        FontBackground21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        FontBackground21.SharedPropsInternal.Caption = "Background"
        FontBackground21.SharedPropsInternal.Category = "Font"
        FormField22.SharedPropsInternal.Caption = "Form Field"
        FormField22.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        FormField22.ValueList = ValueList2
        PopupGalleryTool2.SharedPropsInternal.Caption = "Templates"
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        InsertTable23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        InsertTable23.SharedPropsInternal.Caption = "Insert Table"
        InsertTable23.SharedPropsInternal.Category = "Table"
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        InsertTableRow24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        InsertTableRow24.SharedPropsInternal.Caption = "InsertRow"
        InsertTableRow24.SharedPropsInternal.Category = "Table"
        InsertTableRow24.SharedPropsInternal.Enabled = False
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        DeleteTableRow.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        DeleteTableRow.SharedPropsInternal.Caption = "DeleteRow"
        DeleteTableRow.SharedPropsInternal.Category = "Table"
        DeleteTableRow.SharedPropsInternal.Enabled = False
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        InsertTableColumn25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        InsertTableColumn25.SharedPropsInternal.Caption = "InsertColumn"
        InsertTableColumn25.SharedPropsInternal.Category = "Table"
        InsertTableColumn25.SharedPropsInternal.Enabled = False
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        DeleteTableColumn.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        DeleteTableColumn.SharedPropsInternal.Caption = "DeleteColumn"
        DeleteTableColumn.SharedPropsInternal.Category = "Table"
        DeleteTableColumn.SharedPropsInternal.Enabled = False
        TableBorders26.Checked = True
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        TableBorders26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        TableBorders26.SharedPropsInternal.Caption = "Borders"
        TableBorders26.SharedPropsInternal.Category = "Table"
        Me.utmToolbar.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {FontFamily9, FontBold10, FontItalic11, FontUnderline12, AlignLeft13, AlignRight14, AlignCenter15, AlignJustify16, FontSize17, InsertImage18, InsertLink19, FontColor20, FontBackground21, FormField22, PopupGalleryTool2, InsertTable23, InsertTableRow24, DeleteTableRow, InsertTableColumn25, DeleteTableColumn, TableBorders26})
        '
        'TextEditorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TextEditorControl_Fill_Panel)
        Me.Controls.Add(Me._TextEditorControl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TextEditorControl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TextEditorControl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TextEditorControl_Toolbars_Dock_Area_Top)
        Me.Name = "TextEditorControl"
        Me.Size = New System.Drawing.Size(1070, 627)
        Me.TextEditorControl_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.TextEditorControl_Fill_Panel.ResumeLayout(False)
        CType(Me.utmToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbEditor As System.Windows.Forms.WebBrowser
    Friend WithEvents timFormStateTimer As System.Windows.Forms.Timer
    Friend WithEvents utmToolbar As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TextEditorControl_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _TextEditorControl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TextEditorControl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TextEditorControl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TextEditorControl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents butLoad As System.Windows.Forms.Button

End Class
