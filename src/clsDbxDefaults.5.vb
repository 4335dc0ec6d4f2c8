' Reads rows from the xDefaults table and returns them as one typed row (clsDrxDefaults), a typed
' table (clsDtxDefaults) or a typed data set (clsDsxDefaults). Every method selects the same three
' columns. Some add a WHERE clause built from the caller's SqlParameter names, some add an ORDER
' BY that ValidateDefaultsOrderBy must approve first, and the rest filter on DefaultID alone. Each
' query runs on the caller's connection and transaction with a 30-second timeout, and a
' SqlDataAdapter fills the typed container. Any failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxDefaults

#Region " DataRetrieval "

#Region " GetDataRow "


	 ''' <summary>
	 '''		 Executes SQL SELECT statement for current table and returns first row
	 ''' </summary>
	Friend Shared Function GetDataRow( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
		 ) As clsDrxDefaults

		 ' Stays Nothing when the query matches no row, so callers must test the result for
		 ' Nothing before using it.
		 Dim drxFirstRow As clsDrxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 ' Each parameter's name serves twice: once as a column name and once as a
			 ' placeholder.
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 ' With no parameters the loop adds nothing, and the query returns every row of the
			 ' table.
			 For Each scParam In aspParams
				 ' Runs before any SQL is sent, so a badly named parameter fails fast. The error
				 ' is still wrapped by the general Catch below.
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 ' Trim strips '@' from both ends of the name to get the column. For example,
				 ' "@DefaultKey" becomes "[DefaultKey] = @DefaultKey".
				 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			 Next
			 ' Conditions are joined with AND, so every parameter must match. Two parameters give
			 ' "WHERE [DefaultKey] = @DefaultKey AND [DefaultValue] = @DefaultValue".
			 If aWhere.Count > 0 Then
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 ' The limit is 30 seconds for the command to run; a slower query raises an
				 ' exception, which the Catch below wraps.
				 sqlCommand.CommandTimeout = 30
				 ' Binds the caller's own parameter objects, whose names must match the
				 ' placeholders just written into the WHERE clause.
				 sqlCommand.Parameters.AddRange(aspParams)

				 ' Fill opens the connection itself if it is closed and then restores its state. A
				 ' non-Nothing transaction needs the connection already open.
				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 Using dtxDefaults As New clsDtxDefaults
						 sdaAdapter.Fill(dtxDefaults)

						 'populate return value
						 If dtxDefaults.Rows.Count > 0 Then
							 ' Only the first row is returned and any others are ignored. No ORDER
							 ' BY is given, so when several rows match, which one comes first is
							 ' up to the server.
							 drxFirstRow = dtxDefaults.Rows(0)
						 End If
					 End Using 'dtxDefaults
				 End Using 'sdaAdapter
			 End Using 'sqlCommand

		 Catch ex As System.Threading.ThreadAbortException
			 ' Rethrown as-is so a thread abort is not buried inside the ApplicationException
			 ' wrapper below.
			 Throw

		 Catch ex As Exception
			 ' Adds the method and table name to the message and keeps the original exception,
			 ' such as a SqlException or the missing '@' error, as InnerException.
			 Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return drxFirstRow

	 End Function

	 ''' <summary>
	 '''		 Executes SQL SELECT statement for current table and returns first row
	 ''' </summary>
	 Friend Shared Function GetDataRowLike( _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlParameter _
			 ) As clsDrxDefaults

		 ' Same contract as GetDataRow: Nothing when no row matches, otherwise the first row
		 ' returned.
		 Dim drxFirstRow As clsDrxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 ' Builds the filter the same way as GetDataRow, except that the operator depends on
			 ' each parameter's value type.
			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 ' String values get LIKE, so the caller can use SQL wildcards. For example,
				 ' "@DefaultKey" with value "app%" gives "[DefaultKey] LIKE @DefaultKey". Numbers,
				 ' DBNull and Nothing are not String, so they fall back to equality.
				 If TypeOf scParam.Value Is String Then
					 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				 Else
					 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				 End If
			 Next
			 If aWhere.Count > 0 Then
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30
				 sqlCommand.Parameters.AddRange(aspParams)

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 Using dtxDefaults As New clsDtxDefaults
						 sdaAdapter.Fill(dtxDefaults)

						 'populate return value
						 If dtxDefaults.Rows.Count > 0 Then
							 ' As in GetDataRow, the first of possibly many matches is returned in
							 ' server order, which is more likely to matter here because LIKE
							 ' patterns often match several rows.
							 drxFirstRow = dtxDefaults.Rows(0)
						 End If
					 End Using 'dtxDefaults
				 End Using 'sdaAdapter
			 End Using 'sqlCommand

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 ' The wrapper message names GetDataRow, so this method's errors read the same as the
			 ' exact-match version's.
			 Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return drxFirstRow

	 End Function


	 ''' <summary>
	 '''		 Executes SQL SELECT statement for current table filtered by KEY and returns result in strongly-typed row.
	 ''' </summary>
	 ''' <overloads>Has 1 overload</overloads>
	 Friend Shared Function GetDataRow( _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal lngDefaultID As Long _
			 ) As clsDrxDefaults

		 ' Nothing is returned when no row has the given DefaultID.
		 Dim drxFirstRow As clsDrxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30
				 ' AddWithValue infers the SQL type from the Long argument. For example,
				 ' lngDefaultID = 42 selects rows whose DefaultID is 42.
				 sqlCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 Using dtxDefaults As New clsDtxDefaults
						 sdaAdapter.Fill(dtxDefaults)

						 'populate return value
						 If dtxDefaults.Rows.Count > 0 Then
							 ' The first matching row becomes the result; if DefaultID is not
							 ' unique in the database, any later matches are dropped.
							 drxFirstRow = dtxDefaults.Rows(0)
						 End If
					 End Using
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return drxFirstRow

	 End Function

