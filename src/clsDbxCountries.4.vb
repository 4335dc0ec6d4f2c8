' Reads rows of the xCountries table (CountryID, CountryName, CountryCode) and returns them as a
' clsDtxCountries table, a clsDsxCountries set, or a single clsDrxCountries row. Each method
' builds a SELECT over the same three columns. It then adds either a fixed CountryID filter or a
' WHERE clause built from the caller's SqlParameters, where the column name comes from the
' parameter name. In the Like variants, string values are compared with LIKE and all other values
' with =. Sort variants append an ORDER BY that must first pass CheckOrderBy. The query runs
' through a SqlDataAdapter with a 30-second timeout, and every failure except a thread abort comes
' back as an ApplicationException wrapping the original. The only state shared between calls is
' the read-only ORDER BY pattern.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCountries

#Region "Methods"

#End Region

#Region "Custom Methods (Will not be regenerated)"
	''' <summary>
	''' Accepts one or more comma-separated sort keys. Each key is a word-character identifier,
	''' optionally bracketed, optionally qualified by one dotted prefix, and optionally followed by
	''' ASC or DESC in any case. For example "CountryName DESC, [CountryID]" and "x.[CountryCode]
	''' asc" match. "CountryName; DELETE" fails at the semicolon, and an empty or blank string fails
	''' because at least one identifier is required. The ^ and $ anchors force the whole string to
	''' match, not just a part of it.
	''' </summary>
	Private Shared ReadOnly rxOrderBy As New Regex("^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)

	''' <summary>
	''' Guard applied by every Sort method before the clause is concatenated into SQL text, since an
	''' ORDER BY cannot be supplied as a SqlParameter. It returns its argument unchanged so it can
	''' be used inline in the concatenation.
	''' </summary>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' Nothing is rejected before reaching IsMatch, which throws ArgumentNullException on a
		' null input; the resulting message then shows no clause text.
		If strOrderBy Is Nothing OrElse Not rxOrderBy.IsMatch(strOrderBy) Then
			' Callers build their SQL inside their own Try blocks, so this exception reaches their
			' callers wrapped in a second ApplicationException.
			Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
		End If
		Return strOrderBy
	End Function

	''' <summary>
	''' Returns the rows whose columns match every given parameter; with no parameters it returns
	''' the whole table. Each parameter name, minus its '@', must be a column name, because it is
	''' written into the SQL as [name].
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			' Collects one condition per parameter; they are later joined with AND, so a row must
			' satisfy all of them.
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				' A name without the leading '@' is rejected; the exception is caught below and
				' rewrapped like any other failure.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				' String values become LIKE conditions, so the caller's value acts as a pattern:
				' @CountryName = "Ger%" yields [CountryName] LIKE @CountryName and matches names
				' starting with Ger. No wildcards are added here, so the caller must supply them.
				' Values of any other type, including Nothing, take the = branch.
				If TypeOf spParam.Value Is String Then
					' Trim removes '@' from both ends of the name, leaving the bare column name
					' inside brackets; the parameter itself keeps its original name.
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If

			Next
			If aList.Count > 0 Then
				' With two parameters this produces, for example, WHERE [CountryName] LIKE
				' @CountryName AND [CountryID] = @CountryID.
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				' Timeout is in seconds and limits how long the query may run.
				scmCommand.CommandTimeout = 30
				' The same parameter objects whose names were written into the WHERE text are
				' attached here, so the names in the text and in the collection agree.
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dtxCountries As New clsDtxCountries
					' Fill opens the connection if it is closed and closes it again afterwards; a
					' connection that is already open is left open.
					adpAdapter.Fill(dtxCountries)
					Return dtxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			' Thread aborts are rethrown untouched so they are not wrapped like the other errors
			' below.
			Throw
		Catch excError As Exception
			' Any other failure, including the validation exceptions thrown above, becomes an
			' ApplicationException that keeps the original as InnerException and adds a prefix to
			' its message.
			Throw New ApplicationException("clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Same filter building as GetDataTableLike, with a validated ORDER BY appended after the WHERE
	''' clause.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If

			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If
			' Appended last because ORDER BY must follow WHERE. An invalid clause throws here,
			' before any command is created or run.
			strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dtxCountries As New clsDtxCountries
					adpAdapter.Fill(dtxCountries)
					Return dtxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Looks up rows by CountryID. The table is empty, not Nothing, when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngCountryID As Long) As clsDtxCountries
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				' AddWithValue infers the parameter's SQL type from the Long argument, which maps
				' to bigint.
				scmCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dtxCountries As New clsDtxCountries
					adpAdapter.Fill(dtxCountries)
					Return dtxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Same single-ID query as GetDataTable, with a validated ORDER BY appended.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngCountryID As Long) As clsDtxCountries
		Try
			Dim strSQL As String

			' CheckOrderBy runs while the string is being built, so a bad clause fails before a
			' command exists.
			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID ORDER BY " + CheckOrderBy(strOrderBy)
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dtxCountries As New clsDtxCountries
					adpAdapter.Fill(dtxCountries)
					Return dtxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Loads the whole table, unfiltered and unsorted, into a new clsDsxCountries.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxCountries
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					' The source table name passed to Fill decides which table of the set receives
					' the rows; Fill creates a table by that name if the set has none.
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Whole table, sorted by the validated clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxCountries
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] ORDER BY " + CheckOrderBy(strOrderBy)
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Unlike the Like variants, every condition here uses =, string values included, so "Ger%"
	''' matches only that literal text.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Exact-match filter of the previous overload plus a validated ORDER BY; with no parameters it
	''' sorts the whole table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If
			strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Dataset form of GetDataTableLike: string parameters become LIKE patterns and all other
	''' values become = conditions.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If

			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Dataset form of GetDataTableLikeSort, with the ORDER BY checked after the WHERE clause is
	''' assembled.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If

			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If
			strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Single-ID lookup loaded into the set; the xCountries table has zero rows when the ID is
	''' absent.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngCountryID As Long) As clsDsxCountries
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Single-ID lookup with a validated ORDER BY, filled into the set's xCountries table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngCountryID As Long) As clsDsxCountries
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID ORDER BY " + CheckOrderBy(strOrderBy)
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Runs the same query as the single-ID GetDataSet and returns the whole set rather than one
	''' row; only the method name in the error message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngCountryID As Long) As clsDsxCountries
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetRecord: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Exact-match filter like the parameter overload of GetDataSet; every matching row is
	''' returned, not only the first.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetRecord: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Same LIKE/= filter as GetDataSetLike, returning every matching row in the set.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If

			Next
			If aList.Count > 0 Then
				strSQL += " WHERE " + Join(aList.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Dim dsxCountries As New clsDsxCountries
					adpAdapter.Fill(dsxCountries, "xCountries")
					Return dsxCountries
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetRecord: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try
	End Function

	' CREATE GET DATA ROW STATEMENTS
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbxCountries.clsDrxCountries
		' Stays Nothing when the query returns no rows, and that is what the caller receives in
		' that case.
		Dim drx As clsDbxCountries.clsDrxCountries = Nothing
		Try
			Dim strSQL As String

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			' The command is enlisted in stTransaction, so this read can run on a connection that
			' has a pending transaction. The transaction must belong to scConnection.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Using dtx As New clsDbxCountries.clsDtxCountries()
						adpAdapter.Fill(dtx)
						' Only the first row is kept. With no ORDER BY, SQL does not fix which row
						' comes first, so when the table has several rows, this query does not
						' determine which one is returned. The cast requires the table's rows to
						' be of type clsDrxCountries; a failed cast is wrapped like any other
						' error.
						If dtx.Rows.Count > 0 Then drx = CType(dtx.Rows(0), clsDbxCountries.clsDrxCountries)
					End Using
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataRow: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try

		' Returned outside the Try, so the no-row case reaches the caller as Nothing rather than
		' as an exception.
		Return drx
	End Function

	''' <summary>
	''' Exact-match filter run inside the given transaction, returning only the first matching row,
	''' or Nothing when none match.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxCountries.clsDrxCountries
		Dim drx As clsDbxCountries.clsDrxCountries = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

				aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			' With no parameters this reads the whole table and returns its first row, just as the
			' overload above does.
			If aList.Count > 0 Then strSQL += " WHERE " + Join(aList.ToArray(), " AND ")

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(scmCommand)
					Using dtx As New clsDbxCountries.clsDtxCountries()
						adpAdapter.Fill(dtx)
						' When several rows match, only the first is returned and the rest are not
						' passed back.
						If dtx.Rows.Count > 0 Then drx = CType(dtx.Rows(0), clsDbxCountries.clsDrxCountries)
					End Using
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbxCountries.GetDataRow: Error retrieving data from table ""xCountries"": " + excError.Message, excError)
		End Try

		Return drx
	End Function
#End Region

End Class
