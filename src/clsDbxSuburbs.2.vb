' Reads the xSuburbs table (SuburbID, SuburbName) into typed rows, tables and data sets through
' shared functions. Each data-reading function first builds a SELECT. It may add a WHERE made from
' caller-supplied SqlParameters whose names double as column names, and an ORDER BY checked by
' ValidateOrderBy. It then opens its own connection from mdlDeclarations.g_strConnectionString,
' fills through a SqlDataAdapter and closes. The functions keep nothing between calls, and every
' failure except a thread abort is rethrown as an ApplicationException that carries the method
' name and the original exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbxSuburbs

	''' <summary>
	''' Checks a caller-supplied sort list before it is concatenated into ORDER BY, since a sort
	''' expression cannot be sent as a SqlParameter. It accepts one or more comma-separated terms,
	''' each an optionally bracketed word identifier with an optional bracketed prefix and dot, then
	''' an optional ASC or DESC in any case. For example "SuburbName DESC, [xSuburbs].[SuburbID]"
	''' passes, while Nothing, an empty string, quotes, semicolons or parentheses throw. Every
	''' caller shown calls it inside its Try, so the throw reaches their caller wrapped in a second
	''' ApplicationException.
	''' </summary>
	Private Shared Function ValidateOrderBy(strOrderBy As String) As String
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' The string comes back exactly as given, surrounding whitespace included, ready to append
		' after "ORDER BY ".
		Return strOrderBy
	End Function

#Region "GetDataRow"

	#Region "No parameters"

	''' <summary>
	''' Returns the first row of the unfiltered table, or Nothing when the table is empty; with no
	''' ORDER BY, which row comes first is left to SQL Server.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrxSuburbs
		Dim objDrxSuburbs As clsDrxSuburbs = Nothing

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

			' Each call opens its own connection and disposes it at End Using, so no connection is
			' held between calls.
			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					' The timeout is in seconds; a longer-running query raises an exception that
					' the catch below wraps.
					objSqlCommand.CommandTimeout = 30
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						Using objDtxSuburbs As New clsDtxSuburbs
							objSqlDataAdapter.Fill(objDtxSuburbs)
							If objDtxSuburbs.Rows.Count > 0 Then
								' DirectCast succeeds only if this table's rows are clsDrxSuburbs
								' instances; otherwise the InvalidCastException is wrapped by the
								' catch below.
								objDrxSuburbs = DirectCast(objDtxSuburbs.Rows(0), clsDrxSuburbs)
							End If
						End Using
					End Using
				End Using

				' Disposal at End Using also closes the connection, which covers the paths where
				' an exception skips this explicit Close.
				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped, so it keeps its type for
			' any code that handles it.
			Throw
		Catch exc As Exception
			' Any other failure, including SQL errors, cast failures and exceptions thrown earlier
			' inside the Try, becomes an ApplicationException whose message names the method and
			' table and whose InnerException is the original.
			Throw New ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDrxSuburbs
	End Function

	#End Region
	#Region "Parameterized WHERE clause with ANDs"

	''' <summary>
	''' Returns the first row that matches every supplied parameter, or Nothing. Each parameter name
	''' minus its '@' is used as the column name, so parameters must be named after xSuburbs
	''' columns. A call with no arguments binds to the parameterless overload instead. An explicit
	''' Nothing array makes the loop throw, and that error is wrapped like any other.
	''' </summary>
	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrxSuburbs
		Dim objDrxSuburbs As clsDrxSuburbs = Nothing

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				' A name without '@' is rejected because the same name serves as both the column
				' reference and the placeholder in the SQL text.
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				' For example, a parameter named "@SuburbName" yields "[SuburbName] =
				' @SuburbName"; Trim removes every leading and trailing '@'.
				asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
			Next

			If asstrWhere.Count > 0 Then
				' Two parameters give "WHERE [SuburbID] = @SuburbID AND [SuburbName] =
				' @SuburbName"; with none, the clause is left out and every row qualifies.
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to this command, and
					' SqlClient rejects a parameter that already belongs to another command's
					' collection, so each call needs fresh parameter objects.
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						Using objDtxSuburbs As New clsDtxSuburbs
							objSqlDataAdapter.Fill(objDtxSuburbs)
							If objDtxSuburbs.Rows.Count > 0 Then
								objDrxSuburbs = DirectCast(objDtxSuburbs.Rows(0), clsDrxSuburbs)
							End If
						End Using
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDrxSuburbs
	End Function

	#End Region
	#Region "Parameterized WHERE clause with ANDs and LIKEs"

	''' <summary>
	''' Works like the parameter-array GetDataRow, except that parameters holding String values are
	''' compared with LIKE, so the caller puts any wildcards in the value, for example "North%".
	''' </summary>
	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrxSuburbs
		Dim objDrxSuburbs As clsDrxSuburbs = Nothing

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				' Only the runtime type of Value decides the operator: a String gets LIKE, and
				' anything else, including Nothing and DBNull, gets "=".
				If TypeOf sp.Value Is String Then
					asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] LIKE {sp.ParameterName}")
				Else
					' A DBNull value here produces an "=" comparison against NULL, which under SQL
					' Server's default ANSI_NULLS setting matches no rows.
					asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
				End If
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						Using objDtxSuburbs As New clsDtxSuburbs
							objSqlDataAdapter.Fill(objDtxSuburbs)
							If objDtxSuburbs.Rows.Count > 0 Then
								objDrxSuburbs = DirectCast(objDtxSuburbs.Rows(0), clsDrxSuburbs)
							End If
						End Using
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDrxSuburbs
	End Function

	#End Region
	#Region "PrimaryKey"

	''' <summary>
	''' Looks up one SuburbID and returns its row, or Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(lngSuburbID As Long) As clsDrxSuburbs
		Dim objDrxSuburbs As clsDrxSuburbs = Nothing

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, so the value is
					' sent as bigint.
					objSqlCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						Using objDtxSuburbs As New clsDtxSuburbs
							objSqlDataAdapter.Fill(objDtxSuburbs)
							If objDtxSuburbs.Rows.Count > 0 Then
								objDrxSuburbs = DirectCast(objDtxSuburbs.Rows(0), clsDrxSuburbs)
							End If
						End Using
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDrxSuburbs
	End Function

	#End Region

