' Reads rows of qItemType, with columns ItemTypeID and ItemTypeName, from SQL Server into typed
' rows, tables and data sets, using a connection and optional transaction that the caller
' supplies. Each method builds one SELECT, runs it through a SqlDataAdapter with a 30-second
' command timeout and returns what Fill produced. Filtered variants turn each SqlParameter name
' into a column condition and join them with AND. The Like variants use LIKE for string values,
' and the Sort variants append an ORDER BY checked by SafeOrderBy5. Every failure except a thread
' abort comes back wrapped in an ApplicationException that holds the original as its inner
' exception.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbqItemType

#Region "Data Access"

#Region "Get Data Structures"

	''' <summary>
	''' Returns the first row matching every supplied condition, or Nothing when none matches;
	''' string-valued parameters are compared with LIKE and all others with =. With no parameters
	''' there is no WHERE clause, so the first row of the whole set is returned. With no ORDER BY,
	''' the server decides which of several matching rows comes first.
	''' </summary>
	Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDrqItemType

		Dim objDr As clsDrqItemType = Nothing
		Try

			Dim strWhere As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strWhere = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				' The name, minus its '@', becomes the bracketed column name in the SQL text, so
				' it must match a qItemType column. A name without '@' throws here, and because
				' the throw is inside Try, it reaches the caller wrapped in a second
				' ApplicationException.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				End If
				' The value's type decides the operator. For @ItemTypeName = "Bolt%" the condition
				' is [ItemTypeName] LIKE @ItemTypeName, so wildcards come from the caller's value;
				' for @ItemTypeID = 3L it is [ItemTypeID] = @ItemTypeID. A value of Nothing or
				' DBNull is not a String and takes =.
				If TypeOf spParam.Value Is String Then
					' Trim strips '@' from both ends of the name, so "@ItemTypeName" gives
					' [ItemTypeName].
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
					 & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
					 & spParam.ParameterName)
				End If
			Next spParam

			' Conditions are joined with AND, so a row must satisfy all of them; two parameters
			' give "... WHERE [A] = @A AND [B] LIKE @B".
			If lstWhere.Count > 0 Then
				strWhere &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' The command is enlisted in stTransaction, which must be the connection's pending
			' transaction when one is open, or Nothing when none is.
			Using scCommand As New SqlCommand(strWhere, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Parameters are attached only after the text is built, and each placeholder in
				' the WHERE clause names one of these objects. A SqlParameter can belong to only
				' one command's collection, so callers need fresh parameter objects for each call.
				' Duplicate names produce two declarations of the same variable, which the server
				' rejects.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtItemType As New clsDtqItemType
						' Fill opens the connection if it is closed and closes it again
						' afterwards; a connection that is already open is left open.
						sdaAdapter.Fill(dtItemType)
						' Rows(0) is cast with DirectCast, which relies on the typed table
						' creating clsDrqItemType rows; any other row type raises
						' InvalidCastException, which is wrapped below. The returned row still
						' belongs to the table that is disposed when this Using block ends.
						If dtItemType.Rows.Count > 0 Then objDr = DirectCast(dtItemType.Rows(0), clsDrqItemType)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort is not wrapped as a data error.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException and its message is copied into this
			' one, so SQL errors, timeouts and validation failures all arrive as
			' ApplicationException.
			Throw New ApplicationException("clsDbqItemType.GetDataRow: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try
		' Nothing here means no row matched; errors never reach this line.
		Return objDr

	End Function

	''' <summary>
	''' Checks a caller-supplied sort expression before it is put into SQL text, because ORDER BY
	''' cannot be passed as a parameter. Only a comma-separated list of column names, plain or in
	''' brackets and optionally dotted, each optionally followed by ASC or DESC, is allowed. For
	''' example, "[ItemTypeName] DESC, [ItemTypeID]" passes, while any other word, semicolon, quote,
	''' dash or parenthesis throws.
	''' </summary>
	Private Shared Function SafeOrderBy5(strOrderBy As String) As String

		'Only column names, brackets, commas and sort directions are allowed
		If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
		' Null, empty or blank input gives "(SELECT NULL)", which keeps the ORDER BY clause valid
		' without choosing a column. \w also accepts non-Latin letters and digits.
		If Not SQLHelper.IsColumnList(strOrderBy) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' The checked text is spliced into the SQL as it stands, after ORDER BY, by every Sort
		' method.
		Return strOrderBy

	End Function

#End Region

#Region "Get Data Rows"

	''' <summary>
	''' Looks up one row by its ItemTypeID and returns it, or Nothing when no row has that ID. If
	''' several rows share the ID, only the first one returned by the server is kept.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, lngItemTypeID As Long) As clsDrqItemType

		Dim objDr As clsDrqItemType = Nothing
		Try

			Dim strWhere As String

			strWhere = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"

			Using scCommand As New SqlCommand(strWhere, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long, giving a bigint parameter.
				scCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtItemType As New clsDtqItemType
						sdaAdapter.Fill(dtItemType)
						' Same first-row rule as GetDataRowLike: an empty result leaves objDr as
						' Nothing.
						If dtItemType.Rows.Count > 0 Then objDr = DirectCast(dtItemType.Rows(0), clsDrqItemType)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataRow: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return objDr

	End Function

#End Region

#Region "Get Data Tables"

	''' <summary>
	''' Returns every row of qItemType in a new typed table; an empty source gives an empty table,
	''' not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType]"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					' The table is created here and handed to the caller, who owns and disposes
					' it.
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Returns all rows sorted by strOrderBy after SafeOrderBy5 checks it. A blank sort gives ORDER
	''' BY (SELECT NULL), so rows come back in no chosen order. An invalid sort expression throws
	''' before any SQL is sent.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType] " & "ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Returns all rows whose columns equal every supplied parameter value, using = even for
	''' strings; with no parameters there is no WHERE clause and the whole set comes back.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				Else
					' Every condition is an equality test, so for @ItemTypeName = "Bolt%" only a
					' name spelled exactly Bolt% matches; GetDataTableLike is the variant that
					' treats strings as patterns.
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Combines the equality filter of GetDataTable with a checked sort: the parameters go into
	''' WHERE and strOrderBy into ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' ORDER BY is appended after the optional WHERE clause, the order SQL requires; with
			' no parameters the text is simply SELECT ... FROM [qItemType] ORDER BY ...
			strSQL &= " ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Works like GetDataTable with parameters, but string values are matched with LIKE, so a
	''' caller passing "%nut%" gets every name containing nut. Non-string values still use =.
	''' </summary>
	Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				End If
				' Only the runtime type of Value matters here, not the parameter's SqlDbType, so a
				' String value declared with another SqlDbType still gets LIKE.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
					 & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
					 & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Applies the pattern filter of GetDataTableLike and then the checked sort of SafeOrderBy5.
	''' The sort is checked after the parameter loop, so a missing '@' is reported before a bad sort
	''' expression.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
					 & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
					 & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Returns a table holding the rows whose ItemTypeID equals lngItemTypeID; unlike GetDataRow,
	''' it returns an empty table rather than Nothing when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, lngItemTypeID As Long) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The ID is always sent as a parameter, never spliced into the SQL text.
				scCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

	''' <summary>
	''' Runs the ID lookup with an ORDER BY from SafeOrderBy5; the sort changes the result only when
	''' more than one row has that ID.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, lngItemTypeID As Long) As clsDtqItemType

		Dim dtItemType As clsDtqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dtItemType = New clsDtqItemType
					sdaAdapter.Fill(dtItemType)

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dtItemType

	End Function

#End Region

#Region "Get Data Sets"

	''' <summary>
	''' Fills a new typed data set with the whole of qItemType; the rows land in the set's table
	''' named qItemType.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " &
			         "FROM [qItemType]"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					' The source table name "qItemType" maps the result into the data set's table
					' of that name, or into a new table with that name if the set has none.
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dsItemType

	End Function

	''' <summary>
	''' Reads the whole set with a checked sort; a blank sort expression gives unsorted rows through
	''' ORDER BY (SELECT NULL).
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			         "FROM [qItemType] " & "ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dsItemType

	End Function

	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dsItemType

	End Function

	''' <summary>
	''' Applies the equality filter and the checked sort, and returns the rows in the data set's
	''' qItemType table.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dsItemType

	End Function

	''' <summary>
	''' Data-set form of GetDataTableLike: string values use LIKE and all others use =.
	''' </summary>
	Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
					 & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
					 & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dsItemType

	End Function

	''' <summary>
	''' Applies the pattern filter and the checked sort, placing the results in the data set's
	''' qItemType table.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			'Build select clause
			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
					 & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
					 & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & SafeOrderBy5(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		Return dsItemType

	End Function

	''' <summary>
	''' Fills the data set with the rows whose ItemTypeID equals lngItemTypeID; when nothing
	''' matches, its qItemType table is left empty rather than Nothing being returned.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, lngItemTypeID As Long) As clsDsqItemType

		Dim dsItemType As clsDsqItemType
		Try

			Dim strSQL As String

			strSQL = "SELECT [ItemTypeID], [ItemTypeName] " & _
			 "FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' As in the other ID lookups, the Long is sent as a bigint parameter.
				scCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					dsItemType = New clsDsqItemType
					sdaAdapter.Fill(dsItemType, "qItemType")

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error " & _
			 "retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

		' The data set is returned undisposed, and the caller owns it from here.
		Return dsItemType

	End Function

#End Region

#End Region

End Class
