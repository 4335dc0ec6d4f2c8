' Supplies database deletes, in-memory lookups and parameter builders for the qLeadTime table,
' plus its strongly typed DataTable, DataRow and row-event classes. Callers create SqlParameters
' with the Param factories, and the text after the leading '@' in each name doubles as the column
' name. Delete turns that list into a parameterized WHERE clause run on the caller's connection
' and transaction. The two lookup functions instead render each value as a literal inside a
' DataTable.Select filter on a clsDtqLeadTime already in memory. The typed table builds its
' columns once and caches them in fields, and the typed rows and event arguments read those
' fields.
Imports System.Globalization

Partial Friend NotInheritable Class clsDbqLeadTime

	'''<summary>
	'''Deletes records from the datatable "qLeadTime".
	'''</summary>
	'''<param name="aspParams">The selection criteria for deleting records. All params are combined together by ANDs. If no param is specified than all records are deleted.</param>
	'''<remarks>Deletes do NOT work on in-memory tables, only tables in the database.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstrParamClauses As New List(Of String)
			Dim strDelete As String = "DELETE FROM [qLeadTime]"
			' Each name must begin with '@'; Trim strips it from both ends to get the column, so
			' "@LeadTimeID" becomes "[LeadTimeID] = @LeadTimeID" and the value itself stays a
			' bound parameter.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrParamClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' With no parameters no WHERE is added and every row is deleted; two parameters give
			' "DELETE FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID AND [LeadTimeIsActive] =
			' @LeadTimeIsActive".
			If lstrParamClauses.Count > 0 Then strDelete &= " WHERE " & Join(lstrParamClauses.ToArray, " AND ")
			' The command runs inside the caller's connection and transaction, so the caller must
			' have the connection open and decides whether the delete is committed.
			Using cmdDelete As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged; any other failure is wrapped with the method
			' name and the original kept as the inner exception.
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqLeadTime.Delete: Error deleting data from table ""qLeadTime"": " & exp.Message, exp)
		End Try
	End Sub

	'''<summary>
	'''Get the first matching datarow from a datatable in memory.
	'''</summary>
	'''<param name="dtTable">A datatable to perform the lookup on.</param>
	'''<remarks>This function does NOT perform a database query, just an in-memory query.</remarks>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqLeadTime, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqLeadTime
		Dim lstrWhereClauses As New List(Of String)

		Try
			' Values are written into the filter text as literals, one clause per parameter, and
			' the branch order matters: strings are tested before IsNumeric, so a string "12"
			' stays quoted as '12' rather than becoming the number 12.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					' Apostrophes are doubled inside the quotes, so O'Neil becomes
					' LeadTimeDescription = 'O''Neil'.
					lstrWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstrWhereClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # signs in invariant-culture format so the filter parser
					' reads them the same under any user locale.
					lstrWhereClauses.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant number format keeps '.' as the decimal separator, so 2.5 is
					' written "= 2.5" even where the local culture uses a comma.
					lstrWhereClauses.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					lstrWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Any other type, including DBNull, stops the lookup with an error instead of
					' building a filter.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' With no parameters the filter is empty and Select returns all rows. The cast to the
			' typed array relies on GetRowType below, which makes Select build its array as
			' clsDrqLeadTime.
			Dim adrSeek() As clsDrqLeadTime = DirectCast(dtTable.Select(String.Join(" AND ", lstrWhereClauses.ToArray)), clsDrqLeadTime())
			' No match returns Nothing rather than throwing; otherwise the first row in Select's
			' unsorted order is returned.
			If adrSeek Is Nothing OrElse adrSeek.Length = 0 Then Return Nothing
			Return adrSeek(0)
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqLeadTime.LookupDataRowFromTable: Error filtering data in table ""qLeadTime"": " & exp.Message, exp)
		End Try
	End Function

	'''<summary>
	'''Filter records in a datatable and return the result as a new datatable.
	'''</summary>
	'''<param name="dtTable">A datatable to perform the filter on.</param>
	'''<param name="aspParams">The selection criteria for filtering records. All params are combined together by ANDs. If no param is specified than all records are returned.</param>
	'''<remarks>This function does NOT perform a database query, just an in-memory query.</remarks>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqLeadTime, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime
		Dim lstrWhereClauses As New List(Of String)

		Try
			' The result goes into a fresh table with the same columns, so the source table is
			' left unchanged.
			Dim dtThis As New clsDtqLeadTime
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstrWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstrWhereClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					lstrWhereClauses.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstrWhereClauses.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					lstrWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Built from the same literal rules as LookupDataRowFromTable above, so the two
			' functions accept the same parameter types.
			Dim adrSeek() As clsDrqLeadTime = CType(dtTable.Select(String.Join(" AND ", lstrWhereClauses.ToArray)), clsDrqLeadTime())
			If adrSeek IsNot Nothing Then
				For Each drThis As clsDrqLeadTime In adrSeek
					' ImportRow copies each row's values and row state into dtThis; when nothing
					' matches, an empty table with the schema is returned.
					dtThis.ImportRow(drThis)
				Next
			End If
			Return dtThis
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqLeadTime.LookupDataTableFromTable: Error filtering data in table ""qLeadTime"": " & exp.Message, exp)
		End Try
	End Function

	'''<summary>
	'''Create a SqlParameter for the field LeadTimeID.
	'''</summary>
	'''<remarks>This routine only creates the parameter object; it does NOT perform any db query.</remarks>
	Friend Shared Function ParamLeadTimeID(ByVal lngLeadTimeID As Int64) As SqlClient.SqlParameter
		' BigInt matches the Int64 column that InitClass creates for LeadTimeID.
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@LeadTimeID", .SqlDbType = SqlDbType.BigInt, .Value = lngLeadTimeID}
	End Function

	'''<summary>
	'''Create a SqlParameter for the field LeadTimeDescription.
	'''</summary>
	'''<remarks>This routine only creates the parameter object; it does NOT perform any db query.</remarks>
	Friend Shared Function ParamLeadTimeDescription(ByVal strLeadTimeDescription As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@LeadTimeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strLeadTimeDescription}
	End Function

	'''<summary>
	'''Create a SqlParameter for the field LeadTimeDescription.
	'''The parameter object is initialized for use in a LIKE expression.
	'''</summary>
	'''<remarks>This routine only creates the parameter object; it does NOT perform any db query.</remarks>
	Friend Shared Function LikeParamLeadTimeDescription(ByVal strLeadTimeDescription As String) As SqlClient.SqlParameter
		' LIKE wildcards in the input are escaped and the value wrapped in '%', so "50%_off"
		' becomes "%50[%][_]off%". '[' is replaced first so the brackets added by the later
		' replacements are not escaped again.
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@LeadTimeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strLeadTimeDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	'''<summary>
	'''Create a SqlParameter for the field LeadTimeIsActive.
	'''</summary>
	'''<remarks>This routine only creates the parameter object; it does NOT perform any db query.</remarks>
	Friend Shared Function ParamLeadTimeIsActive(ByVal blnLeadTimeIsActive As Boolean) As SqlClient.SqlParameter
		' Bit carries the Boolean, matching the Boolean column of the typed table.
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@LeadTimeIsActive", .SqlDbType = SqlDbType.Bit, .Value = blnLeadTimeIsActive}
	End Function

	'''<summary>
	'''A strongly-typed DataTable. Represents the database table qLeadTime. Can be used in memory without a database connection.
	'''</summary>
	Friend Class clsDtqLeadTime
		Inherits TypedTableBase(Of clsDrqLeadTime)

		''' <summary>
		''' Column references cached for fast typed access; InitClass fills them for a new table,
		''' InitVars for a clone or a deserialized one.
		''' </summary>
		Private m_dcLeadTimeID As DataColumn
		Private m_dcLeadTimeDescription As DataColumn
		Private m_dcLeadTimeIsActive As DataColumn

		''' <summary>
		''' Raised from the row-change overrides below, each carrying the typed row and action.
		''' </summary>
		Public Event qLeadTimeRowChanging As qLeadTimeRowChangeEventHandler
		Public Event qLeadTimeRowChanged As qLeadTimeRowChangeEventHandler
		Public Event qLeadTimeRowDeleting As qLeadTimeRowChangeEventHandler
		Public Event qLeadTimeRowDeleted As qLeadTimeRowChangeEventHandler

		Public Sub New()
			TableName = "qLeadTime"
			' Column creation is wrapped in BeginInit/EndInit so the table is set up as one
			' initialization step.
			Call BeginInit()
			Call InitClass()
			Call EndInit()
		End Sub

		''' <summary>
		''' Copies table settings from another table, taking case sensitivity, locale and namespace
		''' only where they differ from its DataSet's; the source table must belong to a DataSet
		''' because those DataSet values are read. No columns are created here.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then CaseSensitive = table.CaseSensitive
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Locale = table.Locale
			If (table.Namespace <> table.DataSet.Namespace) Then [Namespace] = table.Namespace
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub

		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' The base constructor restores the columns from the serialized data, and InitVars
			' then points the cached fields at them by name.
			MyBase.New(info, context)
			Call InitVars()
		End Sub

		Public ReadOnly Property LeadTimeIDColumn() As DataColumn
			Get
				Return m_dcLeadTimeID
			End Get
		End Property

		Public ReadOnly Property LeadTimeDescriptionColumn() As DataColumn
			Get
				Return m_dcLeadTimeDescription
			End Get
		End Property

		Public ReadOnly Property LeadTimeIsActiveColumn() As DataColumn
			Get
				Return m_dcLeadTimeIsActive
			End Get
		End Property

		Public Overloads ReadOnly Property Count As Integer
			Get
				Return Rows.Count
			End Get
		End Property

		''' <summary>
		''' The DirectCast holds because every row in this table comes from NewRowFromBuilder, which
		''' builds clsDrqLeadTime.
		''' </summary>
		Public Overloads Default ReadOnly Property Item(ByVal index As Integer) As clsDrqLeadTime
			Get
				Return DirectCast(Rows(index), clsDrqLeadTime)
			End Get
		End Property

		Public Overloads Sub AddqLeadTimeRow(ByVal row As clsDrqLeadTime)
			Rows.Add(row)
		End Sub

		Public Overloads Function AddqLeadTimeRow(ByVal LeadTimeID As Long, ByVal LeadTimeDescription As String, ByVal LeadTimeIsActive As Boolean) As clsDrqLeadTime
			Dim dr As clsDrqLeadTime = DirectCast(NewRow(), clsDrqLeadTime)
			' Values must follow the column order InitClass sets up: ID, description, then the
			' active flag.
			Dim columnValuesArray() As Object = New Object() {LeadTimeID, LeadTimeDescription, LeadTimeIsActive}
			dr.ItemArray = columnValuesArray
			Rows.Add(dr)
			Return dr
		End Function

		Public Overrides Function Clone() As DataTable
			' InitVars re-reads the column fields from the clone's own Columns so they do not keep
			' pointing at this table's columns.
			Dim dt As clsDtqLeadTime = DirectCast(MyBase.Clone, clsDtqLeadTime)
			Call dt.InitVars()
			Return dt
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			' Base Clone and Copy call this to get a clsDtqLeadTime rather than a plain DataTable.
			Return New clsDtqLeadTime
		End Function

		Friend Sub InitVars()
			' Columns are looked up by name; a column that is absent leaves its field Nothing.
			m_dcLeadTimeID = Columns(FieldNameLeadTimeID)
			m_dcLeadTimeDescription = Columns(FieldNameLeadTimeDescription)
			m_dcLeadTimeIsActive = Columns(FieldNameLeadTimeIsActive)
		End Sub

		Private Sub InitClass()
			m_dcLeadTimeID = New DataColumn(FieldNameLeadTimeID, GetType(Int64), Nothing, MappingType.Element)
			' All three columns reject DBNull, so a row needs every value set before it can be
			' added.
			m_dcLeadTimeID.AllowDBNull = False
			Columns.Add(m_dcLeadTimeID)
			m_dcLeadTimeDescription = New DataColumn(FieldNameLeadTimeDescription, GetType(String), Nothing, MappingType.Element)
			m_dcLeadTimeDescription.AllowDBNull = False
			Columns.Add(m_dcLeadTimeDescription)
			m_dcLeadTimeIsActive = New DataColumn(FieldNameLeadTimeIsActive, GetType(Boolean), Nothing, MappingType.Element)
			m_dcLeadTimeIsActive.AllowDBNull = False
			Columns.Add(m_dcLeadTimeIsActive)
		End Sub

		Public Function NewqLeadTimeRow() As clsDrqLeadTime
			Return DirectCast(NewRow, clsDrqLeadTime)
		End Function

		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' NewRow calls this, so every row this table creates is a clsDrqLeadTime.
			Return New clsDrqLeadTime(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrqLeadTime)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The base handler runs first; the typed event is raised only when a handler is
			' attached, so no argument object is allocated otherwise.
			If (Not (qLeadTimeRowChangedEvent) Is Nothing) Then
				RaiseEvent qLeadTimeRowChanged(Me, New clsDtqLeadTimeRowChangeEventArgs(DirectCast(e.Row, clsDrqLeadTime), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (qLeadTimeRowChangingEvent) Is Nothing) Then
				RaiseEvent qLeadTimeRowChanging(Me, New clsDtqLeadTimeRowChangeEventArgs(DirectCast(e.Row, clsDrqLeadTime), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (qLeadTimeRowDeletedEvent) Is Nothing) Then
				RaiseEvent qLeadTimeRowDeleted(Me, New clsDtqLeadTimeRowChangeEventArgs(DirectCast(e.Row, clsDrqLeadTime), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (qLeadTimeRowDeletingEvent) Is Nothing) Then
				RaiseEvent qLeadTimeRowDeleting(Me, New clsDtqLeadTimeRowChangeEventArgs(DirectCast(e.Row, clsDrqLeadTime), e.Action))
			End If
		End Sub

		Public Sub RemoveqLeadTimeRow(ByVal row As clsDrqLeadTime)
			Rows.Remove(row)
		End Sub

		''' <summary>
		''' Handler shape shared by all four typed row events.
		''' </summary>
		Public Delegate Sub qLeadTimeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqLeadTimeRowChangeEventArgs)

	End Class

	'''<summary>
	'''Represents strongly-typed DataRow for table "qLeadTime".
	'''</summary>
	Friend Class clsDrqLeadTime
		Inherits DataRow

		''' <summary>
		''' Owning typed table, kept so the properties can index by its cached columns.
		''' </summary>
		Private m_dtqLeadTime As clsDtqLeadTime

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' Rows are built by a clsDtqLeadTime, so this cast gives the table whose column fields
			' the properties below use.
			m_dtqLeadTime = DirectCast(Me.Table, clsDtqLeadTime)
		End Sub

		Public Property LeadTimeID As Long
			Get
				' The column disallows DBNull, so a row taken from the table has a value to
				' convert here.
				Return CLng(Me(m_dtqLeadTime.LeadTimeIDColumn))
			End Get
			Set(ByVal value As Long)
				Me(m_dtqLeadTime.LeadTimeIDColumn) = value
			End Set
		End Property

		Public Property LeadTimeDescription As String
			Get
				Return CStr(Me(m_dtqLeadTime.LeadTimeDescriptionColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtqLeadTime.LeadTimeDescriptionColumn) = value
			End Set
		End Property

		Public Property LeadTimeIsActive As Boolean
			Get
				Return CBool(Me(m_dtqLeadTime.LeadTimeIsActiveColumn))
			End Get
			Set(ByVal value As Boolean)
				Me(m_dtqLeadTime.LeadTimeIsActiveColumn) = value
			End Set
		End Property

	End Class

	'''<summary>
	'''Row event argument class
	'''</summary>
	Friend Class clsDtqLeadTimeRowChangeEventArgs
		Inherits EventArgs

		''' <summary>
		''' Set once in the constructor and read-only afterwards.
		''' </summary>
		Private eventRow As clsDrqLeadTime
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsDrqLeadTime, ByVal action As DataRowAction)
			MyBase.New()
			eventRow = row
			eventAction = action
		End Sub

		Public ReadOnly Property Row As clsDrqLeadTime
			Get
				Return eventRow
			End Get
		End Property

		Public ReadOnly Property Action As DataRowAction
			Get
				Return eventAction
			End Get
		End Property

	End Class

End Class
