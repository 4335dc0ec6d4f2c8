' Data access for the qTradingNames table: deleting rows inside a caller's connection and
' transaction, filtering an in-memory typed table, building typed SqlParameters, and loading one
' company's trading names into a DataSet. Delete and the two Lookup functions treat each
' parameter's name, minus its leading "@", as the column to match, so the Param helpers must name
' parameters exactly after columns. The nested typed table, row and event-args classes hold the
' in-memory data that the Lookup functions filter and return. Failures are rethrown as
' ApplicationException with the method name and the original as InnerException. Most methods let
' ThreadAbortException pass through unwrapped.
Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbqTradingNames

	''' <summary>
	''' Deletes by primary key on the caller's open connection and transaction, so the delete
	''' commits or rolls back with the caller's other work; zero affected rows is not treated as an
	''' error because the ExecuteNonQuery count is discarded.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngTradingNameID As Long)
		Try

			Dim strSQL As String

			strSQL = "DELETE FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

			Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
				cmdCommand.ExecuteNonQuery()
			End Using

		Catch Ex As Threading.ThreadAbortException

			' Rethrown as is so a thread abort is not turned into an ApplicationException by the
			' general handler below.
			Throw

		Catch Ex As Exception

			' The original exception is kept as InnerException, so callers can still reach the
			' SqlException details.
			Throw New ApplicationException("clsDbqTradingNames.Delete: Error deleting data from table ""qTradingNames"": " & Ex.Message, Ex)

		End Try
	End Sub

	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try

			Dim strSQL As String
			Dim lstColumnNames As New List(Of String)

			strSQL = "DELETE FROM [qTradingNames]"

			For Each pParam As SqlClient.SqlParameter In aspParams

				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				Else
					' The column name comes from the parameter name and goes into the SQL text
					' itself, so only names of real columns may be passed; Trim strips "@" from
					' both ends before the name is bracketed.
					lstColumnNames.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If

			Next

			If lstColumnNames.Count > 0 Then
				strSQL &= " WHERE " & Join(lstColumnNames.ToArray, " AND ")
			End If

			Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)
				cmdCommand.ExecuteNonQuery()
			End Using

		Catch Ex As Threading.ThreadAbortException

			Throw

		Catch Ex As Exception

			Throw New ApplicationException("clsDbqTradingNames.Delete: Error deleting data from table ""qTradingNames"": " & Ex.Message, Ex)

		End Try

	End Sub

	''' <summary>
	''' Returns the first row of the in-memory table whose columns equal all parameter values, or
	''' Nothing if none match. Each parameter becomes a DataColumn expression term, and the terms
	''' are joined with AND for DataTable.Select.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqTradingNames, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqTradingNames

		Dim lstFilters As New List(Of String)
		Dim adrFilteredRows() As clsDrqTradingNames

		Try

			For Each pParam As SqlClient.SqlParameter In aspParams

				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)

				Else

					' String is tested before IsNumeric, so a numeric-looking string such as "123"
					' is still quoted. Embedded quotes are doubled: O'Brien becomes 'O''Brien'.
					If TypeOf pParam.Value Is String Then
						lstFilters.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")

					ElseIf TypeOf pParam.Value Is Boolean Then
						' Concatenating a Boolean produces True or False, which the expression
						' syntax accepts as literals.
						lstFilters.Add(pParam.ParameterName.Substring(1) & " = " & CBool(pParam.Value))

					ElseIf TypeOf pParam.Value Is Date Then
						' Dates go inside #...# delimiters and are formatted with the invariant
						' culture so the expression parser reads them the same way under any user
						' locale.
						lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0}#", pParam.Value))

					ElseIf IsNumeric(pParam.Value) Then
						' Invariant formatting keeps "." as the decimal separator; e.g. Long 42 on
						' @TradingNameID gives "TradingNameID = 42".
						lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))

					ElseIf TypeOf pParam.Value Is Guid Then
						lstFilters.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString & "'")

					Else
						' Any other value, including DBNull, ends here; the outer Catch then wraps
						' this message again.
						Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType.ToString & "' on field [" & pParam.ParameterName.Substring(1) & "]")

					End If
				End If

			Next

			' With no parameters the filter is an empty string, which DataTable.Select treats as
			' no filter, returning all rows. The cast works because the returned array's element
			' type comes from GetRowType.
			adrFilteredRows = DirectCast(dtTable.Select(String.Join(" AND ", lstFilters.ToArray)), clsDrqTradingNames())

			If adrFilteredRows Is Nothing OrElse adrFilteredRows.Length = 0 Then
				Return Nothing
			Else
				Return adrFilteredRows(0)
			End If

		Catch Ex As Threading.ThreadAbortException

			Throw

		Catch Ex As Exception

			Throw New ApplicationException("clsDbqTradingNames.LookupDataRowFromTable: Error filtering data in table ""qTradingNames"": " & Ex.Message, Ex)

		End Try

	End Function

	''' <summary>
	''' Same filter building as LookupDataRowFromTable, but all matching rows are copied into a new
	''' table. The result is empty rather than Nothing when nothing matches.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqTradingNames, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqTradingNames

		Dim lstFilters As New List(Of String)
		Dim dtFiltered As clsDtqTradingNames
		Dim adrFilteredRows() As clsDrqTradingNames

		Try

			' The parameterless constructor creates the four columns, which ImportRow needs in
			' order to receive the copied values.
			dtFiltered = New clsDtqTradingNames

			For Each pParam As SqlClient.SqlParameter In aspParams

				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)

				Else

					If TypeOf pParam.Value Is String Then
						lstFilters.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")

					ElseIf TypeOf pParam.Value Is Boolean Then
						lstFilters.Add(pParam.ParameterName.Substring(1) & " = " & CBool(pParam.Value))

					ElseIf TypeOf pParam.Value Is Date Then
						lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0}#", pParam.Value))

					ElseIf IsNumeric(pParam.Value) Then
						lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))

					ElseIf TypeOf pParam.Value Is Guid Then
						lstFilters.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString & "'")

					Else
						Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType.ToString & "' on field [" & pParam.ParameterName.Substring(1) & "]")

					End If
				End If

			Next

			adrFilteredRows = DirectCast(dtTable.Select(String.Join(" AND ", lstFilters.ToArray)), clsDrqTradingNames())

			If Not adrFilteredRows Is Nothing Then

				For Each r As clsDrqTradingNames In adrFilteredRows
					' ImportRow copies each row's values and row state into dtFiltered, leaving
					' the source table unchanged.
					dtFiltered.ImportRow(r)
				Next

			End If

			Return dtFiltered

		Catch Ex As Threading.ThreadAbortException

			Throw

		Catch Ex As Exception

			Throw New ApplicationException("clsDbqTradingNames.LookupDataTableFromTable: Error filtering data in table ""qTradingNames"": " & Ex.Message, Ex)

		End Try

	End Function

	''' <summary>
	''' The parameter name must equal the column name, because Delete and the Lookup functions
	''' derive the column from it.
	''' </summary>
	Friend Shared Function ParamTradingNameID(ByVal lngTradingNameID As Long) As SqlClient.SqlParameter
        Dim pOutput As New SqlClient.SqlParameter
        pOutput.ParameterName = "@TradingNameID"
        pOutput.SqlDbType = SqlDbType.BigInt
        pOutput.Value = lngTradingNameID
        Return pOutput
    End Function

	Friend Shared Function ParamTradingNameDescription(ByVal strTradingNameDescription As String) As SqlClient.SqlParameter
        Dim pOutput As New SqlClient.SqlParameter
        pOutput.ParameterName = "@TradingNameDescription"
        pOutput.SqlDbType = SqlDbType.VarChar
        pOutput.Value = strTradingNameDescription
        Return pOutput
    End Function

	''' <summary>
	''' Builds a "contains" pattern for LIKE: "[", "%" and "_" are bracketed so they match
	''' literally, and "[" is escaped first so the brackets added afterwards are not escaped again.
	''' Example: "50%_off" becomes "%50[%][_]off%". A Nothing argument throws at Replace.
	''' </summary>
	Friend Shared Function LikeParamTradingNameDescription(ByVal strTradingNameDescription As String) As SqlClient.SqlParameter
        Dim pOutput As New SqlClient.SqlParameter
        pOutput.ParameterName = "@TradingNameDescription"
        pOutput.SqlDbType = SqlDbType.VarChar
        pOutput.Value = "%" & strTradingNameDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return pOutput
    End Function

	Friend Shared Function ParamCompanyID(ByVal lngCompanyID As Long) As SqlClient.SqlParameter
        Dim pOutput As New SqlClient.SqlParameter
        pOutput.ParameterName = "@CompanyID"
        pOutput.SqlDbType = SqlDbType.BigInt
        pOutput.Value = lngCompanyID
        Return pOutput
    End Function

	Friend Shared Function ParamTradingNameCode(ByVal strTradingNameCode As String) As SqlClient.SqlParameter
        Dim pOutput As New SqlClient.SqlParameter
        pOutput.ParameterName = "@TradingNameCode"
        pOutput.SqlDbType = SqlDbType.VarChar
        pOutput.Value = strTradingNameCode
        Return pOutput
    End Function

	''' <summary>
	''' Same wildcard escaping and % wrapping as LikeParamTradingNameDescription, applied to the
	''' code column.
	''' </summary>
	Friend Shared Function LikeParamTradingNameCode(ByVal strTradingNameCode As String) As SqlClient.SqlParameter
        Dim pOutput As New SqlClient.SqlParameter
        pOutput.ParameterName = "@TradingNameCode"
        pOutput.SqlDbType = SqlDbType.VarChar
        pOutput.Value = "%" & strTradingNameCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return pOutput
    End Function

	''' <summary>
	''' Opens its own connection from g_strConnectionString rather than joining a transaction. It
	''' returns a DataSet whose table "qTradingNames" holds ID, code and description, sorted by
	''' description. A company with no trading names gives a table with zero rows.
	''' </summary>
	Friend Shared Function GetTradingNamesByCompanyID(ByVal lngCompanyID As Long) As DataSet

		Dim dsOutput As DataSet

		Try

			Dim strSQL As String

			strSQL = "SELECT [TradingNameID], [TradingNameCode], [TradingNameDescription] "
			strSQL &= " FROM [qTradingNames]"
			strSQL &= " WHERE [CompanyID]=@CompanyID"
			strSQL &= " ORDER BY [TradingNameDescription]"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' The SqlParameter type is inferred from the Long value, which maps to BigInt.
					cmdCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyID", lngCompanyID))
					cmdCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
						dsOutput = New DataSet()
						sdaAdapter.Fill(dsOutput, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetTradingNames: Error retrieving data from table ""qTradingNames"": " & Ex.Message, Ex)
		End Try

        Return dsOutput

	End Function

#Region " clsDtqTradingNames "

	''' <summary>
	''' Typed table whose four column objects are cached in fields for the row properties. A new
	''' table creates the columns in InitClass. Deserialized and cloned tables already have columns,
	''' so InitVars rebinds the fields to them by name.
	''' </summary>
	Friend Class clsDtqTradingNames
		Inherits TypedTableBase(Of clsDrqTradingNames)

		Private m_dcTradingNameID As DataColumn
		Private m_dcTradingNameDescription As DataColumn
		Private m_dcCompanyID As DataColumn
		Private m_dcTradingNameCode As DataColumn

		Public Sub New()
			MyBase.New()
			Me.TableName = "qTradingNames"
			' BeginInit/EndInit bracket the column setup so the table is treated as initializing
			' while InitClass adds columns.
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies table-level settings from another table, overriding case sensitivity, locale and
		''' namespace only where the source differs from its DataSet. The source must belong to a
		''' DataSet because table.DataSet is dereferenced. No columns are created here.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			' The base constructor restores the columns from serialized data, and InitVars then
			' points the cached fields at them.
			Me.InitVars()
		End Sub

		Public ReadOnly Property TradingNameIDColumn() As DataColumn
			Get
				Return Me.m_dcTradingNameID
			End Get
		End Property

		Public ReadOnly Property TradingNameDescriptionColumn() As DataColumn
			Get
				Return Me.m_dcTradingNameDescription
			End Get
		End Property

		Public ReadOnly Property CompanyIDColumn() As DataColumn
			Get
				Return Me.m_dcCompanyID
			End Get
		End Property

		Public ReadOnly Property TradingNameCodeColumn() As DataColumn
			Get
				Return Me.m_dcTradingNameCode
			End Get
		End Property

		Public Event qTradingNamesRowChanging As qTradingNamesRowChangeEventHandler

		Public Event qTradingNamesRowChanged As qTradingNamesRowChangeEventHandler

		Public Event qTradingNamesRowDeleting As qTradingNamesRowChangeEventHandler

		Public Event qTradingNamesRowDeleted As qTradingNamesRowChangeEventHandler

		Public Overloads Sub AddqTradingNamesRow(ByVal row As clsDrqTradingNames)
			Me.Rows.Add(row)
		End Sub

		Public Overloads Function AddqTradingNamesRow(ByVal TradingNameID As Long, ByVal TradingNameDescription As String, ByVal CompanyID As Long, ByVal TradingNameCode As String) As clsDrqTradingNames
			Dim rowqTradingNamesRow As clsDrqTradingNames = DirectCast(Me.NewRow, clsDrqTradingNames)
			' ItemArray is assigned by position, so this order must match the column order created
			' in InitClass: ID, description, company, code.
			Dim columnValuesArray() As Object = New Object() {TradingNameID, TradingNameDescription, CompanyID, TradingNameCode}
			rowqTradingNamesRow.ItemArray = columnValuesArray
			Me.Rows.Add(rowqTradingNamesRow)
			Return rowqTradingNamesRow
		End Function

		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtqTradingNames
			cln = DirectCast(MyBase.Clone, clsDtqTradingNames)
			' The base Clone copies the schema into a new instance from CreateInstance, which
			' leaves the cached fields unset until InitVars binds them to the clone's columns.
			cln.InitVars()
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			' Lets base-class operations such as Clone create an instance of this typed table
			' instead of a plain DataTable.
			Return New clsDtqTradingNames
		End Function

		Friend Sub InitVars()
			' Columns are looked up by name, so a table lacking one of these columns leaves that
			' field as Nothing.
			Me.m_dcTradingNameID = MyBase.Columns(FieldNameTradingNameID)
			Me.m_dcTradingNameDescription = MyBase.Columns(FieldNameTradingNameDescription)
			Me.m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
			Me.m_dcTradingNameCode = MyBase.Columns(FieldNameTradingNameCode)
		End Sub

		Private Sub InitClass()
			' All four columns reject DBNull, so a row missing any value fails when added to the
			' table.
			Me.m_dcTradingNameID = New DataColumn(FieldNameTradingNameID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcTradingNameID.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcTradingNameID)
			Me.m_dcTradingNameDescription = New DataColumn(FieldNameTradingNameDescription, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcTradingNameDescription.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcTradingNameDescription)
			Me.m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcCompanyID.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcCompanyID)
			Me.m_dcTradingNameCode = New DataColumn(FieldNameTradingNameCode, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcTradingNameCode.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcTradingNameCode)
		End Sub

		Public Function NewqTradingNamesRow() As clsDrqTradingNames
			Return DirectCast(Me.NewRow, clsDrqTradingNames)
		End Function

		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' Makes every row this table builds a clsDrqTradingNames, which the DirectCasts in
			' NewqTradingNamesRow, AddqTradingNamesRow and Item depend on.
			Return New clsDrqTradingNames(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			' Select uses this type to create its result array, which is why the lookup functions
			' can cast it to clsDrqTradingNames().
			Return GetType(clsDrqTradingNames)
		End Function

		''' <summary>
		''' The base handler runs first; the typed event is raised only when someone has subscribed,
		''' using the event's implicit backing delegate.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.qTradingNamesRowChangedEvent) Is Nothing) Then
				RaiseEvent qTradingNamesRowChanged(Me, New clsDtqTradingNamesRowChangeEventArgs(DirectCast(e.Row, clsDrqTradingNames), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.qTradingNamesRowChangingEvent) Is Nothing) Then
				RaiseEvent qTradingNamesRowChanging(Me, New clsDtqTradingNamesRowChangeEventArgs(DirectCast(e.Row, clsDrqTradingNames), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.qTradingNamesRowDeletedEvent) Is Nothing) Then
				RaiseEvent qTradingNamesRowDeleted(Me, New clsDtqTradingNamesRowChangeEventArgs(DirectCast(e.Row, clsDrqTradingNames), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.qTradingNamesRowDeletingEvent) Is Nothing) Then
				RaiseEvent qTradingNamesRowDeleting(Me, New clsDtqTradingNamesRowChangeEventArgs(DirectCast(e.Row, clsDrqTradingNames), e.Action))
			End If
		End Sub

		Public Sub RemoveqTradingNamesRow(ByVal row As clsDrqTradingNames)
			Me.Rows.Remove(row)
		End Sub

		''' <summary>
		''' Shadows the base Count so callers of this typed table get the number of rows directly.
		''' </summary>
		Public Shadows ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrqTradingNames
			Get
				Return DirectCast(Me.Rows(index), clsDrqTradingNames)
			End Get
		End Property

		Public Delegate Sub qTradingNamesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqTradingNamesRowChangeEventArgs)

	End Class
