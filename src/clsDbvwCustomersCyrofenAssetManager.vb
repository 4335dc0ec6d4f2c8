Imports System.Data.SqlClient

''' <summary>
''' Shared, read-only access to the view vwCustomersCyrofenAssetManager; nothing in this class
''' writes to the database. Each query comes in three connection forms. The first opens its own
''' connection from g_strConnectionString, the second runs on a caller's SqlConnection, and the
''' third also enlists in a caller's SqlTransaction. The row, table and data set results all use the
''' same eight columns, in the order InitClass adds them. Every failure except a thread abort
''' reaches the caller as an ApplicationException, with the original error kept as InnerException.
''' </summary>
Friend NotInheritable Class clsDbvwCustomersCyrofenAssetManager

#Region "Methods"

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataRow() As clsDrvwCustomersCyrofenAssetManager

		' With no filter and no ORDER BY, the server does not fix which row comes first. If the
		' view has more than one row, repeated calls may return different contacts. Returns
		' Nothing when the view is empty.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			' Fill maps result columns to table columns by name, so this column list must match
			' the names in InitClass. A renamed column here is added as an extra untyped column,
			' and the typed column it replaced is left empty, which fails the non-null check at
			' the end of Fill.
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					' Thirty seconds. A query that runs longer raises a SqlException timeout,
					' which arrives wrapped like any other failure.
					scCommand.CommandTimeout = 30

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						Using dtTable As New clsDtvwCustomersCyrofenAssetManager

							' Fill checks the non-null rule on every column when loading finishes.
							' A single NULL anywhere in the view therefore fails the whole call
							' with a ConstraintException rather than returning partial rows.
							sdaDataAdapater.Fill(dtTable)

							' The row comes from a table that the Using block disposes next.
							' Disposing a DataTable does not remove its rows, so the row keeps its
							' values and stays attached to that table rather than to one of the
							' caller's.
							If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			' A ThreadAbortException is rethrown as it is, so an abort is not disguised as a data
			' error. The runtime raises it again at the end of a catch block in any case.
			Throw

		Catch ex As Exception

			' The message puts the method and view name in front of the original text, and the
			' original exception stays available as InnerException. For a timeout it reads
			' "clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table
			' "vwCustomersCyrofenAssetManager": " followed by the SqlClient message.
			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The data row is filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' Each parameter becomes an equality test on the view column of the same name, and all
		' tests are joined with AND. With no parameters this behaves like the parameterless
		' GetDataRow. Returns the first matching row, or Nothing when none match.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				' The name is checked before the connection opens, so a malformed name fails
				' without a round trip. The exception is thrown inside the Try and reaches the
				' caller wrapped, for example "...GetDataRow: Error retrieving data ...: Parameter
				' name missing leading '@'. Parameter: CompanyName".
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The parameter name is the column name: "@CompanyName" gives "[CompanyName] =
				' @CompanyName". Trim removes '@' from both ends, and the name goes into the SQL
				' text as written, so it must be exactly a column of the view. A parameter whose
				' value is DBNull.Value is compared with =, which matches no NULL column under the
				' default ANSI_NULLS setting.
				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			' With two parameters the text ends "FROM [vwCustomersCyrofenAssetManager] WHERE
			' [ContactFirstName] = @ContactFirstName AND [CompanyName] = @CompanyName". No WHERE
			' is added when the list is empty.
			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					' The values travel as parameters; only their names are spliced into the text.
					' After this call each SqlParameter belongs to this command's collection, and
					' disposing the command does not release it. The same SqlParameter object
					' therefore cannot be passed to a second call; make fresh ones with the Param
					' functions.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						Using dtTable As New clsDtvwCustomersCyrofenAssetManager

							sdaDataAdapater.Fill(dtTable)

							' With several matches, which one is first is not fixed, because the
							' query has no ORDER BY.
							If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>
	''' The data row is filtered based on the parameters passed in.
	''' </para>
	''' <para>
	''' All string columns use wildcard or Like comparisons.
	''' </para>
	''' </remarks>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' The same as GetDataRow with parameters, except that a parameter holding a String is
		' compared with LIKE. Any other value, including Nothing and DBNull.Value, still uses =.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The test looks at the runtime type of Value, not at SqlDbType. A VarChar
				' parameter whose Value is DBNull.Value therefore takes the = branch.
				If TypeOf (spParam.Value) Is String Then

					' The value is used unchanged as the LIKE pattern, so the caller supplies any
					' wildcards. "Smi%" matches "Smith" and "Smithers", while "Smith" with no
					' wildcard matches only "Smith". The characters '%', '_' and '[' inside the
					' value are read as pattern characters.
					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						Using dtTable As New clsDtvwCustomersCyrofenAssetManager

							sdaDataAdapater.Fill(dtTable)

							' The same first-row rule applies: the first LIKE match in server
							' order, or Nothing when none match.
							If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataTable() As clsDtvwCustomersCyrofenAssetManager

		' Returns every row of the view, possibly none; the result is never Nothing. The caller
		' owns the returned table and is responsible for disposing it.
		Try

			Dim dtTable As clsDtvwCustomersCyrofenAssetManager

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dtTable = New clsDtvwCustomersCyrofenAssetManager

						' A NULL in any column fails the whole load, as in GetDataRow.
						sdaDataAdapater.Fill(dtTable)

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dtTable

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>All records from the table are returned.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtvwCustomersCyrofenAssetManager

		' Returns every row of the view in the order strOrderBy gives.
		Try

			Dim dtTable As clsDtvwCustomersCyrofenAssetManager

			' strOrderBy is appended to the SQL text verbatim and is not a parameter. It must be a
			' complete ORDER BY list naming view columns, for example "[CompanyName],
			' [ContactLastName] DESC". An empty string leaves "ORDER BY " with nothing after it;
			' the server rejects the query and the caller gets the wrapped ApplicationException.
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager] ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dtTable = New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dtTable

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Returns all rows that pass every equality test; the result is an empty table, not
		' Nothing, when none match.
		Try

			Dim dtTable As clsDtvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The same clause rule as GetDataRow: the name after '@' must be a view column.
				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					' Each SqlParameter stays bound to this command, so build new ones for the
					' next call.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dtTable = New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dtTable

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	'''	<para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Filters by equality, then sorts by strOrderBy.
		Try

			Dim dtTable As clsDtvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			' ORDER BY must come after WHERE, for example "... WHERE [CompanyName] = @CompanyName
			' ORDER BY [ContactLastName]". The order text is still inserted verbatim.
			strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dtTable = New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dtTable

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Returns all rows matching every test; String values use LIKE with caller-supplied
		' wildcards, other values use =.
		Try

			Dim dtTable As clsDtvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					' The pattern is used as given: "%Ltd" matches every company name ending in
					' "Ltd".
					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dtTable = New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dtTable

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	'''	<para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' LIKE filtering as in GetDataTableLike, followed by the verbatim sort.
		Try

			Dim dtTable As clsDtvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			' The sort goes after the WHERE clause; an empty strOrderBy makes the query fail.
			strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dtTable = New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dtTable

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataSet() As clsDsvwCustomersCyrofenAssetManager

		' Returns every row of the view in a new data set owned by the caller.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						' Rows go to the data set table named "vwCustomersCyrofenAssetManager",
						' the same name the typed table uses as TableName. Fill creates a plain
						' table of that name if the data set has none.
						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>All records from the table are returned.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsvwCustomersCyrofenAssetManager

		' Returns every row in a new data set, sorted by the verbatim strOrderBy.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager] ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Equality filter as in GetDataTable with parameters, returned in a new data set.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Equality filter, then the verbatim sort, returned in a new data set.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			' The sort text follows the WHERE clause and is not checked.
			strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' LIKE filter for String values, returned in a new data set.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' LIKE filter, then the verbatim sort, returned in a new data set.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' <para>Returns records from the table based on the parameters passed in.</para>
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Runs the same query and returns the same data set shape as GetDataSet with parameters.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The equality clause is built from the parameter name, as in GetDataRow.
				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' <para>Returns records from the table based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </summary>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Runs the same query and returns the same data set shape as GetDataSetLike.
		Try

			Dim dsDataSet As clsDsvwCustomersCyrofenAssetManager

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					' A String value is taken as a LIKE pattern; add '%' for a partial match.
					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapater As New SqlDataAdapter(scCommand)

						dsDataSet = New clsDsvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					End Using

				End Using

				scConnection.Close()

			End Using

			Return dsDataSet

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrvwCustomersCyrofenAssetManager

		' The caller owns scConnection, and this method neither opens nor closes it. Fill does
		' that itself: it opens a closed connection for the query and closes it again, and leaves
		' an open one open. A connection with a pending local transaction needs the transaction
		' overloads instead.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

						' Returns the first row, or Nothing when the view is empty; the server
						' does not fix which row is first.
						If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

					End Using

				End Using

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The data row is filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' Equality filter on the caller's connection. The parameters are bound to this command
		' afterwards and cannot be reused.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

						' Returns the first match, or Nothing.
						If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

					End Using

				End Using

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The data row is filtered based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' LIKE filter on the caller's connection; returns the first match, or Nothing.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

						If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

					End Using

				End Using

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtvwCustomersCyrofenAssetManager

		' Returns every row, using the caller's connection.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					' Returning inside the Using blocks still disposes the adapter and the
					' command, but not the table, which now belongs to the caller.
					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>All records from the table are returned.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtvwCustomersCyrofenAssetManager

		' Returns every row using the caller's connection, sorted by the verbatim strOrderBy.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager] ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Equality filter on the caller's connection; returns an empty table when nothing matches.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	'''	<para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Equality filter and verbatim sort on the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			' ORDER BY follows WHERE; an empty strOrderBy makes the query fail.
			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' LIKE filter on the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	'''	<para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' LIKE filter and verbatim sort on the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsvwCustomersCyrofenAssetManager

		' Returns every row in a new data set, using the caller's connection.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>All records from the table are returned.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsvwCustomersCyrofenAssetManager

		' Returns every row, sorted, in a new data set, using the caller's connection.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager] ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Equality filter in a new data set, using the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Equality filter and sort in a new data set, using the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' LIKE filter in a new data set, using the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' LIKE filter and sort in a new data set, using the caller's connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' <para>Returns records from the table based on the parameters passed in.</para>
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' The same query and result as GetDataSet with a connection and parameters.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' <para>Returns records from the table based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' The same query and result as GetDataSetLike with a connection.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrvwCustomersCyrofenAssetManager

		' stTransaction must belong to scConnection, and the connection is open because a
		' transaction exists only on an open connection. The read runs inside the transaction
		' under its isolation level, so it sees that transaction's own uncommitted changes.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			' SqlClient rejects a command on a connection with a pending local transaction unless
			' the command's Transaction is that transaction, so it is passed in here.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

						' Returns the first row, or Nothing when the view is empty.
						If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

					End Using

				End Using

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The data row is filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' Equality filter inside the caller's transaction; returns the first match, or Nothing.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			' The command must carry the transaction, as in the parameterless transaction
			' overload.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

						If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

					End Using

				End Using

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The data row is filtered based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' LIKE filter inside the caller's transaction; returns the first match, or Nothing.
		Try

			Dim drReturnValue As clsDrvwCustomersCyrofenAssetManager = Nothing

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtvwCustomersCyrofenAssetManager

						sdaDataAdapater.Fill(dtTable)

						If dtTable.Rows.Count > 0 Then drReturnValue = DirectCast(dtTable.Rows(0), clsDrvwCustomersCyrofenAssetManager)

					End Using

				End Using

			End Using

			Return drReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtvwCustomersCyrofenAssetManager

		' Returns every row, read inside the caller's transaction.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>All records from the table are returned.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtvwCustomersCyrofenAssetManager

		' Returns every row, sorted by the verbatim strOrderBy, inside the caller's transaction.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager] ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Equality filter inside the caller's transaction; returns an empty table when nothing
		' matches.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	'''	<para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Equality filter and verbatim sort inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' LIKE filter inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	'''	<para>The records from the table are filtered based on the parameters passed in.</para>
	'''	<para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' LIKE filter and verbatim sort inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dtTable As New clsDtvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dtTable)

					Return dtTable

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' All records from the table are returned.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsvwCustomersCyrofenAssetManager

		' Returns every row in a new data set, read inside the caller's transaction.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns all records from the table.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>All records from the table are returned.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsvwCustomersCyrofenAssetManager

		' Returns every row, sorted, in a new data set, inside the caller's transaction.
		Try

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager] ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Equality filter in a new data set, inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in
	''' and sorted based on the SQL Order By clause passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' Equality filter and sort in a new data set, inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' LIKE filter in a new data set, inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' <para>The records from the table are filtered based on the parameters passed in.</para>
	''' <para>The data will be sorted based on the SQL Order By clause passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' LIKE filter and sort in a new data set, inside the caller's transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' <para>Returns records from the table based on the parameters passed in.</para>
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' The same query and result as GetDataSet with a connection, a transaction and parameters.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' <para>Returns records from the table based on the parameters passed in.</para>
	''' <para>All string columns use wildcard or Like comparisons.</para>
	''' </summary>
	''' <paramref name="scConnection">An existing SqlConnection object to use for data retrieval.</paramref>
	''' <paramref name="stTransaction">An existing SqlTransaction object to use for data retrieval.</paramref>
	''' <returns>clsDsvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAssetManager

		' The same query and result as GetDataSetLike with a connection and a transaction.
		Try

			Dim lstClauses As New List(Of String)

			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAssetManager]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

				Else

					lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

				End If

			Next

			If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapater As New SqlDataAdapter(scCommand)

					Dim dsDataSet As New clsDsvwCustomersCyrofenAssetManager

					sdaDataAdapater.Fill(dsDataSet, "vwCustomersCyrofenAssetManager")

					Return dsDataSet

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region "LookupFromTable Methods"

	''' <summary>
	''' Returns a data row based on the parameters passed in.
	''' </summary>
	''' <paramref name="dtTable">Table from which to return filtered row.</paramref>
	''' <returns>clsDrvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The data row is filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtvwCustomersCyrofenAssetManager, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAssetManager

		' Filters rows already in memory and does not touch the database. Unlike the query
		' methods, string values are compared here with =, never LIKE. The comparison follows
		' dtTable.CaseSensitive, which is False unless set, so "smith" matches "Smith".
		Dim lstClauses As New List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams

				' This exception is thrown inside the Try, so it is wrapped with the
				' LookupDataRowFromTable prefix.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					' This builds a DataTable filter expression, not SQL. Single quotes are
					' doubled so the value stays one literal: "Baker's" becomes ContactLastName =
					' 'Baker''s'. Substring(1) drops only the leading '@' and the name is left
					' unbracketed, so it must be a plain column name.
					lstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

				ElseIf TypeOf (spParam.Value) Is Boolean Then

					' CStr(True) gives "True", so the clause reads Name = 'True'.
					lstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(CBool(spParam.Value)) & "'")

				ElseIf TypeOf (spParam.Value) Is Date Then

					lstClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

				ElseIf IsNumeric(spParam.Value) Then

					' InvariantCulture keeps '.' as the decimal separator whatever the user's
					' locale: 1234.5 gives "Name = 1234.5", never "1234,5". Numeric strings never
					' reach this branch, because the String test comes first.
					lstClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

				Else

					' A Nothing value matches none of the branches. It fails at Value.GetType with
					' a NullReferenceException, which the outer catch wraps. DBNull.Value reaches
					' this line too, and the message then names System.DBNull.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

				End If

			Next

			' With no parameters the filter is an empty string, and Select with an empty filter
			' returns every row, so the first row of dtTable comes back.
			Dim adrReturnValue() As clsDrvwCustomersCyrofenAssetManager = DirectCast(dtTable.Select(String.Join(" AND ", lstClauses.ToArray)), clsDrvwCustomersCyrofenAssetManager())

			' Returns Nothing when no row passes the filter.
			If adrReturnValue Is Nothing OrElse adrReturnValue.Length = 0 Then Return Nothing

			Return adrReturnValue(0)

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.LookupDataRowFromTable: Error filtering data in table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns records from the table based on the parameters passed in.
	''' </summary>
	''' <paramref name="dtTable">Table from which to return filtered rows.</paramref>
	''' <returns>clsDtvwCustomersCyrofenAssetManager</returns>
	''' <remarks>
	''' The records from the table are filtered based on the parameters passed in.
	''' </remarks>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtvwCustomersCyrofenAssetManager, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAssetManager

		' Returns copies of the matching rows in a new table of the same type; dtTable itself is
		' left unchanged.
		Dim lstClauses As New List(Of String)

		Try

			Dim dtReturnValue As New clsDtvwCustomersCyrofenAssetManager

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then

					' Quotes are doubled as in LookupDataRowFromTable, so "Baker's" stays one
					' literal.
					lstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

				ElseIf TypeOf (spParam.Value) Is Boolean Then

					lstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(CBool(spParam.Value)) & "'")

				ElseIf TypeOf (spParam.Value) Is Date Then

					lstClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

				ElseIf IsNumeric(spParam.Value) Then

					lstClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

				Else

					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

				End If

			Next

			' An empty parameter list selects every row, so the result is a full copy of dtTable.
			Dim adrReturnValue() As clsDrvwCustomersCyrofenAssetManager = DirectCast(dtTable.Select(String.Join(" AND ", lstClauses.ToArray)), clsDrvwCustomersCyrofenAssetManager())

			If Not adrReturnValue Is Nothing Then

				For Each adrRow As clsDrvwCustomersCyrofenAssetManager In adrReturnValue

					' ImportRow copies values and row state into dtReturnValue. Edits to the
					' returned rows therefore do not reach dtTable, and the source rows stay where
					' they are.
					dtReturnValue.ImportRow(adrRow)

				Next

			End If

			Return dtReturnValue

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbvwCustomersCyrofenAssetManager.LookupDataTableFromTable: Error filtering data in table ""vwCustomersCyrofenAssetManager"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region "Parameter Methods"

	Friend Shared Function ParamContactFirstName(ByVal strContactFirstName As String) As SqlParameter

		' The name carries the '@' and matches the view column exactly, which the clause builders
		' depend on. VarChar sends non-Unicode text, so characters outside the database code page
		' do not survive the comparison. Size is not set, so it follows the length of the value. A
		' Nothing argument leaves Value as Nothing, which SqlClient treats as a parameter that was
		' not supplied, so the query fails.
		Return New SqlParameter With {.ParameterName = "@ContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = strContactFirstName}

	End Function

	Friend Shared Function ParamContactLastName(ByVal strContactLastName As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@ContactLastName" to match
		' the column.
		Return New SqlParameter With {.ParameterName = "@ContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = strContactLastName}

	End Function

	Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@CompanyName" to match the
		' column.
		Return New SqlParameter With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyName}

	End Function

	Friend Shared Function ParamContactEmail(ByVal strContactEmail As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@ContactEmail" to match the
		' column.
		Return New SqlParameter With {.ParameterName = "@ContactEmail", .SqlDbType = SqlDbType.VarChar, .Value = strContactEmail}

	End Function

	Friend Shared Function ParamContactPhone1(ByVal strContactPhone1 As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@ContactPhone1" to match
		' the column.
		Return New SqlParameter With {.ParameterName = "@ContactPhone1", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone1}

	End Function

	Friend Shared Function ParamContactPhone2(ByVal strContactPhone2 As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@ContactPhone2" to match
		' the column.
		Return New SqlParameter With {.ParameterName = "@ContactPhone2", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone2}

	End Function

	Friend Shared Function ParamContactMobile(ByVal strContactMobile As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@ContactMobile" to match
		' the column.
		Return New SqlParameter With {.ParameterName = "@ContactMobile", .SqlDbType = SqlDbType.VarChar, .Value = strContactMobile}

	End Function

	Friend Shared Function ParamContactFax(ByVal strContactFax As String) As SqlParameter

		' The same rules as ParamContactFirstName; the name must stay "@ContactFax" to match the
		' column.
		Return New SqlParameter With {.ParameterName = "@ContactFax", .SqlDbType = SqlDbType.VarChar, .Value = strContactFax}

	End Function

#End Region

#Region "clsDtvwCustomersCyrofenAssetManager Class"

	''' <summary>
	''' Represents the strongly named DataTable class for the vwCustomersCyrofenAssetManager View.
	''' </summary>
	Friend Class clsDtvwCustomersCyrofenAssetManager : Inherits TypedTableBase(Of clsDrvwCustomersCyrofenAssetManager)

		''' <summary>
		''' Cached column references. InitClass sets them for a new table and InitVars sets them
		''' after cloning or deserialization; the row properties read through them.
		''' </summary>
		Private m_dcContactFirstName As DataColumn
		Private m_dcContactLastName As DataColumn
		Private m_dcCompanyName As DataColumn
		Private m_dcContactEmail As DataColumn
		Private m_dcContactPhone1 As DataColumn
		Private m_dcContactPhone2 As DataColumn
		Private m_dcContactMobile As DataColumn
		Private m_dcContactFax As DataColumn

