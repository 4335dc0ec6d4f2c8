' Builds SELECT statements over the four columns of qTradingNames and runs them through
' SqlDataAdapter. The Get methods run on a connection and transaction passed in by the caller and
' return a new clsDsqTradingNames; the Fill methods open their own connection from
' g_strConnectionString and load rows into a data set the caller supplies. Filtered variants turn
' each SqlParameter name into a column condition joined with AND, Like variants use LIKE for
' string values, and Sort variants append caller-supplied ORDER BY text after any WHERE. Failures
' other than a thread abort surface as ApplicationException with the original error as
' InnerException.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Collections.Generic

''' <summary>
'''		Retrieves data from the table and returns the values in data sets.
'''	</summary>
Partial Friend NotInheritable Class clsDbqTradingNames

#Region "qTradingNames Table Data Sets"

	''' <summary>
	'''     Retrieves all records from the qTradingNames table.
	''' </summary>
	Friend Shared Function GetDataSet( _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqTradingNames
		' The filter is built from the parameter names alone: each name, minus its '@', must match
		' a column of qTradingNames, and every condition is an equality joined with AND. With no
		' parameters there is no WHERE and every row is returned. For example @CompanyID and
		' @TradingNameCode give "... WHERE [CompanyID] = @CompanyID AND [TradingNameCode] =
		' @TradingNameCode".
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams										'   Add the fields
				' The name serves both as the column name and as the placeholder, so the leading
				' '@' is required. This ApplicationException is raised inside the Try, so the
				' general catch below wraps it and callers find it as the InnerException.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips '@' from both ends of the name, so "@TradingNameID" becomes the
				' bracketed column [TradingNameID]; only the placeholder enters the SQL text,
				' never the value.
				lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhereFields.Count > 0 Then
				' Join is the Visual Basic string function: one condition gives no AND, and two
				' give a single AND between them.
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			' The caller owns scConnection and stTransaction, and neither is closed here. If the
			' connection is closed, SqlDataAdapter.Fill opens it and closes it again afterwards; a
			' non-Nothing transaction must belong to this connection, which then has to be open
			' already.
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' CommandTimeout is in seconds; a query that runs longer raises a SqlException,
				' which the catch below wraps.
				cmdCommand.CommandTimeout = 30
				' The same SqlParameter objects that produced the WHERE text are attached, so
				' names and placeholders line up by construction. A SqlParameter can belong to
				' only one command's collection, so callers need new parameter objects for each
				' call.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					' Assigning to the function name sets the return value; a fresh
					' clsDsqTradingNames is created on each call, so results from earlier calls
					' never mix in.
					GetDataSet = New clsDsqTradingNames
					' Rows go into the table named qTradingNames inside the returned data set; a
					' query that matches nothing still returns the data set, with no rows, rather
					' than Nothing.
					daAdapter.Fill(GetDataSet, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			' This catch comes before the general one so a thread abort passes through with its
			' own type instead of being wrapped as an ApplicationException.
			Throw

		Catch ex As Exception
			' The message is prefixed with a method label and the original exception is kept as
			' InnerException, so SQL errors, timeouts and the '@' check all reach the caller as
			' ApplicationException.
			Throw New System.ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''     Retrieves all records from the qTradingNames table.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqTradingNames
		' WHERE building is the same as in the ParamArray GetDataSet; the only addition is the
		' sort text appended afterwards. With one @CompanyID parameter and strOrderBy
		' "[TradingNameCode]", the statement ends "WHERE [CompanyID] = @CompanyID ORDER BY
		' [TradingNameCode]".
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams										'   Add the fields
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			' ORDER BY has to follow the WHERE clause. strOrderBy goes into the SQL exactly as
			' written, so it must be a valid sort list such as "[TradingNameDescription] DESC". For
			' Nothing or a blank string ORDER BY is left out.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' Parameters are attached only once the SQL text is complete; their order does not
				' matter because SqlClient binds them by name.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetDataSetSort = New clsDsqTradingNames
					daAdapter.Fill(GetDataSetSort, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''     Retrieves all records from the qTradingNames table.
	''' </summary>
	Friend Shared Function GetDataSetLike( _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqTradingNames
		' Works like GetDataSet, except that each condition's operator depends on the runtime type
		' of the parameter's Value: String values use LIKE and everything else uses =. No
		' wildcards are added here, so the caller puts % or _ into the value itself; a string
		' without them acts as an exact match.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams										'   Add the fields
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test looks at Value, not SqlDbType, so a parameter whose Value is Nothing or
				' DBNull.Value takes the = branch. For example @TradingNameDescription with Value
				' "North%" gives "[TradingNameDescription] LIKE @TradingNameDescription", while
				' @CompanyID with Value 5 gives "[CompanyID] = @CompanyID".
				If TypeOf spParam.Value Is String Then
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetDataSetLike = New clsDsqTradingNames
					daAdapter.Fill(GetDataSetLike, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''     Retrieves all records from the qTradingNames table.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqTradingNames
		' Combines the LIKE rule of GetDataSetLike with the ORDER BY handling of GetDataSetSort.
		' The sort text is appended only after the loop has finished because ORDER BY must follow
		' WHERE.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams										'   Add the fields
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The same type test as in GetDataSetLike applies: only String values become LIKE.
				If TypeOf spParam.Value Is String Then
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			' strOrderBy is inserted verbatim, so it must be a valid sort list naming columns of
			' this SELECT; Nothing, an empty string or whitespace leaves the result unsorted.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetDataSetLikeSort = New clsDsqTradingNames
					daAdapter.Fill(GetDataSetLikeSort, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''		Retrieves all records from the qTradingNames table with the specified Trading Name ID.
	''' </summary>
	Friend Shared Function GetDataSet( _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ByVal lngTradingNameID As Int64) As clsDsqTradingNames

		' This overload binds when the caller passes an Int64 (an Integer argument also binds here
		' by widening) instead of SqlParameter objects. It returns the rows whose TradingNameID
		' equals the value, and an empty result when none match.
		Try
			Dim strSQL As String = _
					"SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int64 value, so the parameter is sent
				' as bigint.
				cmdCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetDataSet = New clsDsqTradingNames
					daAdapter.Fill(GetDataSet, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''		Retrieves all records from the qTradingNames table with the specified Trading Name ID.
	''' </summary>
	Friend Shared Function GetRecord( _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ByVal lngTradingNameID As Int64) As clsDsqTradingNames

		' Runs the same statement as the Int64 overload of GetDataSet; only the label in the error
		' message differs. It returns a data set rather than a single row, so callers read the
		' first row of the qTradingNames table, which is empty when the ID does not exist.
		Try
			Dim strSQL As String = _
								 "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetRecord = New clsDsqTradingNames
					daAdapter.Fill(GetRecord, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''     Retrieves all records from the qTradingNames table by one or more fields.
	''' </summary>
	Friend Shared Function GetRecord( _
	   ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	   ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	   ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqTradingNames
		' Uses the same equality-only filter as the ParamArray GetDataSet; nothing limits the
		' result to one row, so every match comes back.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams										'   Add the fields
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetRecord = New clsDsqTradingNames
					daAdapter.Fill(GetRecord, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''     Retrieves all records from the qTradingNames table by one or more fields.
	''' </summary>
	Friend Shared Function GetRecordLike( _
			ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqTradingNames
		' Applies the same LIKE-for-strings rule as GetDataSetLike under the GetRecord error
		' label; a pattern such as "%" can match many rows.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams										'   Add the fields
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					GetRecordLike = New clsDsqTradingNames
					daAdapter.Fill(GetRecordLike, "qTradingNames")
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''     Fills the passed dataset with all records from the qTradingNames table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Unlike the Get methods, Fill takes no connection or transaction: it opens its own
		' connection from g_strConnectionString, so the read is not part of any transaction the
		' caller holds.
		Try
			Dim strSQL As String

			'   SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				' Because the connection is already open, the adapter leaves it open; the Using
				' block disposes it even when Fill throws.
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						' Fill loads into the caller's data set under the table name qTradingNames
						' and creates that table if it is absent. If the table already has a
						' primary key, rows with matching keys are refreshed; otherwise each call
						' appends, so calling twice without clearing duplicates the rows.
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				' Close ends the connection on the normal path; disposal at End Using covers the
				' case where an exception skips this line.
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''     Fills the passed dataset with all records from the qTradingNames table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String)
		' With no WHERE here, the ORDER BY goes straight after FROM: strOrderBy
		' "[TradingNameDescription]" makes the statement end "FROM [qTradingNames] ORDER BY
		' [TradingNameDescription]". Blank or Nothing adds nothing.
		Try
			Dim strSQL As String

			'   SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''     Fills the passed dataset with all records from the qTradingNames table by one or more fields.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	  ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' Builds the equality filter as GetDataSet does, but runs it on a connection opened here;
		' with no parameters the whole table is loaded.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					' Parameters are attached only after the WHERE text has been built from their
					' names, so each placeholder has a matching value.
					cmdCommand.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''     Fills the passed dataset with all records from the qTradingNames table by one or more fields.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	  ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' The order of steps matters: the WHERE conditions are built first and the ORDER BY
		' second, because SQL Server rejects ORDER BY placed before WHERE.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''     Fills the passed dataset with all records from the qTradingNames table by one or more fields.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
	  ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' The type of each Value picks LIKE or = while the SQL text is being built, so Value must
		' already hold its final value when the parameter is passed in.
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''     Fills the passed dataset with all records from the qTradingNames table by one or more fields.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	  ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' Combines FillLike's filter with FillSort's ordering on a connection opened here. For
		' example @TradingNameCode with Value "A%" and strOrderBy "[TradingNameCode]" give "WHERE
		' [TradingNameCode] LIKE @TradingNameCode ORDER BY [TradingNameCode]".
		Try
			Dim strSQL As String
			Dim lstrWhereFields As List(Of String) = New List(Of String)
			Dim spParam As SqlParameter

			'   Base SQL Statement
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			'   Build where fields based on passed parameters
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhereFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
			End If

			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	'''		Fills the passed dataset with all records from the qTradingNames table 
	'''		in the database with the specified Trading Name ID.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
			ByVal lngTradingNameID As Int64)
		' Loads the rows whose TradingNameID equals the value into the caller's data set. When
		' that table has a primary key, matching rows are refreshed in place; otherwise they are
		' added beside any rows already there.
		Try
			Dim strSQL As String = _
					"SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''		Fills the passed dataset with all records from the qTradingNames table 
	'''		in the database with the specified Trading Name ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal lngTradingNameID As Int64)
		' The ORDER BY follows the fixed WHERE [TradingNameID] clause only when strOrderBy has
		' visible text, and it orders only the rows that share that ID.
		Try
			Dim strSQL As String = _
					"SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					' This name must match the placeholder in the SQL text above exactly, since
					' SqlClient binds parameters by name.
					cmdCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "qTradingNames")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
