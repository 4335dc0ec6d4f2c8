' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinGrid): the multi-column combo,
' written from the program's callers. It binds like the grid and lists band 0's rows.
Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>A combo box over the rows of its data. The chosen row is the selected (and active)
    ''' row; Value is its ValueMember value and the text shows its DisplayMember value. Choosing a
    ''' row, setting Value, SelectedRow or a text that names a row selects it and raises
    ''' RowSelected; a text that names no row leaves no row selected (Value is then the text).
    ''' The list draws the visible columns of the layout.</summary>
    Public Class UltraCombo
        Inherits ComboBox
        Implements ISupportInitialize, IGridOwner

        Private ReadOnly m_core As GridCore
        Private ReadOnly m_rows As RowsCollection
        Private ReadOnly m_checkedListSettings As New CheckedListSettings()
        Private m_dataSource As Object
        Private m_bindPending As Boolean
        Private m_binding As Boolean
        Private m_itemsDirty As Boolean
        Private m_selectedRow As UltraGridRow
        Private m_syncing As Integer
        Private m_displayMember As String = String.Empty
        Private m_valueMember As String = String.Empty
        Private m_style As UltraComboStyle = UltraComboStyle.DropDown

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event RowSelected As EventHandler(Of RowSelectedEventArgs)

        ''' <summary>One list entry: a row shown by its display text.</summary>
        Private Class Entry
            Friend ReadOnly Row As UltraGridRow
            Private ReadOnly m_combo As UltraCombo

            Friend Sub New(ByVal combo As UltraCombo, ByVal row As UltraGridRow)
                m_combo = combo
                Me.Row = row
            End Sub

            Public Overrides Function ToString() As String
                Return m_combo.DisplayText(Row)
            End Function
        End Class

        Public Sub New()
            m_core = New GridCore(Me)
            m_rows = New RowsCollection(m_core, AddressOf EnsureBound)
            ' The stub derives from the WinForms ComboBox, so DrawMode, Items, SelectedIndex and
            ' the base DropDownStyle come from ComboBox. Infragistics' UltraCombo derives from its
            ' own control base rather than from ComboBox, so these members have no counterpart
            ' there.
            DrawMode = DrawMode.OwnerDrawFixed
            MyBase.DropDownStyle = ComboBoxStyle.DropDown
        End Sub

#Region " Binding "

        Public Shadows Property DataSource As Object
            Get
                Return m_dataSource
            End Get
            Set(value As Object)
                m_dataSource = value
                m_bindPending = True
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf EnsureBound))
            End Set
        End Property

        Public Sub DataBind()
            Bind()
        End Sub

        Private Sub EnsureBound()
            If m_bindPending AndAlso Not m_binding Then Bind()
        End Sub

        Private Sub Bind()
            Dim previousValue As Object = If(m_selectedRow Is Nothing, Nothing, RowValue(m_selectedRow))
            Dim hadRow As Boolean = m_selectedRow IsNot Nothing
            m_binding = True
            Try
                m_bindPending = False
                m_core.Bind(m_dataSource)
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs())
            Finally
                m_binding = False
            End Try
            m_selectedRow = Nothing
            RebuildList()
            If hadRow Then
                Dim again As UltraGridRow = FindRowByValue(previousValue)
                If again IsNot Nothing Then
                    m_selectedRow = again
                    ShowSelection()
                Else
                    ShowSelection()
                    RaiseEvent RowSelected(Me, New RowSelectedEventArgs())
                End If
            ElseIf Text.Length > 0 Then
                ' Text set before the data came picks the row that shows it, as typed text does.
                Dim match As UltraGridRow = FindRowByText(Text)
                If match IsNot Nothing Then SelectRow(match, Nothing)
            End If
        End Sub

        Public Shadows Property DisplayMember As String
            Get
                Return m_displayMember
            End Get
            Set(value As String)
                m_displayMember = If(value, String.Empty)
                If Not m_bindPending Then RebuildList() : ShowSelection()
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return m_valueMember
            End Get
            Set(value As String)
                m_valueMember = If(value, String.Empty)
            End Set
        End Property

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                EnsureBound()
                Return m_core.Layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return m_rows
            End Get
        End Property

        Public Shadows Property DropDownStyle As UltraComboStyle
            Get
                Return m_style
            End Get
            Set(value As UltraComboStyle)
                m_style = value
                MyBase.DropDownStyle = If(value = UltraComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public ReadOnly Property CheckedListSettings As CheckedListSettings
            Get
                ' These settings are stored but nothing in this stub reads them, so setting
                ' CheckBoxStyle adds no check boxes and Value never reflects checked items. In
                ' Infragistics, CheckBoxStyle adds a check box column to the list.
                Return m_checkedListSettings
            End Get
        End Property

#End Region

#Region " Value and selection "

        ''' <summary>The ValueMember value of the selected row; with no row selected, the typed text,
        ''' or Nothing when there is none. Setting it selects the row holding that value.</summary>
        Public Property Value As Object
            Get
                EnsureBound()
                SyncItems()
                If m_selectedRow IsNot Nothing Then Return RowValue(m_selectedRow)
                If m_style = UltraComboStyle.DropDown AndAlso Text.Length > 0 Then Return Text
                Return Nothing
            End Get
            Set(value As Object)
                EnsureBound()
                SyncItems()
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    SelectRow(Nothing, String.Empty)
                    Return
                End If
                Dim row As UltraGridRow = FindRowByValue(value)
                SelectRow(row, If(row Is Nothing, value.ToString(), Nothing))
            End Set
        End Property

        Public Property SelectedRow As UltraGridRow
            Get
                EnsureBound()
                SyncItems()
                Return m_selectedRow
            End Get
            Set(value As UltraGridRow)
                EnsureBound()
                SyncItems()
                SelectRow(value, If(value Is Nothing, String.Empty, Nothing))
            End Set
        End Property

        ''' <summary>The chosen row; Nothing while nothing is chosen.</summary>
        Public ReadOnly Property ActiveRow As UltraGridRow
            Get
                Return SelectedRow
            End Get
        End Property

        ''' <summary>Selects a row (or none) and shows it; RowSelected is raised when the row changes.
        ''' With no row, the text becomes textWhenNone when that is given.</summary>
        Private Sub SelectRow(ByVal row As UltraGridRow, ByVal textWhenNone As String)
            Dim changed As Boolean = row IsNot m_selectedRow
            m_selectedRow = row
            ShowSelection()
            If row Is Nothing AndAlso textWhenNone IsNot Nothing AndAlso m_style = UltraComboStyle.DropDown Then
                m_syncing += 1
                Try
                    Text = textWhenNone
                Finally
                    m_syncing -= 1
                End Try
            End If
            If changed Then RaiseEvent RowSelected(Me, New RowSelectedEventArgs())
        End Sub

        Private Function RowValue(ByVal row As UltraGridRow) As Object
            If m_valueMember.Length = 0 Then Return DisplayText(row)
            Dim c As UltraGridColumn = m_core.Layout.Band.Columns.Find(m_valueMember)
            If c Is Nothing Then Return Nothing
            Return row.Cells.CellOf(c).Value
        End Function

        Friend Function DisplayText(ByVal row As UltraGridRow) As String
            Dim key As String = If(m_displayMember.Length > 0, m_displayMember, m_valueMember)
            Dim c As UltraGridColumn = Nothing
            If key.Length > 0 Then c = m_core.Layout.Band.Columns.Find(key)
            If c Is Nothing Then
                For Each col As UltraGridColumn In m_core.Layout.Band.Columns
                    If col.IsBound AndAlso Not col.Hidden Then c = col : Exit For
                Next
            End If
            If c Is Nothing Then Return String.Empty
            Dim v As Object = row.Cells.CellOf(c).Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return String.Empty
            Return Convert.ToString(v)
        End Function

        Private Function FindRowByValue(ByVal value As Object) As UltraGridRow
            For Each r As UltraGridRow In m_core.Rows
                If ValueList.ValuesEqual(RowValue(r), value) Then Return r
            Next
            Return Nothing
        End Function

        ''' <summary>The first row whose shown text is this text (case ignored); Nothing when none is.</summary>
        Private Function FindRowByText(ByVal strText As String) As UltraGridRow
            For Each r As UltraGridRow In m_core.Rows
                If String.Equals(DisplayText(r), strText, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Private ReadOnly Property ActiveRowInternal As UltraGridRow Implements IGridOwner.ActiveRowInternal
            Get
                Return SelectedRow
            End Get
        End Property

        Private Sub SetRowActivated(ByVal row As UltraGridRow, ByVal value As Boolean) Implements IGridOwner.SetRowActivated
            If value Then
                SelectRow(row, Nothing)
            ElseIf row Is m_selectedRow Then
                SelectRow(Nothing, String.Empty)
            End If
        End Sub

        Private Sub SetRowSelected(ByVal row As UltraGridRow, ByVal value As Boolean) Implements IGridOwner.SetRowSelected
            SetRowActivated(row, value)
        End Sub

        Private Function IsRowSelected(ByVal row As UltraGridRow) As Boolean Implements IGridOwner.IsRowSelected
            Return SelectedRow Is row
        End Function

        Private Sub CellUpdated(ByVal cell As UltraGridCell) Implements IGridOwner.CellUpdated
        End Sub

#End Region

#Region " List "

        Private Sub RowsChanged() Implements IGridOwner.RowsChanged
            m_itemsDirty = True
            SyncItems()
        End Sub

        Private Sub LayoutChanged(ByVal column As UltraGridColumn) Implements IGridOwner.LayoutChanged
            If Not m_binding AndAlso IsHandleCreated Then Invalidate()
        End Sub

        ''' <summary>Brings the list up to date with the data; a selected row that is gone is
        ''' unselected (RowSelected).</summary>
        Private Sub SyncItems()
            If Not m_itemsDirty OrElse m_binding OrElse m_syncing > 0 Then Return
            RebuildList()
            If m_selectedRow IsNot Nothing AndAlso Not m_core.Rows.Contains(m_selectedRow) Then
                SelectRow(Nothing, String.Empty)
            Else
                ShowSelection()
            End If
        End Sub

        Private Sub RebuildList()
            m_itemsDirty = False
            m_syncing += 1
            Try
                BeginUpdate()
                Items.Clear()
                For Each r As UltraGridRow In m_core.Rows
                    Items.Add(New Entry(Me, r))
                Next
                EndUpdate()
                Dim w As Integer = 0
                For Each c As UltraGridColumn In VisibleColumns()
                    w += ColumnWidth(c)
                Next
                DropDownWidth = Math.Max(Math.Max(Width, 20), w + SystemInformation.VerticalScrollBarWidth)
            Finally
                m_syncing -= 1
            End Try
        End Sub

        Private Sub ShowSelection()
            m_syncing += 1
            Try
                Dim index As Integer = -1
                If m_selectedRow IsNot Nothing Then
                    For i As Integer = 0 To Items.Count - 1
                        If DirectCast(Items(i), Entry).Row Is m_selectedRow Then index = i : Exit For
                    Next
                End If
                If SelectedIndex <> index Then SelectedIndex = index
                If index >= 0 Then
                    Dim t As String = DisplayText(m_selectedRow)
                    If Text <> t Then Text = t
                ElseIf m_selectedRow Is Nothing AndAlso m_style = UltraComboStyle.DropDownList Then
                    Text = String.Empty
                End If
            Finally
                m_syncing -= 1
            End Try
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If m_syncing > 0 OrElse SelectedIndex < 0 Then Return
            SelectRow(DirectCast(Items(SelectedIndex), Entry).Row, Nothing)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_syncing > 0 OrElse m_binding Then Return
            SyncItems()
            If m_selectedRow IsNot Nothing AndAlso String.Equals(DisplayText(m_selectedRow), Text, StringComparison.OrdinalIgnoreCase) Then Return
            Dim match As UltraGridRow = Nothing
            If SelectedIndex >= 0 AndAlso String.Equals(Items(SelectedIndex).ToString(), Text, StringComparison.OrdinalIgnoreCase) Then
                match = DirectCast(Items(SelectedIndex), Entry).Row
            ElseIf Text.Length > 0 Then
                match = FindRowByText(Text)
            End If
            If match IsNot m_selectedRow Then
                m_selectedRow = match
                RaiseEvent RowSelected(Me, New RowSelectedEventArgs())
            End If
        End Sub

        Private Function VisibleColumns() As List(Of UltraGridColumn)
            Dim list As New List(Of UltraGridColumn)
            For Each c As UltraGridColumn In m_core.Layout.Band.DisplayOrder()
                If c.IsBound AndAlso Not c.Hidden Then list.Add(c)
            Next
            Return list
        End Function

        Private Shared Function ColumnWidth(ByVal c As UltraGridColumn) As Integer
            Return If(c.Width > 0, c.Width, 100)
        End Function

        ''' <summary>The list shows each row's visible columns side by side; the edit part shows the
        ''' display text.</summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim entry As Entry = DirectCast(Items(e.Index), Entry)
                Dim fore As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, SystemColors.HighlightText, ForeColor)
                Dim columns As List(Of UltraGridColumn) = VisibleColumns()
                If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit OrElse columns.Count <= 1 Then
                    TextRenderer.DrawText(e.Graphics, entry.ToString(), e.Font, e.Bounds, fore, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Else
                    Dim x As Integer = e.Bounds.Left
                    For Each c As UltraGridColumn In columns
                        Dim w As Integer = ColumnWidth(c)
                        Dim r As New Rectangle(x, e.Bounds.Top, w, e.Bounds.Height)
                        TextRenderer.DrawText(e.Graphics, entry.Row.Cells.CellOf(c).Text, e.Font, r, fore, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                        x += w
                    Next
                End If
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            EnsureBound()
            SyncItems()
        End Sub

#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