#Region "Constructors"

		''' <summary>
		''' clsDtvwCustomersCyrofenAssetManager constructor
		''' </summary>
		Public Sub New()

			' TableName must stay "vwCustomersCyrofenAssetManager", because the data set Fill
			' calls use this name to choose the table. BeginInit and EndInit bracket the column
			' setup.
			TableName = "vwCustomersCyrofenAssetManager"
			BeginInit()
			InitClass()
			EndInit()

		End Sub

		''' <summary>
		''' clsDtvwCustomersCyrofenAssetManager constructor for cloning
		''' </summary>
		Friend Sub New(ByVal table As DataTable)

			' Copies table settings only; no columns are created here.
			TableName = table.TableName

			' table must belong to a DataSet, since each setting is compared with the data set's.
			' A setting is copied only when it differs, so a table that follows its data set keeps
			' following it.
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then CaseSensitive = table.CaseSensitive

			If table.Locale.ToString <> table.DataSet.Locale.ToString Then Locale = table.Locale

			If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace

			Prefix = table.Prefix

			MinimumCapacity = table.MinimumCapacity

		End Sub

		''' <summary>
		''' clsDtvwCustomersCyrofenAssetManager serialization constructor
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			' The base constructor restores the columns and rows. InitVars then binds the cached
			' fields by name; without it every row property would read through Nothing.
			MyBase.New(info, context)
			InitVars()

		End Sub

