' Reads rows of the xAddresses table through ADO.NET and returns the first matching row, a typed
' table or a typed DataSet. Every method starts from the same nine-column SELECT. Most then add a
' WHERE clause, built either from caller-supplied SqlParameters (each name, minus its '@', becomes
' the column it filters) or from a single AddressID. The Sort variants append an ORDER BY that
' SafeOrderBy has checked, and the Like variants compare string-valued parameters with LIKE
' instead of =. Results are filled through a SqlDataAdapter on the caller's connection and
' transaction, and every failure except a thread abort surfaces as an ApplicationException
' wrapping the original error.
Partial Friend NotInheritable Class clsDbxAddresses

	#Region " Select "

	''' <summary>
	''' Checks that an ORDER BY clause holds only column names, brackets, commas and sort keywords.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String

		' Only a comma-separated list of column names passes, each plain or in square brackets,
		' optionally dotted and optionally followed by ASC or DESC, so quotes, semicolons,
		' parentheses, hyphens and further words make it throw. Example: "[PostcodeID]
		' DESC, AddressLine1" passes; "AddressLine1; x" throws.
		If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			' Every caller invokes this inside its own Try, so this exception reaches the caller
			' wrapped a second time, with the method's prefix in front of this message.
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If

		' The clause is returned unchanged, with no quoting or rewriting, so what passes the
		' pattern is exactly what goes after ORDER BY. Null or empty input comes straight back,
		' but callers skip this function for blank clauses anyway.
		Return strOrderBy

	End Function

	''' <summary>
	''' Gets one record from xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDrxAddresses

		' Stays Nothing when no row matches, so callers must test for Nothing rather than expect
		' an exception on a miss.
		Dim drxAddresses As clsDrxAddresses = Nothing

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			' Each parameter contributes one equality test, and the tests are joined with AND.
			' With no parameters no WHERE is added, and the first row of the whole table is
			' returned.
			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				' The column name is derived from the parameter name, so a parameter without '@'
				' would not form a valid placeholder and is rejected before any SQL runs.
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				' Trim strips '@' from both ends, so "@SuburbID" yields "[SuburbID] = @SuburbID".
				' The parameter name must therefore match a column of xAddresses exactly, or the
				' server rejects the query.
				aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' 30 seconds, applied to each command this class runs.
				cmCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached to this command. ADO.NET
				' refuses to add a parameter that another command's collection already holds, so
				' callers should build fresh parameters for each call.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					Using dtxAddresses As clsDtxAddresses = New clsDtxAddresses()

						' Fill runs the query into the typed table. If the connection is closed,
						' the adapter opens and closes it around the read; a supplied transaction
						' needs an already open connection that it belongs to.
						daAdapter.Fill(dtxAddresses)
						' Only the first row is kept, and any further matches are discarded. The
						' order is whatever the server returns, since no ORDER BY is added.
						If dtxAddresses.Rows.Count > 0 Then
							drxAddresses = dtxAddresses.Rows(0)
						End If

					End Using

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not disguised as a data error by the wrapper
			' below.
			Throw

		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is repeated after
			' the method and table names for logs.
			Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		' Either the first matching row or Nothing.
		Return drxAddresses

	End Function

	''' <summary>
	''' Gets one record from xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataRowLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDrxAddresses

		' Same shape as GetDataRow with parameters, except that string-valued parameters are
		' matched with LIKE.
		Dim drxAddresses As clsDrxAddresses = Nothing

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
				' typed as text whose Value is DBNull or a non-String object still gets "=".
				If TypeOf MyParam.Value Is String Then
					' Wildcards in the value are honoured: Value "12 %" for "@AddressLine1" gives
					' "[AddressLine1] LIKE @AddressLine1" and matches any line starting with "12
					' ". A value without % or _ behaves as equality.
					aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] LIKE " & MyParam.ParameterName)
				Else
					aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
				End If
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					Using dtxAddresses As clsDtxAddresses = New clsDtxAddresses

						daAdapter.Fill(dtxAddresses)
						If dtxAddresses.Rows.Count > 0 Then
							drxAddresses = dtxAddresses.Rows(0)
						End If

					End Using

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return drxAddresses

	End Function

	''' <summary>
	''' Gets one record from xAddresses.
	''' AddressID = @AddressID
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	''' <param name="lngAddressID">PK.</param>
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal lngAddressID As Long _
	) As clsDrxAddresses

		' Nothing is returned when no row has this AddressID.
		Dim drxAddresses As clsDrxAddresses = Nothing

		Try

			' The key is the only filter here, and it is fixed in the SQL and bound as a
			' parameter.
			Dim strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				' AddWithValue infers the parameter type from the Long argument, which maps to
				' bigint.
				cmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					Using dtxAddresses As clsDtxAddresses = New clsDtxAddresses()

						daAdapter.Fill(dtxAddresses)
						' Only the first row is kept if the key filter matches several.
						If dtxAddresses.Rows.Count > 0 Then
							drxAddresses = dtxAddresses.Rows(0)
						End If

					End Using

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return drxAddresses

	End Function

	''' <summary>
	''' Get all records in xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataTable( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction _
	) As clsDtxAddresses

		' Assigned only inside the Try. Every failure path throws, so the Return below never sees
		' it unset.
		Dim dtxAddresses As clsDtxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			' The parameterless overload has no WHERE and returns every row in server order.
			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					' An empty table still gives a non-Nothing result with zero rows.
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Get all records in xAddresses.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataTableSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			Dim strSQL As String
			' A null, empty or whitespace-only clause adds no ORDER BY, so rows come in server
			' order. Anything else must pass SafeOrderBy, e.g. "PostcodeID DESC" gives "... FROM
			' [xAddresses] ORDER BY PostcodeID DESC".
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy(strOrderBy))

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets records from xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataTable( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			' Builds the same AND-joined equality filter as GetDataRow, but every matching row is
			' returned, not just the first.
			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				' Parameters are added only after the SQL text is final. Their names must match
				' the placeholders written into the WHERE clause above.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets records from xAddresses.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataTableSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If
			' Appended after the WHERE clause because SQL requires ORDER BY to follow it. A
			' whitespace-only argument is treated as no sort.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets records from xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataTableLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				' String values become LIKE tests and all others stay "=". For example,
				' "@AddressLine1" = "%Street%" with "@CountryID" = 3 gives "WHERE [AddressLine1]
				' LIKE @AddressLine1 AND [CountryID] = @CountryID".
				If TypeOf MyParam.Value Is String Then
					aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] LIKE " & MyParam.ParameterName)
				Else
					aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
				End If
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets records from xAddresses.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataTableLikeSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				' Same LIKE-or-equals choice as GetDataTableLike, made per parameter from the
				' runtime type of its Value.
				If TypeOf MyParam.Value Is String Then
					aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] LIKE " & MyParam.ParameterName)
				Else
					aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
				End If
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If
			' The sort is added after the mixed LIKE and equality filter is complete, so the
			' clause order stays WHERE then ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets all records in xAddresses.
	''' AddressID = @AddressID
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	''' <param name="lngAddressID">PK.</param>
	Friend Shared Function GetDataTable( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal lngAddressID As Long _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			' Returns a table rather than a single row, so a key that matches nothing yields an
			' empty table instead of Nothing.
			Dim strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				' Bound as bigint, inferred from the Long argument, the same as in the single-row
				' lookup.
				cmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets all records in xAddresses.
	''' AddressID = @AddressID
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	''' <param name="lngAddressID">PK.</param>
	Friend Shared Function GetDataTableSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal lngAddressID As Long _
	) As clsDtxAddresses

		Dim dtxAddresses As clsDtxAddresses

		Try

			' The key filter is fixed in the string, and the checked ORDER BY, when present,
			' follows it directly.
			Dim strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy(strOrderBy))

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dtxAddresses = New clsDtxAddresses()
					daAdapter.Fill(dtxAddresses)

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dtxAddresses

	End Function

	''' <summary>
	''' Gets all records in xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction _
	) As clsDsxAddresses

		Dim dsxAddresses As clsDsxAddresses

		Try

			Dim strSQL As String
			' Same unfiltered query as GetDataTable. The difference is that results go into the
			' typed DataSet.
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dsxAddresses = New clsDsxAddresses()
					' Rows land in the DataSet table named "xAddresses", which the adapter creates
					' if the DataSet lacks it. Code reading the result should look the table up by
					' that name.
					daAdapter.Fill(dsxAddresses, "xAddresses")

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dsxAddresses

	End Function

	''' <summary>
	''' Gets all records in xAddresses.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction _
	) As clsDsxAddresses

		Dim dsxAddresses As clsDsxAddresses

		Try

			Dim strSQL As String
			' The sort rule is the same as in GetDataTableSort: blank means server order, and
			' anything else must pass SafeOrderBy first.
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy(strOrderBy))

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dsxAddresses = New clsDsxAddresses()
					daAdapter.Fill(dsxAddresses, "xAddresses")

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dsxAddresses

	End Function

	''' <summary>
	''' Gets records from xAddresses.
	''' </summary>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDsxAddresses

		Dim dsxAddresses As clsDsxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				' Each parameter becomes "[Column] = @Column", joined with AND, exactly as in the
				' other parameter overloads. With no parameters every row is read.
				aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dsxAddresses = New clsDsxAddresses()
					' The filtered rows go into the DataSet table named "xAddresses".
					daAdapter.Fill(dsxAddresses, "xAddresses")

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		Return dsxAddresses

	End Function

	''' <summary>
	''' Gets records from xAddresses.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY.</param>
	''' <param name="scConnection">The database connection.</param>
	''' <param name="stTransaction">The database transaction.</param>
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) As clsDsxAddresses

		Dim dsxAddresses As clsDsxAddresses

		Try

			Dim strSQL As String
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			Dim aslstWhereClause As New List(Of String)
			For Each MyParam As SqlClient.SqlParameter In aspParams
				If Not MyParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & MyParam.ParameterName)
				End If
				aslstWhereClause.Add("[" & MyParam.ParameterName.Trim("@"c) & "] = " & MyParam.ParameterName)
			Next
			If aslstWhereClause.Count > 0 Then
				strSQL += " WHERE " + Join(aslstWhereClause.ToArray, " AND ")
			End If
			' Added only after the WHERE clause is built, because ORDER BY must come last in the
			' statement.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)

					dsxAddresses = New clsDsxAddresses()
					' The filtered and sorted rows fill the "xAddresses" table of the typed
					' DataSet. The sort order carries over into that table's row order.
					daAdapter.Fill(dsxAddresses, "xAddresses")

				End Using

			End Using

		Catch ex1 As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)

		End Try

		' The DataSet is returned even when no row matched, in which case its "xAddresses" table
		' is empty.
		Return dsxAddresses

	End Function

	#End Region

End Class
