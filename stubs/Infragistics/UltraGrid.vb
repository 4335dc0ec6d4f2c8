' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinGrid): the grid, written from the
' program's callers. It binds a DataSet (first table), DataTable or DataView and shows band 0 in an
' inner DataGridView.
Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>A data grid. Binding builds band 0's columns and the rows from the data and raises
    ''' InitializeLayout; a bound grid with rows has its first row active. Rows, the active row and
    ''' the selected rows are kept here and shown by the inner DataGridView; clicks and keys there
    ''' move the active row (AfterRowActivate) and the selection, a double click on a row raises
    ''' DoubleClickRow, and edited cells are written to their data rows (AfterCellUpdate).</summary>
    Public Class UltraGrid
        Inherits Control
        Implements ISupportInitialize, IGridOwner

        Private ReadOnly m_core As GridCore
        Private ReadOnly m_dgv As DataGridView
        Private ReadOnly m_rows As RowsCollection
        Private ReadOnly m_selected As Selected
        Private ReadOnly m_selectedRows As New List(Of UltraGridRow)
        Private ReadOnly m_displayedColumns As New List(Of UltraGridColumn)
        Private m_dataSource As Object
        Private m_bindPending As Boolean
        Private m_binding As Boolean
        Private m_activeRow As UltraGridRow
        Private m_syncing As Integer
        Private m_viewDirty As Boolean
        Private m_stateDirty As Boolean
        Private m_refreshQueued As Boolean

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event AfterRowActivate As EventHandler
        Public Event AfterCellActivate As EventHandler
        Public Event AfterCellUpdate As EventHandler(Of CellEventArgs)
        Public Event DoubleClickRow As EventHandler(Of DoubleClickRowEventArgs)

        Public Sub New()
            m_core = New GridCore(Me)
            m_rows = New RowsCollection(m_core, AddressOf EnsureBound)
            m_selected = New Selected(AddressOf SelectedRowsNow, AddressOf SelectedCellsNow)
            m_dgv = New DataGridView() With {
                .Dock = DockStyle.Fill,
                .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False,
                .AllowUserToResizeRows = False,
                .AutoGenerateColumns = False,
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .MultiSelect = True,
                .ReadOnly = True,
                .RowHeadersWidth = 24,
                .BackgroundColor = SystemColors.Window}
            AddHandler m_dgv.CurrentCellChanged, AddressOf Dgv_CurrentCellChanged
            AddHandler m_dgv.SelectionChanged, AddressOf Dgv_SelectionChanged
            AddHandler m_dgv.CellDoubleClick, AddressOf Dgv_CellDoubleClick
            AddHandler m_dgv.CellValueChanged, AddressOf Dgv_CellValueChanged
            AddHandler m_dgv.CellFormatting, AddressOf Dgv_CellFormatting
            AddHandler m_dgv.DataError, AddressOf Dgv_DataError
            AddHandler m_dgv.ColumnHeaderMouseClick, AddressOf Dgv_ColumnHeaderMouseClick
            AddHandler m_dgv.Click, Sub(s, e) OnClick(e)
            AddHandler m_dgv.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            Controls.Add(m_dgv)
        End Sub

