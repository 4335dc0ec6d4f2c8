' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinGrid): rows and cells bound to a
' DataSet, DataTable or DataView, shared by the grid and the combo, written from the program's callers.
Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>What rows and layouts ask of the grid or combo that shows them.</summary>
    Friend Interface IGridOwner
        ReadOnly Property ActiveRowInternal As UltraGridRow
        Sub SetRowActivated(ByVal row As UltraGridRow, ByVal value As Boolean)
        Sub SetRowSelected(ByVal row As UltraGridRow, ByVal value As Boolean)
        Function IsRowSelected(ByVal row As UltraGridRow) As Boolean
        Sub RowsChanged()
        Sub LayoutChanged(ByVal column As UltraGridColumn)
        Sub CellUpdated(ByVal cell As UltraGridCell)
    End Interface

    ''' <summary>The data behind a grid or combo: the bound view and one row object per data row.</summary>
    Friend Class GridCore
        Friend ReadOnly Layout As UltraGridLayout
        Private ReadOnly m_owner As IGridOwner
        Private m_view As DataView
        Private ReadOnly m_rows As New List(Of UltraGridRow)
        Private m_map As New Dictionary(Of DataRow, UltraGridRow)
        Private m_rowsDirty As Boolean

        Friend Sub New(ByVal owner As IGridOwner)
            m_owner = owner
            Layout = New UltraGridLayout(owner)
        End Sub

        Friend ReadOnly Property View As DataView
            Get
                Return m_view
            End Get
        End Property

        Friend ReadOnly Property Rows As List(Of UltraGridRow)
            Get
                If m_rowsDirty Then RebuildRows()
                Return m_rows
            End Get
        End Property

        ''' <summary>Binds to the data source: a DataSet's first table, a DataTable or a DataView.
        ''' Columns are merged into band 0 and the rows are made anew.</summary>
        Friend Sub Bind(ByVal dataSource As Object)
            ' Only the first table of a DataSet is bound, and its relations add no child bands,
            ' and a source that is not a DataSet, DataTable or DataView binds no rows at all,
            ' unlike UltraGrid, which shows related tables as child bands and also binds lists and
            ' other IList or IListSource sources.
            Dim table As DataTable = Nothing
            Dim view As DataView = Nothing
            If TypeOf dataSource Is DataSet Then
                Dim ds As DataSet = DirectCast(dataSource, DataSet)
                If ds.Tables.Count > 0 Then table = ds.Tables(0)
            ElseIf TypeOf dataSource Is DataTable Then
                table = DirectCast(dataSource, DataTable)
            ElseIf TypeOf dataSource Is DataView Then
                view = DirectCast(dataSource, DataView)
                table = view.Table
            End If
            If view Is Nothing AndAlso table IsNot Nothing Then view = New DataView(table)
            If m_view IsNot Nothing Then RemoveHandler m_view.ListChanged, AddressOf View_ListChanged
            m_view = view
            Layout.Band.MergeColumns(If(table Is Nothing, Nothing, table.Columns), Layout.NewColumnLoadStyle)
            If m_view IsNot Nothing Then
                ApplySortFromColumns()
                AddHandler m_view.ListChanged, AddressOf View_ListChanged
            End If
            m_map = New Dictionary(Of DataRow, UltraGridRow)
            RebuildRows()
        End Sub

        ''' <summary>Sorts the view by the columns that carry a sort indicator.</summary>
        Friend Sub ApplySortFromColumns()
            If m_view Is Nothing Then Return
            Dim parts As New List(Of String)
            For Each c As UltraGridColumn In Layout.Band.Columns
                If c.DataColumn Is Nothing Then Continue For
                If c.SortIndicator = SortIndicator.Ascending Then
                    parts.Add("[" & c.DataColumn.ColumnName.Replace("]", "\]") & "] ASC")
                ElseIf c.SortIndicator = SortIndicator.Descending Then
                    parts.Add("[" & c.DataColumn.ColumnName.Replace("]", "\]") & "] DESC")
                End If
            Next
            Dim sort As String = String.Join(", ", parts)
            If m_view.Sort <> sort Then m_view.Sort = sort
        End Sub

        Private Sub View_ListChanged(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs)
            m_rowsDirty = True
            m_owner.RowsChanged()
        End Sub

        Friend Sub EnsureRows()
            If m_rowsDirty Then RebuildRows()
        End Sub

        Private Sub RebuildRows()
            m_rowsDirty = False
            m_rows.Clear()
            If m_view Is Nothing Then Return
            Dim newMap As New Dictionary(Of DataRow, UltraGridRow)
            For i As Integer = 0 To m_view.Count - 1
                Dim dr As DataRow = m_view(i).Row
                Dim row As UltraGridRow = Nothing
                If Not m_map.TryGetValue(dr, row) Then row = New UltraGridRow(Me, m_owner, dr)
                row.IndexInternal = i
                newMap(dr) = row
                m_rows.Add(row)
            Next
            m_map = newMap
        End Sub
    End Class

    Public Class UltraGridRow
        Private ReadOnly m_core As GridCore
        Private ReadOnly m_owner As IGridOwner
        Private ReadOnly m_dataRow As DataRow
        Private m_cells As CellsCollection
        Friend IndexInternal As Integer
        Friend ReadOnly UnboundValues As New Dictionary(Of UltraGridColumn, Object)

        Friend Sub New(ByVal core As GridCore, ByVal owner As IGridOwner, ByVal dataRow As DataRow)
            m_core = core
            m_owner = owner
            m_dataRow = dataRow
        End Sub

        Friend ReadOnly Property DataRow As DataRow
            Get
                Return m_dataRow
            End Get
        End Property

        Friend ReadOnly Property Core As GridCore
            Get
                Return m_core
            End Get
        End Property

        Friend ReadOnly Property Owner As IGridOwner
            Get
                Return m_owner
            End Get
        End Property

        Public ReadOnly Property Cells As CellsCollection
            Get
                If m_cells Is Nothing Then m_cells = New CellsCollection(Me)
                Return m_cells
            End Get
        End Property

        ''' <summary>The position among the rows, in display order.</summary>
        Public ReadOnly Property Index As Integer
            Get
                m_core.EnsureRows()
                Return IndexInternal
            End Get
        End Property

        ''' <summary>True for the active row. Setting it activates the row; clearing it on the active
        ''' row leaves the grid without one.</summary>
        Public Property Activated As Boolean
            Get
                Return m_owner.ActiveRowInternal Is Me
            End Get
            Set(value As Boolean)
                m_owner.SetRowActivated(Me, value)
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return m_owner.IsRowSelected(Me)
            End Get
            Set(value As Boolean)
                m_owner.SetRowSelected(Me, value)
            End Set
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly m_row As UltraGridRow
        Private ReadOnly m_column As UltraGridColumn

        Friend Sub New(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
            m_row = row
            m_column = column
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return m_row
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return m_column
            End Get
        End Property

        ''' <summary>The data row's value (DBNull when empty); setting it writes the data row.</summary>
        Public Property Value As Object
            Get
                If m_column.DataColumn IsNot Nothing Then
                    Dim dr As DataRow = m_row.DataRow
                    If dr.RowState = DataRowState.Deleted OrElse dr.RowState = DataRowState.Detached Then Return Nothing
                    Return dr(m_column.DataColumn)
                End If
                Dim v As Object = Nothing
                m_row.UnboundValues.TryGetValue(m_column, v)
                Return v
            End Get
            Set(value As Object)
                If m_column.DataColumn IsNot Nothing Then
                    m_row.DataRow(m_column.DataColumn) = If(value Is Nothing, DBNull.Value, value)
                Else
                    m_row.UnboundValues(m_column) = value
                End If
                m_row.Owner.CellUpdated(Me)
            End Set
        End Property

        ''' <summary>The text the cell shows.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_column.FormatValue(Value)
            End Get
        End Property
    End Class

    Public Class CellsCollection
        Implements IEnumerable

        Private ReadOnly m_row As UltraGridRow
        Private ReadOnly m_cells As New Dictionary(Of UltraGridColumn, UltraGridCell)

        Friend Sub New(ByVal row As UltraGridRow)
            m_row = row
        End Sub

        Friend Function CellOf(ByVal column As UltraGridColumn) As UltraGridCell
            Dim cell As UltraGridCell = Nothing
            If Not m_cells.TryGetValue(column, cell) Then
                cell = New UltraGridCell(m_row, column)
                m_cells(column) = cell
            End If
            Return cell
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridCell
            Get
                Return CellOf(m_row.Core.Layout.Band.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridCell
            Get
                Return CellOf(m_row.Core.Layout.Band.Columns(key))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of UltraGridCell)
            For Each c As UltraGridColumn In m_row.Core.Layout.Band.Columns
                list.Add(CellOf(c))
            Next
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class RowsCollection
        Implements IEnumerable

        Private ReadOnly m_core As GridCore
        Private ReadOnly m_ensureBound As Action

        Friend Sub New(ByVal core As GridCore, ByVal ensureBound As Action)
            m_core = core
            m_ensureBound = ensureBound
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                m_ensureBound()
                Return m_core.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                m_ensureBound()
                Return m_core.Rows(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            m_ensureBound()
            Return New List(Of UltraGridRow)(m_core.Rows).GetEnumerator()
        End Function
    End Class

    Public Class SelectedRowsCollection
        Implements IEnumerable

        Private ReadOnly m_rows As Func(Of List(Of UltraGridRow))

        Friend Sub New(ByVal rows As Func(Of List(Of UltraGridRow)))
            m_rows = rows
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_rows().Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_rows().GetEnumerator()
        End Function
    End Class

    Public Class SelectedCellsCollection
        Implements IEnumerable

        Private ReadOnly m_cells As Func(Of List(Of UltraGridCell))

        Friend Sub New(ByVal cells As Func(Of List(Of UltraGridCell)))
            m_cells = cells
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_cells().GetEnumerator()
        End Function
    End Class

    Public Class Selected
        Private ReadOnly m_rows As SelectedRowsCollection
        Private ReadOnly m_cells As SelectedCellsCollection

        Friend Sub New(ByVal rows As Func(Of List(Of UltraGridRow)), ByVal cells As Func(Of List(Of UltraGridCell)))
            m_rows = New SelectedRowsCollection(rows)
            m_cells = New SelectedCellsCollection(cells)
        End Sub

        Public ReadOnly Property Rows As SelectedRowsCollection
            Get
                Return m_rows
            End Get
        End Property

        Public ReadOnly Property Cells As SelectedCellsCollection
            Get
                Return m_cells
            End Get
        End Property
    End Class

    ''' <summary>
    ''' InitializeLayoutEventArgs, DoubleClickRowEventArgs and RowSelectedEventArgs carry no data in
    ''' this stub, whereas in Infragistics the first exposes the Layout and the other two expose the
    ''' Row concerned.
    ''' </summary>
    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
    End Class

    Public Class DoubleClickRowEventArgs
        Inherits EventArgs
    End Class

    Public Class RowSelectedEventArgs
        Inherits EventArgs
    End Class

    Public Class CellEventArgs
        Inherits EventArgs

        Public Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Cell As UltraGridCell
    End Class

End Namespace
