' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinTabControl): a tab control whose
' tabs show their page controls, written from the program's callers.
Namespace Infragistics.Win.UltraWinTabControl

    ''' <summary>The page of one tab; holds ordinary child controls.</summary>
    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    ''' <summary>Controls shown on every tab; kept out of sight here.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTab
        Private m_text As String = String.Empty
        Private m_visible As Boolean = True
        Friend Owner As UltraTabControl

        Public Property Key As String

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(value As String)
                m_text = If(value, String.Empty)
                If Owner IsNot Nothing Then Owner.TabsChanged()
            End Set
        End Property

        Public Property TabPage As UltraTabPageControl

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                If Owner IsNot Nothing Then Owner.TabsChanged()
            End Set
        End Property

        ''' <summary>Setting True makes this the active tab.</summary>
        Public Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.ActiveTab Is Me
            End Get
            Set(value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectTab(Me)
            End Set
        End Property
    End Class

    Public Class UltraTabsCollection
        Implements IEnumerable

        Private ReadOnly m_owner As UltraTabControl
        Private ReadOnly m_list As New List(Of UltraTab)

        Friend Sub New(ByVal owner As UltraTabControl)
            m_owner = owner
        End Sub

        Public Sub AddRange(ByVal tabs As UltraTab())
            For Each t As UltraTab In tabs
                t.Owner = m_owner
                m_list.Add(t)
            Next
            m_owner.TabsChanged()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraTab
            Get
                Return m_list(index)
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' These arguments carry nothing in this stub, while the Infragistics arguments report the
    ''' newly selected tab.
    ''' </summary>
    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Draws a row of tab headers; clicking one shows its page below and raises
    ''' SelectedTabChanged.</summary>
    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize

        Private Const HeaderHeight As Integer = 22
        Private ReadOnly m_tabs As UltraTabsCollection
        Private m_activeTab As UltraTab
        Private ReadOnly m_headerRects As New List(Of KeyValuePair(Of UltraTab, Rectangle))

        Public Event SelectedTabChanged As EventHandler(Of SelectedTabChangedEventArgs)

        Public Sub New()
            m_tabs = New UltraTabsCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
            Get
                Return m_tabs
            End Get
        End Property

        Public ReadOnly Property ActiveTab As UltraTab
            Get
                Return m_activeTab
            End Get
        End Property

        Public Property SharedControlsPage As UltraTabSharedControlsPage

        ''' <summary>
        ''' This value is stored but never read here. Headers are always drawn flat with system
        ''' colours, whereas in Infragistics this setting decides whether OS themes draw the tabs.
        ''' </summary>
        Public Property UseOsThemes As DefaultableBoolean

        Friend Sub SelectTab(ByVal tab As UltraTab)
            If tab Is m_activeTab Then Return
            m_activeTab = tab
            ShowActivePage()
            RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs())
        End Sub

        Friend Sub TabsChanged()
            If m_activeTab Is Nothing OrElse Not m_activeTab.Visible Then
                Dim first As UltraTab = Nothing
                For Each t As UltraTab In m_tabs
                    If t.Visible Then first = t : Exit For
                Next
                m_activeTab = first
            End If
            ShowActivePage()
        End Sub

        Private Sub ShowActivePage()
            For Each t As UltraTab In m_tabs
                If t.TabPage IsNot Nothing Then
                    If t Is m_activeTab Then
                        t.TabPage.Bounds = PageBounds()
                        t.TabPage.Visible = True
                        t.TabPage.BringToFront()
                    Else
                        t.TabPage.Visible = False
                    End If
                End If
            Next
            If SharedControlsPage IsNot Nothing Then SharedControlsPage.Visible = False
            Invalidate()
        End Sub

        Private Function PageBounds() As Rectangle
            Return New Rectangle(2, HeaderHeight + 2, Math.Max(0, Width - 4), Math.Max(0, Height - HeaderHeight - 4))
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If m_activeTab IsNot Nothing AndAlso m_activeTab.TabPage IsNot Nothing Then m_activeTab.TabPage.Bounds = PageBounds()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            m_headerRects.Clear()
            Dim x As Integer = 2
            For Each t As UltraTab In m_tabs
                If Not t.Visible Then Continue For
                Dim w As Integer = TextRenderer.MeasureText(t.Text, Font).Width + 16
                Dim r As New Rectangle(x, If(t Is m_activeTab, 0, 2), w, If(t Is m_activeTab, HeaderHeight + 1, HeaderHeight - 2))
                m_headerRects.Add(New KeyValuePair(Of UltraTab, Rectangle)(t, r))
                Using b As New SolidBrush(If(t Is m_activeTab, SystemColors.Window, SystemColors.Control))
                    g.FillRectangle(b, r)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, r)
                TextRenderer.DrawText(g, t.Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                x += w + 1
            Next
            g.DrawRectangle(SystemPens.ControlDark, New Rectangle(0, HeaderHeight, Width - 1, Height - HeaderHeight - 1))
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For Each kv As KeyValuePair(Of UltraTab, Rectangle) In m_headerRects
                If kv.Value.Contains(e.Location) Then
                    SelectTab(kv.Key)
                    Exit For
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            TabsChanged()
        End Sub
    End Class

End Namespace
