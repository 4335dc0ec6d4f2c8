' Provides shared query helpers that read the WarrantyID, WarrantyDescription and WarrantyIsActive
' columns of qWarranty into typed results. One group opens its own connection from
' g_strConnectionString and returns a filled clsDsqWarranty dataset. The other group runs on a
' SqlConnection the caller supplies and returns either a clsDtqWarranty table or a single
' clsDrqWarranty row. Filters are built from SqlParameter names, each mapped to the bracketed
' column of the same name. Plain variants compare with '='; the Like variants use LIKE for string
' values. Sort variants append an ORDER BY only after IsValidOrderBy accepts it. Any error other
' than a thread abort is rethrown as an ApplicationException that wraps the original.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqWarranty

#Region " Methods "

	''' <summary>
	''' Checks that a sort expression only names columns, optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
		' A Nothing expression is rejected here instead of reaching Regex.IsMatch, so each caller
		' turns a missing sort order into its "Invalid sort order" exception.
		If strOrderBy Is Nothing Then Return False
		' The pattern accepts one or more comma-separated items. Each item is an optional
		' qualifier and a column, each written as bare word characters or as one bracketed word,
		' with an optional ASC or DESC in any case. For example "WarrantyDescription desc,
		' [WarrantyID]" and "qWarranty.WarrantyID ASC" match. An empty string, "[Warranty ID]" (a
		' space inside brackets), a function call, or text containing a semicolon, quote or
		' parenthesis does not match, because the anchors leave no room for other characters.
		Return Regex.IsMatch(strOrderBy,
			"^\s*((\[\w+\]|\w+)\.)?(\[\w+\]|\w+)(\s+(ASC|DESC))?\s*(,\s*((\[\w+\]|\w+)\.)?(\[\w+\]|\w+)(\s+(ASC|DESC))?\s*)*$",
			RegexOptions.IgnoreCase)
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDsqWarranty filed with all of the records in the database matching the specified parameters.
	''' </summary>
	''' <returns>
	''' A filled clsDsqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		' Everything inside the Try is wrapped, including the leading-'@' check, so the caller
		' receives an ApplicationException whose InnerException is the original error.
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			' Each parameter becomes one equality test on the column of the same name, so
			' parameter names double as column names. For example, @WarrantyIsActive gives
			' "[WarrantyIsActive] = @WarrantyIsActive". Two parameters are joined with AND. An
			' empty ParamArray adds no WHERE clause and returns every row.
			For Each varParameter As SqlParameter In aspParams
				' A name without a leading '@' is rejected while the SQL is still being built,
				' before any connection is opened.
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				' Trim strips '@' from both ends of the name, and what remains becomes the
				' bracketed column. The name is spliced into the SQL text, while the value travels
				' only as a bound parameter.
				lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			' The connection is disposed by Using even when Open or Fill throws, so the explicit
			' Close below is reached only on success.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					' CommandTimeout is in seconds, so a query running past 30 seconds fails and
					' is reported through the wrapping catch.
					scCommand.CommandTimeout = 30
					' The same parameter objects that produced the WHERE text are bound here, so
					' every @name placeholder in the SQL has a value with that exact name.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsDsqWarranty
						' Rows go into the dataset table named qWarranty. A query with no matches
						' still returns a new, empty dataset rather than Nothing.
						sdaAdapter.Fill(GetDataSet, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so callers see the abort itself rather than an
			' ApplicationException wrapping it.
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	''' <summary>
	''' Builds the same equality filter as the ParamArray GetDataSet, then appends an ORDER BY after
	''' the WHERE clause. A sort expression cannot be sent as a parameter, so it is concatenated
	''' into the SQL text, and only after IsValidOrderBy accepts it.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	 ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			' The check runs after the filter loop, so a parameter name without '@' is reported
			' before a bad sort order. The exception thrown here is caught by the general handler
			' below. For example, "WarrantyID;" reaches the caller as an ApplicationException
			' whose InnerException carries "Invalid sort order: WarrantyID;".
			If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			strSelect &= " ORDER BY " & strOrderBy
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsqWarranty
						sdaAdapter.Fill(GetDataSetSort, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	''' <summary>
	''' Works like the ParamArray GetDataSet, except that parameters whose Value is a String are
	''' compared with LIKE, so the caller puts any wildcards into the value itself.
	''' </summary>
	Friend Shared Function GetDataSetLike( _
	 ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				' The choice depends on the runtime type of Value, not on the parameter's declared
				' SqlDbType. For example, "Ext%" on @WarrantyDescription gives
				' "[WarrantyDescription] LIKE @WarrantyDescription" and matches descriptions that
				' start with Ext. A Boolean or number falls through to '='.
				If TypeOf (varParameter.Value) Is String Then
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & varParameter.ParameterName)
				Else
					' DBNull.Value is not a String, so it also lands here. "= NULL" matches no
					' rows under SQL Server's default ANSI_NULLS setting, so a null value cannot
					' select rows with a null column through these helpers.
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' One AddRange binds the values for both LIKE and '=' clauses, since each
					' clause refers to its parameter by the same name.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetDataSetLike = New clsDsqWarranty
						sdaAdapter.Fill(GetDataSetLike, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	''' <summary>
	''' Combines the LIKE rule of GetDataSetLike with the validated ORDER BY of GetDataSetSort. The
	''' filter is built first and the sort expression is checked second, and both failures are
	''' wrapped by the catch below.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
	 ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				If TypeOf (varParameter.Value) Is String Then
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & varParameter.ParameterName)
				Else
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' The expression is appended exactly as the caller wrote it once validated. Sort
			' columns therefore need no '@' and may use any column the source exposes, including
			' ones outside the three selected.
			strSelect &= " ORDER BY " & strOrderBy
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetDataSetLikeSort = New clsDsqWarranty
						sdaAdapter.Fill(GetDataSetLikeSort, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDsqWarranty filed with records from the database matching the specified key fields.
	''' </summary>
	''' <returns>
	''' A filled clsDsqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetDataSet( _
	 ByVal lngWarrantyID As Int64) As clsDsqWarranty
		Try
			Dim strSelect As String
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]" & _
				" WHERE [WarrantyID] = @WarrantyID"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Int64 argument, giving a bigint
					' parameter. Here the WHERE text is fixed, so the compared column never comes
					' from the caller.
					scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsDsqWarranty
						sdaAdapter.Fill(GetDataSet, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	 ByVal lngWarrantyID As Int64) As clsDsqWarranty
		Try
			Dim strSelect As String
			' Here the sort expression is checked before any SQL is built; the result is then
			' filtered by the key and ordered.
			If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]" & _
				" WHERE [WarrantyID] = @WarrantyID" & _
				" ORDER BY " & strOrderBy
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsqWarranty
						sdaAdapter.Fill(GetDataSetSort, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDsqWarranty filed with records from the database matching the specified key fields.
	''' </summary>
	''' <returns>
	''' A filled clsDsqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetRecord( _
	 ByVal lngWarrantyID As Int64) As clsDsqWarranty
		' Runs the same keyed query as the WarrantyID overload of GetDataSet and returns a whole
		' dataset. That dataset is empty rather than Nothing when no row has this WarrantyID.
		Try
			Dim strSelect As String
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]" & _
				" WHERE [WarrantyID] = @WarrantyID"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' The key is bound as a parameter, so the value never appears in the SQL text.
					scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetRecord = New clsDsqWarranty
						sdaAdapter.Fill(GetRecord, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDsqWarranty filed with the record in the database matching the specified parameters.
	''' </summary>
	''' <returns>
	''' A filled clsDsqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		' Builds exactly the same equality filter as the ParamArray GetDataSet. If the given
		' parameters do not narrow the result to one row, every matching row is loaded, and an
		' empty ParamArray loads them all.
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetRecord = New clsDsqWarranty
						sdaAdapter.Fill(GetRecord, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDsqWarranty filed with the record in the database matching the specified parameters.
	''' </summary>
	''' <returns>
	''' A filled clsDsqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetRecordLike( _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		' Uses the same LIKE-or-equality rule as GetDataSetLike. For example, a value of "%" on a
		' string column matches every row whose value in that column is not null.
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				If TypeOf (varParameter.Value) Is String Then
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & varParameter.ParameterName)
				Else
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' The bound values are the ones whose runtime types chose LIKE or '=' in the
					' loop above.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						GetRecordLike = New clsDsqWarranty
						sdaAdapter.Fill(GetRecordLike, "qWarranty")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDrqWarranty filed with the first record in the database.
	''' </summary>
	''' <returns>
	''' A filled clsDrqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlConnection) As clsDrqWarranty
		' Runs on the caller's connection and never opens or closes it directly.
		' SqlDataAdapter.Fill opens a closed connection for the call and closes it again
		' afterwards, and it leaves an already open connection open. With no WHERE or ORDER BY,
		' the whole source is read and only the first row is kept, and which row comes first is up
		' to the server.
		Try
			Dim strSelect As String
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtqWarranty As New clsDtqWarranty
						sdaAdapter.Fill(dtqWarranty)
						' When nothing is returned, the return variable is never assigned, so the
						' function yields Nothing and callers must check for it. The cast relies
						' on the typed table producing clsDrqWarranty rows.
						If dtqWarranty.Rows.Count > 0 Then _
                        GetDataRow = CType(dtqWarranty.Rows(0), clsDrqWarranty)
					End Using
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDrqWarranty
		' Applies the equality filter of the ParamArray GetDataSet on the caller's connection. It
		' keeps only the first matching row, or returns Nothing when no row matches.
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				' With an empty ParamArray, nothing is bound and no WHERE clause exists, so this
				' reduces to the unfiltered GetDataRow.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtqWarranty As New clsDtqWarranty
						sdaAdapter.Fill(dtqWarranty)
						If dtqWarranty.Rows.Count > 0 Then _
                        GetDataRow = CType(dtqWarranty.Rows(0), clsDrqWarranty)
					End Using
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	Friend Shared Function GetDataRowLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDrqWarranty
		' Applies LIKE to string values as GetDataSetLike does. A pattern such as "Ext%" can match
		' several rows, and only the first one the server returns is kept, since no ORDER BY is
		' added.
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				If TypeOf (varParameter.Value) Is String Then
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & varParameter.ParameterName)
				Else
					lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtqWarranty As New clsDtqWarranty
						sdaAdapter.Fill(dtqWarranty)
						' As in the other row getters, zero matches leave the result as Nothing.
						If dtqWarranty.Rows.Count > 0 Then _
                        GetDataRowLike = CType(dtqWarranty.Rows(0), clsDrqWarranty)
					End Using
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDrqWarranty filled with records from the database matching the specified key fields.
	''' </summary>
	''' <returns>
	''' A filled clsDrqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
	 ByVal lngWarrantyID As Int64) As clsDrqWarranty
		' Looks up a row by WarrantyID on the caller's connection. It returns Nothing when no row
		' has that key, and the first returned row if more than one does.
		Try
			Dim strSelect As String
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]" & _
				" WHERE [WarrantyID] = @WarrantyID"
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				' The key is typed as bigint through the inferred Int64, matching the other keyed
				' overloads.
				scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtqWarranty As New clsDtqWarranty
						sdaAdapter.Fill(dtqWarranty)
						If dtqWarranty.Rows.Count > 0 Then _
                        GetDataRow = CType(dtqWarranty.Rows(0), clsDrqWarranty)
					End Using
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

	''' <summary>
	''' Retrieve a fresh instance of clsDtqWarranty filed with all of the records in the database matching the specified parameters.
	''' </summary>
	''' <returns>
	''' A filled clsDtqWarranty object.
	''' </returns>
	''' <remarks>Column names precisely match table column names.</remarks>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection) As clsDtqWarranty
		' Reads every row of qWarranty into a new typed table over the caller's connection, with
		' Fill managing the connection state as in GetDataRow.
		Try
			Dim strSelect As String
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTable = New clsDtqWarranty
					' This Fill overload loads the table directly, so no dataset table name is
					' involved. An empty result gives an empty table rather than Nothing.
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtqWarranty
		Try
			Dim strSelect As String
			' The sort expression is validated before the SQL is built. Because the order
			' expression is the only variable text, an accepted expression yields all rows in that
			' order.
			If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]" & _
				" ORDER BY " & strOrderBy
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDtqWarranty
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
		' Builds the same equality filter as the ParamArray GetDataSet, on the caller's
		' connection. It returns every matching row in a new table.
		Try
			Dim strSelect As String
			Dim lstWhere As New List(Of String)
			strSelect = _
				"SELECT " & _
					"[WarrantyID], " & _
					"[WarrantyDescription], " & _
					"[WarrantyIsActive] " & _
				"FROM [qWarranty]"
			For Each varParameter As SqlParameter In aspParams
				If Not varParameter.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & varParameter.ParameterName)
				lstWhere.Add("[" & varParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & varParameter.ParameterName)
			Next
			If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				' Each parameter must already carry its '@' name, which has been checked above,
				' before it is bound here.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTable = New clsDtqWarranty
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch thrException As System.Threading.ThreadAbortException
			Throw
		Catch excAny As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & excAny.Message, excAny)
		End Try
	End Function

#End Region

End Class