#End Region

#Region "Properties"

		''' <summary>
		''' Returns ContactFirstNameColumn DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactFirstNameColumn() As DataColumn
			Get
				Return m_dcContactFirstName
			End Get
		End Property

		''' <summary>
		''' Returns ContactLastNameColumn DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactLastNameColumn() As DataColumn
			Get
				Return m_dcContactLastName
			End Get
		End Property

		''' <summary>
		''' Returns CompanyNameColumn DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property CompanyNameColumn() As DataColumn
			Get
				Return m_dcCompanyName
			End Get
		End Property

		''' <summary>
		''' Returns ContactEmailColumn DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactEmailColumn() As DataColumn
			Get
				Return m_dcContactEmail
			End Get
		End Property

		''' <summary>
		''' Returns ContactPhone1Column DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactPhone1Column() As DataColumn
			Get
				Return m_dcContactPhone1
			End Get
		End Property

		''' <summary>
		''' Returns ContactPhone2Column DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactPhone2Column() As DataColumn
			Get
				Return m_dcContactPhone2
			End Get
		End Property

		''' <summary>
		''' Returns ContactMobileColumn DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactMobileColumn() As DataColumn
			Get
				Return m_dcContactMobile
			End Get
		End Property

		''' <summary>
		''' Returns ContactFaxColumn DataColumn object for clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property ContactFaxColumn() As DataColumn
			Get
				Return m_dcContactFax
			End Get
		End Property

		''' <summary>
		''' Returns the number of records in the DataTable
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property Count() As Integer
			Get
				' The same value as Rows.Count; an empty table gives 0.
				Return Rows.Count
			End Get
		End Property

		''' <summary>
		''' Returns the record at the specified index
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrvwCustomersCyrofenAssetManager
			Get
				' The index is zero-based, and an index out of range fails inside Rows. The cast
				' holds because NewRowFromBuilder makes every row typed.
				Return DirectCast(Rows(index), clsDrvwCustomersCyrofenAssetManager)
			End Get
		End Property

