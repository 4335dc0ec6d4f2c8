' Defines the typed table, row and event-argument classes for item types, which have two required
' columns: a Long ID and a String name. InitClass creates the columns and stores them in fields.
' InitVars finds them again by name after cloning or deserialization, and the row accessors read
' them through the owning table. The base class builds every new row through NewRowFromBuilder,
' which is what lets the typed casts succeed. Each base row event is passed on first and then
' re-raised as a typed event carrying the row and action, but only when something is subscribed.
Partial Friend NotInheritable Class clsDbqItemType

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Friend Class clsDtqItemType
        Inherits System.Data.TypedTableBase(Of clsDrqItemType)


        ''' <summary>
        ''' The row must have been created by this table, for example through NewqItemTypeRow;
        ''' DataTable refuses rows that belong elsewhere.
        ''' </summary>
        Public Overloads Sub AddqItemTypeRow(ByVal row As clsDrqItemType)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are assigned positionally through ItemArray, so their order must match the
        ''' column order in InitClass: a call with (3, "Tool") yields ItemTypeID 3 and ItemTypeName
        ''' "Tool".
        ''' </summary>
        Public Overloads Function AddqItemTypeRow(ByVal ItemTypeID As Long, ByVal ItemTypeName As String) As clsDrqItemType
            Dim rowqItemTypeRow As clsDrqItemType = CType(NewRow, clsDrqItemType)
            Dim columnValuesArray() As Object = New Object() {ItemTypeID, ItemTypeName}
            rowqItemTypeRow.ItemArray = columnValuesArray
            Rows.Add(rowqItemTypeRow)
            Return rowqItemTypeRow
        End Function

        ''' <summary>
        ''' The copy's column fields would still refer to this table's columns, so InitVars rebinds
        ''' them to the copy's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqItemType = CType(MyBase.Clone, clsDtqItemType)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base Clone and Copy call this, so copies are of the typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqItemType()
        End Function

        ''' <summary>
        ''' Looks up the columns by name in the current collection; the fields end up Nothing if a
        ''' column is missing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcItemTypeID = Columns.Item(FieldNameItemTypeID)
            Me.m_dcItemTypeName = Columns.Item(FieldNameItemTypeName)
        End Sub

        ''' <summary>
        ''' Both columns reject DBNull, so adding a row that lacks either value fails.
        ''' </summary>
        Private Sub InitClass()
            m_dcItemTypeID = New DataColumn(FieldNameItemTypeID, GetType(Long), Nothing, MappingType.Element)
            m_dcItemTypeID.AllowDBNull = False
            Columns.Add(m_dcItemTypeID)

            m_dcItemTypeName = New DataColumn(FieldNameItemTypeName, GetType(String), Nothing, MappingType.Element)
            m_dcItemTypeName.AllowDBNull = False
            Columns.Add(m_dcItemTypeName)
        End Sub

        Public Function NewqItemTypeRow() As clsDrqItemType
            Return CType(Me.NewRow, clsDrqItemType)
        End Function

        ''' <summary>
        ''' Called for every NewRow, which is why the casts to clsDrqItemType elsewhere hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqItemType(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqItemType)
        End Function

        ''' <summary>
        ''' Base handling runs first; the typed arguments are allocated only when a handler is
        ''' attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.qItemTypeRowChangedEvent) Is Nothing) Then
                RaiseEvent qItemTypeRowChanged(Me, New clsDtqItemTypeRowChangeEventArgs(CType(e.Row, clsDrqItemType), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.qItemTypeRowChangingEvent) Is Nothing) Then
                RaiseEvent qItemTypeRowChanging(Me, New clsDtqItemTypeRowChangeEventArgs(CType(e.Row, clsDrqItemType), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.qItemTypeRowDeletedEvent) Is Nothing) Then
                RaiseEvent qItemTypeRowDeleted(Me, New clsDtqItemTypeRowChangeEventArgs(CType(e.Row, clsDrqItemType), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.qItemTypeRowDeletingEvent) Is Nothing) Then
                RaiseEvent qItemTypeRowDeleting(Me, New clsDtqItemTypeRowChangeEventArgs(CType(e.Row, clsDrqItemType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so no deletion is
        ''' left for an adapter to apply.
        ''' </summary>
        Public Sub RemoveqItemTypeRow(ByVal row As clsDrqItemType)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub qItemTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqItemTypeRowChangeEventArgs)

    End Class

    Friend Class clsDrqItemType
        Inherits DataRow

        Private m_dtqItemType As clsDtqItemType

        ''' <summary>
        ''' Caches the owning table so the accessors can reach its column fields without looking
        ''' them up again.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtqItemType = CType(Me.Table, clsDtqItemType)
        End Sub

        Public Property ItemTypeID() As Long
            Get
                ' The cast fails if the table has no ItemTypeID column bound.
                Return CType(Me(Me.m_dtqItemType.ItemTypeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqItemType.ItemTypeIDColumn) = value
            End Set
        End Property

        Public Property ItemTypeName() As String
            Get
                Return CType(Me(Me.m_dtqItemType.ItemTypeNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqItemType.ItemTypeNameColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsDtqItemTypeRowChangeEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' The row and action are fixed at construction and exposed read-only.
        ''' </summary>
        Private eventRow As clsDrqItemType
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrqItemType, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqItemType
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class  'End partial class clsDbqItemType
