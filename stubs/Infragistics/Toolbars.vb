' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinToolbars): the toolbars manager,
' its ribbon, toolbars and tools, written from the program's callers. The tools of the ribbon tabs and
' toolbars are shown as tool strips in the top dock area.
Namespace Infragistics.Win.UltraWinToolbars

    Public Enum DockedPosition
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum GrabHandleStyle
        [Default]
        None
    End Enum

    Public Enum RibbonToolSize
        [Default]
        Normal
        Large
    End Enum

    Public Enum ToolDisplayStyle
        [Default]
        TextOnlyAlways
    End Enum

    Public Enum ToolbarEventIds
        ToolClick
        ToolValueChanged
    End Enum

    ''' <summary>Properties shared by every instance of a tool (the manager's root tool holds them).</summary>
    Public Class SharedProps
        Private ReadOnly m_large As New AppearancesHolder()
        Private ReadOnly m_small As New AppearancesHolder()
        Private m_enabled As Boolean = True
        Friend Tool As ToolBase

        Public ReadOnly Property AppearancesLarge As AppearancesHolder
            Get
                Return m_large
            End Get
        End Property

        Public ReadOnly Property AppearancesSmall As AppearancesHolder
            Get
                Return m_small
            End Get
        End Property

        Public Property Caption As String
        Public Property Category As String
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Width As Integer

        Public Property Enabled As Boolean
            Get
                Return m_enabled
            End Get
            Set(value As Boolean)
                m_enabled = value
                If Tool IsNot Nothing Then
                    For Each ui As ToolStripItem In Tool.UIItems
                        ui.Enabled = value
                    Next
                End If
            End Set
        End Property

        Friend Function SmallImage() As Image
            Dim img As Image = Nothing
            If m_small.HasAppearance Then img = m_small.Appearance.ImageCopy()
            If img Is Nothing AndAlso m_large.HasAppearance Then img = m_large.Appearance.ImageCopy()
            Return img
        End Function

        Friend Function LargeImage() As Image
            Dim img As Image = Nothing
            If m_large.HasAppearance Then img = m_large.Appearance.ImageCopy()
            If img Is Nothing AndAlso m_small.HasAppearance Then img = m_small.Appearance.ImageCopy()
            Return img
        End Function
    End Class

    ''' <summary>Properties of one placement of a tool (on a ribbon group or toolbar).</summary>
    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
        Public Property MinimumSizeOnRibbon As RibbonToolSize
        Public Property PreferredSizeOnRibbon As RibbonToolSize
    End Class

    ''' <summary>A tool. The designer makes one root tool per key in the manager's Tools and one
    ''' instance per placement; the instances show the root's shared properties and state, and
    ''' events carry the root tool.</summary>
    Public MustInherit Class ToolBase
        Private ReadOnly m_key As String
        Private ReadOnly m_sharedProps As New SharedProps()
        Private ReadOnly m_instanceProps As New InstanceProps()
        Friend Manager As UltraToolbarsManager
        Friend ReadOnly UIItems As New List(Of ToolStripItem)

        Protected Sub New(ByVal key As String)
            m_key = key
            m_sharedProps.Tool = Me
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return m_key
            End Get
        End Property

        Public ReadOnly Property InstanceProps As InstanceProps
            Get
                Return m_instanceProps
            End Get
        End Property

        ''' <summary>The shared properties of the root tool with this key.</summary>
        Public ReadOnly Property SharedProps As SharedProps
            Get
                Return Root.SharedPropsInternal
            End Get
        End Property

        Public ReadOnly Property SharedPropsInternal As SharedProps
            Get
                Return m_sharedProps
            End Get
        End Property

        ''' <summary>The manager's root tool with this key (the tool itself when it is a root).</summary>
        Friend ReadOnly Property Root As ToolBase
            Get
                If Manager IsNot Nothing Then
                    Dim r As ToolBase = Manager.Tools.Find(m_key)
                    If r IsNot Nothing Then Return r
                End If
                Return Me
            End Get
        End Property

        Friend ReadOnly Property CaptionText As String
            Get
                Return If(String.IsNullOrEmpty(m_sharedProps.Caption), m_key, m_sharedProps.Caption)
            End Get
        End Property

        ''' <summary>Makes the tool strip item that shows this (root) tool.</summary>
        Friend MustOverride Function CreateUI(ByVal large As Boolean) As ToolStripItem

        Friend Function Register(ByVal ui As ToolStripItem, ByVal large As Boolean) As ToolStripItem
            ui.Text = CaptionText
            ui.ToolTipText = CaptionText
            ui.Enabled = m_sharedProps.Enabled
            Dim img As Image = If(large, m_sharedProps.LargeImage(), m_sharedProps.SmallImage())
            If img IsNot Nothing AndAlso m_sharedProps.DisplayStyle <> ToolDisplayStyle.TextOnlyAlways Then
                ui.Image = img
                ui.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                ui.TextImageRelation = If(large, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)
            Else
                ui.DisplayStyle = ToolStripItemDisplayStyle.Text
            End If
            UIItems.Add(ui)
            AddHandler ui.Disposed, Sub(s, e) UIItems.Remove(ui)
            Return ui
        End Function

        Friend Sub RaiseToolClick()
            If Manager IsNot Nothing Then Manager.OnToolClick(Me)
        End Sub

        Friend Sub RaiseToolValueChanged()
            If Manager IsNot Nothing Then Manager.OnToolValueChanged(Me)
        End Sub
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Friend Overrides Function CreateUI(ByVal large As Boolean) As ToolStripItem
            Dim b As New ToolStripButton()
            AddHandler b.Click, Sub(s, e) RaiseToolClick()
            Return Register(b, large)
        End Function
    End Class

    ''' <summary>A toggle button. Clicking it, or setting Checked, raises ToolClick.</summary>
    Public Class StateButtonTool
        Inherits ToolBase

        Private m_checked As Boolean
        Private ReadOnly m_optionSetKey As String

        Public Sub New(ByVal key As String, ByVal optionSetKey As String)
            MyBase.New(key)
            m_optionSetKey = optionSetKey
        End Sub

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(value As Boolean)
                If value = m_checked Then Return
                m_checked = value
                For Each ui As ToolStripItem In UIItems
                    DirectCast(ui, ToolStripButton).Checked = value
                Next
                RaiseToolClick()
            End Set
        End Property

        Friend Overrides Function CreateUI(ByVal large As Boolean) As ToolStripItem
            Dim b As New ToolStripButton() With {.Checked = m_checked}
            AddHandler b.Click, Sub(s, e) Checked = Not Checked
            Return Register(b, large)
        End Function
    End Class

    ''' <summary>A drop-down list of the value list's items; Value is the chosen item's data value.
    ''' Choosing an item, or setting Value, raises ToolValueChanged.</summary>
    Public Class ComboBoxTool
        Inherits ToolBase

        Private m_value As Object
        Private m_valueList As ValueList
        Private m_syncing As Boolean

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Public Property ValueList As ValueList
            Get
                If m_valueList Is Nothing Then
                    m_valueList = New ValueList()
                    AddHandler m_valueList.ValueListItems.Changed, AddressOf ItemsChanged
                End If
                Return m_valueList
            End Get
            Set(value As ValueList)
                m_valueList = value
                If value IsNot Nothing Then AddHandler value.ValueListItems.Changed, AddressOf ItemsChanged
                ItemsChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Value As Object
            Get
                Return m_value
            End Get
            Set(value As Object)
                m_value = value
                ShowValue()
                RaiseToolValueChanged()
            End Set
        End Property

        Private Sub ItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
            For Each ui As ToolStripItem In UIItems
                FillItems(DirectCast(ui, ToolStripComboBox))
            Next
        End Sub

        Private Sub FillItems(ByVal cb As ToolStripComboBox)
            m_syncing = True
            Try
                cb.Items.Clear()
                If m_valueList IsNot Nothing Then
                    For Each item As ValueListItem In m_valueList.ValueListItems
                        cb.Items.Add(item)
                    Next
                End If
            Finally
                m_syncing = False
            End Try
            ShowValue()
        End Sub

        Private Sub ShowValue()
            m_syncing = True
            Try
                Dim match As ValueListItem = If(m_valueList Is Nothing, Nothing, m_valueList.FindByDataValue(m_value))
                For Each ui As ToolStripItem In UIItems
                    Dim cb As ToolStripComboBox = DirectCast(ui, ToolStripComboBox)
                    If match IsNot Nothing Then
                        cb.SelectedItem = match
                    Else
                        cb.SelectedIndex = -1
                        cb.Text = If(m_value Is Nothing OrElse TypeOf m_value Is DBNull, String.Empty, m_value.ToString())
                    End If
                Next
            Finally
                m_syncing = False
            End Try
        End Sub

        Friend Overrides Function CreateUI(ByVal large As Boolean) As ToolStripItem
            Dim cb As New ToolStripComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
            If SharedPropsInternal.Width > 0 Then cb.Width = SharedPropsInternal.Width
            Register(cb, False)
            cb.DisplayStyle = ToolStripItemDisplayStyle.Text
            FillItems(cb)
            AddHandler cb.SelectedIndexChanged, Sub(s, e)
                                                    If m_syncing Then Return
                                                    Dim item As ValueListItem = TryCast(cb.SelectedItem, ValueListItem)
                                                    If item Is Nothing Then Return
                                                    m_value = item.DataValue
                                                    ShowValue()
                                                    RaiseToolValueChanged()
                                                End Sub
            Return cb
        End Function
    End Class

    ''' <summary>A list of the installed font families; Text is the chosen family. Choosing a
    ''' family, or setting Text, raises ToolValueChanged.</summary>
    Public Class FontListTool
        Inherits ToolBase

        Private m_text As String = String.Empty
        Private m_syncing As Boolean

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        ''' <summary>
        ''' DropDownStyle is stored but ignored in this stub. The list is always an editable
        ''' ComboBoxStyle.DropDown.
        ''' </summary>
        Public Property DropDownStyle As DropDownStyle

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(value As String)
                m_text = If(value, String.Empty)
                m_syncing = True
                Try
                    For Each ui As ToolStripItem In UIItems
                        ui.Text = m_text
                    Next
                Finally
                    m_syncing = False
                End Try
                RaiseToolValueChanged()
            End Set
        End Property

        Friend Overrides Function CreateUI(ByVal large As Boolean) As ToolStripItem
            Dim cb As New ToolStripComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown, .Width = 140}
            Register(cb, False)
            cb.DisplayStyle = ToolStripItemDisplayStyle.Text
            Try
                For Each ff As FontFamily In FontFamily.Families
                    cb.Items.Add(ff.Name)
                Next
            Catch ex As Exception
            End Try
            cb.Text = m_text
            AddHandler cb.SelectedIndexChanged, Sub(s, e)
                                                    If m_syncing OrElse cb.SelectedItem Is Nothing Then Return
                                                    Text = CStr(cb.SelectedItem)
                                                End Sub
            Return cb
        End Function
    End Class

    ''' <summary>A colour button: clicking it raises ToolClick with the current colour, its arrow
    ''' opens a colour dialog and a new colour raises ToolValueChanged.</summary>
    Public Class PopupColorPickerTool
        Inherits ToolBase

        Private m_selectedColor As Color = Color.Black

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Public Property PopupAppearance As Appearance
        ''' <summary>
        ''' PopupAppearance and ReplaceableColor are stored but never read here. In Infragistics,
        ''' ReplaceableColor marks the image colour that is repainted in the selected colour. In
        ''' this stub, the selected colour only becomes the item's back colour.
        ''' </summary>
        Public Property ReplaceableColor As Color

        Public Property SelectedColor As Color
            Get
                Return m_selectedColor
            End Get
            Set(value As Color)
                m_selectedColor = value
                For Each ui As ToolStripItem In UIItems
                    ui.BackColor = value
                Next
            End Set
        End Property

        Friend Overrides Function CreateUI(ByVal large As Boolean) As ToolStripItem
            Dim sb As New ToolStripSplitButton()
            AddHandler sb.ButtonClick, Sub(s, e) RaiseToolClick()
            ' In this stub the arrow opens the standard Windows colour dialog, not the colour
            ' palette popup of the Infragistics tool.
            AddHandler sb.DropDownOpening, Sub(s, e)
                                               Using dlg As New ColorDialog() With {.Color = m_selectedColor}
                                                   If dlg.ShowDialog() = DialogResult.OK Then
                                                       SelectedColor = dlg.Color
                                                       RaiseToolValueChanged()
                                                   End If
                                               End Using
                                           End Sub
            sb.DropDownItems.Add(New ToolStripMenuItem(CaptionText))
            Register(sb, large)
            Return sb
        End Function
    End Class

    Public Class GalleryToolItem
        Public Sub New(ByVal key As String, ByVal title As String)
            Me.Key = key
            Me.Title = title
        End Sub

        Friend ReadOnly Property Key As String
        Friend ReadOnly Property Title As String

        Public Property Tag As Object
    End Class

    Public Class GalleryToolItemCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of GalleryToolItem)
        Friend Event Changed As EventHandler

        Public Function Add(ByVal item As GalleryToolItem) As GalleryToolItem
            m_list.Add(item)
            RaiseEvent Changed(Me, EventArgs.Empty)
            Return item
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    ''' <summary>A drop-down button listing the gallery items; choosing one raises
    ''' GalleryToolItemClick.</summary>
    Public Class PopupGalleryTool
        Inherits ToolBase

        Private ReadOnly m_items As New GalleryToolItemCollection()

        Public Sub New(ByVal key As String)
            MyBase.New(key)
            AddHandler m_items.Changed, Sub(s, e)
                                            For Each ui As ToolStripItem In UIItems
                                                FillItems(DirectCast(ui, ToolStripDropDownButton))
                                            Next
                                        End Sub
        End Sub

        Public ReadOnly Property Items As GalleryToolItemCollection
            Get
                Return m_items
            End Get
        End Property

        Private Sub FillItems(ByVal ddb As ToolStripDropDownButton)
            ddb.DropDownItems.Clear()
            For Each gi As GalleryToolItem In m_items
                Dim item As GalleryToolItem = gi
                Dim mi As New ToolStripMenuItem(If(String.IsNullOrEmpty(gi.Title), gi.Key, gi.Title))
                AddHandler mi.Click, Sub(s, e)
                                         If Manager IsNot Nothing Then Manager.OnGalleryToolItemClick(Me, item)
                                     End Sub
                ddb.DropDownItems.Add(mi)
            Next
        End Sub

        Friend Overrides Function CreateUI(ByVal large As Boolean) As ToolStripItem
            Dim ddb As New ToolStripDropDownButton()
            Register(ddb, large)
            FillItems(ddb)
            Return ddb
        End Function
    End Class

    ''' <summary>Tools: the manager's root tools, or the instances on a ribbon group or toolbar.</summary>
    Public Class ToolsCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of ToolBase)
        Private ReadOnly m_manager As UltraToolbarsManager

        Friend Sub New(ByVal manager As UltraToolbarsManager)
            m_manager = manager
        End Sub

        Public Sub AddRange(ByVal tools As ToolBase())
            m_list.AddRange(tools)
            If m_manager IsNot Nothing Then
                For Each t As ToolBase In tools
                    t.Manager = m_manager
                Next
                m_manager.LayoutChanged()
            End If
        End Sub

        ''' <summary>The tool with this key; an unknown key throws.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As ToolBase
            Get
                Dim t As ToolBase = Find(key)
                If t Is Nothing Then Throw New KeyNotFoundException("No tool has the key '" & key & "'.")
                Return t
            End Get
        End Property

        Friend Function Find(ByVal key As String) As ToolBase
            For Each t As ToolBase In m_list
                If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class UltraToolbar
        Private ReadOnly m_key As String
        Private ReadOnly m_tools As New ToolsCollection(Nothing)

        Public Sub New(ByVal key As String)
            m_key = key
        End Sub

        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property Text As String

        Public ReadOnly Property NonInheritedTools As ToolsCollection
            Get
                Return m_tools
            End Get
        End Property
    End Class

    Public Class ToolbarsCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of UltraToolbar)
        Private ReadOnly m_manager As UltraToolbarsManager

        Friend Sub New(ByVal manager As UltraToolbarsManager)
            m_manager = manager
        End Sub

        Public Sub AddRange(ByVal toolbars As UltraToolbar())
            m_list.AddRange(toolbars)
            m_manager.LayoutChanged()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class RibbonGroup
        Private ReadOnly m_key As String
        Private ReadOnly m_tools As New ToolsCollection(Nothing)

        Public Sub New(ByVal key As String)
            m_key = key
        End Sub

        Public Property Caption As String

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return m_tools
            End Get
        End Property
    End Class

    Public Class RibbonGroupCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of RibbonGroup)

        Public Sub AddRange(ByVal groups As RibbonGroup())
            m_list.AddRange(groups)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class RibbonTab
        Private ReadOnly m_key As String
        Private ReadOnly m_groups As New RibbonGroupCollection()

        Public Sub New(ByVal key As String)
            m_key = key
        End Sub

        Public Property Caption As String

        Public ReadOnly Property Groups As RibbonGroupCollection
            Get
                Return m_groups
            End Get
        End Property
    End Class

    Public Class RibbonTabCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of RibbonTab)
        Private ReadOnly m_manager As UltraToolbarsManager

        Friend Sub New(ByVal manager As UltraToolbarsManager)
            m_manager = manager
        End Sub

        Public Sub AddRange(ByVal tabs As RibbonTab())
            m_list.AddRange(tabs)
            m_manager.LayoutChanged()
        End Sub

        Friend ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class RibbonGroupSettings
        Public Property CaptionAppearance As Appearance
    End Class

    Public Class Ribbon
        Private ReadOnly m_tabs As RibbonTabCollection
        Private ReadOnly m_groupSettings As New RibbonGroupSettings()
        Private ReadOnly m_manager As UltraToolbarsManager
        Private m_visible As Boolean

        Friend Sub New(ByVal manager As UltraToolbarsManager)
            m_manager = manager
            m_tabs = New RibbonTabCollection(manager)
        End Sub

        ''' <summary>
        ''' GroupBorderStyle, and the CaptionAppearance under GroupSettings, are stored but never
        ''' read in this stub. Ribbon groups are only separated by tool strip separators.
        ''' </summary>
        Public Property GroupBorderStyle As UIElementBorderStyle

        Public ReadOnly Property GroupSettings As RibbonGroupSettings
            Get
                Return m_groupSettings
            End Get
        End Property

        Public ReadOnly Property NonInheritedRibbonTabs As RibbonTabCollection
            Get
                Return m_tabs
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                m_manager.LayoutChanged()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' None of these settings is read in this stub. Whatever their values, the user can never
    ''' customise, float, hide or drag a toolbar here, unlike Infragistics, which honours them.
    ''' </summary>
    Public Class ToolbarSettings
        Public Property AllowCustomize As DefaultableBoolean
        Public Property AllowDockBottom As DefaultableBoolean
        Public Property AllowDockLeft As DefaultableBoolean
        Public Property AllowDockRight As DefaultableBoolean
        Public Property AllowFloating As DefaultableBoolean
        Public Property AllowHiding As DefaultableBoolean
        Public Property Appearance As Appearance
        Public Property FillEntireRow As DefaultableBoolean
        Public Property GrabHandleStyle As GrabHandleStyle
    End Class

    ''' <summary>Switches the manager's events off and on.</summary>
    Public Class ToolbarsEventManager
        Private ReadOnly m_disabled As New HashSet(Of ToolbarEventIds)

        Public Sub SetEnabled(ByVal eventId As ToolbarEventIds, ByVal enabled As Boolean)
            If enabled Then m_disabled.Remove(eventId) Else m_disabled.Add(eventId)
        End Sub

        Friend Function IsEnabled(ByVal eventId As ToolbarEventIds) As Boolean
            Return Not m_disabled.Contains(eventId)
        End Function
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub

        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class ToolEventArgs
        Inherits EventArgs

        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub

        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class GalleryToolItemEventArgs
        Inherits EventArgs

        Public Sub New(ByVal tool As PopupGalleryTool, ByVal item As GalleryToolItem)
            Me.Tool = tool
            Me.Item = item
        End Sub

        Public ReadOnly Property Tool As PopupGalleryTool
        Public ReadOnly Property Item As GalleryToolItem
    End Class

    ''' <summary>Holds the tools, ribbon and toolbars of one form or user control and raises their
    ''' events; its dock areas show them.</summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_tools As ToolsCollection
        Private ReadOnly m_toolbars As ToolbarsCollection
        Private ReadOnly m_ribbon As Ribbon
        Private ReadOnly m_toolbarSettings As New ToolbarSettings()
        Private ReadOnly m_eventManager As New ToolbarsEventManager()
        Private ReadOnly m_dockAreas As New List(Of UltraToolbarsDockArea)
        Private m_initializing As Boolean

        Public Event ToolClick As EventHandler(Of ToolClickEventArgs)
        Public Event ToolValueChanged As EventHandler(Of ToolEventArgs)
        Public Event GalleryToolItemClick As EventHandler(Of GalleryToolItemEventArgs)

        Public Sub New(ByVal container As IContainer)
            m_tools = New ToolsCollection(Me)
            m_toolbars = New ToolbarsCollection(Me)
            m_ribbon = New Ribbon(Me)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return m_tools
            End Get
        End Property

        Public ReadOnly Property Toolbars As ToolbarsCollection
            Get
                Return m_toolbars
            End Get
        End Property

        Public ReadOnly Property Ribbon As Ribbon
            Get
                Return m_ribbon
            End Get
        End Property

        Public ReadOnly Property ToolbarSettings As ToolbarSettings
            Get
                Return m_toolbarSettings
            End Get
        End Property

        Public ReadOnly Property EventManager As ToolbarsEventManager
            Get
                Return m_eventManager
            End Get
        End Property

        ''' <summary>
        ''' These five properties are stored but never read in this stub. Infragistics uses
        ''' DockWithinContainer to choose the container its dock areas sit in, while here each dock
        ''' area is tied to the manager only through its ToolbarsManager property.
        ''' </summary>
        Public Property DesignerFlags As Integer
        Public Property DockWithinContainer As ContainerControl
        Public Property DockWithinContainerBaseType As Type
        Public Property Office2007UICompatibility As Boolean
        Public Property ShowFullMenusDelay As Integer

        Friend Sub OnToolClick(ByVal tool As ToolBase)
            If m_eventManager.IsEnabled(ToolbarEventIds.ToolClick) Then RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub

        Friend Sub OnToolValueChanged(ByVal tool As ToolBase)
            If m_eventManager.IsEnabled(ToolbarEventIds.ToolValueChanged) Then RaiseEvent ToolValueChanged(Me, New ToolEventArgs(tool))
        End Sub

        Friend Sub OnGalleryToolItemClick(ByVal tool As PopupGalleryTool, ByVal item As GalleryToolItem)
            RaiseEvent GalleryToolItemClick(Me, New GalleryToolItemEventArgs(tool, item))
        End Sub

        Friend Sub AddDockArea(ByVal area As UltraToolbarsDockArea)
            If Not m_dockAreas.Contains(area) Then m_dockAreas.Add(area)
            If Not m_initializing Then area.Build()
        End Sub

        Friend Sub LayoutChanged()
            If m_initializing Then Return
            For Each area As UltraToolbarsDockArea In m_dockAreas
                area.Build()
            Next
        End Sub

        ''' <summary>The root tool for a placed instance (tools are placed before they are all known,
        ''' so instances take the manager and find their root when shown).</summary>
        Friend Function RootOf(ByVal instance As ToolBase) As ToolBase
            instance.Manager = Me
            Return instance.Root
        End Function

        Friend ReadOnly Property RibbonTabs As RibbonTabCollection
            Get
                Return m_ribbon.NonInheritedRibbonTabs
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_initializing = False
            LayoutChanged()
        End Sub
    End Class

    ''' <summary>The edge of the form where toolbars dock. The top area shows the ribbon (its tab
    ''' captions, then the tools of the chosen tab's groups) and the toolbars as tool strips; the
    ''' other areas stay empty.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private m_manager As UltraToolbarsManager
        Private m_position As DockedPosition
        Private m_ribbonTabIndex As Integer

        Public Property DockedPosition As DockedPosition
            Get
                Return m_position
            End Get
            Set(value As DockedPosition)
                m_position = value
                Select Case value
                    Case DockedPosition.Top : Dock = DockStyle.Top
                    Case DockedPosition.Bottom : Dock = DockStyle.Bottom
                    Case DockedPosition.Left : Dock = DockStyle.Left
                    Case DockedPosition.Right : Dock = DockStyle.Right
                End Select
                If m_manager IsNot Nothing Then Build()
            End Set
        End Property

        Public Property InitialResizeAreaExtent As Integer

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return m_manager
            End Get
            Set(value As UltraToolbarsManager)
                m_manager = value
                If value IsNot Nothing Then value.AddDockArea(Me)
            End Set
        End Property

        Friend Sub Build()
            SuspendLayout()
            Try
                For i As Integer = Controls.Count - 1 To 0 Step -1
                    Dim c As Control = Controls(i)
                    Controls.RemoveAt(i)
                    c.Dispose()
                Next
                ' Only the top area gets content in this stub. An area docked at the bottom, left
                ' or right collapses to zero size, whereas Infragistics can dock toolbars at any
                ' of those edges.
                If m_manager Is Nothing OrElse m_position <> DockedPosition.Top Then
                    If m_position = DockedPosition.Left OrElse m_position = DockedPosition.Right Then Width = 0 Else Height = 0
                    Return
                End If
                Dim strips As New List(Of ToolStrip)
                If m_manager.Ribbon.Visible AndAlso m_manager.RibbonTabs.Count > 0 Then
                    Dim tabRow As New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Top}
                    Dim index As Integer = 0
                    Dim shown As RibbonTab = Nothing
                    For Each t As RibbonTab In m_manager.RibbonTabs
                        Dim tabIndex As Integer = index
                        Dim lbl As New ToolStripButton(If(String.IsNullOrEmpty(t.Caption), " ", t.Caption)) With {
                            .DisplayStyle = ToolStripItemDisplayStyle.Text,
                            .Checked = (index = m_ribbonTabIndex)}
                        If index = m_ribbonTabIndex Then
                            lbl.Font = New Font(tabRow.Font, FontStyle.Bold)
                            shown = t
                        End If
                        AddHandler lbl.Click, Sub(s, e)
                                                  m_ribbonTabIndex = tabIndex
                                                  BeginInvoke(New MethodInvoker(AddressOf Build))
                                              End Sub
                        tabRow.Items.Add(lbl)
                        index += 1
                    Next
                    strips.Add(tabRow)
                    If shown Is Nothing Then
                        For Each t As RibbonTab In m_manager.RibbonTabs
                            shown = t : Exit For
                        Next
                    End If
                    Dim groupRow As New ToolStrip() With {
                        .GripStyle = ToolStripGripStyle.Hidden,
                        .Dock = DockStyle.Top,
                        .ImageScalingSize = New Size(32, 32),
                        .AutoSize = True}
                    Dim firstGroup As Boolean = True
                    For Each g As RibbonGroup In shown.Groups
                        If Not firstGroup Then groupRow.Items.Add(New ToolStripSeparator())
                        firstGroup = False
                        ' Here a group's caption is a label before its tools, not a caption under
                        ' the group as on an Infragistics ribbon.
                        If Not String.IsNullOrEmpty(g.Caption) Then groupRow.Items.Add(New ToolStripLabel(g.Caption))
                        AddTools(groupRow, g.Tools, True)
                    Next
                    strips.Add(groupRow)
                End If
                ' Every toolbar is stacked in the top area here, in collection order. DockedRow,
                ' DockedColumn, FloatingLocation and FloatingSize are never read, while
                ' Infragistics places each toolbar by them.
                For Each tb As UltraToolbar In m_manager.Toolbars
                    Dim strip As New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Top, .Text = tb.Text, .LayoutStyle = ToolStripLayoutStyle.Flow}
                    AddTools(strip, tb.NonInheritedTools, False)
                    strips.Add(strip)
                Next
                For i As Integer = strips.Count - 1 To 0 Step -1
                    Controls.Add(strips(i))
                Next
                FitHeight()
            Finally
                ResumeLayout()
            End Try
        End Sub

        ''' <summary>The top area is as high as its tool strips (toolbars wrap their tools to its width).</summary>
        Private Sub FitHeight()
            If m_position <> DockedPosition.Top Then Return
            Dim total As Integer = 0
            For Each s As ToolStrip In Controls.OfType(Of ToolStrip)()
                total += s.GetPreferredSize(New Size(Math.Max(Width, 100), 0)).Height
            Next
            If Height <> total Then Height = total
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            If m_manager IsNot Nothing Then FitHeight()
        End Sub

        Private Sub AddTools(ByVal strip As ToolStrip, ByVal tools As ToolsCollection, ByVal large As Boolean)
            For Each instance As ToolBase In tools
                Dim root As ToolBase = m_manager.RootOf(instance)
                If instance.InstanceProps.IsFirstInGroup AndAlso strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator())
                ' Any preferred size other than Normal, Default included, gives the large
                ' image-above-text layout. MinimumSizeOnRibbon is never read, so tools don't
                ' shrink when the ribbon narrows, as Infragistics ribbon tools do.
                Dim bigTool As Boolean = large AndAlso instance.InstanceProps.PreferredSizeOnRibbon <> RibbonToolSize.Normal
                strip.Items.Add(root.CreateUI(bigTool))
            Next
        End Sub
    End Class

End Namespace