#End Region

#Region "vwCustomersCyrofenAssetManagerRowChanged Event"

		''' <summary>
		''' Raised by the OnRow overrides below, after the ordinary DataTable events.
		''' </summary>
		Public Delegate Sub vwCustomersCyrofenAssetManagerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs)

		Public Event vwCustomersCyrofenAssetManagerRowChanging As vwCustomersCyrofenAssetManagerRowChangeEventHandler

		Public Event vwCustomersCyrofenAssetManagerRowChanged As vwCustomersCyrofenAssetManagerRowChangeEventHandler

		Public Event vwCustomersCyrofenAssetManagerRowDeleting As vwCustomersCyrofenAssetManagerRowChangeEventHandler

		Public Event vwCustomersCyrofenAssetManagerRowDeleted As vwCustomersCyrofenAssetManagerRowChangeEventHandler

#End Region

#Region "Methods"

		''' <summary>
		''' Returns a new clsDtvwCustomersCyrofenAssetManager with the same data
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Overrides Function Clone() As DataTable

			' Base Clone copies the schema into an instance made by CreateInstance, which is why
			' this cast succeeds. InitVars then binds the fields to the clone's own columns.
			Dim cln As clsDtvwCustomersCyrofenAssetManager = CType(MyBase.Clone(), clsDtvwCustomersCyrofenAssetManager)
			cln.InitVars()

			Return cln

		End Function

		''' <summary>
		''' Creates a new instance of clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable

			' Base Clone and Copy call this, so they produce this typed class rather than a plain
			' DataTable.
			Return New clsDtvwCustomersCyrofenAssetManager()

		End Function

		''' <summary>
		''' Initializes column variables
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Friend Sub InitVars()
			' Columns are looked up by name; a missing column leaves its field Nothing rather than
			' failing here.
			m_dcContactFirstName = MyBase.Columns("ContactFirstName")
			m_dcContactLastName = MyBase.Columns("ContactLastName")
			m_dcCompanyName = MyBase.Columns("CompanyName")
			m_dcContactEmail = MyBase.Columns("ContactEmail")
			m_dcContactPhone1 = MyBase.Columns("ContactPhone1")
			m_dcContactPhone2 = MyBase.Columns("ContactPhone2")
			m_dcContactMobile = MyBase.Columns("ContactMobile")
			m_dcContactFax = MyBase.Columns("ContactFax")

		End Sub

		''' <summary>
		''' Initializes clsDtvwCustomersCyrofenAssetManager
		''' </summary>
		Private Sub InitClass()

			' The column order here fixes the ItemArray order used by
			' AddvwCustomersCyrofenAssetManagerRow. AllowDBNull is False on all eight columns, so
			' a NULL from the view fails Fill. Nothing passed to a setter or to the Add function
			' is rejected once the row is in the table.
			m_dcContactFirstName = New DataColumn("ContactFirstName", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactFirstName.AllowDBNull = False
			Columns.Add(m_dcContactFirstName)
			m_dcContactLastName = New DataColumn("ContactLastName", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactLastName.AllowDBNull = False
			Columns.Add(m_dcContactLastName)
			m_dcCompanyName = New DataColumn("CompanyName", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcCompanyName.AllowDBNull = False
			Columns.Add(m_dcCompanyName)
			m_dcContactEmail = New DataColumn("ContactEmail", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactEmail.AllowDBNull = False
			Columns.Add(m_dcContactEmail)
			m_dcContactPhone1 = New DataColumn("ContactPhone1", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactPhone1.AllowDBNull = False
			Columns.Add(m_dcContactPhone1)
			m_dcContactPhone2 = New DataColumn("ContactPhone2", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactPhone2.AllowDBNull = False
			Columns.Add(m_dcContactPhone2)
			m_dcContactMobile = New DataColumn("ContactMobile", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactMobile.AllowDBNull = False
			Columns.Add(m_dcContactMobile)
			m_dcContactFax = New DataColumn("ContactFax", GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcContactFax.AllowDBNull = False
			Columns.Add(m_dcContactFax)

		End Sub

		''' <summary>
		''' Creates a new clsDrvwCustomersCyrofenAssetManager row
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Function NewvwCustomersCyrofenAssetManagerRow() As clsDrvwCustomersCyrofenAssetManager

			' The cast holds because NewRow goes through NewRowFromBuilder. The new row is
			' detached, and every value is DBNull until set.
			Return DirectCast(NewRow(), clsDrvwCustomersCyrofenAssetManager)

		End Function

		''' <summary>
		''' Creates a new clsDrvwCustomersCyrofenAssetManager row from the specified DataRowBuilder
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

			' Every row this table creates is of the typed class, including rows made by Fill and
			' ImportRow. Every DirectCast of Rows(i) or NewRow() in this file relies on this.
			Return New clsDrvwCustomersCyrofenAssetManager(builder)

		End Function

		''' <summary>
		''' Returns the row type for the clsDtvwCustomersCyrofenAssetManager DataTable
		''' </summary>
		Protected Overrides Function GetRowType() As Type

			' DataTable.Select builds its result array with this type. That is why the Lookup
			' methods can DirectCast the Select result to clsDrvwCustomersCyrofenAssetManager()
			' without failing.
			Return GetType(clsDrvwCustomersCyrofenAssetManager)

		End Function

		''' <summary>
		''' Raises the vwCustomersCyrofenAssetManagerRowChanged event
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

			' The base handler runs first, so ordinary RowChanged handlers run before the typed
			' event; e.Row is always the typed class here.
			MyBase.OnRowChanged(e)
			If Not vwCustomersCyrofenAssetManagerRowChangedEvent Is Nothing Then
				RaiseEvent vwCustomersCyrofenAssetManagerRowChanged(Me, New clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersCyrofenAssetManager), e.Action))
			End If

		End Sub

		''' <summary>
		''' Raises the vwCustomersCyrofenAssetManagerRowChanging event
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

			' The same order as OnRowChanged: base handlers first, then the typed event.
			MyBase.OnRowChanging(e)
			If Not vwCustomersCyrofenAssetManagerRowChangingEvent Is Nothing Then
				RaiseEvent vwCustomersCyrofenAssetManagerRowChanging(Me, New clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersCyrofenAssetManager), e.Action))
			End If

		End Sub

		''' <summary>
		''' Raises the vwCustomersCyrofenAssetManagerRowDeleted event
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

			' The row is already deleted here, so reading its current values fails; use
			' DataRowVersion.Original.
			MyBase.OnRowDeleted(e)
			If Not vwCustomersCyrofenAssetManagerRowDeletedEvent Is Nothing Then
				RaiseEvent vwCustomersCyrofenAssetManagerRowDeleted(Me, New clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersCyrofenAssetManager), e.Action))
			End If

		End Sub

		''' <summary>
		''' Raises the vwCustomersCyrofenAssetManagerRowDeleting event
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

			' Raised before deletion, while the row's values can still be read.
			MyBase.OnRowDeleting(e)
			If Not vwCustomersCyrofenAssetManagerRowDeletingEvent Is Nothing Then
				RaiseEvent vwCustomersCyrofenAssetManagerRowDeleting(Me, New clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersCyrofenAssetManager), e.Action))
			End If

		End Sub

		''' <summary>
		''' Adds a new clsDrvwCustomersCyrofenAssetManager row to the clsDtvwCustomersCyrofenAssetManager DataTable
		''' </summary>
		Public Sub AddvwCustomersCyrofenAssetManagerRow(ByVal row As clsDrvwCustomersCyrofenAssetManager)

			' The row must come from this table's NewRow and must not be in a table yet.
			Rows.Add(row)

		End Sub

		''' <summary>
		''' Adds a new clsDrvwCustomersCyrofenAssetManager row to the clsDtvwCustomersCyrofenAssetManager DataTable
		''' </summary>
		Public Function AddvwCustomersCyrofenAssetManagerRow( _
			ByVal ContactFirstName As String, _
			ByVal ContactLastName As String, _
			ByVal CompanyName As String, _
			ByVal ContactEmail As String, _
			ByVal ContactPhone1 As String, _
			ByVal ContactPhone2 As String, _
			ByVal ContactMobile As String, _
			ByVal ContactFax As String) As clsDrvwCustomersCyrofenAssetManager

			' The values are supplied in InitClass column order.
			Dim rowclsDrvwCustomersCyrofenAssetManager As clsDrvwCustomersCyrofenAssetManager = DirectCast(NewRow(), clsDrvwCustomersCyrofenAssetManager)

			Dim columnValuesArray() As Object = New Object() { _
					ContactFirstName, _
					ContactLastName, _
					CompanyName, _
					ContactEmail, _
					ContactPhone1, _
					ContactPhone2, _
					ContactMobile, _
					ContactFax}

			' Values are assigned by ordinal. A Nothing argument becomes DBNull, which the
			' non-null rule rejects no later than the add below.
			rowclsDrvwCustomersCyrofenAssetManager.ItemArray = columnValuesArray

			Rows.Add(rowclsDrvwCustomersCyrofenAssetManager)

			Return rowclsDrvwCustomersCyrofenAssetManager
		End Function

		''' <summary>
		''' Removes the specified clsDrvwCustomersCyrofenAssetManager row from the clsDtvwCustomersCyrofenAssetManager DataTable
		''' </summary>
		Public Sub RemovevwCustomersCyrofenAssetManagerRow(ByVal row As clsDrvwCustomersCyrofenAssetManager)
			' Remove takes the row out of the collection outright rather than marking it Deleted,
			' so RowState keeps no trace of it.
			Rows.Remove(row)
		End Sub

#End Region

	End Class

#End Region

#Region "clsDrvwCustomersCyrofenAssetManager Class"

	''' <summary>
	''' Represents strongly named DataRow class for the vwCustomersCyrofenAssetManager View.
	''' </summary>
	Friend Class clsDrvwCustomersCyrofenAssetManager : Inherits DataRow

		''' <summary>
		''' The typed table is cached so that each property reads its column without a cast on every
		''' access.
		''' </summary>
		Private m_dtvwCustomersCyrofenAssetManager As clsDtvwCustomersCyrofenAssetManager

#Region "Constructors"

		''' <summary>
		''' clsDrvwCustomersCyrofenAssetManager constructor
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)

			MyBase.New(rb)
			' The builder always belongs to a clsDtvwCustomersCyrofenAssetManager table, because
			' NewRowFromBuilder is the only creator, so the cast holds.
			m_dtvwCustomersCyrofenAssetManager = DirectCast(Me.Table, clsDtvwCustomersCyrofenAssetManager)

		End Sub

#End Region

#Region "Properties"

		''' <summary>
		''' ContactFirstName Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactFirstName() As String
			Get
				' CStr throws InvalidCastException on DBNull. Filled rows never hold DBNull
				' because of the non-null rule. A row from NewvwCustomersCyrofenAssetManagerRow
				' does hold DBNull in every column not yet set.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactFirstNameColumn))
			End Get
			Set(ByVal value As String)
				' Setting Nothing stores DBNull, which the non-null rule rejects once the row is
				' in a table.
				Me(m_dtvwCustomersCyrofenAssetManager.ContactFirstNameColumn) = value
			End Set
		End Property

		''' <summary>
		''' ContactLastName Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactLastName() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactLastNameColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.ContactLastNameColumn) = value
			End Set
		End Property

		''' <summary>
		''' CompanyName Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property CompanyName() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.CompanyNameColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.CompanyNameColumn) = value
			End Set
		End Property

		''' <summary>
		''' ContactEmail Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactEmail() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactEmailColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.ContactEmailColumn) = value
			End Set
		End Property

		''' <summary>
		''' ContactPhone1 Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactPhone1() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactPhone1Column))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.ContactPhone1Column) = value
			End Set
		End Property

		''' <summary>
		''' ContactPhone2 Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactPhone2() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactPhone2Column))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.ContactPhone2Column) = value
			End Set
		End Property

		''' <summary>
		''' ContactMobile Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactMobile() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactMobileColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.ContactMobileColumn) = value
			End Set
		End Property

		''' <summary>
		''' ContactFax Property for clsDrvwCustomersCyrofenAssetManager
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public Property ContactFax() As String
			Get
				' Throws InvalidCastException on a DBNull value, as ContactFirstName does.
				Return CStr(Me(m_dtvwCustomersCyrofenAssetManager.ContactFaxColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtvwCustomersCyrofenAssetManager.ContactFaxColumn) = value
			End Set
		End Property

#End Region

	End Class

#End Region

#Region "clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs Class"

	''' <summary>
	''' Row event argument class for clsDtvwCustomersCyrofenAssetManager DataTable
	''' </summary>
	Friend Class clsDtvwCustomersCyrofenAssetManagerRowChangeEventArgs : Inherits EventArgs

		Private eventRow As clsDrvwCustomersCyrofenAssetManager

		Private eventAction As DataRowAction

		''' <summary>
		''' Keeps the typed row and the DataRowAction from the underlying event: Add for a new row,
		''' Change for an edit, Delete for a deletion.
		''' </summary>
		Public Sub New(ByVal row As clsDrvwCustomersCyrofenAssetManager, ByVal action As DataRowAction)

			eventRow = row
			eventAction = action

		End Sub

		Public ReadOnly Property Row() As clsDrvwCustomersCyrofenAssetManager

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

#End Region

End Class