#Region " Binding "

        Public Property DataSource As Object
            Get
                Return m_dataSource
            End Get
            Set(value As Object)
                m_dataSource = value
                m_bindPending = True
                ' In this stub, binding waits for the next message-loop turn, or runs sooner when
                ' DisplayLayout, Rows, ActiveRow or the handle first needs it. The library's grid
                ' binds when the data source is set and raises InitializeLayout at that point.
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
            m_binding = True
            Try
                m_bindPending = False
                m_core.Bind(m_dataSource)
                m_activeRow = Nothing
                m_selectedRows.Clear()
                m_stateDirty = False
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs())
            Finally
                m_binding = False
            End Try
            RefreshView()
            If m_core.Rows.Count > 0 Then SetActive(m_core.Rows(0))
        End Sub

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

        ''' <summary>
        ''' Stored only in this stub: an edited cell is written to its data row as soon as the inner
        ''' grid reports the change, whatever the mode, whereas in the library's grid this mode
        ''' decides when edits are committed to the data source.
        ''' </summary>
        Public Property UpdateMode As UpdateMode

#End Region

#Region " Active row and selection "

        Public Property ActiveRow As UltraGridRow
            Get
                EnsureBound()
                ValidateState()
                Return m_activeRow
            End Get
            Set(value As UltraGridRow)
                EnsureBound()
                If value Is Nothing Then
                    If m_activeRow IsNot Nothing Then SetRowActivated(m_activeRow, False)
                Else
                    SetActive(value)
                End If
            End Set
        End Property

        Public ReadOnly Property Selected As Selected
            Get
                Return m_selected
            End Get
        End Property

        ''' <summary>Moves the active row to the first, previous, next or last row and selects it.</summary>
        Public Function PerformAction(ByVal action As UltraGridAction) As Boolean
            EnsureBound()
            ValidateState()
            Dim rows As List(Of UltraGridRow) = m_core.Rows
            If rows.Count = 0 Then Return False
            Dim current As Integer = If(m_activeRow Is Nothing, -1, m_activeRow.Index)
            Dim target As Integer
            Select Case action
                Case UltraGridAction.FirstRowInGrid : target = 0
                Case UltraGridAction.LastRowInGrid : target = rows.Count - 1
                Case UltraGridAction.NextRow : target = If(current < 0, 0, current + 1)
                Case UltraGridAction.PrevRow : target = If(current < 0, 0, current - 1)
                ' Every other action returns False and does nothing in this stub. The library's
                ' grid also carries out actions such as entering or leaving edit mode and moving
                ' between cells.
                Case Else : Return False
            End Select
            If target < 0 OrElse target >= rows.Count OrElse target = current Then Return False
            m_selectedRows.Clear()
            m_selectedRows.Add(rows(target))
            SetActive(rows(target))
            SyncSelectionToView()
            Return True
        End Function

        Private Sub SetActive(ByVal row As UltraGridRow)
            ValidateState()
            If row Is m_activeRow Then Return
            m_activeRow = row
            SyncCurrentCellToView()
            RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
        End Sub

        Private Sub ValidateState()
            If Not m_stateDirty Then Return
            m_stateDirty = False
            Dim rows As List(Of UltraGridRow) = m_core.Rows
            If m_activeRow IsNot Nothing AndAlso Not IsCurrent(m_activeRow, rows) Then m_activeRow = Nothing
            m_selectedRows.RemoveAll(Function(r) Not IsCurrent(r, rows))
        End Sub

        Private Shared Function IsCurrent(ByVal row As UltraGridRow, ByVal rows As List(Of UltraGridRow)) As Boolean
            Return row.IndexInternal < rows.Count AndAlso rows(row.IndexInternal) Is row
        End Function

        Private Function SelectedRowsNow() As List(Of UltraGridRow)
            EnsureBound()
            ValidateState()
            Dim list As New List(Of UltraGridRow)(m_selectedRows)
            list.Sort(Function(a, b) a.IndexInternal.CompareTo(b.IndexInternal))
            Return list
        End Function

        Private Function SelectedCellsNow() As List(Of UltraGridCell)
            Dim list As New List(Of UltraGridCell)
            If m_dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then Return list
            Dim rows As List(Of UltraGridRow) = m_core.Rows
            For Each c As DataGridViewCell In m_dgv.SelectedCells
                If c.RowIndex < 0 OrElse c.RowIndex >= rows.Count OrElse c.ColumnIndex >= m_displayedColumns.Count Then Continue For
                Dim row As UltraGridRow = rows(c.RowIndex)
                If m_selectedRows.Contains(row) Then Continue For
                list.Add(row.Cells.CellOf(m_displayedColumns(c.ColumnIndex)))
            Next
            Return list
        End Function

        Private ReadOnly Property ActiveRowInternal As UltraGridRow Implements IGridOwner.ActiveRowInternal
            Get
                ValidateState()
                Return m_activeRow
            End Get
        End Property

        Private Sub SetRowActivated(ByVal row As UltraGridRow, ByVal value As Boolean) Implements IGridOwner.SetRowActivated
            If value Then
                SetActive(row)
            ElseIf row Is m_activeRow Then
                m_activeRow = Nothing
                SyncCurrentCellToView()
            End If
        End Sub

        Private Sub SetRowSelected(ByVal row As UltraGridRow, ByVal value As Boolean) Implements IGridOwner.SetRowSelected
            ValidateState()
            If value Then
                If m_selectedRows.Contains(row) Then Return
                If m_core.Layout.Override.SelectTypeRow = SelectType.Single Then m_selectedRows.Clear()
                m_selectedRows.Add(row)
            Else
                If Not m_selectedRows.Remove(row) Then Return
            End If
            SyncSelectionToView()
        End Sub

        Private Function IsRowSelected(ByVal row As UltraGridRow) As Boolean Implements IGridOwner.IsRowSelected
            ValidateState()
            Return m_selectedRows.Contains(row)
        End Function

        Private Sub CellUpdated(ByVal cell As UltraGridCell) Implements IGridOwner.CellUpdated
            RaiseEvent AfterCellUpdate(Me, New CellEventArgs(cell))
        End Sub