#End Region 'GetDataRow

	 ''' <summary>
	 '''		 Checks that a sort clause only names columns of the current table, optionally with ASC or DESC.
	 ''' </summary>
	 Private Shared Function ValidateDefaultsOrderBy(ByVal strOrderBy As String) As String

		 ' Nothing, empty or blank input is rejected, because it would leave "ORDER BY " with
		 ' nothing after it.
		 If String.IsNullOrWhiteSpace(strOrderBy) Then
			 Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		 End If

		 Dim strItem As String
		 ' Each comma-separated item must be one of the three columns. It may carry brackets, an
		 ' xDefaults prefix and ASC or DESC, in any letter case. "DefaultKey desc,
		 ' [xDefaults].[DefaultID]" passes. "NEWID()" fails, and so does "DefaultKey," because the
		 ' empty item after the comma does not match.
		 For Each strItem In strOrderBy.Split(","c)
			 If Not Regex.IsMatch(strItem, "^\s*(\[?xDefaults\]?\.)?\[?(DefaultID|DefaultKey|DefaultValue)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				 ' The whole input is reported, not just the item that failed, and the first bad
				 ' item stops the check.
				 Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			 End If
		 Next

		 ' Returned unchanged so callers can concatenate the result straight into their SQL text;
		 ' this check is the only guard on that text.
		 Return strOrderBy

	 End Function

	 ''' <summary>
	 ''' Returns every row of xDefaults with no filter or ordering.
	 ''' </summary>
	 Friend Shared Function GetDataTable( _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction _
			 ) As clsDtxDefaults

		 ' If Fill fails, the Catch throws, so callers never receive a partly filled table from
		 ' this method.
		 Dim dtxDefaults As clsDtxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 ' The table is not wrapped in Using because it is returned. The caller owns
					 ' it and must dispose it.
					 dtxDefaults = New clsDtxDefaults
					 sdaAdapter.Fill(dtxDefaults)
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 ' An empty table, not Nothing, comes back when xDefaults has no rows.
		 Return dtxDefaults

	 End Function

	 ''' <summary>
	 '''		 Executes SELECT statement for current table orders it by the specified column order and returns result in strongly-typed row.
	 ''' </summary>
	 Friend Shared Function GetDataTableSort( _
			 ByVal strOrderBy As String, _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction _
			 ) As clsDtxDefaults

		 ' Returns all rows, sorted by a checked column list.
		 Dim dtxDefaults As clsDtxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults] ORDER BY " & ValidateDefaultsOrderBy(strOrderBy)

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 dtxDefaults = New clsDtxDefaults
					 sdaAdapter.Fill(dtxDefaults)
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return dtxDefaults

	 End Function

	 ''' <summary>
	 ''' Returns every row whose columns equal the parameter values; each parameter name is taken as
	 ''' the column to compare.
	 ''' </summary>
	 Friend Shared Function GetDataTable( _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlParameter _
			 ) As clsDtxDefaults

		 Dim dtxDefaults As clsDtxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 ' Parameter names must start with '@' and, once it is stripped, must name a column of
			 ' xDefaults, or the server rejects the query.
			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			 Next
			 If aWhere.Count > 0 Then
				 ' With no parameters this is skipped, and the method behaves like the unfiltered
				 ' GetDataTable.
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30
				 sqlCommand.Parameters.AddRange(aspParams)

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 dtxDefaults = New clsDtxDefaults
					 sdaAdapter.Fill(dtxDefaults)
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return dtxDefaults

	 End Function

	 ''' <summary>
	 '''		 Executes SELECT statement for current table and returns result in strongly-typed row.
	 ''' </summary>
	 Friend Shared Function GetDataTableSort( _
			 ByVal strOrderBy As String, _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlParameter _
			 ) As clsDtxDefaults

		 ' Combines the equality filter of GetDataTable with a validated sort order.
		 Dim dtxDefaults As clsDtxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			 Next
			 If aWhere.Count > 0 Then
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 ' ORDER BY is appended only after the optional WHERE clause, as SQL requires. An
			 ' empty parameter list still gets a sorted, unfiltered result.
			 strSQL &= " ORDER BY " & ValidateDefaultsOrderBy(strOrderBy)

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30
				 sqlCommand.Parameters.AddRange(aspParams)

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 dtxDefaults = New clsDtxDefaults
					 sdaAdapter.Fill(dtxDefaults)
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return dtxDefaults

	 End Function

	 ''' <summary>
	 ''' Returns every matching row, not just the first, using the same LIKE-or-equals rule as
	 ''' GetDataRowLike.
	 ''' </summary>
	 Friend Shared Function GetDataTableLike( _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlParameter _
			 ) As clsDtxDefaults

		 Dim dtxDefaults As clsDtxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 ' Only values whose runtime type is String get LIKE. A numeric ID passed as text
				 ' would also be compared with LIKE, which the server may have to convert.
				 If TypeOf scParam.Value Is String Then
					 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				 Else
					 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				 End If
			 Next
			 If aWhere.Count > 0 Then
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30
				 sqlCommand.Parameters.AddRange(aspParams)

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 dtxDefaults = New clsDtxDefaults
					 sdaAdapter.Fill(dtxDefaults)
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return dtxDefaults

	 End Function


	 ''' <summary>
	 ''' A LIKE-or-equals filter followed by a validated sort order; this makes GetDataTableLike's
	 ''' results predictable in order.
	 ''' </summary>
	 Friend Shared Function GetDataTableLikeSort( _
			 ByVal strOrderBy As String, _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlParameter _
			 ) As clsDtxDefaults

		 Dim dtxDefaults As clsDtxDefaults = Nothing

		 Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 ' The operator is chosen by value type, the same rule used in GetDataTableLike.
				 If TypeOf scParam.Value Is String Then
					 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				 Else
					 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				 End If
			 Next
			 If aWhere.Count > 0 Then
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 ' The sort order is checked only after the WHERE loop, so a parameter name without
			 ' '@' is reported before a bad sort order.
			 strSQL &= " ORDER BY " & ValidateDefaultsOrderBy(strOrderBy)

			 'retrieve data
			 Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				 sqlCommand.CommandTimeout = 30
				 sqlCommand.Parameters.AddRange(aspParams)

				 Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					 dtxDefaults = New clsDtxDefaults
					 sdaAdapter.Fill(dtxDefaults)
				 End Using
			 End Using

		 Catch ex As System.Threading.ThreadAbortException
			 Throw

		 Catch ex As Exception
			 Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		 End Try

		 Return dtxDefaults

	 End Function
	 ''' <summary>
	 '''		 Executes SELECT statement for current table where key equals passed-in value and returns result in strongly-typed row.
	 ''' </summary>
	Friend Shared Function GetDataTable( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal lngDefaultID As Long _
			) As clsDtxDefaults

		' Returns all rows whose DefaultID equals the given value: an empty table when none exist,
		' not Nothing.
		Dim dtxDefaults As clsDtxDefaults = Nothing

		Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				' The Long value is bound as a parameter, so only the column and its comparison
				' are fixed in the SQL text.
				sqlCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dtxDefaults = New clsDtxDefaults
					sdaAdapter.Fill(dtxDefaults)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		Return dtxDefaults

	End Function


	 ''' <summary>
	 '''		 Executes SELECT statement for current table where key equals passed-in value, orders it by the specified column list, and returns result in strongly-typed row.
	 ''' </summary>
	Friend Shared Function GetDataTableSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal lngDefaultID As Long _
			) As clsDtxDefaults

		' Filters on DefaultID and sorts by the checked column list; the ORDER BY only matters
		' when more than one row shares the ID.
		Dim dtxDefaults As clsDtxDefaults = Nothing

		Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults] WHERE [DefaultID] = @DefaultID ORDER BY " & ValidateDefaultsOrderBy(strOrderBy)

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dtxDefaults = New clsDtxDefaults
					sdaAdapter.Fill(dtxDefaults)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		Return dtxDefaults

	End Function


	 ''' <summary>
	 ''' Same query as the unfiltered GetDataTable, but the result goes into a typed data set
	 ''' instead of a standalone table.
	 ''' </summary>
	 Friend Shared Function GetDataSet( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
			) As clsDsxDefaults

		' No initial value is needed: the variable is either set inside the Try or the Catch
		' throws before it is read.
		Dim dsxDefaults As clsDsxDefaults

		Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dsxDefaults = New clsDsxDefaults
					' The table name "xDefaults" sends the rows into the data set's table of that
					' name rather than a default-named new table.
					sdaAdapter.Fill(dsxDefaults, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		' The caller owns the returned data set and is responsible for disposing it.
		Return dsxDefaults

	End Function

	 ''' <summary>
	 ''' Unfiltered, sorted data-set version; the same ValidateDefaultsOrderBy rules apply.
	 ''' </summary>
	 Friend Shared Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
			) As clsDsxDefaults

		Dim dsxDefaults As clsDsxDefaults

		Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults] ORDER BY " & ValidateDefaultsOrderBy(strOrderBy)

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dsxDefaults = New clsDsxDefaults
					' Rows arrive in the validated sort order inside the "xDefaults" table of the
					' data set.
					sdaAdapter.Fill(dsxDefaults, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		Return dsxDefaults

	End Function

	 ''' <summary>
	 ''' Equality-filtered data-set version: each parameter name without its '@' is compared to a
	 ''' column with "=".
	 ''' </summary>
	 Friend Shared Function GetDataSet( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
		 ) As clsDsxDefaults

		Dim dsxDefaults As clsDsxDefaults

		Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			 Next
			 If aWhere.Count > 0 Then
				 ' Conditions are combined with AND, as in the table-returning overloads.
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dsxDefaults = New clsDsxDefaults
					' Fill targets the named table so the typed data set's schema receives the
					' rows.
					sdaAdapter.Fill(dsxDefaults, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		Return dsxDefaults

	End Function

	 ''' <summary>
	 ''' Equality filter plus validated sort, filled into a typed data set.
	 ''' </summary>
	 Friend Shared Function GetDataSetSort( _
			 ByVal strOrderBy As String, _
			 ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlParameter _
			 ) As clsDsxDefaults

		Dim dsxDefaults As clsDsxDefaults

		Try
			 'create column list
			 Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			 'create where clause
			 Dim aWhere As New List(Of String)
			 Dim scParam As SqlParameter

			 'build sql
			 Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			 For Each scParam In aspParams
				 If Not scParam.ParameterName.StartsWith("@") Then
					 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				 End If

				 aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			 Next
			 If aWhere.Count > 0 Then
				 strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			 End If

			 ' Appended after WHERE, as SQL requires; the sort text is checked before it is used.
			 strSQL &= " ORDER BY " & ValidateDefaultsOrderBy(strOrderBy)

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dsxDefaults = New clsDsxDefaults
					sdaAdapter.Fill(dsxDefaults, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		Return dsxDefaults

	End Function

	''' <summary>
	''' LIKE-or-equals filter, filled into a typed data set. There is no sorted variant of this
	''' method here.
	''' </summary>
	Friend Shared Function GetDataSetLike( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
			) As clsDsxDefaults

		Dim dsxDefaults As clsDsxDefaults

		Try
			'create column list
			Dim strColumnList As String = "[DefaultID], [DefaultKey], [DefaultValue]"

			'create where clause
			Dim aWhere As New List(Of String)
			Dim scParam As SqlParameter

			'build sql
			Dim strSQL As String = "SELECT " & strColumnList & " FROM [xDefaults]"

			For Each scParam In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If

				' String values use LIKE, so wildcards such as '%' take effect; other values use
				' equality.
				If TypeOf scParam.Value Is String Then
					aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					aWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			'retrieve data
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(sqlCommand)
					dsxDefaults = New clsDsxDefaults
					' Every matching row lands in the data set's "xDefaults" table.
					sdaAdapter.Fill(dsxDefaults, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The original error is kept as InnerException under the GetDataSet name, matching the
			' other data-set methods.
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

		Return dsxDefaults

	End Function

#End Region 'DataRetrieval

End Class
