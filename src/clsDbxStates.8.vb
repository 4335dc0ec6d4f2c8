' Provides a strongly typed table of state rows, the row class that reads and writes them, and an
' event-argument class for reporting row changes. Each row-notification override on the table lets
' the base DataTable raise its own event first, then re-raises a typed event only when a handler
' is attached, passing the row cast to clsDrxStates along with the original action. Each row
' caches its owning table when built, so StateID and StateName can reach cells through that
' table's column objects.
Partial Friend NotInheritable Class clsDbxStates
    
    Partial Friend Class clsDtxStates
        Inherits Global.System.Data.TypedTableBase(Of clsDrxStates)
        
        ''' <summary>
        ''' Reports clsDrxStates to the base DataTable as the row type this table holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrxStates)
        End Function
        
        ''' <summary>
        ''' The base call runs the plain DataTable handlers before the typed event. The check on the
        ''' backing field skips building event args when no one is listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.xStatesRowChangedEvent) Is Nothing) Then
                RaiseEvent xStatesRowChanged(Me, New clsDtxStatesRowChangeEventArgs(CType(e.Row,clsDrxStates), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xStatesRowChangingEvent) Is Nothing) Then
                RaiseEvent xStatesRowChanging(Me, New clsDtxStatesRowChangeEventArgs(CType(e.Row,clsDrxStates), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' By now the row is marked Deleted, so a handler reading StateID or StateName from e.Row
        ''' throws unless it asks for the original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xStatesRowDeletedEvent) Is Nothing) Then
                RaiseEvent xStatesRowDeleted(Me, New clsDtxStatesRowChangeEventArgs(CType(e.Row,clsDrxStates), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xStatesRowDeletingEvent) Is Nothing) Then
                RaiseEvent xStatesRowDeleting(Me, New clsDtxStatesRowChangeEventArgs(CType(e.Row,clsDrxStates), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove detaches the row outright instead of marking it Deleted, so no pending
        ''' deletion is left for a later update.
        ''' </summary>
        Public Sub RemovexStatesRow(ByVal row As clsDrxStates)
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub xStatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxStatesRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrxStates
        Inherits Global.System.Data.DataRow
        
        Private m_dtxStates As clsDtxStates
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Throws InvalidCastException if the builder belongs to a table of any other type.
            Me.m_dtxStates = CType(Me.Table,clsDtxStates)
        End Sub
        
        Public Property StateID() As Long
            Get
                ' Reading a cell that holds DBNull, such as a new row whose StateID has not been
                ' set, throws InvalidCastException.
                Return CType(Me(Me.m_dtxStates.StateIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtxStates.StateIDColumn) = value
            End Set
        End Property
        
        Public Property StateName() As String
            Get
                ' CType of DBNull to String throws, so a null StateName fails here rather than
                ' returning Nothing.
                Return CType(Me(Me.m_dtxStates.StateNameColumn),String)
            End Get
            Set
                Me(Me.m_dtxStates.StateNameColumn) = value
            End Set
        End Property
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtxStatesRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        Private eventRow As clsDrxStates
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsDrxStates, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrxStates
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
