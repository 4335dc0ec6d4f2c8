' Defines the typed table and row for stage records, each with three columns that reject DBNull: a
' Long identifier, a String description and a Boolean active flag. The table creates or looks up
' its columns and keeps references to them, which the row properties use to read and write cells.
' Rows come from the table's row builder, so every row is a clsDrqStage that remembers its owning
' table. Base row notifications are re-raised as typed events that carry the typed row and its
' action.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbqStage
    Partial Friend Class clsDtqStage
        Inherits TypedTableBase(Of clsDrqStage)
        
        ''' <summary>
        ''' Raised from OnRowDeleting, before the delete is applied, so handlers still see the row's
        ''' current values.
        ''' </summary>
        Public Event qStageRowDeleting As qStageRowChangeEventHandler
        
        Public Event qStageRowDeleted As qStageRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row made by NewqStageRow; DataRowCollection.Add rejects a row that already
        ''' belongs to this or another table.
        ''' </summary>
        Public Overloads Sub AddqStageRow(ByVal row As clsDrqStage)
            Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' ItemArray is filled by position, so the array order must match the column order set in
        ''' InitClass. For example, AddqStageRow(5, "Open", True) gives StageID 5, StageDescription
        ''' "Open" and StageIsActive True.
        ''' </summary>
        Public Overloads Function AddqStageRow(ByVal StageID As Long, ByVal StageDescription As String, ByVal StageIsActive As Boolean) As clsDrqStage
            Dim rowclsDrqStage As clsDrqStage = CType(Me.NewRow, clsDrqStage)
            Dim columnValuesArray() As Object = New Object() {StageID, StageDescription, StageIsActive}
            rowclsDrqStage.ItemArray = columnValuesArray
            Rows.Add(rowclsDrqStage)
            Return rowclsDrqStage
        End Function
        
        ''' <summary>
        ''' The clone's column fields are looked up again by name so that its accessors reach its
        ''' own columns, not the source table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqStage = CType(MyBase.Clone, clsDtqStage)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets the base Clone and Copy create this typed class instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqStage()
        End Function
        
        ''' <summary>
        ''' Binds the cached column fields to columns that already exist, found by name; a name that
        ''' is not present leaves the field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcStageID = Columns(FieldNameStageID)
            Me.m_dcStageDescription = Columns(FieldNameStageDescription)
            Me.m_dcStageIsActive = Columns(FieldNameStageIsActive)
        End Sub
        
        ''' <summary>
        ''' Creates the three columns; the order they are added in becomes the ItemArray order used
        ''' by AddqStageRow.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcStageID = New DataColumn(FieldNameStageID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcStageID.AllowDBNull = False
            Columns.Add(Me.m_dcStageID)
            Me.m_dcStageDescription = New DataColumn(FieldNameStageDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcStageDescription.AllowDBNull = False
            Columns.Add(Me.m_dcStageDescription)
            Me.m_dcStageIsActive = New DataColumn(FieldNameStageIsActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcStageIsActive.AllowDBNull = False
            Columns.Add(Me.m_dcStageIsActive)
        End Sub
        ''' <summary>
        ''' The returned row is detached until it is passed to AddqStageRow.
        ''' </summary>
        Public Function NewqStageRow() As clsDrqStage
            Return CType(Me.NewRow, clsDrqStage)
        End Function
        ''' <summary>
        ''' The base NewRow calls this, which is why the casts to clsDrqStage in NewqStageRow and
        ''' the event overrides hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqStage(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqStage)
        End Function
        
        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when a handler is attached,
        ''' because the backing field is Nothing otherwise.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.qStageRowChangedEvent) Is Nothing) Then
                RaiseEvent qStageRowChanged(Me, New clsDtqStageRowChangeEventArgs(CType(e.Row, clsDrqStage), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.qStageRowChangingEvent) Is Nothing) Then
                RaiseEvent qStageRowChanging(Me, New clsDtqStageRowChangeEventArgs(CType(e.Row, clsDrqStage), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.qStageRowDeletedEvent) Is Nothing) Then
                RaiseEvent qStageRowDeleted(Me, New clsDtqStageRowChangeEventArgs(CType(e.Row, clsDrqStage), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.qStageRowDeletingEvent) Is Nothing) Then
                RaiseEvent qStageRowDeleting(Me, New clsDtqStageRowChangeEventArgs(CType(e.Row, clsDrqStage), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from the collection at once, unlike DataRow.Delete, which only marks it
        ''' as deleted.
        ''' </summary>
        Public Sub RemoveqStageRow(ByVal row As clsDrqStage)
            Rows.Remove(row)
        End Sub
        
        Public Delegate Sub qStageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqStageRowChangeEventArgs)

        
    End Class
    
    '''<summary>
    '''Represents strongly typed DataRow class.
    '''</summary>
    Friend Class clsDrqStage
        Inherits DataRow
        
        ''' <summary>
        ''' The owning table, cached so each property can reach its column objects.
        ''' </summary>
        Private m_dtqStage As clsDtqStage
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so Me.Table is the typed
            ' table here.
            Me.m_dtqStage = CType(Me.Table, clsDtqStage)
        End Sub
        Public Property StageID() As Long
            Get
                ' The stored value is converted with CType; a new row should get all three values
                ' before they are read.
                Return CType(Me(Me.m_dtqStage.StageIDColumn), Long)
            End Get
            Set
                Me(Me.m_dtqStage.StageIDColumn) = Value
            End Set
        End Property
        Public Property StageDescription() As String
            Get
                Return CType(Me(Me.m_dtqStage.StageDescriptionColumn), String)
            End Get
            Set
                Me(Me.m_dtqStage.StageDescriptionColumn) = Value
            End Set
        End Property
        Public Property StageIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtqStage.StageIsActiveColumn), Boolean)
            End Get
            Set
                Me(Me.m_dtqStage.StageIsActiveColumn) = Value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtqStageRowChangeEventArgs
        Inherits System.EventArgs
        
        Private eventRow As clsDrqStage
        
        Private eventAction As DataRowAction
        
        ''' <summary>
        ''' Captures the row and action from the base event arguments so handlers get the typed row
        ''' directly.
        ''' </summary>
        Public Sub New(ByVal row As clsDrqStage, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrqStage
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
End Class
