' Filters an in-memory qReferral table by SqlParameter values, builds those parameters, and
' defines the typed table, row and row-event types that hold qReferral data. Each Param function
' yields a parameter whose name, minus the leading @, is meant to name a column of clsDtqReferral.
' The same parameter objects can therefore feed a SQL command or LookupDataTableFromTable, which
' turns them into a DataTable.Select filter and copies the matches into a new table.
' clsDtqReferral creates or rebinds its three column fields. clsDrqReferral reads those fields
' through its owning table, so the columns must be bound before any row property is used.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqReferral

  ''' <summary>
  ''' Returns a new table holding copies of the rows of dtTable that match every parameter, and
  ''' leaves dtTable unchanged. Each parameter becomes one equality term, and the terms are joined
  ''' with AND: ParamReferralID(42) and ParamReferralIsActive(True) give ReferralID = 42 AND
  ''' ReferralIsActive = 'True'. With no parameters the filter is empty and Select returns every
  ''' row. A bad name, an unsupported value type or any other failure surfaces as an
  ''' ApplicationException wrapping the cause.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqReferral, ByVal ParamArray aspParams() As SqlParameter) As clsDtqReferral
    ' This function uses the conventions in the SqlParameter.ParameterName property to
    ' build a row filter for the table.
    Dim aryFilters As New Generic.List(Of String)
    Dim prmThatField As SqlParameter
    Dim drThoseRows() As clsDrqReferral
    Dim drThatRow As clsDrqReferral
    Dim dtTableToFill As clsDtqReferral

    Try
      dtTableToFill = New clsDtqReferral

      For Each prmThatField In aspParams

        ' Substring(1) below drops this first character to get the column name, so a name without
        ' @ would lose its first real letter.
        If Not prmThatField.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThatField.ParameterName)
        End If

        ' The string test must come before IsNumeric, which also accepts numeric text such as
        ' "123". Here the text is quoted and each single quote is doubled, so it's becomes
        ' 'it''s'.
        If TypeOf prmThatField.Value Is System.String Then
          aryFilters.Add(prmThatField.ParameterName.Substring(1) & " = '" & CStr(prmThatField.Value).Replace("'", "''") & "'")
        ElseIf TypeOf prmThatField.Value Is Boolean Then
          ' CStr of a Boolean gives True or False, which the filter compares against the Boolean
          ' column as a quoted literal.
          aryFilters.Add(prmThatField.ParameterName.Substring(1) & " = '" & CStr(CBool(prmThatField.Value)) & "'")
        ElseIf TypeOf prmThatField.Value Is Date Then
          ' Dates go between # delimiters and are formatted with the invariant culture, so the
          ' filter parser reads month and day the same way whatever the machine locale.
          aryFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmThatField.ParameterName.Substring(1) & " = #{0}#", prmThatField.Value))
        ElseIf IsNumeric(prmThatField.Value) Then
          ' Invariant formatting keeps the decimal separator a period, so 1.5 is not written as
          ' 1,5 under a comma-decimal locale.
          aryFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prmThatField.ParameterName.Substring(1) & " = {0}", prmThatField.Value))
        ElseIf TypeOf prmThatField.Value Is Guid Then
          ' A Guid is compared through its quoted string form.
          aryFilters.Add(prmThatField.ParameterName.Substring(1) & " = '" & prmThatField.Value.ToString & "'")
        Else
          ' Any other value type ends the build here. A Nothing value also lands in this branch,
          ' where the GetType call fails. The catch below wraps both cases.
          Throw New ApplicationException("Cannot select by data type '" & prmThatField.Value.GetType.ToString & "' on field [" & prmThatField.ParameterName.Substring(1) & "]")
        End If

      Next

      ' The filter is built only after every parameter has passed the checks above, so Select
      ' never runs on a partial filter.
      drThoseRows = dtTable.Select(String.Join(" AND ", aryFilters.ToArray))

      If drThoseRows IsNot Nothing Then
        For Each drThatRow In drThoseRows
          ' ImportRow copies values and row state into dtTableToFill, so edits to the returned
          ' rows do not touch dtTable.
          dtTableToFill.ImportRow(drThatRow)
        Next
      End If

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged rather than wrapped like every other exception below.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.LookupDataTableFromTable: Error filtering data in table ""qReferral"": " & ex.Message, ex)
    End Try

    Return dtTableToFill

  End Function

  ''' <summary>
  ''' For LookupDataTableFromTable to filter on this parameter, its name without the @ must match
  ''' the column name. BigInt matches the Long column.
  ''' </summary>
  Friend Shared Function ParamReferralID(ByVal lngReferralID As Long) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@ReferralID", .SqlDbType = SqlDbType.BigInt, .Value = lngReferralID}
  End Function

  ''' <summary>
  ''' The argument is passed unchanged, with no LIKE escaping. A Nothing argument is stored as the
  ''' value without error.
  ''' </summary>
  Friend Shared Function ParamReferralDescription(ByVal strReferralDescription As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@ReferralDescription", .SqlDbType = SqlDbType.VarChar, .Value = strReferralDescription}
  End Function

  Friend Shared Function LikeParamReferralDescription(ByVal strReferralDescription As String) As SqlParameter
    ' The value is wrapped in % so any description containing the text matches, and a literal [, %
    ' or _ is escaped as [[], [%] or [_] for LIKE: "50%" becomes "%50[%]%". The parameter name is the same as in
    ' ParamReferralDescription, so the query text alone decides between = and LIKE. A Nothing
    ' argument throws.
    Return New SqlParameter With {.ParameterName = "@ReferralDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strReferralDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
  End Function
  
  ''' <summary>
  ''' Bit matches the Boolean column. In a LookupDataTableFromTable filter this value becomes 'True'
  ''' or 'False'.
  ''' </summary>
  Friend Shared Function ParamReferralIsActive(ByVal blnReferralIsActive As Boolean) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@ReferralIsActive", .SqlDbType = SqlDbType.Bit, .Value = blnReferralIsActive}
  End Function

  ''' <summary>
  ''' Typed DataTable for qReferral rows, with three non-null columns and events that hand back
  ''' clsDrqReferral rows.
  ''' </summary>
  Friend Class clsDtqReferral
    Inherits TypedTableBase(Of clsDrqReferral)
    
    ''' <summary>
    ''' Column fields set by InitClass or InitVars. The row properties and column accessors read
    ''' them, so they must refer to the columns actually in Columns.
    ''' </summary>
    Private m_dcReferralID As DataColumn
    Private m_dcReferralDescription As DataColumn
    Private m_dcReferralIsActive As DataColumn
    
    ''' <summary>
    ''' The columns are built between BeginInit and EndInit, so the table stays in initialization
    ''' while they are added.
    ''' </summary>
    Public Sub New()
      MyBase.New
      Me.TableName = "qReferral"
      Me.BeginInit
      Me.InitClass
      Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Copies only table-level settings, not columns or rows, from a table read out of schema XML.
    ''' The dataset loaders then add the columns with Merge and call InitVars. table must belong to
    ''' a DataSet, because each setting is compared with that DataSet's and copied only where it
    ''' differs.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New
      Me.TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Me.Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub
    
    ''' <summary>
    ''' The base constructor restores columns and rows from the serialized data. InitVars then binds
    ''' the column fields to them by name.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars
    End Sub
    
    Public ReadOnly Property ReferralIDColumn() As DataColumn
      Get
        Return Me.m_dcReferralID
      End Get
    End Property
    
    Public ReadOnly Property ReferralDescriptionColumn() As DataColumn
      Get
        Return Me.m_dcReferralDescription
      End Get
    End Property
    
    Public ReadOnly Property ReferralIsActiveColumn() As DataColumn
      Get
        Return Me.m_dcReferralIsActive
      End Get
    End Property
    
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property
    
    ''' <summary>
    ''' The cast holds because NewRowFromBuilder makes each row this table creates a clsDrqReferral.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrqReferral
      Get
        Return CType(Me.Rows(index),clsDrqReferral)
      End Get
    End Property
    
    ''' <summary>
    ''' The overrides of OnRowChanging, OnRowChanged, OnRowDeleting and OnRowDeleted raise these
    ''' events after the base handlers run.
    ''' </summary>
    Public Event qReferralRowChanging As qReferralRowChangeEventHandler
    
    Public Event qReferralRowChanged As qReferralRowChangeEventHandler
    
    Public Event qReferralRowDeleting As qReferralRowChangeEventHandler
    
    Public Event qReferralRowDeleted As qReferralRowChangeEventHandler
    
    Public Overloads Sub AddqReferralRow(ByVal row As clsDrqReferral)
      Me.Rows.Add(row)
    End Sub
    
    Public Overloads Function AddqReferralRow( _
                ByVal ReferralID As Long,  _
                ByVal ReferralDescription As String,  _
                ByVal ReferralIsActive As Boolean) As clsDrqReferral
      Dim row As clsDrqReferral = CType(Me.NewRow,clsDrqReferral)
      ' Values are positional, in the order InitClass adds the columns: ID, description, active
      ' flag.
      row.ItemArray = New Object() {ReferralID, ReferralDescription, ReferralIsActive}
      Me.Rows.Add(row)
      Return row
    End Function
    
    Public Overrides Function Clone() As DataTable
      ' The base clone builds its copy through CreateInstance and gives it its own columns.
      ' InitVars then rebinds the fields to those columns by name.
      Dim cln As clsDtqReferral = CType(MyBase.Clone,clsDtqReferral)
      cln.InitVars
      Return cln
    End Function
    
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtqReferral()
    End Function
    
    Friend Sub InitVars()
      ' Columns(name) gives Nothing for a missing column. This lookup runs after deserialization,
      ' cloning and loads that bring columns in from outside.
      Me.m_dcReferralID = MyBase.Columns(clsDbqReferral.FieldNameReferralID)
      Me.m_dcReferralDescription = MyBase.Columns(clsDbqReferral.FieldNameReferralDescription)
      Me.m_dcReferralIsActive = MyBase.Columns(clsDbqReferral.FieldNameReferralIsActive)
    End Sub
    
    Private Sub InitClass()
      Me.m_dcReferralID = New DataColumn(clsDbqReferral.FieldNameReferralID, GetType(Long), Nothing, MappingType.Element)
      ' Each column forbids DBNull, so adding a row with DBNull in any of the three raises an
      ' error.
      Me.m_dcReferralID.AllowDBNull = false
      MyBase.Columns.Add(Me.m_dcReferralID)
      Me.m_dcReferralDescription = New DataColumn(clsDbqReferral.FieldNameReferralDescription, GetType(String), Nothing, MappingType.Element)
      Me.m_dcReferralDescription.AllowDBNull = false
      MyBase.Columns.Add(Me.m_dcReferralDescription)
      Me.m_dcReferralIsActive = New DataColumn(clsDbqReferral.FieldNameReferralIsActive, GetType(Boolean), Nothing, MappingType.Element)
      Me.m_dcReferralIsActive.AllowDBNull = false
      MyBase.Columns.Add(Me.m_dcReferralIsActive)
    End Sub
    
    Public Function NewqReferralRow() As clsDrqReferral
      Return CType(Me.NewRow,clsDrqReferral)
    End Function
    
    ''' <summary>
    ''' This override and GetRowType make NewRow, ImportRow and loads create clsDrqReferral rows,
    ''' which the casts in this class rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsDrqReferral(builder)
    End Function
    
    Protected Overrides Function GetRowType() As Type
      Return GetType(clsDrqReferral)
    End Function
    
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' qReferralRowChangedEvent is the backing delegate VB generates for the event. The check
      ' skips building the event args when no handler is attached.
      If (Not (Me.qReferralRowChangedEvent) Is Nothing) Then
        RaiseEvent qReferralRowChanged(Me, New clsDtqReferralRowChangeEventArgs(CType(e.Row,clsDrqReferral), e.Action))
      End If
    End Sub
    
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.qReferralRowChangingEvent) Is Nothing) Then
        RaiseEvent qReferralRowChanging(Me, New clsDtqReferralRowChangeEventArgs(CType(e.Row,clsDrqReferral), e.Action))
      End If
    End Sub
    
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.qReferralRowDeletedEvent) Is Nothing) Then
        RaiseEvent qReferralRowDeleted(Me, New clsDtqReferralRowChangeEventArgs(CType(e.Row,clsDrqReferral), e.Action))
      End If
    End Sub
    
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.qReferralRowDeletingEvent) Is Nothing) Then
        RaiseEvent qReferralRowDeleting(Me, New clsDtqReferralRowChangeEventArgs(CType(e.Row,clsDrqReferral), e.Action))
      End If
    End Sub
    
    Public Sub RemoveqReferralRow(ByVal row As clsDrqReferral)
      ' Rows.Remove drops the row from the collection outright instead of marking it Deleted.
      Me.Rows.Remove(row)
    End Sub
    
    Public Delegate Sub qReferralRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqReferralRowChangeEventArgs)
    
  End Class
  
  '''<summary>
  '''Represents strongly named DataRow class.
  '''</summary>
  Friend Class clsDrqReferral
    Inherits DataRow
    
    Private m_dtqReferral As clsDtqReferral
    
    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' The owning table is cached once, and every property below reads a column field from it, so
      ' the table's fields must already be bound.
      Me.m_dtqReferral = CType(Me.Table,clsDtqReferral)
    End Sub
    
    Public Property ReferralID() As Long
      Get
        Return CType(Me(Me.m_dtqReferral.ReferralIDColumn),Long)
      End Get
      Set
        Me(Me.m_dtqReferral.ReferralIDColumn) = value
      End Set
    End Property
    
    Public Property ReferralDescription() As String
      Get
        Return CType(Me(Me.m_dtqReferral.ReferralDescriptionColumn),String)
      End Get
      Set
        Me(Me.m_dtqReferral.ReferralDescriptionColumn) = value
      End Set
    End Property
    
    Public Property ReferralIsActive() As Boolean
      Get
        Return CType(Me(Me.m_dtqReferral.ReferralIsActiveColumn),Boolean)
      End Get
      Set
        Me(Me.m_dtqReferral.ReferralIsActiveColumn) = value
      End Set
    End Property
    
  End Class
  
  '''<summary>
  '''Row event argument class
  '''</summary>
  Friend Class clsDtqReferralRowChangeEventArgs
    Inherits EventArgs
    
    Private eventRow As clsDrqReferral
    
    Private eventAction As DataRowAction
    
    ''' <summary>
    ''' Carries the typed row and the action, so typed handlers get the row without casting.
    ''' </summary>
    Public Sub New(ByVal row As clsDrqReferral, ByVal action As DataRowAction)
      MyBase.New
      Me.eventRow = row
      Me.eventAction = action
    End Sub
    
    Public ReadOnly Property Row() As clsDrqReferral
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