#End Region

#Region " clsDrqTradingNames "

	''' <summary>
	''' Typed row whose properties read and write through the owning table's cached columns. Reading
	''' a value not yet set (DBNull), as on a fresh NewRow, makes CLng or CStr throw
	''' InvalidCastException.
	''' </summary>
	Friend Class clsDrqTradingNames
		Inherits DataRow

		Private m_dtqTradingNames As clsDtqTradingNames

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning table is cast once here, so a row can only be built by clsDtqTradingNames
			' or a subclass.
			Me.m_dtqTradingNames = DirectCast(Me.Table, clsDtqTradingNames)
		End Sub

		Public Property TradingNameID() As Long
			Get
				Return CLng(Me(Me.m_dtqTradingNames.TradingNameIDColumn))
			End Get
			Set(ByVal Value As Long)
				Me(Me.m_dtqTradingNames.TradingNameIDColumn) = Value
			End Set
		End Property

		Public Property TradingNameDescription() As String
			Get
				Return CStr(Me(Me.m_dtqTradingNames.TradingNameDescriptionColumn))
			End Get
			Set(ByVal Value As String)
				Me(Me.m_dtqTradingNames.TradingNameDescriptionColumn) = Value
			End Set
		End Property

		Public Property CompanyID() As Long
			Get
				Return CLng(Me(Me.m_dtqTradingNames.CompanyIDColumn))
			End Get
			Set(ByVal Value As Long)
				Me(Me.m_dtqTradingNames.CompanyIDColumn) = Value
			End Set
		End Property

		Public Property TradingNameCode() As String
			Get
				Return CStr(Me(Me.m_dtqTradingNames.TradingNameCodeColumn))
			End Get
			Set(ByVal Value As String)
				Me(Me.m_dtqTradingNames.TradingNameCodeColumn) = Value
			End Set
		End Property

	End Class
#End Region

#Region " clsDtqTradingNamesRowChangeEvent "

	''' <summary>
	''' Carries the typed row and the DataRowAction to handlers of the four typed row events raised
	''' by clsDtqTradingNames.
	''' </summary>
	Friend Class clsDtqTradingNamesRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsDrqTradingNames
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsDrqTradingNames, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsDrqTradingNames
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
#End Region

End Class
