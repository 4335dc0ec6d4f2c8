' Reads warranty rows from qWarranty into typed tables, typed data sets or one typed row, using
' many shared overloads of the same pattern. Each overload builds a SELECT of the same three
' columns. It then adds a WHERE clause, either from caller SqlParameters or from a single
' WarrantyID, and may append sort text checked by CheckOrderByClause. The statement runs through a
' SqlDataAdapter with a 30-second timeout. No state is kept between calls: the caller owns the
' connection and decides whether it is open. Failures other than thread aborts reach the caller as
' an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqWarranty
#Region " Public Methods "

	''' <summary>
	''' Returns a typed table of the rows that match every parameter by equality, ordered by the
	''' checked sort text. Each parameter name, less its "@", is used as a column name. With no
	''' parameters the WHERE clause is left out and every row is returned.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				' The "@" is required because the same name serves as the SQL placeholder and,
				' once trimmed, as the column name. This exception is raised inside the Try, so
				' the caller receives it wrapped in the outer ApplicationException rather than on
				' its own.
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' Trim removes "@" from both ends, so "@WarrantyID" becomes "[WarrantyID] =
				' @WarrantyID". Only the name is pasted into the SQL; the value travels as a
				' parameter.
				aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next
			If (aspParamsToAdd.Count > 0) Then
				' Conditions are joined with AND. Two parameters give "WHERE [WarrantyID] =
				' @WarrantyID AND [WarrantyIsActive] = @WarrantyIsActive", so a row must satisfy
				' both.
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If
			' The sort text is checked before any command is created, so rejected text never
			' reaches the server.
			strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the generic catch below wraps.
				scCommand.CommandTimeout = 30
				' The caller's SqlParameter objects are attached to this command. A SqlParameter
				' can belong to only one parameter collection, so callers pass fresh instances for
				' each call.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDtqWarranty
					' Fill opens a closed connection and closes it again afterwards. An already
					' open connection is left open, so its lifetime stays with the caller.
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			' Thread aborts are rethrown as they are, so they are not hidden inside an
			' ApplicationException.
			Throw
		Catch expException As Exception
			' Every other failure, including the "@" and sort checks above, becomes one
			' ApplicationException that keeps the original as InnerException. The "GetDataTable"
			' prefix is shared by all the table-returning overloads.
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' LIKE or "=" is chosen from the runtime type of Value, not from the parameter's
				' SqlDbType. A Nothing or DBNull value is not a String, so it gets "=".
				If TypeOf spCurrent.Value Is String Then
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableLike = New clsDtqWarranty
					' Each call fills a new table, so results never merge with rows from earlier
					' calls.
					sdaAdapter.Fill(GetDataTableLike)
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataTableLike with the checked sort of GetDataTableSort,
	''' returning a typed table.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				If TypeOf spCurrent.Value Is String Then
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If
			' ORDER BY must follow WHERE, so the sort is appended last. With no parameters the
			' statement is still valid, for example "... FROM [qWarranty] ORDER BY [WarrantyID]
			' DESC".
			strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableLikeSort = New clsDtqWarranty
					sdaAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Fetches the rows whose WarrantyID equals the given key. A key with no match gives an empty
	''' table rather than an error.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Long) As clsDtqWarranty
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]" & _
						" WHERE [WarrantyID] = @WarrantyID"

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
				scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTable = New clsDtqWarranty
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Long) As clsDtqWarranty
		Try
			' The fixed key filter comes first and the checked sort follows, for example "...
			' WHERE [WarrantyID] = @WarrantyID ORDER BY [WarrantyDescription]".
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]" & _
						" WHERE [WarrantyID] = @WarrantyID ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDtqWarranty
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Returns every row of qWarranty in a typed data set, with no filter and no ordering.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqWarranty
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsqWarranty
					' Fill puts the rows into the data set's table named "qWarranty", creating
					' that table if the data set has none by that name. Every data set overload
					' here uses the same name.
					sdaAdapter.Fill(GetDataSet, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Returns all rows, unfiltered, in a typed data set, ordered by the checked sort text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsqWarranty
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSetSort, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Data set counterpart of the equality-filtered table query, with the same rule that maps each
	''' "@" name to a column.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSet, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			' The "GetDataSet" prefix is shared by every data set overload, so the inner exception
			' is what tells them apart.
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Applies an equality filter on any mix of columns plus a checked sort, and returns the result
	''' as a data set.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If
			strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSetSort, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Uses LIKE for String values and "=" for all others, returning a data set without any
	''' ordering.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				If TypeOf spCurrent.Value Is String Then
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetLike = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSetLike, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Applies the LIKE filtering and checked sort of GetDataTableLikeSort, but returns the rows in
	''' a data set's "qWarranty" table.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				If TypeOf spCurrent.Value Is String Then
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If
			strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetLikeSort = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSetLikeSort, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Single-key data set query. It builds the same statement and fills the same table as
	''' GetRecord with the same key.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Long) As clsDsqWarranty
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]" & _
						" WHERE [WarrantyID] = @WarrantyID"

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSet, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' The key filter and the checked sort are both fixed into one statement. Only the key travels
	''' as a parameter.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Long) As clsDsqWarranty
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]" & _
						" WHERE [WarrantyID] = @WarrantyID ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsqWarranty
					sdaAdapter.Fill(GetDataSetSort, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Returns every row that matches the key, not just one row, and an empty "qWarranty" table
	''' when nothing matches.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Long) As clsDsqWarranty
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]" & _
						" WHERE [WarrantyID] = @WarrantyID"

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsqWarranty
					sdaAdapter.Fill(GetRecord, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Equality filter on any columns the caller names. Several rows can come back when the
	''' parameters do not pin down a single key.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsqWarranty
					sdaAdapter.Fill(GetRecord, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' LIKE form of GetRecord. A wildcard string such as "%" matches every non-null value, so many
	''' rows can come back.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
		Try
			Dim aspParamsToAdd As New List(Of String)
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				If TypeOf spCurrent.Value Is String Then
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspParamsToAdd.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			If (aspParamsToAdd.Count > 0) Then
				strSql &= " WHERE " & Join(aspParamsToAdd.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecordLike = New clsDsqWarranty
					sdaAdapter.Fill(GetRecordLike, "qWarranty")
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

	''' <summary>
	''' Runs on the caller's transaction and returns the first row read, or Nothing when qWarranty
	''' has no rows.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqWarranty.clsDrqWarranty
		GetDataRow = Nothing
		Try
			Dim strSql As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

			' Passing the transaction lets the command run on a connection that has a pending
			' local transaction. SqlCommand requires the command's transaction to match the
			' connection's.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' The table is only a temporary holder; only the chosen row leaves the method.
					Using dtaDataTable As New clsDtqWarranty
						sdaAdapter.Fill(dtaDataTable)
						' The query has neither WHERE nor ORDER BY, so the server decides which
						' row comes first. DirectCast relies on clsDtqWarranty producing
						' clsDrqWarranty rows; any other row type raises InvalidCastException,
						' which is wrapped below.
						If (dtaDataTable.Rows.Count > 0) Then GetDataRow = DirectCast(dtaDataTable.Rows.Item(0), clsDbqWarranty.clsDrqWarranty)
					End Using
				End Using
			End Using
		Catch expException As Threading.ThreadAbortException
			Throw
		Catch expException As Exception
			Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & expException.Message, expException)
		End Try
	End Function

#End Region

	''' <summary>
	''' Validates the sort text and then returns it unchanged. It throws ApplicationException when
	''' the text is not a comma-separated list of column names, each optionally followed by ASC or
	''' DESC.
	''' </summary>
	Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
		' Nothing or a blank text gives "(SELECT NULL)", which keeps the ORDER BY clause valid
		' without choosing a column.
		If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
		' Only column names, plain or in square brackets and optionally dotted, may appear,
		' because the sort text is pasted into the SQL rather than sent as a parameter.
		' "[WarrantyDescription] DESC, WarrantyID" passes; "WarrantyID-1" or any other word throws.
		If Not SQLHelper.IsColumnList(strOrderBy) Then
			' The rejected text is included in the message. Callers see this exception wrapped by
			' the calling query method's own ApplicationException.
			Throw New ApplicationException("Invalid character in sort order: " & strOrderBy)
		End If
		' Returning the input unchanged lets each caller paste the result straight after " ORDER
		' BY ".
		Return strOrderBy
	End Function
End Class
