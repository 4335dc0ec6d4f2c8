' Wraps a DataTable of message-type rows so callers get typed rows, typed column accessors and
' typed change events. Each of the four row-event overrides lets the base DataTable raise its own
' event first, then re-raises it with the row cast to clsDrqMessageType. Each row keeps a
' reference to its owning table and reads or writes cells through that table's column objects.
Partial Friend NotInheritable Class clsDbqMessageType

  Partial Friend Class clsDtqMessageType
    Inherits Global.System.Data.TypedTableBase(Of clsDrqMessageType)

    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' Because the base call runs first, untyped RowChanged listeners hear of the change before
      ' typed ones; the cast assumes every row here is a clsDrqMessageType.
      RaiseEvent qMessageTypeRowChanged(Me, New clsDtqMessageTypeRowChangeEventArgs(CType(e.Row, clsDrqMessageType), e.Action))
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      RaiseEvent qMessageTypeRowChanging(Me, New clsDtqMessageTypeRowChangeEventArgs(CType(e.Row, clsDrqMessageType), e.Action))
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      RaiseEvent qMessageTypeRowDeleted(Me, New clsDtqMessageTypeRowChangeEventArgs(CType(e.Row, clsDrqMessageType), e.Action))
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      RaiseEvent qMessageTypeRowDeleting(Me, New clsDtqMessageTypeRowChangeEventArgs(CType(e.Row, clsDrqMessageType), e.Action))
    End Sub

    Public Sub RemoveqMessageTypeRow(ByVal row As clsDrqMessageType)
      ' Rows.Remove detaches the row outright instead of marking it Deleted.
      Me.Rows.Remove(row)
    End Sub

    Public Delegate Sub qMessageTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqMessageTypeRowChangeEventArgs)

  End Class

  Friend Class clsDrqMessageType
    Inherits DataRow

    Private m_dtqMessageType As clsDtqMessageType

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' This is cached once, and the cast throws if the builder belongs to a table of another
      ' type.
      m_dtqMessageType = CType(Me.Table, clsDtqMessageType)
    End Sub

    Public Property MessageTypeID() As Integer
      Get
        ' Unlike Name, this getter does not translate DBNull; CInt throws InvalidCastException for
        ' it.
        Return CInt(MyBase.Item(m_dtqMessageType.MessageTypeIDColumn))
      End Get
      Set(ByVal value As Integer)
        MyBase.Item(m_dtqMessageType.MessageTypeIDColumn) = value
      End Set
    End Property

    Public Property Name() As String
      Get
        Try
          ' CStr fails on DBNull; test IsNameNull first to avoid the StrongTypingException below.
          Return CStr(MyBase.Item(m_dtqMessageType.NameColumn))
        Catch ex As InvalidCastException
          Throw New StrongTypingException("The value for column 'Name' in table 'dtDataTable' is DBNull.", ex)
        End Try
      End Get
      Set(ByVal value As String)
        MyBase.Item(m_dtqMessageType.NameColumn) = value
      End Set
    End Property

    Public Function IsNameNull() As Boolean
      Return Me.IsNull(m_dtqMessageType.NameColumn)
    End Function

    Public Sub SetNameNull()
      ' Use this rather than the Name setter to clear the cell; IsNameNull then returns True.
      MyBase.Item(m_dtqMessageType.NameColumn) = Convert.DBNull
    End Sub

  End Class

  Friend Class clsDtqMessageTypeRowChangeEventArgs
    Inherits EventArgs

    Private eventRow As clsDrqMessageType
    Private eventAction As DataRowAction

    Public Sub New(ByVal row As clsDrqMessageType, ByVal action As DataRowAction)
      MyBase.New()
      eventRow = row
      eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsDrqMessageType
      Get
        Return eventRow
      End Get
    End Property

    Public ReadOnly Property Action() As DataRowAction
      Get
        Return eventAction
      End Get
    End Property

  End Class

End Class
