' Reads rows of the xPrivileges table, always the same three columns, into typed containers:
' DataSets that open and close their own connection from g_strConnectionString, or a single row or
' table read through a connection the caller supplies. The filtered variants turn each
' SqlParameter's name into a column test joined with AND, using LIKE for string values in the Like
' variants and = everywhere else. The Sort variants append an ORDER BY only after
' CheckOrderByClause accepts the text. Every query method builds its SQL, runs it with a 30-second
' command timeout through SqlDataAdapter.Fill, rethrows thread aborts unchanged and wraps any
' other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxPrivileges

#Region " Data Retrieval Methods "

	#Region " DataSets "

		''' <summary>
		''' Returns every row of xPrivileges in a new clsDsxPrivileges, with no filter and no
		''' ordering; an empty table yields a DataSet with no rows rather than Nothing.
		''' </summary>
		Friend Shared Function GetDataSet() As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						' CommandTimeout is in seconds, so a query that runs longer than 30
						' seconds fails and surfaces through the ApplicationException below.
						scCommand.CommandTimeout = 30
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							' Rows go into the DataSet table named xPrivileges, which Fill creates
							' if the set has no table by that name.
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				' A thread abort is rethrown as is, so the generic handler below does not wrap it
				' in an ApplicationException.
				Throw
			Catch ex As Exception
				' The message names the method and table, and the original exception stays
				' reachable as InnerException for callers that need the SQL error details.
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' A null or empty strOrderBy adds no ORDER BY, so the rows come back unsorted.
		''' </summary>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
				' For example, "PrivilegeLevel DESC" gives "SELECT ... FROM [xPrivileges] ORDER BY
				' PrivilegeLevel DESC", while text the pattern rejects throws before any
				' connection is opened.
				If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Filters by equality on one column per parameter, and the parameter names double as
		''' column names. With no parameters the query has no WHERE and returns the whole table.
		''' Passing Nothing explicitly fails in the loop and surfaces as an ApplicationException.
		''' </summary>
		Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					' The name is used both as the SQL placeholder and, once stripped, as the
					' column name, so it must carry the '@' that SqlClient placeholders need.
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					' Trim removes '@' from both ends, so a parameter named "@PrivilegeLevel" adds
					' the test "[PrivilegeLevel] = @PrivilegeLevel".
					lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				' Two parameters, @PrivilegeLevel and @PrivilegeID, give "WHERE [PrivilegeLevel] =
				' @PrivilegeLevel AND [PrivilegeID] = @PrivilegeID", so a row must match every
				' test.
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")

				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						' The caller's SqlParameter objects are attached to this command directly,
						' and a SqlParameter can belong to only one parameter collection at a
						' time.
						scCommand.Parameters.AddRange(aspParams)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Combines the equality filter of the ParamArray overload with an optional ORDER BY, so
		''' both null or blank strOrderBy and an empty parameter list are allowed.
		''' </summary>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")
				' The ORDER BY is appended after the WHERE because SQL requires that order;
				' reversing these two lines would produce invalid SQL whenever both are present.
				If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddRange(aspParams)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Like the equality overload, except that string values are compared with LIKE, so
		''' wildcards such as '%' or '_' must be inside the value itself because the code adds none.
		''' </summary>
		Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					' The test uses the parameter's current Value: a string such as "Admin%" gives
					' "[PrivilegeDescription] LIKE @PrivilegeDescription", while a number, DBNull
					' or Nothing falls through to "=".
					If TypeOf (spParam.Value) Is String Then
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")

				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddRange(aspParams)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Same LIKE-or-equality filter as GetDataSetLike, followed by the checked ORDER BY when
		''' strOrderBy is not blank.
		''' </summary>
		Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf (spParam.Value) Is String Then
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")
				If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddRange(aspParams)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Looks up by primary-key value with a fixed parameterised query and returns a DataSet
		''' that holds the matching rows, or none if no row has that ID.
		''' </summary>
		Friend Shared Function GetDataSet(lngPrivilegeID As Int64) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						' AddWithValue infers the SQL type from the Int64 argument, which maps to
						' bigint.
						scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Builds the same ID query as the overload above and adds an ORDER BY in one expression,
		''' appending an empty string when strOrderBy is blank.
		''' </summary>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, lngPrivilegeID As Int64) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderByClause(strOrderBy))
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Runs the same ID query as GetDataSet(lngPrivilegeID) and returns the same DataSet shape;
		''' only the method name in the error message differs.
		''' </summary>
		Friend Shared Function GetRecord(ByVal lngPrivilegeID As Int64) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Despite the name, nothing limits the result to one row: every row that matches all the
		''' equality tests is returned in the DataSet.
		''' </summary>
		Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")

				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddRange(aspParams)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' LIKE-based version of GetRecord; a string value with wildcards can match many rows, and
		''' all of them are returned.
		''' </summary>
		Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges
			Dim dsxDataSet As clsDsxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf (spParam.Value) Is String Then
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")

				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 30
						scCommand.Parameters.AddRange(aspParams)
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)
							dsxDataSet = New clsDsxPrivileges()
							sdaDataAdapter.Fill(dsxDataSet, "xPrivileges")
						End Using
					End Using
					scConnection.Close()
				End Using
				Return dsxDataSet

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

	#End Region

	#Region " DataRows "

		''' <summary>
		''' Uses the caller's connection and neither closes nor disposes it. Fill opens a closed
		''' connection and closes it again, and it leaves an already open one open. The method
		''' returns the first row read, or Nothing when the table is empty, and with no ORDER BY the
		''' server decides which row comes first.
		''' </summary>
		Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxPrivileges
			Dim drxDataRow As clsDrxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						Using dtxDataTable As New clsDtxPrivileges()
							sdaDataAdapter.Fill(dtxDataTable)
							' The row is cast to clsDrxPrivileges; a row of any other type would
							' raise InvalidCastException, which is wrapped below.
							If (dtxDataTable.Rows.Count > 0) Then drxDataRow = CType(dtxDataTable.Rows(0), clsDrxPrivileges)
						End Using
					End Using
				End Using
				Return drxDataRow

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Returns only the first row that matches every equality test, or Nothing when none match;
		''' the caller's connection stays under the caller's control.
		''' </summary>
		Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxPrivileges
			Dim drxDataRow As clsDrxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						Using dtxDataTable As New clsDtxPrivileges()
							sdaDataAdapter.Fill(dtxDataTable)
							If (dtxDataTable.Rows.Count > 0) Then drxDataRow = CType(dtxDataTable.Rows(0), clsDrxPrivileges)
						End Using
					End Using
				End Using
				Return drxDataRow

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' The first row that matches the LIKE-or-equality filter, or Nothing. With a broad pattern
		''' such as "%", this is simply whichever matching row the server returns first.
		''' </summary>
		Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxPrivileges
			Dim drxDataRow As clsDrxPrivileges = Nothing

			Try
				Dim lstParamFields As New Generic.List(Of String)
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

				For Each spParam As SqlParameter In aspParams
					If (Not spParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf (spParam.Value) Is String Then
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstParamFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If (lstParamFields.Count > 0) Then strSQL &= " WHERE " & Join(lstParamFields.ToArray(), " AND ")

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						Using dtxDataTable As New clsDtxPrivileges()
							sdaDataAdapter.Fill(dtxDataTable)
							If (dtxDataTable.Rows.Count > 0) Then drxDataRow = CType(dtxDataTable.Rows(0), clsDrxPrivileges)
						End Using
					End Using
				End Using
				Return drxDataRow

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

		''' <summary>
		''' Single-row lookup by ID on the caller's connection; it returns Nothing rather than
		''' throwing when no row has that ID.
		''' </summary>
		Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, lngPrivilegeID As Int64) As clsDrxPrivileges
			Dim drxDataRow As clsDrxPrivileges = Nothing

			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						Using dtxDataTable As New clsDtxPrivileges()
							sdaDataAdapter.Fill(dtxDataTable)
							If (dtxDataTable.Rows.Count > 0) Then drxDataRow = CType(dtxDataTable.Rows(0), clsDrxPrivileges)
						End Using
					End Using
				End Using
				Return drxDataRow

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

	#End Region

	#Region " DataTables "

		''' <summary>
		''' Reads the whole table through the caller's connection into a new clsDtxPrivileges that
		''' the caller then owns.
		''' </summary>
		Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxPrivileges
			Try
				Dim strSQL As String = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						Dim dtxDataTable As New clsDtxPrivileges()
						sdaDataAdapter.Fill(dtxDataTable)
						' Returning from inside the Using blocks still disposes the adapter and
						' command, but the table is created outside any Using, so it is handed
						' back undisposed.
						Return dtxDataTable
					End Using
				End Using

			Catch ex As Threading.ThreadAbortException
				Throw
			Catch ex As Exception
				Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
			End Try
		End Function

	#End Region

	#Region " Helpers "

		''' <summary>
		''' Allows only a comma-separated list of column names, each optionally dotted or bracketed
		''' and optionally followed by ASC or DESC. "[PrivilegeLevel] DESC, PrivilegeID" passes,
		''' while any clause containing ';', a quote, '(', '-' or further words throws.
		''' </summary>
		Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
			' Callers pass only non-blank text, but a whitespace-only string would still match the
			' pattern below because its outer group is optional.
			If String.IsNullOrEmpty(strOrderBy) Then Return strOrderBy
			' The pattern is anchored at both ends, so the whole clause must be such a list.
			If Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
				' No partial clause is ever returned, so rejected text never reaches the SQL
				' string, and the caller's handler wraps this exception a second time.
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			Return strOrderBy
		End Function

	#End Region

#End Region

End Class