#End Region

#Region " Display "

        Private Sub RowsChanged() Implements IGridOwner.RowsChanged
            m_stateDirty = True
            m_viewDirty = True
            QueueRefresh()
        End Sub

        Private Sub LayoutChanged(ByVal column As UltraGridColumn) Implements IGridOwner.LayoutChanged
            If m_binding Then Return
            If column IsNot Nothing Then
                Dim i As Integer = m_displayedColumns.IndexOf(column)
                If i >= 0 AndAlso i < m_dgv.Columns.Count Then
                    ApplyColumn(m_dgv.Columns(i), column)
                    Return
                End If
            End If
            m_viewDirty = True
            QueueRefresh()
        End Sub

        Private Sub QueueRefresh()
            If m_refreshQueued OrElse Not IsHandleCreated Then Return
            m_refreshQueued = True
            BeginInvoke(New MethodInvoker(Sub()
                                              m_refreshQueued = False
                                              If m_viewDirty Then RefreshView()
                                          End Sub))
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            EnsureBound()
            If m_viewDirty Then RefreshView()
        End Sub

        ''' <summary>Rebuilds the inner grid's columns and rows from the layout and the rows.</summary>
        Private Sub RefreshView()
            m_viewDirty = False
            ValidateState()
            Dim layout As UltraGridLayout = m_core.Layout
            Dim ov As UltraGridOverride = layout.Override
            m_syncing += 1
            Try
                m_dgv.Rows.Clear()
                m_dgv.Columns.Clear()
                m_displayedColumns.Clear()
                m_dgv.ReadOnly = ov.AllowUpdate = DefaultableBoolean.False
                m_dgv.SelectionMode = If(m_dgv.ReadOnly OrElse ov.CellClickAction = CellClickAction.RowSelect,
                                         DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.RowHeaderSelect)
                m_dgv.MultiSelect = ov.SelectTypeRow <> SelectType.Single AndAlso ov.SelectTypeRow <> SelectType.None
                m_dgv.RowHeadersVisible = ov.RowSelectors <> DefaultableBoolean.False
                m_dgv.ColumnHeadersVisible = layout.Band.ColHeadersVisible
                ' Every border style other than None is drawn here as one plain line, whereas the
                ' library draws the style that was chosen, such as dotted or rounded.
                m_dgv.BorderStyle = If(layout.BorderStyle = UIElementBorderStyle.None, BorderStyle.None, BorderStyle.FixedSingle)
                m_dgv.AutoSizeColumnsMode = If(layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns,
                                               DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                For Each c As UltraGridColumn In layout.Band.DisplayOrder()
                    If Not c.IsBound AndAlso Not c.IsUnbound Then Continue For
                    Dim dc As DataGridViewColumn
                    If c.DataColumn IsNot Nothing AndAlso c.DataColumn.DataType Is GetType(Boolean) AndAlso c.ValueList Is Nothing Then
                        dc = New DataGridViewCheckBoxColumn()
                    Else
                        dc = New DataGridViewTextBoxColumn()
                    End If
                    dc.Name = c.Key
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    If c.DataColumn IsNot Nothing Then dc.ValueType = c.DataColumn.DataType
                    ApplyColumn(dc, c)
                    m_dgv.Columns.Add(dc)
                    m_displayedColumns.Add(c)
                Next
                If m_displayedColumns.Count > 0 Then
                    Dim values(m_displayedColumns.Count - 1) As Object
                    For Each r As UltraGridRow In m_core.Rows
                        For i As Integer = 0 To m_displayedColumns.Count - 1
                            values(i) = r.Cells.CellOf(m_displayedColumns(i)).Value
                        Next
                        m_dgv.Rows.Add(values)
                    Next
                End If
            Finally
                m_syncing -= 1
            End Try
            SyncCurrentCellToView()
            SyncSelectionToView()
        End Sub

        Private Sub ApplyColumn(ByVal dc As DataGridViewColumn, ByVal c As UltraGridColumn)
            dc.HeaderText = c.Header.Caption
            dc.Visible = Not c.Hidden
            dc.MinimumWidth = Math.Max(2, c.MinWidth)
            If c.Width > 0 Then
                dc.Width = Math.Max(dc.MinimumWidth, c.Width)
                dc.FillWeight = c.Width
            End If
            dc.ReadOnly = c.CellActivation = Activation.NoEdit OrElse c.DataColumn Is Nothing AndAlso Not c.IsUnbound
            dc.DefaultCellStyle.Format = c.Format
            Select Case c.SortIndicator
                Case SortIndicator.Ascending : dc.HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Case SortIndicator.Descending : dc.HeaderCell.SortGlyphDirection = SortOrder.Descending
                Case Else : dc.HeaderCell.SortGlyphDirection = SortOrder.None
            End Select
        End Sub

        Private Sub SyncCurrentCellToView()
            m_syncing += 1
            Try
                If m_activeRow Is Nothing Then
                    m_dgv.CurrentCell = Nothing
                Else
                    Dim index As Integer = m_activeRow.IndexInternal
                    If index < m_dgv.Rows.Count Then
                        For Each cell As DataGridViewCell In m_dgv.Rows(index).Cells
                            If cell.Visible Then
                                m_dgv.CurrentCell = cell
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As InvalidOperationException
            Finally
                m_syncing -= 1
            End Try
            SyncSelectionToView()
        End Sub

        Private Sub SyncSelectionToView()
            m_syncing += 1
            Try
                m_dgv.ClearSelection()
                For Each r As UltraGridRow In m_selectedRows
                    If r.IndexInternal < m_dgv.Rows.Count Then m_dgv.Rows(r.IndexInternal).Selected = True
                Next
            Catch ex As InvalidOperationException
            Finally
                m_syncing -= 1
            End Try
        End Sub

        Private Function RowAt(ByVal index As Integer) As UltraGridRow
            Dim rows As List(Of UltraGridRow) = m_core.Rows
            If index < 0 OrElse index >= rows.Count Then Return Nothing
            Return rows(index)
        End Function

        Private Sub Dgv_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_syncing > 0 OrElse m_viewDirty Then Return
            Dim row As UltraGridRow = RowAt(If(m_dgv.CurrentCell Is Nothing, -1, m_dgv.CurrentCell.RowIndex))
            If row IsNot Nothing AndAlso row IsNot m_activeRow Then
                m_activeRow = row
                RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            End If
            If row IsNot Nothing Then RaiseEvent AfterCellActivate(Me, EventArgs.Empty)
        End Sub

        Private Sub Dgv_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_syncing > 0 OrElse m_viewDirty Then Return
            m_selectedRows.Clear()
            For Each r As DataGridViewRow In m_dgv.SelectedRows
                Dim row As UltraGridRow = RowAt(r.Index)
                If row IsNot Nothing Then m_selectedRows.Add(row)
            Next
        End Sub

        Private Sub Dgv_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex >= 0 AndAlso RowAt(e.RowIndex) IsNot Nothing Then
                RaiseEvent DoubleClickRow(Me, New DoubleClickRowEventArgs())
            End If
        End Sub

        Private Sub Dgv_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_syncing > 0 OrElse m_viewDirty OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_displayedColumns.Count Then Return
            Dim row As UltraGridRow = RowAt(e.RowIndex)
            If row Is Nothing Then Return
            Dim cell As UltraGridCell = row.Cells.CellOf(m_displayedColumns(e.ColumnIndex))
            Dim v As Object = m_dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Try
                cell.Value = If(v Is Nothing, DBNull.Value, v)
            Catch ex As ArgumentException
                m_viewDirty = True
                QueueRefresh()
            End Try
        End Sub

        Private Sub Dgv_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_displayedColumns.Count Then Return
            Dim vl As ValueList = m_displayedColumns(e.ColumnIndex).ValueList
            If vl Is Nothing Then Return
            Dim item As ValueListItem = vl.FindByDataValue(e.Value)
            If item IsNot Nothing Then
                e.Value = item.ToString()
                e.FormattingApplied = True
            End If
        End Sub

        Private Sub Dgv_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub

        Private Sub Dgv_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_displayedColumns.Count Then Return
            Dim clicked As UltraGridColumn = m_displayedColumns(e.ColumnIndex)
            If clicked.DataColumn Is Nothing OrElse m_core.View Is Nothing Then Return
            Dim newIndicator As SortIndicator = If(clicked.SortIndicator = SortIndicator.Ascending, SortIndicator.Descending, SortIndicator.Ascending)
            For Each c As UltraGridColumn In m_core.Layout.Band.Columns
                c.SortIndicator = SortIndicator.None
            Next
            clicked.SortIndicator = newIndicator
            m_core.ApplySortFromColumns()
            RefreshView()
        End Sub

#End Region

        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            m_dgv.ContextMenuStrip = ContextMenuStrip
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If m_dgv.CanFocus Then m_dgv.Focus()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
