Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbqWarranty

	#Region "LookupDataTableFromTable"

	''' <summary>
	''' Extracts a typed <see cref="clsDtqWarranty" /> from a generic
	''' <see cref="clsDtqWarranty" /> using the strongly-typed filtering
	''' mechanism of <see cref="clsDbqWarranty" /> but returns it as a
	''' <see cref="clsDtqWarranty" /> which means it can be operated
	''' upon without using a database.
	''' </summary>
	''' <param name="dtTable">The <see cref="clsDtqWarranty" /> to
	''' filter</param>
	''' <param name="aspParams">The parameters to use to filter it</param>
	''' <returns>A filtered <see cref="clsDtqWarranty" /> which can be
	''' operated upon</returns>
	''' <remarks>
	''' <para>
	''' We build a construct here, for all passed parameters like:
	''' fieldname = 'value', fieldname = value, ... and pass those as
	''' a row-selection filter to the table selection.  What we get back 
	''' are only those rows we want to be in the destination table...
	''' </para>
	''' </remarks>
	Friend Shared Function LookupDataTableFromTable( _
		ByVal dtTable As clsDtqWarranty, _
		ParamArray aspParams() As SqlClient.SqlParameter) _
		As clsDtqWarranty

		Dim aparFound As clsDrqWarranty()
		Dim rowOne As clsDrqWarranty
		Dim params As New System.Collections.Generic.List(Of String)
		Dim dtqWarranty As clsDtqWarranty
		
		' With no parameters the filter is an empty string, and Select then returns every row, so
		' the result is a full copy.
		Try

			dtqWarranty = New clsDtqWarranty

			' Create the filter from the parameters.  It should look like:
			'		FieldA = 'value' AND FieldB = ...
			' String values will be quoted and single-quoted-escaped, date values
			' and numeric values will be embedded in invariant format.

			For Each rowParam In aspParams
				' Substring(1) below strips this first character to get the column name. For
				' example, "@WarrantyID" with value 5 gives WarrantyID = 5.
				If Not rowParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						rowParam.ParameterName)
				End If

				' Based on the different data types, create a SQL equality
				' expression that can be used to select the rows we want from
				' the data set...

				If TypeOf rowParam.Value Is String Then
					' This test must come before IsNumeric, which also accepts text such as "12"
					' and would embed it unquoted. Single quotes are doubled, so Dealer's becomes
					' 'Dealer''s'.
					params.Add( _
						rowParam.ParameterName.Substring(1) & " = '" & _
						CStr(rowParam.Value).Replace("'", "''") & "'")

				ElseIf TypeOf rowParam.Value Is Boolean Then
					' Booleans are embedded as quoted True or False.
					params.Add( _
						rowParam.ParameterName.Substring(1) & " = '" & _
						CBool(rowParam.Value) & "'")

				ElseIf TypeOf rowParam.Value Is DateTime Then
					' Invariant formatting keeps the #...# date literal in one fixed form,
					' whatever the current culture.
					params.Add(String.Format( _
						System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
						rowParam.ParameterName.Substring(1) & " = #{0}#", _
						rowParam.Value))

				ElseIf IsNumeric(rowParam.Value) Then
					' Invariant formatting always uses '.' as the decimal separator, giving 2.5
					' rather than 2,5.
					params.Add(String.Format( _
						System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
						rowParam.ParameterName.Substring(1) & " = {0}", _
						rowParam.Value))

				ElseIf TypeOf rowParam.Value Is Guid Then
					params.Add( _
						rowParam.ParameterName.Substring(1) & " = '" & _
						rowParam.Value.ToString & "'")

				Else
					' A type that cannot become a filter term fails the whole lookup instead of
					' silently dropping that condition.
					Throw New ApplicationException( _
						"Cannot select by data type '" & _
						rowParam.Value.GetType.ToString & "' on field [" & _
						rowParam.ParameterName.Substring(1) & "]")

				End If

			Next rowParam

			' Search the source data table for the rows we're interested in
			aparFound = CType( _
				dtTable.Select(String.Join(" AND ", params.ToArray)), _
				clsDrqWarranty())

			' Copy the matched rows into the return data table
			If Not (aparFound Is Nothing) Then
				' Casting Select's result works because GetRowType makes Select build a
				' clsDrqWarranty array. ImportRow copies values and row state and leaves the
				' source table as it was.
				For Each rowOne In aparFound
					dtqWarranty.ImportRow(rowOne)
				Next rowOne
			End If

		Catch exThis As Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not wrapped in an ApplicationException.
			Throw

		Catch exThis As Exception
			' Every other failure, including the ApplicationExceptions above and filter errors
			' from Select, surfaces as one ApplicationException with the original as its inner
			' exception.
			Throw New ApplicationException( _
				"clsDbqWarranty.LookupDataTableFromTable: Error " & _
				"filtering data in table ""qWarranty"": " & exThis.Message, _
				exThis)

		End Try

		' The result is a new table in no DataSet. When nothing matches, it has the columns but no
		' rows.
		Return dtqWarranty

	End Function

	#End Region

	#Region "Parameter Construction"

	''' <summary>
	''' Create a parameter for querying field [qWarranty].[WarrantyID]
	''' </summary>
	''' <param name="lngWarrantyID">Value to assign to the parameter</param>
	Friend Overloads Shared Function ParamWarrantyID(ByVal lngWarrantyID As Long) As System.Data.SqlClient.SqlParameter
		Dim paramNew As System.Data.SqlClient.SqlParameter

		paramNew = New System.Data.SqlClient.SqlParameter
		paramNew.ParameterName = "@WarrantyID"
		' BigInt matches the Long WarrantyID column.
		paramNew.SqlDbType = System.Data.SqlDbType.BigInt
		paramNew.Value = lngWarrantyID

		ParamWarrantyID = paramNew
	End Function
	''' <summary>
	''' Create a parameter for querying field [qWarranty].[WarrantyDescription]
	''' </summary>
	''' <param name="strWarrantyDescription">Value to assign to the parameter</param>
	Friend Overloads Shared Function ParamWarrantyDescription(ByVal strWarrantyDescription As String) As System.Data.SqlClient.SqlParameter
		Dim paramNew As System.Data.SqlClient.SqlParameter

		paramNew = New System.Data.SqlClient.SqlParameter
		paramNew.ParameterName = "@WarrantyDescription"
		paramNew.SqlDbType = System.Data.SqlDbType.VarChar
		paramNew.Value = strWarrantyDescription

		ParamWarrantyDescription = paramNew
	End Function

	''' <summary>
	''' Create a 'LIKE' parameter for querying field [qWarranty].[WarrantyDescription]
	''' </summary>
	''' <param name="strWarrantyDescription">Text to search for.  Any % in the value is escaped
	''' and the value is wrapped in % signs, so it matches anywhere in the field.</param>
	Friend Shared Function LikeParamWarrantyDescription(ByVal strWarrantyDescription As String) As System.Data.SqlClient.SqlParameter
		Dim paramNew As System.Data.SqlClient.SqlParameter

		paramNew = New System.Data.SqlClient.SqlParameter
		' This uses the same name as ParamWarrantyDescription, so the two cannot appear in one
		' parameter list.
		paramNew.ParameterName = "@WarrantyDescription"
		paramNew.SqlDbType = System.Data.SqlDbType.VarChar

		' The value must not be Nothing, since Replace is called on it. For example, 50% becomes
		' %50[%]%. Passed to LookupDataTableFromTable, this value is compared with = and only
		' matches text containing those literal characters.
		paramNew.Value = "%" & strWarrantyDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

		LikeParamWarrantyDescription = paramNew
	End Function

	''' <summary>
	''' Create a parameter for querying field [qWarranty].[WarrantyIsActive]
	''' </summary>
	''' <param name="blnWarrantyIsActive">Value to assign to the parameter</param>
	Friend Overloads Shared Function ParamWarrantyIsActive(ByVal blnWarrantyIsActive As Boolean) As System.Data.SqlClient.SqlParameter
		Dim paramNew As System.Data.SqlClient.SqlParameter

		paramNew = New System.Data.SqlClient.SqlParameter
		paramNew.ParameterName = "@WarrantyIsActive"
		' Bit matches the Boolean WarrantyIsActive column.
		paramNew.SqlDbType = System.Data.SqlDbType.Bit
		paramNew.Value = blnWarrantyIsActive

		ParamWarrantyIsActive = paramNew
	End Function

	#End Region

	''' <summary>
	''' Typed table with three columns that reject DBNull: WarrantyID (Long), WarrantyDescription
	''' (String) and WarrantyIsActive (Boolean).
	''' </summary>
	Friend Class clsDtqWarranty
		Inherits Global.System.Data.TypedTableBase(Of clsDrqWarranty)
		
		Private m_dcWarrantyID as Global.System.Data.DataColumn
		
		Private m_dcWarrantyDescription as Global.System.Data.DataColumn
		
		Private m_dcWarrantyIsActive as Global.System.Data.DataColumn
		
		Public Sub New()
			MyBase.New
			' The data set looks this table up by the name "qWarranty", so the two must agree.
			Me.TableName = "qWarranty"
			Me.BeginInit
			Me.InitClass
			Me.EndInit
		End Sub
		
		''' <summary>
		''' Settings are copied but no columns are added. Columns arrive when the data set merges
		''' the source, and InitVars binds them afterwards. The source must belong to a DataSet,
		''' because its settings are compared with that set's.
		''' </summary>
		Friend Sub New(ByVal table As Global.System.Data.DataTable)
			MyBase.New
			Me.TableName = table.TableName
			' Case sensitivity, locale and namespace are set only where they differ from the data
			' set's, so otherwise they follow the containing set.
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
		
		Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			' The columns come back with the serialized data, so only the fields need binding.
			Me.InitVars
		End Sub
		
		Public ReadOnly Property WarrantyIDColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcWarrantyID
			End Get
		End Property
		
		Public ReadOnly Property WarrantyDescriptionColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcWarrantyDescription
			End Get
		End Property
		
		Public ReadOnly Property WarrantyIsActiveColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcWarrantyIsActive
			End Get
		End Property
		
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrqWarranty
			Get
				Return CType(Me.Rows(index),clsDrqWarranty)
			End Get
		End Property
		
		Public Event qWarrantyRowChanging As qWarrantyRowChangeEventHandler
		
		Public Event qWarrantyRowChanged As qWarrantyRowChangeEventHandler
		
		Public Event qWarrantyRowDeleting As qWarrantyRowChangeEventHandler
		
		Public Event qWarrantyRowDeleted As qWarrantyRowChangeEventHandler
		
		Public Overloads Sub AddqWarrantyRow(ByVal row As clsDrqWarranty)
			Me.Rows.Add(row)
		End Sub
		
		Public Overloads Function AddqWarrantyRow(ByVal WarrantyID As Long, ByVal WarrantyDescription As String, ByVal WarrantyIsActive As Boolean) As clsDrqWarranty
			Dim rowqWarrantyRow As clsDrqWarranty = CType(Me.NewRow,clsDrqWarranty)
			' The values must follow column order: ID, description, then active flag.
			Dim columnValuesArray() As Object = New Object() {WarrantyID, WarrantyDescription, WarrantyIsActive}
			rowqWarrantyRow.ItemArray = columnValuesArray
			Me.Rows.Add(rowqWarrantyRow)
			Return rowqWarrantyRow
		End Function
		
		Public Overrides Function Clone() As Global.System.Data.DataTable
			Dim cln As clsDtqWarranty = CType(MyBase.Clone,clsDtqWarranty)
			' The clone's fields are rebound to the clone's own columns.
			cln.InitVars
			Return cln
		End Function
		
		Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
			Return New clsDtqWarranty()
		End Function
		
		Friend Sub InitVars()
			' Columns are found by name. A missing column leaves its field Nothing, and the row
			' property that uses it then fails.
			Me.m_dcWarrantyID = MyBase.Columns(FieldNameWarrantyID)
			Me.m_dcWarrantyDescription = MyBase.Columns(FieldNameWarrantyDescription)
			Me.m_dcWarrantyIsActive = MyBase.Columns(FieldNameWarrantyIsActive)
		End Sub
		
		Private Sub InitClass()
			Me.m_dcWarrantyID = New Global.System.Data.DataColumn(FieldNameWarrantyID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
			' No column accepts DBNull, so a row needs all three values before it can be added.
			Me.m_dcWarrantyID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcWarrantyID)
			Me.m_dcWarrantyDescription = New Global.System.Data.DataColumn(FieldNameWarrantyDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
			Me.m_dcWarrantyDescription.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcWarrantyDescription)
			Me.m_dcWarrantyIsActive = New Global.System.Data.DataColumn(FieldNameWarrantyIsActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
			Me.m_dcWarrantyIsActive.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcWarrantyIsActive)
		End Sub
		
		Public Function NewqWarrantyRow() As clsDrqWarranty
			Return CType(Me.NewRow,clsDrqWarranty)
		End Function
		
		Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
			Return New clsDrqWarranty(builder)
		End Function
		
		''' <summary>
		''' Select builds its result array with this type, which lets LookupDataTableFromTable cast
		''' the result to clsDrqWarranty().
		''' </summary>
		Protected Overrides Function GetRowType() As Global.System.Type
			Return GetType(clsDrqWarranty)
		End Function
		
		Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			' The base handling runs first, then the typed event with the same row and action.
			MyBase.OnRowChanged(e)
			RaiseEvent qWarrantyRowChanged(Me, New clsDtqWarrantyRowChangeEventArgs(CType(e.Row,clsDrqWarranty), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent qWarrantyRowChanging(Me, New clsDtqWarrantyRowChangeEventArgs(CType(e.Row,clsDrqWarranty), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent qWarrantyRowDeleted(Me, New clsDtqWarrantyRowChangeEventArgs(CType(e.Row,clsDrqWarranty), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent qWarrantyRowDeleting(Me, New clsDtqWarrantyRowChangeEventArgs(CType(e.Row,clsDrqWarranty), e.Action))
		End Sub
		
		Public Sub RemoveqWarrantyRow(ByVal row As clsDrqWarranty)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub qWarrantyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqWarrantyRowChangeEventArgs)
		
	End Class
	
	Friend Class clsDrqWarranty
		Inherits Global.System.Data.DataRow
		
		Private m_dtqWarranty as clsDtqWarranty
		
		Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
			MyBase.New(rb)
			' Rows are only built through clsDtqWarranty.NewRowFromBuilder, so this cast holds,
			' and the table reference is kept for the column lookups below.
			Me.m_dtqWarranty = CType(Me.Table,clsDtqWarranty)
		End Sub
		
		Public Property WarrantyID() As Long
			Get
				Return CType(Me(Me.m_dtqWarranty.WarrantyIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtqWarranty.WarrantyIDColumn) = value
			End Set
		End Property
		
		Public Property WarrantyDescription() As String
			Get
				Return CType(Me(Me.m_dtqWarranty.WarrantyDescriptionColumn),String)
			End Get
			Set
				Me(Me.m_dtqWarranty.WarrantyDescriptionColumn) = value
			End Set
		End Property
		
		Public Property WarrantyIsActive() As Boolean
			Get
				Return CType(Me(Me.m_dtqWarranty.WarrantyIsActiveColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtqWarranty.WarrantyIsActiveColumn) = value
			End Set
		End Property
		
	End Class
	
	Friend Class clsDtqWarrantyRowChangeEventArgs
		Inherits Global.System.EventArgs
		
		Private eventRow As clsDrqWarranty
		
		Private eventAction As Global.System.Data.DataRowAction
		
		Public Sub New(ByVal row As clsDrqWarranty, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDrqWarranty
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
