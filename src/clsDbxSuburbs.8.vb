' Holds a strongly typed suburbs table with two required columns, a Long ID and a String name,
' plus its typed row and event-argument classes. Rows are created through NewRow, which the base
' table routes to NewRowFromBuilder, so each row is a clsDrxSuburbs that caches its table to reach
' the column objects. The column fields are filled by InitClass when the columns are built and
' looked up again by InitVars after cloning; the row accessors rely on them. The base row events
' are raised again as typed events carrying the typed row and its action.
Partial Friend NotInheritable Class clsDbxSuburbs
    
    Partial Friend Class clsDtxSuburbs
        Inherits TypedTableBase(Of clsDrxSuburbs)
        
        ''' <summary>
        ''' Adds a row already built by NewxSuburbsRow; a row belonging to another table is rejected
        ''' by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddxSuburbsRow(ByVal row As clsDrxSuburbs)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddxSuburbsRow(ByVal SuburbID As Long, ByVal SuburbName As String) As clsDrxSuburbs
            Dim rowclsDrxSuburbs As clsDrxSuburbs = CType(Me.NewRow,clsDrxSuburbs)
            ' Values must follow the column order set in InitClass, ID first and name second, so
            ' AddxSuburbsRow(5, "Northside") gives SuburbID 5 and SuburbName "Northside".
            Dim columnValuesArray() As Object = New Object() {SuburbID, SuburbName}
            rowclsDrxSuburbs.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrxSuburbs)
            Return rowclsDrxSuburbs
        End Function
        
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxSuburbs = CType(MyBase.Clone,clsDtxSuburbs)
            ' The base clone builds a fresh instance through CreateInstance and copies the schema,
            ' so the column fields are looked up again by name to point at the copy's own columns.
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets the base Clone and Copy produce this typed table instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtxSuburbs()
        End Function
        
        Friend Sub InitVars()
            Me.m_dcSuburbID = MyBase.Columns(clsDbxSuburbs.FieldNameSuburbID)
            Me.m_dcSuburbName = MyBase.Columns(clsDbxSuburbs.FieldNameSuburbName)
        End Sub
        
        Private Sub InitClass()
            Me.m_dcSuburbID = New DataColumn(clsDbxSuburbs.FieldNameSuburbID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' Both columns reject DBNull, so adding a row with either value unset fails in
            ' Rows.Add.
            Me.m_dcSuburbID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcSuburbID)
            Me.m_dcSuburbName = New DataColumn(clsDbxSuburbs.FieldNameSuburbName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSuburbName.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcSuburbName)
        End Sub
        
        Public Function NewxSuburbsRow() As clsDrxSuburbs
            Return CType(Me.NewRow,clsDrxSuburbs)
        End Function
        
        ''' <summary>
        ''' Every row made by NewRow passes through here, which is what makes the casts to
        ''' clsDrxSuburbs in NewxSuburbsRow and the event overrides valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxSuburbs(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxSuburbs)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The base handler runs first, and the typed arguments are only allocated when the
            ' typed event has a subscriber; the other three overrides follow the same pattern.
            If (Not (Me.xSuburbsRowChangedEvent) Is Nothing) Then
                RaiseEvent xSuburbsRowChanged(Me, New clsDtxSuburbsRowChangeEventArgs(CType(e.Row,clsDrxSuburbs), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xSuburbsRowChangingEvent) Is Nothing) Then
                RaiseEvent xSuburbsRowChanging(Me, New clsDtxSuburbsRowChangeEventArgs(CType(e.Row,clsDrxSuburbs), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xSuburbsRowDeletedEvent) Is Nothing) Then
                RaiseEvent xSuburbsRowDeleted(Me, New clsDtxSuburbsRowChangeEventArgs(CType(e.Row,clsDrxSuburbs), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xSuburbsRowDeletingEvent) Is Nothing) Then
                RaiseEvent xSuburbsRowDeleting(Me, New clsDtxSuburbsRowChangeEventArgs(CType(e.Row,clsDrxSuburbs), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from the collection outright rather than marking it deleted.
        ''' </summary>
        Public Sub RemovexSuburbsRow(ByVal row As clsDrxSuburbs)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Signature shared by the four typed row events.
        ''' </summary>
        Public Delegate Sub xSuburbsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxSuburbsRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrxSuburbs
        Inherits DataRow
        
        Private m_dtxSuburbs As clsDtxSuburbs
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so the cast gives direct
            ' access to the typed column properties used by the accessors below.
            Me.m_dtxSuburbs = CType(Me.Table,clsDtxSuburbs)
        End Sub
        
        Public Property SuburbID As Long
            Get
                ' Casting DBNull would throw, but the column disallows nulls, so an added row
                ' always has a value here.
                Return CType(Me(Me.m_dtxSuburbs.SuburbIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtxSuburbs.SuburbIDColumn) = value
            End Set
        End Property
        
        Public Property SuburbName As String
            Get
                Return CType(Me(Me.m_dtxSuburbs.SuburbNameColumn),String)
            End Get
            Set
                Me(Me.m_dtxSuburbs.SuburbNameColumn) = value
            End Set
        End Property
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtxSuburbsRowChangeEventArgs
        Inherits EventArgs
        
        ''' <summary>
        ''' Set once in the constructor and only read afterwards, so handlers cannot swap the row or
        ''' action.
        ''' </summary>
        Private eventRow As clsDrxSuburbs
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsDrxSuburbs, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row As clsDrxSuburbs
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
