' The typed row of table qQuoteItem, its row-change delegate and event arguments, and the members of clsDtqQuoteItem that the other pieces lack.
Partial Friend NotInheritable Class clsDbqQuoteItem

    Partial Friend Class clsDtqQuoteItem

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance, so the cast to clsDtqQuoteItem
        ''' holds; InitVars then reads the copy's own Columns collection, so its column fields point
        ''' at the copy's columns rather than being left unset.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dt As clsDtqQuoteItem = CType(MyBase.Clone, clsDtqQuoteItem)
            dt.InitVars()
            Return dt
        End Function

        ''' <summary>
        ''' Base operations that make a new table of the same kind, Clone among them, call this, so
        ''' copies come back as clsDtqQuoteItem rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqQuoteItem
        End Function

        ''' <summary>
        ''' Finds existing columns by name instead of creating them; it is called after Clone and
        ''' from clsDsqQuoteItem.InitVars. A column missing under its expected name leaves its field
        ''' as Nothing, and any row property using that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcQuoteItemID = MyBase.Columns(FieldNameQuoteItemID)
            Me.m_dcQuoteItemDescription = MyBase.Columns(FieldNameQuoteItemDescription)
            Me.m_dcQuoteItemPrice = MyBase.Columns(FieldNameQuoteItemPrice)
            Me.m_dcQuoteItemQty = MyBase.Columns(FieldNameQuoteItemQty)
            Me.m_dcItemID = MyBase.Columns(FieldNameItemID)
            Me.m_dcQuoteID = MyBase.Columns(FieldNameQuoteID)
            Me.m_dcQuoteSectionID = MyBase.Columns(FieldNameQuoteSectionID)
            Me.m_dcqLeadLeadTimeID = MyBase.Columns(FieldNameqLeadLeadTimeID)
            Me.m_dcNotes = MyBase.Columns(FieldNameNotes)
        End Sub

        ''' <summary>
        ''' Only QuoteSectionID, qLeadLeadTimeID and Notes accept DBNull.
        ''' </summary>
        Private Sub InitClass()
            ' The nine columns are added in this order, which fixes their ordinals. A column with
            ' AllowDBNull False still starts each new row as DBNull, so a row added without a
            ' value for it is rejected.
            Me.m_dcQuoteItemID = New DataColumn(FieldNameQuoteItemID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcQuoteItemID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteItemID)
            Me.m_dcQuoteItemDescription = New DataColumn(FieldNameQuoteItemDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcQuoteItemDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteItemDescription)
            Me.m_dcQuoteItemPrice = New DataColumn(FieldNameQuoteItemPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcQuoteItemPrice.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteItemPrice)
            Me.m_dcQuoteItemQty = New DataColumn(FieldNameQuoteItemQty, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcQuoteItemQty.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteItemQty)
            Me.m_dcItemID = New DataColumn(FieldNameItemID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcItemID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemID)
            Me.m_dcQuoteID = New DataColumn(FieldNameQuoteID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcQuoteID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteID)
            Me.m_dcQuoteSectionID = New DataColumn(FieldNameQuoteSectionID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcQuoteSectionID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteSectionID)
            Me.m_dcqLeadLeadTimeID = New DataColumn(FieldNameqLeadLeadTimeID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcqLeadLeadTimeID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcqLeadLeadTimeID)
            Me.m_dcNotes = New DataColumn(FieldNameNotes, GetType(String), Nothing, MappingType.Element)
            Me.m_dcNotes.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcNotes)
        End Sub

        ''' <summary>
        ''' Rows the table creates come through here, so each row is a clsDrqQuoteItem; the
        ''' CType(e.Row, clsDrqQuoteItem) casts in the event overrides rely on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqQuoteItem(builder)
        End Function

        ''' <summary>
        ''' Select builds its result array from this type, so the clsDrqQuoteItem() casts of the
        ''' lookup functions hold.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqQuoteItem)
        End Function

        ''' <summary>
        ''' The base call runs first, so the untyped RowChanged event reaches its handlers before
        ''' the typed one, which wraps the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent qQuoteItemRowChanged(Me, New clsDtqQuoteItemRowChangeEventArgs(CType(e.Row, clsDrqQuoteItem), e.Action))
        End Sub

        ''' <summary>
        ''' This fires before the change takes effect, so handlers see the row as it stands just
        ''' before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent qQuoteItemRowChanging(Me, New clsDtqQuoteItemRowChangeEventArgs(CType(e.Row, clsDrqQuoteItem), e.Action))
        End Sub

        ''' <summary>
        ''' By now the row is in the Deleted state, so its current values can no longer be read
        ''' through the typed properties; read them in the Deleting handler instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent qQuoteItemRowDeleted(Me, New clsDtqQuoteItemRowChangeEventArgs(CType(e.Row, clsDrqQuoteItem), e.Action))
        End Sub

        ''' <summary>
        ''' The row is still readable here because the deletion has not yet been applied.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent qQuoteItemRowDeleting(Me, New clsDtqQuoteItemRowChangeEventArgs(CType(e.Row, clsDrqQuoteItem), e.Action))
        End Sub

        ''' <summary>
        ''' The one handler shape shared by all four typed row events; sender is the table and e
        ''' carries the typed row.
        ''' </summary>
        Public Delegate Sub qQuoteItemRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqQuoteItemRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly-typed DataRow for table "qQuoteItem".
    '''</summary>
    Friend Class clsDrqQuoteItem
        Inherits DataRow

        ''' <summary>
        ''' The owning table, captured once, through which every property reaches its column object
        ''' directly instead of looking it up by name.
        ''' </summary>
        Private m_dtqQuoteItem As clsDtqQuoteItem

        ''' <summary>
        ''' The builder has already tied the row to its table, so Me.Table is the clsDtqQuoteItem
        ''' that created it and the cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtqQuoteItem = CType(Me.Table, clsDtqQuoteItem)
        End Sub

        Public Property QuoteItemID() As Long
            Get
                ' A new row that has not been given a value holds DBNull, and this cast then
                ' throws; the column forbids DBNull only once the row is in the table.
                Return CType(Me(m_dtqQuoteItem.QuoteItemIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqQuoteItem.QuoteItemIDColumn) = value
            End Set
        End Property

        Public Property QuoteItemDescription() As String
            Get
                ' CType of DBNull to String throws rather than returning Nothing, so this applies
                ' to an unset description as well.
                Return CType(Me(m_dtqQuoteItem.QuoteItemDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtqQuoteItem.QuoteItemDescriptionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The value is stored as Decimal, so no rounding happens between the row and this
        ''' property.
        ''' </summary>
        Public Property QuoteItemPrice() As Decimal
            Get
                Return CType(Me(m_dtqQuoteItem.QuoteItemPriceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtqQuoteItem.QuoteItemPriceColumn) = value
            End Set
        End Property

        Public Property QuoteItemQty() As Integer
            Get
                Return CType(Me(m_dtqQuoteItem.QuoteItemQtyColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtqQuoteItem.QuoteItemQtyColumn) = value
            End Set
        End Property

        Public Property ItemID() As Long
            Get
                Return CType(Me(m_dtqQuoteItem.ItemIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqQuoteItem.ItemIDColumn) = value
            End Set
        End Property

        Public Property QuoteID() As Long
            Get
                Return CType(Me(m_dtqQuoteItem.QuoteIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqQuoteItem.QuoteIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Reading a null value throws; test IsQuoteSectionIDNull first.
        ''' </summary>
        Public Property QuoteSectionID() As Long
            Get
                Return CType(Me(m_dtqQuoteItem.QuoteSectionIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqQuoteItem.QuoteSectionIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' This column also accepts DBNull, and reading a null value throws, so test
        ''' IsqLeadLeadTimeIDNull first.
        ''' </summary>
        Public Property qLeadLeadTimeID() As Long
            Get
                Return CType(Me(m_dtqQuoteItem.qLeadLeadTimeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqQuoteItem.qLeadLeadTimeIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A null note throws on read instead of giving Nothing, so test IsNotesNull before reading
        ''' it.
        ''' </summary>
        Public Property Notes() As String
            Get
                Return CType(Me(m_dtqQuoteItem.NotesColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtqQuoteItem.NotesColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the row's current value for the column; this is the guard for the QuoteSectionID
        ''' getter.
        ''' </summary>
        Public Function IsQuoteSectionIDNull() As Boolean
            Return Me.IsNull(m_dtqQuoteItem.QuoteSectionIDColumn)
        End Function

        ''' <summary>
        ''' The guard for the qLeadLeadTimeID getter.
        ''' </summary>
        Public Function IsqLeadLeadTimeIDNull() As Boolean
            Return Me.IsNull(m_dtqQuoteItem.qLeadLeadTimeIDColumn)
        End Function

        ''' <summary>
        ''' The guard for the Notes getter.
        ''' </summary>
        Public Function IsNotesNull() As Boolean
            Return Me.IsNull(m_dtqQuoteItem.NotesColumn)
        End Function

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtqQuoteItemRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set only in the constructor, and the read-only properties expose them
        ''' unchanged.
        ''' </summary>
        Private eventRow As clsDrqQuoteItem
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's On* overrides from the base event's row, already cast, and its
        ''' action.
        ''' </summary>
        Public Sub New(ByVal row As clsDrqQuoteItem, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqQuoteItem
            Get
                Return eventRow
            End Get
        End Property

        ''' <summary>
        ''' The base event's DataRowAction, for example Add when a new row enters the table, Change
        ''' for an edit, or Delete for a deletion.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class

End Class
