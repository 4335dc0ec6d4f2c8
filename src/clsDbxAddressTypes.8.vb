' Deletes rows from the xAddressTypes table and filters an in-memory copy of it. It also defines a
' typed DataTable, DataRow and event-argument class for the table's three columns. Callers build
' SqlParameter objects with the Param factory functions, and each parameter's name without its '@'
' is used as a column name. The same parameter list therefore drives both the SQL WHERE clause of
' Delete and the DataTable.Select filter of the two lookup methods. The typed table caches its
' three DataColumn objects, and each row reads and writes its values through the cached columns of
' its owning table. Every failure except a thread abort is rethrown as an ApplicationException
' whose message names the method.
Partial Friend NotInheritable Class clsDbxAddressTypes

  Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As System.Data.SqlClient.SqlParameter
      Dim lstWhere As New System.Collections.Generic.List(Of String)
      strSql = "DELETE FROM [xAddressTypes]"
      For Each spParam In aspParams
        ' This throw happens inside the Try block, so the caller sees it wrapped by the handler at
        ' the end of the method.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim removes '@' from both ends of the name, and the brackets let the column name pass
        ' as a quoted identifier.
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        ' The 30-second timeout is fixed here rather than taken from the caller.
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbxAddressTypes.Delete: Error deleting data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Returns the first row of dtTable that matches all parameters, or Nothing when no row matches;
  ''' if several rows match, the rest are ignored. No query is sent to the server, because the
  ''' parameters are turned into a DataTable filter expression. With no parameters the filter is
  ''' empty, so the table's first row is returned.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxAddressTypes, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxAddressTypes
    Dim lstFilter As New System.Collections.Generic.List(Of String)
    Try
      Dim spParam As System.Data.SqlClient.SqlParameter
      Dim adrRows() As clsDrxAddressTypes
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Each branch writes a literal in DataTable expression syntax. Strings have single quotes
        ' doubled, so a name of O'Neil becomes "AddressTypeName = 'O''Neil'". Boolean is tested
        ' before the general numeric case, so it is written as True or False.
        If TypeOf spParam.Value Is String Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is System.DateTime Then
          ' The invariant culture keeps the date text inside the # delimiters independent of the
          ' machine's regional settings.
          lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' The invariant culture writes a decimal point as '.', which the filter expression
          ' parser expects.
          lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' Any other type is rejected. A parameter whose Value is Nothing reaches this line and
          ' fails on GetType, and the handler below wraps that failure too.
          Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' The result can be cast to clsDrxAddressTypes() because the table reports that row type
      ' through GetRowType.
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrxAddressTypes())
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        Return Nothing
      End If
      Return adrRows(0)
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbxAddressTypes.LookupDataRowFromTable: Error filtering data in table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Uses the same filter building as LookupDataRowFromTable, but copies every matching row into a
  ''' new table. The source table is not changed. If no row matches, an empty table with the full
  ''' column set is returned rather than Nothing.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxAddressTypes, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxAddressTypes
    Dim lstFilter As New System.Collections.Generic.List(Of String)
    Dim spParam As System.Data.SqlClient.SqlParameter
    Dim adrRows() As clsDrxAddressTypes
    Dim drRow As clsDrxAddressTypes
    Dim dtResult As clsDtxAddressTypes
    Try
      ' The result table is created before filtering, so its columns exist even when no rows are
      ' imported.
      dtResult = New clsDtxAddressTypes()
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is System.DateTime Then
          lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrxAddressTypes())
      If adrRows IsNot Nothing Then
        For Each drRow In adrRows
          ' ImportRow copies the row's values and its row state into the new table, leaving the
          ' source row in place.
          dtResult.ImportRow(drRow)
        Next
      End If
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbxAddressTypes.LookupDataTableFromTable: Error filtering data in table ""xAddressTypes"": " & ex.Message, ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Each factory uses the column name with a leading '@', which is the naming Delete and the
  ''' lookup methods depend on.
  ''' </summary>
  Friend Shared Function ParamAddressTypeID(ByVal lngAddressTypeID As Long) As System.Data.SqlClient.SqlParameter
    Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@AddressTypeID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngAddressTypeID}
  End Function

  ''' <summary>
  ''' Passing Nothing gives a parameter with no Value, which the lookup methods reject.
  ''' </summary>
  Friend Shared Function ParamAddressTypeName(ByVal strAddressTypeName As String) As System.Data.SqlClient.SqlParameter
    Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@AddressTypeName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strAddressTypeName}
  End Function

  ''' <summary>
  ''' Delete and both lookup methods compare with '=', so they match this escaped, percent-wrapped
  ''' text literally.
  ''' </summary>
  Friend Shared Function LikeParamAddressTypeName(ByVal strAddressTypeName As String) As System.Data.SqlClient.SqlParameter
    ' This wraps the text in '%' for a contains match and escapes '[', '%' and '_' as "[[]", "[%]"
    ' and "[_]", so "50%" becomes "%50[%]%". A Nothing argument throws.
    Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@AddressTypeName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & strAddressTypeName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
  End Function

  Friend Shared Function ParamAddressTypeShow(ByVal blnAddressTypeShow As Boolean) As System.Data.SqlClient.SqlParameter
    Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@AddressTypeShow", .SqlDbType = System.Data.SqlDbType.Bit, .Value = blnAddressTypeShow}
  End Function

  '''<summary>
  '''Represents the strongly named DataTable class for xAddressTypes.
  '''</summary>
  Friend Class clsDtxAddressTypes
    Inherits System.Data.TypedTableBase(Of clsDrxAddressTypes)

    ''' <summary>
    ''' These fields are Nothing until InitClass or InitVars has run, and every typed row accessor
    ''' reads through them.
    ''' </summary>
    Private m_dcAddressTypeID As System.Data.DataColumn
    Private m_dcAddressTypeName As System.Data.DataColumn
    Private m_dcAddressTypeShow As System.Data.DataColumn

    ''' <summary>
    ''' BeginInit and EndInit surround the column setup done by InitClass.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.TableName = "xAddressTypes"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies only table-level settings and creates no columns, so the cached column fields stay
    ''' Nothing. The case-sensitivity, locale and namespace settings are copied only when they
    ''' differ from the DataSet's, so table must belong to a DataSet.
    ''' </summary>
    Friend Sub New(ByVal table As System.Data.DataTable)
      MyBase.New()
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
    ''' The columns come back from the serialized data, so InitVars is needed to point the cached
    ''' fields at them.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property AddressTypeIDColumn() As System.Data.DataColumn
      Get
        Return (Me.m_dcAddressTypeID)
      End Get
    End Property

    Public ReadOnly Property AddressTypeNameColumn() As System.Data.DataColumn
      Get
        Return (Me.m_dcAddressTypeName)
      End Get
    End Property

    Public ReadOnly Property AddressTypeShowColumn() As System.Data.DataColumn
      Get
        Return (Me.m_dcAddressTypeShow)
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' The index is zero-based, and an index outside the row range makes the row collection throw.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxAddressTypes
      Get
        Return CType(Me.Rows(index), clsDrxAddressTypes)
      End Get
    End Property

    ''' <summary>
    ''' Each of these four events is raised by an override below, after the base DataTable event has
    ''' run, and carries the row already cast to its typed form.
    ''' </summary>
    Public Event xAddressTypesRowChanging As xAddressTypesRowChangeEventHandler

    Public Event xAddressTypesRowChanged As xAddressTypesRowChangeEventHandler

    Public Event xAddressTypesRowDeleting As xAddressTypesRowChangeEventHandler

    Public Event xAddressTypesRowDeleted As xAddressTypesRowChangeEventHandler

    Public Overloads Sub AddxAddressTypesRow(ByVal row As clsDrxAddressTypes)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' The array order ID, Name, Show must match the column order set in InitClass. The row is
    ''' added at once, and because no key is defined, duplicate IDs are accepted.
    ''' </summary>
    Public Overloads Function AddxAddressTypesRow(ByVal AddressTypeID As Long, ByVal AddressTypeName As String, ByVal AddressTypeShow As Boolean) As clsDrxAddressTypes
      Dim rowxAddressTypesRow As clsDrxAddressTypes = CType(Me.NewRow, clsDrxAddressTypes)
      Dim columnValuesArray() As Object = New Object() {AddressTypeID, AddressTypeName, AddressTypeShow}
      rowxAddressTypesRow.ItemArray = columnValuesArray
      Me.Rows.Add(rowxAddressTypesRow)
      Return rowxAddressTypesRow
    End Function

    ''' <summary>
    ''' Without InitVars, the clone's cached fields would not refer to the clone's own columns.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataTable
      Dim cln As clsDtxAddressTypes = CType(MyBase.Clone, clsDtxAddressTypes)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' The base DataTable calls this when it needs a fresh table of the same type, for example
    ''' during Clone.
    ''' </summary>
    Protected Overrides Function CreateInstance() As System.Data.DataTable
      Return New clsDtxAddressTypes()
    End Function

    ''' <summary>
    ''' Columns are looked up by name, and a name that is not found leaves the field Nothing.
    ''' </summary>
    Friend Sub InitVars()
      Me.m_dcAddressTypeID = Me.Columns(FieldNameAddressTypeID)
      Me.m_dcAddressTypeName = Me.Columns(FieldNameAddressTypeName)
      Me.m_dcAddressTypeShow = Me.Columns(FieldNameAddressTypeShow)
    End Sub

    ''' <summary>
    ''' Adds exactly three columns, Int64, String and Boolean, all with AllowDBNull set to False.
    ''' Setting any of them to DBNull therefore fails when the row is added or changed.
    ''' </summary>
    Private Sub InitClass()
      Me.m_dcAddressTypeID = New System.Data.DataColumn(FieldNameAddressTypeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
      Me.m_dcAddressTypeID.AllowDBNull = False
      Me.Columns.Add(Me.m_dcAddressTypeID)
      Me.m_dcAddressTypeName = New System.Data.DataColumn(FieldNameAddressTypeName, GetType(System.String), Nothing, System.Data.MappingType.Element)
      Me.m_dcAddressTypeName.AllowDBNull = False
      Me.Columns.Add(Me.m_dcAddressTypeName)
      Me.m_dcAddressTypeShow = New System.Data.DataColumn(FieldNameAddressTypeShow, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
      Me.m_dcAddressTypeShow.AllowDBNull = False
      Me.Columns.Add(Me.m_dcAddressTypeShow)
    End Sub

    Public Function NewxAddressTypesRow() As clsDrxAddressTypes
      Return CType(Me.NewRow, clsDrxAddressTypes)
    End Function

    ''' <summary>
    ''' Makes NewRow produce clsDrxAddressTypes instances, which the CType casts throughout this
    ''' file rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
      Return New clsDrxAddressTypes(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsDrxAddressTypes)
    End Function

    Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' The typed event is raised only when a handler is attached, which saves building the
      ' argument object otherwise.
      If (Not (Me.xAddressTypesRowChangedEvent) Is Nothing) Then
        RaiseEvent xAddressTypesRowChanged(Me, New clsDtxAddressTypesRowChangeEventArgs(CType(e.Row, clsDrxAddressTypes), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.xAddressTypesRowChangingEvent) Is Nothing) Then
        RaiseEvent xAddressTypesRowChanging(Me, New clsDtxAddressTypesRowChangeEventArgs(CType(e.Row, clsDrxAddressTypes), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.xAddressTypesRowDeletedEvent) Is Nothing) Then
        RaiseEvent xAddressTypesRowDeleted(Me, New clsDtxAddressTypesRowChangeEventArgs(CType(e.Row, clsDrxAddressTypes), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.xAddressTypesRowDeletingEvent) Is Nothing) Then
        RaiseEvent xAddressTypesRowDeleting(Me, New clsDtxAddressTypesRowChangeEventArgs(CType(e.Row, clsDrxAddressTypes), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Rows.Remove takes the row out of the table completely instead of marking it Deleted, so no
    ''' pending deletion is left to save.
    ''' </summary>
    Public Sub RemovexAddressTypesRow(ByVal row As clsDrxAddressTypes)
      Me.Rows.Remove(row)
    End Sub

    Public Delegate Sub xAddressTypesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxAddressTypesRowChangeEventArgs)

  End Class

  '''<summary>
  '''Represents strongly named DataRow class.
  '''</summary>
  Friend Class clsDrxAddressTypes
    Inherits System.Data.DataRow

    ''' <summary>
    ''' The owning table is captured once, when the row is built, so the property accessors can
    ''' reach its cached columns.
    ''' </summary>
    Private m_dtxAddressTypes As clsDtxAddressTypes

    Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
      MyBase.New(rb)
      Me.m_dtxAddressTypes = CType(Me.Table, clsDtxAddressTypes)
    End Sub

    Public Property AddressTypeID() As Long
      Get
        ' Reading a row that has been deleted throws an exception instead of returning a value.
        Return CType(Me(Me.m_dtxAddressTypes.AddressTypeIDColumn), Long)
      End Get
      Set(ByVal value As Long)
        Me(Me.m_dtxAddressTypes.AddressTypeIDColumn) = value
      End Set
    End Property

    Public Property AddressTypeName() As String
      Get
        Return CType(Me(Me.m_dtxAddressTypes.AddressTypeNameColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtxAddressTypes.AddressTypeNameColumn) = value
      End Set
    End Property

    Public Property AddressTypeShow() As Boolean
      Get
        Return CType(Me(Me.m_dtxAddressTypes.AddressTypeShowColumn), Boolean)
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtxAddressTypes.AddressTypeShowColumn) = value
      End Set
    End Property

  End Class

  '''<summary>
  '''Row event argument class
  '''</summary>
  Friend Class clsDtxAddressTypesRowChangeEventArgs
    Inherits System.EventArgs

    Private eventRow As clsDrxAddressTypes
    Private eventAction As System.Data.DataRowAction

    ''' <summary>
    ''' The row and action are stored as given and exposed read-only to the handlers of the four
    ''' table events.
    ''' </summary>
    Public Sub New(ByVal row As clsDrxAddressTypes, ByVal action As System.Data.DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsDrxAddressTypes
      Get
        Return (Me.eventRow)
      End Get
    End Property

    Public ReadOnly Property Action() As System.Data.DataRowAction
      Get
        Return (Me.eventAction)
      End Get
    End Property

  End Class
End Class
