' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinGrid): the layout of a grid or
' combo (bands, columns, headers, override settings) and its enums, written from the program's callers.
Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        AllowEdit
        NoEdit
    End Enum

    Public Enum AllowAddNew
        [Default]
        No
        Yes
    End Enum

    Public Enum AutoFitStyle
        None
        ResizeAllColumns
    End Enum

    Public Enum CellClickAction
        [Default]
        EditAndSelectText
        RowSelect
        CellSelect
    End Enum

    Public Enum HeaderCheckBoxVisibility
        [Default]
        Never
        Always
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortSingle
        SortMulti
    End Enum

    Public Enum NewColumnLoadStyle
        Show
        Hide
    End Enum

    Public Enum RowSelectorHeaderStyle
        [Default]
        None
        SeparateElement
        ColumnChooserButton
    End Enum

    Public Enum ScrollBounds
        ScrollToLastItem
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum SelectType
        [Default]
        None
        [Single]
    End Enum

    Public Enum SortIndicator
        [Default]
        None
        Ascending
        Descending
    End Enum

    Public Enum UltraComboStyle
        DropDown
        DropDownList
    End Enum

    Public Enum UpdateMode
        [Default]
        OnUpdate
    End Enum

    Public Enum ViewStyleBand
        [Default]
        OutlookGroupBy
    End Enum

    Public Enum UltraGridAction
        FirstRowInGrid
        LastRowInGrid
        NextRow
        PrevRow
    End Enum

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    ''' <summary>Settings for all bands; the editing and selection ones are honoured.</summary>
    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property RowSelectorHeaderStyle As RowSelectorHeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property SelectTypeRow As SelectType
        Public Property TemplateAddRowAppearance As Appearance
    End Class

    Public Class ColumnHeader
        Private ReadOnly m_column As UltraGridColumn
        Private m_caption As String
        Private m_visiblePosition As Integer = -1

        Friend Sub New(ByVal column As UltraGridColumn)
            m_column = column
        End Sub

        ''' <summary>The header text; the column key until set.</summary>
        Public Property Caption As String
            Get
                Return If(m_caption, m_column.Key)
            End Get
            Set(value As String)
                m_caption = value
                m_column.Changed()
            End Set
        End Property

        Public Property CheckBoxVisibility As HeaderCheckBoxVisibility
        Public Property Editor As Object

        Public Property VisiblePosition As Integer
            Get
                Return m_visiblePosition
            End Get
            Set(value As Integer)
                m_visiblePosition = value
                m_column.Changed()
            End Set
        End Property
    End Class

    ''' <summary>A column of a band. Bound to the data column with the same name (ignoring case).</summary>
    Public Class UltraGridColumn
        Private m_key As String
        Private ReadOnly m_header As ColumnHeader
        Private m_hidden As Boolean
        Private m_width As Integer
        Private m_format As String
        Private m_valueList As ValueList
        Private m_cellActivation As Activation
        Friend Band As UltraGridBand
        Friend DataColumn As DataColumn
        Friend FromDesigner As Boolean
        Friend IsUnbound As Boolean
        Friend SortIndicator As SortIndicator

        Public Sub New(ByVal key As String)
            Me.New(key, -1)
        End Sub

        Public Sub New(ByVal key As String, ByVal index As Integer)
            m_key = key
            m_header = New ColumnHeader(Me)
        End Sub

        Public Sub New(ByVal key As String, ByVal index As Integer, ByVal valueList As Object, ByVal sortIndex As Integer,
                       ByVal sortIndicator As SortIndicator, ByVal hidden As Boolean)
            Me.New(key, index)
            m_valueList = TryCast(valueList, ValueList)
            Me.SortIndicator = sortIndicator
            m_hidden = hidden
        End Sub

        Public Property Key As String
            Get
                Return m_key
            End Get
            Set(value As String)
                m_key = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return m_header
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return m_hidden
            End Get
            Set(value As Boolean)
                m_hidden = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_width
            End Get
            Set(value As Integer)
                m_width = value
                Changed()
            End Set
        End Property

        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer

        Public Property Format As String
            Get
                Return m_format
            End Get
            Set(value As String)
                m_format = value
                Changed()
            End Set
        End Property

        Public Property ValueList As ValueList
            Get
                Return m_valueList
            End Get
            Set(value As ValueList)
                m_valueList = value
                Changed()
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return m_cellActivation
            End Get
            Set(value As Activation)
                m_cellActivation = value
                Changed()
            End Set
        End Property

        Public Property CellAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property DataType As Type

        Friend ReadOnly Property IsBound As Boolean
            Get
                Return DataColumn IsNot Nothing
            End Get
        End Property

        Friend Sub Changed()
            If Band IsNot Nothing Then Band.ColumnChanged(Me)
        End Sub

        ''' <summary>The text a value shows in this column: the value list text, or the value
        ''' formatted with Format.</summary>
        Friend Function FormatValue(ByVal value As Object) As String
            If m_valueList IsNot Nothing Then
                Dim item As ValueListItem = m_valueList.FindByDataValue(value)
                If item IsNot Nothing Then Return item.ToString()
            End If
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
            Dim f As IFormattable = TryCast(value, IFormattable)
            If f IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_format) Then
                Try
                    Return f.ToString(m_format, Nothing)
                Catch ex As FormatException
                End Try
            End If
            Return Convert.ToString(value)
        End Function
    End Class

    Public Class ColumnsCollection
        Implements IEnumerable

        Private ReadOnly m_band As UltraGridBand
        Friend ReadOnly List As New List(Of UltraGridColumn)

        Friend Sub New(ByVal band As UltraGridBand)
            m_band = band
        End Sub

        ''' <summary>Designer columns: kept and merged with the data columns by key when bound.</summary>
        Public Sub AddRange(ByVal columns As Object())
            For Each o As Object In columns
                Dim c As UltraGridColumn = DirectCast(o, UltraGridColumn)
                c.Band = m_band
                c.FromDesigner = True
                m_band.DesignerColumns.Add(c)
                List.Add(c)
            Next
            m_band.ColumnChanged(Nothing)
        End Sub

        ''' <summary>Adds an unbound column.</summary>
        Public Function Add() As UltraGridColumn
            Dim c As New UltraGridColumn("Column" & (List.Count + 1).ToString()) With {.Band = m_band, .IsUnbound = True}
            m_band.UnboundColumns.Add(c)
            List.Add(c)
            m_band.ColumnChanged(Nothing)
            Return c
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
            Get
                Return List(index)
            End Get
        End Property

        ''' <summary>The column with this key; an unknown key throws.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridColumn
            Get
                Dim c As UltraGridColumn = Find(key)
                If c Is Nothing Then Throw New ArgumentException("Key not found: '" & key & "'", "key")
                Return c
            End Get
        End Property

        Friend Function Find(ByVal key As String) As UltraGridColumn
            For Each c As UltraGridColumn In List
                If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class UltraGridBand
        Private ReadOnly m_key As String
        Private ReadOnly m_columns As ColumnsCollection
        Private m_colHeadersVisible As Boolean = True
        Friend Layout As UltraGridLayout
        Friend ReadOnly DesignerColumns As New List(Of UltraGridColumn)
        Friend ReadOnly UnboundColumns As New List(Of UltraGridColumn)

        Public Sub New(ByVal key As String, ByVal parentIndex As Integer)
            m_key = key
            m_columns = New ColumnsCollection(Me)
        End Sub

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return m_columns
            End Get
        End Property

        Public Property ColHeadersVisible As Boolean
            Get
                Return m_colHeadersVisible
            End Get
            Set(value As Boolean)
                m_colHeadersVisible = value
                ColumnChanged(Nothing)
            End Set
        End Property

        Friend Sub ColumnChanged(ByVal column As UltraGridColumn)
            If Layout IsNot Nothing Then Layout.ColumnChanged(column)
        End Sub

        ''' <summary>Makes the columns those of the data, in the data's order (so Columns(0) and
        ''' Cells(0) are the data's first column), then the unbound columns. A designer column
        ''' gives its settings to the data column with its key; other data columns are hidden when
        ''' the layout says so. Settings of columns already known by key are kept.</summary>
        Friend Sub MergeColumns(ByVal data As DataColumnCollection, ByVal loadStyle As NewColumnLoadStyle)
            Dim previous As New List(Of UltraGridColumn)(m_columns.List)
            m_columns.List.Clear()
            For Each c As UltraGridColumn In DesignerColumns
                c.DataColumn = Nothing
            Next
            If data Is Nothing Then
                m_columns.List.AddRange(DesignerColumns)
            Else
                For Each dc As DataColumn In data
                    Dim c As UltraGridColumn = FindByKey(DesignerColumns, dc.ColumnName)
                    If c IsNot Nothing AndAlso c.DataColumn IsNot Nothing Then c = Nothing
                    If c Is Nothing Then
                        For Each p As UltraGridColumn In previous
                            If Not p.FromDesigner AndAlso Not p.IsUnbound AndAlso String.Equals(p.Key, dc.ColumnName, StringComparison.OrdinalIgnoreCase) Then c = p : Exit For
                        Next
                    End If
                    If c Is Nothing Then
                        c = New UltraGridColumn(dc.ColumnName) With {.Band = Me}
                        If loadStyle = NewColumnLoadStyle.Hide Then c.Hidden = True
                    End If
                    c.DataColumn = dc
                    m_columns.List.Add(c)
                Next
            End If
            m_columns.List.AddRange(UnboundColumns)
        End Sub

        Private Shared Function FindByKey(ByVal columns As List(Of UltraGridColumn), ByVal key As String) As UltraGridColumn
            For Each c As UltraGridColumn In columns
                If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        ''' <summary>The columns in display order: by VisiblePosition where set, otherwise in order.</summary>
        Friend Function DisplayOrder() As List(Of UltraGridColumn)
            Dim order As New List(Of KeyValuePair(Of Integer, UltraGridColumn))
            Dim i As Integer = 0
            For Each c As UltraGridColumn In m_columns.List
                order.Add(New KeyValuePair(Of Integer, UltraGridColumn)(i, c))
                i += 1
            Next
            order.Sort(Function(a, b)
                           Dim pa As Integer = If(a.Value.Header.VisiblePosition >= 0, a.Value.Header.VisiblePosition, Integer.MaxValue \ 2 + a.Key)
                           Dim pb As Integer = If(b.Value.Header.VisiblePosition >= 0, b.Value.Header.VisiblePosition, Integer.MaxValue \ 2 + b.Key)
                           If pa <> pb Then Return pa.CompareTo(pb)
                           Return a.Key.CompareTo(b.Key)
                       End Function)
            Dim result As New List(Of UltraGridColumn)
            For Each kv As KeyValuePair(Of Integer, UltraGridColumn) In order
                result.Add(kv.Value)
            Next
            Return result
        End Function
    End Class

    Public Class BandsCollection
        Implements IEnumerable

        Private ReadOnly m_layout As UltraGridLayout

        Friend Sub New(ByVal layout As UltraGridLayout)
            m_layout = layout
        End Sub

        ''' <summary>Band 0 is the data's table; there are no child bands.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridBand
            Get
                ' Any index other than 0 throws in this stub, whereas Infragistics keeps one band
                ' for each level of related child rows, so a hierarchical data source there also
                ' has bands 1 and up.
                If index <> 0 Then Throw New ArgumentOutOfRangeException("index")
                Return m_layout.Band
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New UltraGridBand() {m_layout.Band}.GetEnumerator()
        End Function
    End Class

    ''' <summary>Takes the designer's band layout.</summary>
    Public Class BandsSerializer
        Private ReadOnly m_layout As UltraGridLayout

        Friend Sub New(ByVal layout As UltraGridLayout)
            m_layout = layout
        End Sub

        ''' <summary>
        ''' Each call replaces the layout's only band in this stub, so a second Add drops the band
        ''' the first one set, while Infragistics keeps every band the designer serializes.
        ''' </summary>
        Public Sub Add(ByVal band As UltraGridBand)
            m_layout.Band = band
        End Sub
    End Class

    Public Class UltraGridLayout
        Private m_band As UltraGridBand
        Private ReadOnly m_bands As BandsCollection
        Private ReadOnly m_serializer As BandsSerializer
        Private ReadOnly m_override As New UltraGridOverride()
        Private ReadOnly m_groupByBox As New GroupByBox()
        Friend Owner As IGridOwner

        Friend Sub New(ByVal owner As IGridOwner)
            Me.Owner = owner
            m_bands = New BandsCollection(Me)
            m_serializer = New BandsSerializer(Me)
            Band = New UltraGridBand("Band 0", -1)
        End Sub

        Friend Property Band As UltraGridBand
            Get
                Return m_band
            End Get
            Set(value As UltraGridBand)
                m_band = value
                value.Layout = Me
                For Each c As UltraGridColumn In value.Columns
                    c.Band = value
                Next
                ColumnChanged(Nothing)
            End Set
        End Property

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return m_bands
            End Get
        End Property

        Public ReadOnly Property BandsSerializer As BandsSerializer
            Get
                Return m_serializer
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return m_override
            End Get
        End Property

        Public ReadOnly Property GroupByBox As GroupByBox
            Get
                Return m_groupByBox
            End Get
        End Property

        Public Property Appearance As Appearance
        Public Property AutoFitStyle As AutoFitStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property NewColumnLoadStyle As NewColumnLoadStyle
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand

        Private m_borderStyle As UIElementBorderStyle

        Public Property BorderStyle As UIElementBorderStyle
            Get
                Return m_borderStyle
            End Get
            Set(value As UIElementBorderStyle)
                m_borderStyle = value
                ColumnChanged(Nothing)
            End Set
        End Property

        Friend Sub ColumnChanged(ByVal column As UltraGridColumn)
            If Owner IsNot Nothing Then Owner.LayoutChanged(column)
        End Sub
    End Class

    Public Class CheckedListSettings
        Public Property CheckStateMember As String
        Public Property EditorValueSource As EditorWithComboValueSource
        Public Property ItemCheckArea As ItemCheckArea
        Public Property ListSeparator As String
    End Class

End Namespace