#End Region
#Region "GetDataTable"

	#Region "No parameters"

	''' <summary>
	''' Returns every row in a new table, which is empty rather than Nothing when xSuburbs has no
	''' rows. Unlike in GetDataRow, the table is not inside a Using, so the caller owns it and its
	''' disposal.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						' The variable starts unassigned; every path either assigns it here or
						' throws, so the Return never sees an unassigned table.
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	''' <summary>
	''' Same as GetDataTable() but sorted by the caller's expression, for example "SuburbName ASC".
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			' ValidateOrderBy runs while the SQL string is built, before any connection is opened,
			' so a rejected sort expression never reaches the database.
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	#End Region
	#Region "Parameterized WHERE clause with ANDs"

	''' <summary>
	''' Returns all rows matching every supplied parameter, built the same way as in the
	''' parameter-array GetDataRow; a match-less query gives an empty table, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	''' <summary>
	''' Combines the equality WHERE built from the parameters with a validated ORDER BY; a call with
	''' only a sort string binds to the single-argument overload.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If
			' ORDER BY must follow WHERE in SQL, so it is appended only after the conditions are
			' joined.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	#End Region
	#Region "Parameterized WHERE clause with ANDs and LIKEs"

	''' <summary>
	''' Returns every matching row; String-valued parameters are compared with LIKE and all others
	''' with "=", all joined by AND.
	''' </summary>
	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				If TypeOf sp.Value Is String Then
					asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] LIKE {sp.ParameterName}")
				Else
					asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
				End If
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				If TypeOf sp.Value Is String Then
					asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] LIKE {sp.ParameterName}")
				Else
					asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
				End If
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If
			' The sort is checked only after the WHERE loop, so a bad parameter name is reported
			' before a bad sort expression.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	#End Region
	#Region "PrimaryKey"

	''' <summary>
	''' Returns a table holding the row with this SuburbID, or an empty table when none matches.
	''' </summary>
	Friend Shared Function GetDataTable(lngSuburbID As Long) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	''' <summary>
	''' The sort string comes first here as well. Passing a Long as the second argument selects this
	''' overload, while SqlParameter arguments select the ParamArray one.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, lngSuburbID As Long) As clsDtxSuburbs
		Dim objDtxSuburbs As clsDtxSuburbs

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDtxSuburbs = New clsDtxSuburbs
						objSqlDataAdapter.Fill(objDtxSuburbs)
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDtxSuburbs
	End Function

	#End Region

#End Region
#Region "GetDataSet"

	#Region "No parameters"

	''' <summary>
	''' Fills a new clsDsxSuburbs instead of a bare table, so callers get the rows inside the data
	''' set's table named "xSuburbs".
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsxSuburbs
		Dim objDsxSuburbs As clsDsxSuburbs

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDsxSuburbs = New clsDsxSuburbs
						' Given a source table name, the adapter adds rows to the data set's table
						' of that name and creates the table if the set does not already contain
						' one.
						objSqlDataAdapter.Fill(objDsxSuburbs, "xSuburbs")
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDsxSuburbs
	End Function

	''' <summary>
	''' Sorted version of GetDataSet(); an invalid sort expression throws before any connection is
	''' opened.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsxSuburbs
		Dim objDsxSuburbs As clsDsxSuburbs

		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDsxSuburbs = New clsDsxSuburbs
						objSqlDataAdapter.Fill(objDsxSuburbs, "xSuburbs")
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDsxSuburbs
	End Function

	#End Region
	#Region "Parameterized WHERE clause with ANDs"

	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
		Dim objDsxSuburbs As clsDsxSuburbs

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDsxSuburbs = New clsDsxSuburbs
						objSqlDataAdapter.Fill(objDsxSuburbs, "xSuburbs")
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		Return objDsxSuburbs
	End Function

	''' <summary>
	''' Filtered and sorted data set, with the WHERE built from the parameters first and the
	''' validated ORDER BY appended after it.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
		Dim objDsxSuburbs As clsDsxSuburbs

		Try
			Dim asstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException($"Parameter name missing leading '@'. Parameter: {sp.ParameterName}")
				End If
				asstrWhere.Add($"[{sp.ParameterName.Trim("@"c)}] = {sp.ParameterName}")
			Next

			If asstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asstrWhere.ToArray, " AND ")
			End If
			' The ORDER BY goes after the WHERE clause, the same order used in the other sorted
			' functions.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using objSqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				objSqlConnection.Open()

				Using objSqlCommand As New SqlCommand(strSQL, objSqlConnection)
					objSqlCommand.CommandTimeout = 30
					objSqlCommand.Parameters.AddRange(aspParams)
					Using objSqlDataAdapter As New SqlDataAdapter(objSqlCommand)
						objDsxSuburbs = New clsDsxSuburbs
						objSqlDataAdapter.Fill(objDsxSuburbs, "xSuburbs")
					End Using
				End Using

				objSqlConnection.Close()
			End Using

		Catch tae As ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exc.Message, exc)
		End Try

		' The caller receives and owns the filled data set, whose table may hold zero rows.
		Return objDsxSuburbs
	End Function

	#End Region

#End Region

End Class
