' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinExplorerBar): the explorer/list
' bar with its groups and items, written from the program's callers.
Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum GroupStyle
        [Default]
        LargeImagesWithText
        LargeImagesWithTextBelow
        ControlContainer
    End Enum

    Public Enum ItemHotTrackStyle
        [Default]
        ColorBackground
    End Enum

    Public Enum UltraExplorerBarStyle
        [Default]
        ExplorerBar
        Listbar
        OutlookNavigationPane
    End Enum

    Public Enum UltraExplorerBarViewStyle
        [Default]
        Office2007
    End Enum

    Public Class GroupSettings
        Private ReadOnly m_owner As UltraExplorerBar
        Private m_style As GroupStyle

        Friend Sub New(ByVal owner As UltraExplorerBar)
            m_owner = owner
        End Sub

        Public Property Style As GroupStyle
            Get
                Return m_style
            End Get
            Set(value As GroupStyle)
                m_style = value
                m_owner.Changed()
            End Set
        End Property
    End Class

    Public Class ItemSettings
        Private ReadOnly m_large As New AppearancesHolder()
        Private ReadOnly m_small As New AppearancesHolder()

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

        ''' <summary>
        ''' HotTracking, HotTrackStyle and ShowToolTips are stored, but Rebuild never reads them, so
        ''' this stub shows no hot-tracking and no item tooltips, unlike Infragistics, where these
        ''' settings take effect.
        ''' </summary>
        Public Property HotTracking As DefaultableBoolean
        Public Property HotTrackStyle As ItemHotTrackStyle
        Public Property ShowToolTips As DefaultableBoolean
    End Class

    Public Class UltraExplorerBarItem
        Private ReadOnly m_settings As New ItemSettings()
        Private m_text As String = String.Empty
        Private m_visible As Boolean = True
        Private m_checked As Boolean
        Friend OwnerGroup As UltraExplorerBarGroup

        Public Property Key As String

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(value As String)
                m_text = If(value, String.Empty)
                NotifyChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                NotifyChanged()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(value As Boolean)
                m_checked = value
                NotifyChanged()
            End Set
        End Property

        Public ReadOnly Property Group As UltraExplorerBarGroup
            Get
                Return OwnerGroup
            End Get
        End Property

        Public ReadOnly Property Settings As ItemSettings
            Get
                Return m_settings
            End Get
        End Property

        Private Sub NotifyChanged()
            If OwnerGroup IsNot Nothing AndAlso OwnerGroup.OwnerBar IsNot Nothing Then OwnerGroup.OwnerBar.Changed()
        End Sub
    End Class

    Public Class UltraExplorerBarItemsCollection
        Implements IEnumerable

        Private ReadOnly m_group As UltraExplorerBarGroup
        Private ReadOnly m_list As New List(Of UltraExplorerBarItem)

        Friend Sub New(ByVal group As UltraExplorerBarGroup)
            m_group = group
        End Sub

        Public Sub AddRange(ByVal items As UltraExplorerBarItem())
            For Each i As UltraExplorerBarItem In items
                i.OwnerGroup = m_group
                m_list.Add(i)
            Next
            If m_group.OwnerBar IsNot Nothing Then m_group.OwnerBar.Changed()
        End Sub

        ''' <summary>The item with this key; an unknown key throws.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As UltraExplorerBarItem
            Get
                For Each i As UltraExplorerBarItem In m_list
                    If String.Equals(i.Key, key, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Throw New KeyNotFoundException("No explorer bar item has the key '" & key & "'.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class UltraExplorerBarGroup
        Private ReadOnly m_items As UltraExplorerBarItemsCollection
        Private m_text As String = String.Empty
        Private m_visible As Boolean = True
        Private m_expanded As Boolean = True
        Friend OwnerBar As UltraExplorerBar

        Public Sub New()
            m_items = New UltraExplorerBarItemsCollection(Me)
        End Sub

        Public Property Key As String

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(value As String)
                m_text = If(value, String.Empty)
                If OwnerBar IsNot Nothing Then OwnerBar.Changed()
            End Set
        End Property

        Public ReadOnly Property Items As UltraExplorerBarItemsCollection
            Get
                Return m_items
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                If OwnerBar IsNot Nothing Then OwnerBar.Changed()
            End Set
        End Property

        ''' <summary>In the ExplorerBar style an expanded group shows its items; in the list bar styles
        ''' expanding a group selects it.</summary>
        Public Property Expanded As Boolean
            Get
                Return m_expanded
            End Get
            Set(value As Boolean)
                m_expanded = value
                If OwnerBar IsNot Nothing Then
                    If value AndAlso OwnerBar.ShowsOneGroup Then
                        OwnerBar.SelectGroup(Me)
                    Else
                        OwnerBar.Changed()
                    End If
                End If
            End Set
        End Property

        ''' <summary>The selected group is the one whose items a list bar shows.</summary>
        Public Property Selected As Boolean
            Get
                Return OwnerBar IsNot Nothing AndAlso OwnerBar.SelectedGroupInternal Is Me
            End Get
            Set(value As Boolean)
                If OwnerBar Is Nothing Then Return
                If value Then
                    OwnerBar.SelectGroup(Me)
                ElseIf OwnerBar.SelectedGroupInternal Is Me Then
                    OwnerBar.SelectGroup(Nothing)
                End If
            End Set
        End Property
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Implements IEnumerable

        Private ReadOnly m_bar As UltraExplorerBar
        Private ReadOnly m_list As New List(Of UltraExplorerBarGroup)

        Friend Sub New(ByVal bar As UltraExplorerBar)
            m_bar = bar
        End Sub

        Public Sub AddRange(ByVal groups As UltraExplorerBarGroup())
            For Each g As UltraExplorerBarGroup In groups
                g.OwnerBar = m_bar
                m_list.Add(g)
            Next
            m_bar.Changed()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraExplorerBarGroup
            Get
                Return m_list(index)
            End Get
        End Property

        ''' <summary>The group with this key; an unknown key throws.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As UltraExplorerBarGroup
            Get
                For Each g As UltraExplorerBarGroup In m_list
                    If String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase) Then Return g
                Next
                Throw New KeyNotFoundException("No explorer bar group has the key '" & key & "'.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As UltraExplorerBarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs

        Public Sub New(ByVal group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub

        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

    ''' <summary>A vertical bar of group headers and item buttons. In the ExplorerBar style every
    ''' expanded group shows its items; in the Listbar and OutlookNavigationPane styles only the
    ''' selected group does. Clicking an item raises ItemClick, clicking a header selects (or
    ''' expands) the group and raises GroupClick.</summary>
    Public Class UltraExplorerBar
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly m_groups As UltraExplorerBarGroupsCollection
        Private ReadOnly m_groupSettings As GroupSettings
        ''' <summary>
        ''' The bar-level ItemSettings are never consulted, because ItemImage reads only each item's
        ''' own settings, whereas in Infragistics the control's ItemSettings act as defaults for all
        ''' of its items.
        ''' </summary>
        Private ReadOnly m_itemSettings As New ItemSettings()
        Private m_style As UltraExplorerBarStyle
        Private m_selectedGroup As UltraExplorerBarGroup
        Private m_initializing As Boolean
        Private m_rebuildQueued As Boolean
        Private m_imageSizeLarge As Size = New Size(32, 32)
        Private m_imageSizeSmall As Size = New Size(16, 16)

        Public Event ItemClick As EventHandler(Of ItemEventArgs)
        Public Event GroupClick As EventHandler(Of GroupEventArgs)

        Public Sub New()
            m_groups = New UltraExplorerBarGroupsCollection(Me)
            m_groupSettings = New GroupSettings(Me)
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Groups As UltraExplorerBarGroupsCollection
            Get
                Return m_groups
            End Get
        End Property

        Public ReadOnly Property GroupSettings As GroupSettings
            Get
                Return m_groupSettings
            End Get
        End Property

        Public ReadOnly Property ItemSettings As ItemSettings
            Get
                Return m_itemSettings
            End Get
        End Property

        Public Property Style As UltraExplorerBarStyle
            Get
                Return m_style
            End Get
            Set(value As UltraExplorerBarStyle)
                m_style = value
                Changed()
            End Set
        End Property

        Public Property ImageSizeLarge As Size
            Get
                Return m_imageSizeLarge
            End Get
            Set(value As Size)
                m_imageSizeLarge = value
                Changed()
            End Set
        End Property

        Public Property ImageSizeSmall As Size
            Get
                Return m_imageSizeSmall
            End Get
            Set(value As Size)
                m_imageSizeSmall = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' AnimationEnabled, UseOsThemes and ViewStyle are only stored here, and nothing in this
        ''' stub reads them, so setting them changes nothing on screen, whereas in Infragistics they
        ''' switch animation, operating-system theming and the view style of the drawn bar.
        ''' </summary>
        Public Property AnimationEnabled As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ViewStyle As UltraExplorerBarViewStyle

        Friend ReadOnly Property ShowsOneGroup As Boolean
            Get
                Return m_style = UltraExplorerBarStyle.Listbar OrElse m_style = UltraExplorerBarStyle.OutlookNavigationPane
            End Get
        End Property

        Friend ReadOnly Property SelectedGroupInternal As UltraExplorerBarGroup
            Get
                If m_selectedGroup Is Nothing OrElse Not m_selectedGroup.Visible Then
                    For Each g As UltraExplorerBarGroup In m_groups
                        If g.Visible Then Return g
                    Next
                    Return Nothing
                End If
                Return m_selectedGroup
            End Get
        End Property

        Friend Sub SelectGroup(ByVal group As UltraExplorerBarGroup)
            If group Is m_selectedGroup Then Return
            m_selectedGroup = group
            Changed()
        End Sub

        ' Once shown, the buttons are rebuilt after the current event (an item's click may be what
        ' changed the bar, and its button must not be disposed while it is being clicked).
        Friend Sub Changed()
            If m_initializing Then Return
            If Not IsHandleCreated Then
                Rebuild()
            ElseIf Not m_rebuildQueued Then
                m_rebuildQueued = True
                BeginInvoke(New MethodInvoker(AddressOf Rebuild))
            End If
        End Sub

        Private Function ItemImage(ByVal item As UltraExplorerBarItem, ByVal large As Boolean) As Image
            Dim first As AppearancesHolder = If(large, item.Settings.AppearancesLarge, item.Settings.AppearancesSmall)
            Dim second As AppearancesHolder = If(large, item.Settings.AppearancesSmall, item.Settings.AppearancesLarge)
            Dim sz As Size = If(large, m_imageSizeLarge, m_imageSizeSmall)
            Dim img As Image = Nothing
            If first.HasAppearance Then img = first.Appearance.ImageCopy(sz)
            If img Is Nothing AndAlso second.HasAppearance Then img = second.Appearance.ImageCopy(sz)
            Return img
        End Function

        ''' <summary>
        ''' Each rebuild disposes every child control and adds a Button for each visible group
        ''' header and each shown item, while the Infragistics bar draws these parts itself, so code
        ''' that walks Controls finds Buttons here that it would not find on the real control.
        ''' </summary>
        Private Sub Rebuild()
            m_rebuildQueued = False
            SuspendLayout()
            Try
                ' Disposing the focused button would pass the focus on to the form's next control; the bar
                ' takes it instead, as the real bar, one control, holds the focus itself.
                If Contains(GetContainerControl()?.ActiveControl) Then Me.Select()
                For i As Integer = Controls.Count - 1 To 0 Step -1
                    Dim c As Control = Controls(i)
                    Controls.RemoveAt(i)
                    c.Dispose()
                Next
                Dim large As Boolean = m_style = UltraExplorerBarStyle.Listbar OrElse
                    m_groupSettings.Style = GroupStyle.LargeImagesWithText OrElse m_groupSettings.Style = GroupStyle.LargeImagesWithTextBelow
                Dim textBelow As Boolean = m_groupSettings.Style = GroupStyle.LargeImagesWithTextBelow OrElse
                    (m_style = UltraExplorerBarStyle.Listbar AndAlso m_groupSettings.Style <> GroupStyle.LargeImagesWithText)
                Dim selected As UltraExplorerBarGroup = SelectedGroupInternal
                Dim w As Integer = Math.Max(20, ClientSize.Width - 2)
                Dim y As Integer = 1
                For Each g As UltraExplorerBarGroup In m_groups
                    If Not g.Visible Then Continue For
                    Dim group As UltraExplorerBarGroup = g
                    Dim header As New Button With {
                        .Text = g.Text,
                        .Font = New Font(Font, FontStyle.Bold),
                        .Location = New Point(1, y),
                        .Size = New Size(w, 24),
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top,
                        .TextAlign = ContentAlignment.MiddleLeft,
                        .UseVisualStyleBackColor = True,
                        .TabStop = False}
                    AddHandler header.Click, Sub(s, e) OnGroupHeaderClick(group)
                    Controls.Add(header)
                    y += header.Height + 1
                    Dim showItems As Boolean = If(ShowsOneGroup, g Is selected, g.Expanded)
                    If Not showItems Then Continue For
                    For Each it As UltraExplorerBarItem In g.Items
                        If Not it.Visible Then Continue For
                        Dim item As UltraExplorerBarItem = it
                        Dim img As Image = ItemImage(it, large)
                        Dim btn As New Button With {
                            .Text = it.Text,
                            .Image = img,
                            .FlatStyle = FlatStyle.Flat,
                            .Location = New Point(1, y),
                            .Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top,
                            .BackColor = If(it.Checked, SystemColors.GradientInactiveCaption, SystemColors.Window),
                            .TabStop = False}
                        btn.FlatAppearance.BorderSize = 0
                        Dim textHeight As Integer = TextRenderer.MeasureText("Ag", Font).Height
                        If textBelow Then
                            btn.TextImageRelation = TextImageRelation.ImageAboveText
                            btn.TextAlign = ContentAlignment.BottomCenter
                            btn.ImageAlign = ContentAlignment.TopCenter
                            btn.Size = New Size(w, If(img Is Nothing, 0, img.Height) + textHeight * 2 + 8)
                        Else
                            btn.TextImageRelation = TextImageRelation.ImageBeforeText
                            btn.TextAlign = ContentAlignment.MiddleLeft
                            btn.ImageAlign = ContentAlignment.MiddleLeft
                            btn.Size = New Size(w, Math.Max(If(img Is Nothing, 0, img.Height), textHeight) + 10)
                        End If
                        AddHandler btn.Click, Sub(s, e) RaiseEvent ItemClick(Me, New ItemEventArgs(item))
                        Controls.Add(btn)
                        y += btn.Height + 1
                    Next
                Next
            Finally
                ResumeLayout()
            End Try
        End Sub

        Private Sub OnGroupHeaderClick(ByVal group As UltraExplorerBarGroup)
            If ShowsOneGroup Then
                SelectGroup(group)
            Else
                group.Expanded = Not group.Expanded
            End If
            RaiseEvent GroupClick(Me, New GroupEventArgs(group))
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            Changed()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_initializing = False
            Rebuild()
        End Sub
    End Class

End Namespace
