Option Strict On
Option Explicit On
Option Infer On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteFollowup

#Region "Typed Adapter Queries -- qQuoteFollowup"

	' Accepts only a list of column names or positions, each optionally followed by ASC or DESC
	Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
		If strOrderBy Is Nothing Then Return
		' One name part: either a bracketed name holding any characters except a closing bracket,
		' such as [Quote Date], or a bare name that starts with a letter, underscore, # or @ and
		' continues with letters, digits, _, @, # or $, such as QuoteFollowupDate.
		Const strPart As String = "(?:\[[^\]]+\]|[\p{L}_#@][\p{L}\p{Nd}_@#$]*)"
		' A term is either dotted name parts, such as q.[QuoteID], or a column position made only
		' of digits, such as 2. An optional ASC or DESC follows after at least one whitespace
		' character.
		Const strTerm As String = "(?:" & strPart & "(?:\." & strPart & ")*|\d+)(?:\s+(?:ASC|DESC))?"
		' The pattern is anchored at both ends, so the whole string must be comma-separated terms,
		' with spaces allowed around commas. "QuoteFollowupDate DESC, 2" matches. "QuoteID;
		' DELETE" fails at the semicolon, so only names, positions and directions reach the
		' concatenated SQL.
		Const strPattern As String = "^\s*" & strTerm & "(?:\s*,\s*" & strTerm & ")*\s*$"
		' IgnoreCase lets asc, Desc and similar spellings match. CultureInvariant keeps that
		' case-insensitive comparison from depending on the current thread culture.
		If Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant) Then
			' Every caller runs this inside its Try. Its generic catch therefore wraps this
			' exception again, prefixing the method name and keeping this one as the inner
			' exception.
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
	End Sub

	' Parameter names double as column names in the WHERE clause
	Private Shared Sub CheckParameterNames(ByVal aspParams() As SqlParameter)
		For Each spWhere As SqlParameter In aspParams
			' Only names that start with @ are checked here. A name without @ passes this loop and
			' is rejected by the caller's own loop with a different message. The pattern allows
			' @QuoteID but rejects "@Quote ID", "@1st" and "@a]b". The name without its @ is later
			' placed inside square brackets as a column name, so no bracket or space can reach the
			' SQL text.
			If spWhere.ParameterName.StartsWith("@") AndAlso _
					Not Regex.IsMatch(spWhere.ParameterName, "^@[\p{L}_#][\p{L}\p{Nd}_@#$]*$", RegexOptions.CultureInvariant) Then
				' Runs before any SQL is built or any connection opened, so a bad name costs no
				' database round trip.
				Throw New ApplicationException("Invalid parameter name. Parameter: " & spWhere.ParameterName)
			End If
		Next
	End Sub

	' Exactly as specified by user
	Friend Shared Function GetDataRow(ByVal lngQuoteFollowupID As Long) As clsDrqQuoteFollowup
		' Stays Nothing when no row has this id, so callers must test for Nothing rather than
		' expect an exception.
		Dim drqQuoteFollowup As clsDrqQuoteFollowup = Nothing
		Try
			' The only varying input is a parameter, so the statement text can be a compile-time
			' constant.
			Const strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup] " & _
				"WHERE [QuoteFollowupID] = @QuoteFollowupID"

			' A new connection is opened and disposed on every call. Nothing is kept open between
			' calls, and each method here is independent of call order.
			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					' Thirty seconds, applied the same way in every query method here. A slower
					' query surfaces as a SqlException that the catch below wraps.
					cmd.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, so the id is sent
					' as bigint.
					cmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
					Using da As New SqlDataAdapter(cmd)
						Using dtqQuoteFollowup As New clsDtqQuoteFollowup
							' Fill opens nothing itself here, because the connection is already
							' open. It leaves the open connection as it found it.
							da.Fill(dtqQuoteFollowup)
							' With no match the table is empty and Nothing is returned. If several
							' rows share the id, only the first one Fill produced is kept.
							If dtqQuoteFollowup.Rows.Count > 0 Then
								' The cast depends on clsDtqQuoteFollowup creating rows of type
								' clsDrqQuoteFollowup. Any other row type raises
								' InvalidCastException, which the generic catch wraps.
								drqQuoteFollowup = CType(dtqQuoteFollowup.Rows(0), clsDrqQuoteFollowup)
							End If
						End Using
					End Using
				End Using
				' Explicit close on the success path. The Using block closes the connection anyway
				' if an exception leaves early.
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is passed on as is, so it is not disguised as a data error by the
			' wrapping catch below.
			Throw
		Catch ex As Exception
			' All other failures become one ApplicationException naming the method and table. The
			' original exception is kept as InnerException so the SqlException details survive.
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		' Reached only when no exception occurred. The value is either the first matching row or
		' Nothing.
		Return drqQuoteFollowup
	End Function

	' Exactly as specified by user
	Friend Shared Function GetDataTable() As clsDtqQuoteFollowup
		' Assigned only inside the Try. Every failure path throws, so the Return below always sees
		' a table Fill has run on.
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			Const strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					Using da As New SqlDataAdapter(cmd)
						' The typed table gives Fill its column schema. When the view returns no
						' rows, an empty table is returned, not Nothing.
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				' Explicit close on the success path. The Using block also covers the exception
				' path.
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' OrderBy supplied by user
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqQuoteFollowup
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			' Validation happens before the SQL string is built, so an invalid sort throws before
			' any connection is made.
			CheckOrderByClause(strOrderBy)
			' The leading space before ORDER BY is needed because the FROM clause ends without
			' one. "QuoteFollowupDate DESC" yields "...FROM [qQuoteFollowup] ORDER BY
			' QuoteFollowupDate DESC".
			Dim strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped the same way as the unsorted query, including the inner exception.
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' Where parameters specified by user
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteFollowup
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			' Names are checked before the WHERE text is built from them, because each name
			' becomes part of the SQL.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			' Each parameter adds one equality condition. The parameter's name without @ must
			' therefore be a real column of qQuoteFollowup.
			For Each spWhere In aspParams
				' A name without a leading @ would be neither a valid column reference nor a
				' bindable parameter, so it is refused with its own message.
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				' Trim removes @ from both ends: "@QuoteID" becomes "[QuoteID] = @QuoteID", and
				' "@QuoteID@" would become "[QuoteID] = @QuoteID@". The parameter itself is still
				' bound under its full name.
				lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
			Next
			' With no parameters no WHERE is added, and every row of the view is returned.
			If (lstWhere.Count > 0) Then
				' Conditions are joined with AND. Two parameters, @QuoteID and
				' @QuoteFollowupPerson, give "WHERE [QuoteID] = @QuoteID AND [QuoteFollowupPerson]
				' = @QuoteFollowupPerson".
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to this command, so the
					' values, types and sizes the caller set are what the server receives.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						' Rows matching all conditions; an empty table when none match.
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' OrderBy and Where parameters supplied by user
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteFollowup
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			' Both inputs are validated before any SQL text is assembled. Either check can throw,
			' and the catch wraps it.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			CheckOrderByClause(strOrderBy)
			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			' Builds the same equality conditions as the unsorted parameter query.
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' ORDER BY is appended after the WHERE clause, which SQL requires. Null or whitespace
			' skips it, so a caller passing Nothing gets unsorted results.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					' Attaches the same caller-owned parameters that were named in the WHERE text,
					' so every placeholder has a value.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' Where parameters (with LIKE) specified by user
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteFollowup
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			' Names are validated up front, as in the equality query. The only difference here is
			' which operator each condition gets.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				' The operator is chosen by the runtime type of Value. A String uses LIKE, so
				' wildcards must be in the value: "@QuoteFollowupNote" set to "%call%" gives
				' "[QuoteFollowupNote] LIKE @QuoteFollowupNote". Other types, including a Value of
				' Nothing or DBNull, use =.
				If TypeOf spWhere.Value Is String Then
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spWhere.ParameterName)
				Else
					' Non-string values such as a Long id or a Date compare by equality, because
					' LIKE only applies to text.
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
				End If
			Next
			' No parameters means no WHERE clause, so every row is returned.
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					' The caller's parameter objects are bound directly. Their Value decides both
					' the operator above and the data sent.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' OrderBy and Where parameters (with LIKE) supplied by user
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteFollowup
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			' Name validation, then sort validation, both before the statement text is built.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			CheckOrderByClause(strOrderBy)
			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				' String values use LIKE and all other values use =, exactly as in
				' GetDataTableLike.
				If TypeOf spWhere.Value Is String Then
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spWhere.ParameterName)
				Else
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' Sorting comes after the WHERE clause. Nothing or whitespace leaves the results
			' unsorted.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					' Parameters are bound after the SQL text is final.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' Single primary key value specified by user
	Friend Shared Function GetDataTable(ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup
		' Unlike GetDataRow, this returns a table: empty when no row has the id, rather than
		' Nothing.
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			Const strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup] " & _
				"WHERE [QuoteFollowupID] = @QuoteFollowupID"

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					' The Long argument is sent as a bigint parameter, as in GetDataRow.
					cmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' Single primary key value and OrderBy specified by user
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup
		Dim dtqQuoteFollowup As clsDtqQuoteFollowup
		Try
			' The sort text is validated before it is concatenated after the WHERE clause.
			CheckOrderByClause(strOrderBy)
			' The WHERE line ends with a space, so the ORDER BY text needs no leading one.
			' "QuoteFollowupDate" yields "...= @QuoteFollowupID ORDER BY QuoteFollowupDate". With
			' no sort the statement simply ends in a space.
			Dim strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup] " & _
				"WHERE [QuoteFollowupID] = @QuoteFollowupID " & _
				If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					' Only the key is parameterized. The sort text was already restricted by
					' CheckOrderByClause.
					cmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
					Using da As New SqlDataAdapter(cmd)
						dtqQuoteFollowup = New clsDtqQuoteFollowup
						da.Fill(dtqQuoteFollowup)
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dtqQuoteFollowup
	End Function

	' Exactly as specified by user
	Friend Shared Function GetDataSet() As clsDsqQuoteFollowup
		' Same query as GetDataTable, but the results go into the typed dataset instead of a
		' standalone table.
		Dim dsqQuoteFollowup As clsDsqQuoteFollowup
		Try
			Const strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					Using da As New SqlDataAdapter(cmd)
						' A new dataset per call, so callers never share one instance.
						dsqQuoteFollowup = New clsDsqQuoteFollowup
						' The table name argument directs the rows into the dataset table named
						' qQuoteFollowup. The adapter adds a table of that name if the dataset has
						' none.
						da.Fill(dsqQuoteFollowup, "qQuoteFollowup")
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dsqQuoteFollowup
	End Function

	' OrderBy supplied by user
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqQuoteFollowup
		Dim dsqQuoteFollowup As clsDsqQuoteFollowup
		Try
			' Validated first, so a bad sort fails before the dataset is created.
			CheckOrderByClause(strOrderBy)
			' Same ORDER BY rule as GetDataTableSort: appended with a leading space only when the
			' text is not null or whitespace.
			Dim strSQL As String = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					Using da As New SqlDataAdapter(cmd)
						dsqQuoteFollowup = New clsDsqQuoteFollowup
						' Rows arrive in the requested order in the dataset table named
						' qQuoteFollowup.
						da.Fill(dsqQuoteFollowup, "qQuoteFollowup")
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dsqQuoteFollowup
	End Function

	' Where parameters specified by user
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
		Dim dsqQuoteFollowup As clsDsqQuoteFollowup
		Try
			' Same name checks and equality WHERE building as the table version, filling a dataset
			' instead.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				' "@QuoteFollowupPerson" becomes "[QuoteFollowupPerson] = @QuoteFollowupPerson".
				lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dsqQuoteFollowup = New clsDsqQuoteFollowup
						' Filtered rows go into the qQuoteFollowup table of the new dataset. No
						' matches leaves that table with zero rows.
						da.Fill(dsqQuoteFollowup, "qQuoteFollowup")
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dsqQuoteFollowup
	End Function

	' OrderBy and Where parameters supplied by user
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
		Dim dsqQuoteFollowup As clsDsqQuoteFollowup
		Try
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			' The sort is checked after the names and before the SQL is built. Both must pass
			' before the database is reached.
			CheckOrderByClause(strOrderBy)
			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' ORDER BY follows the WHERE clause. Blank or Nothing means unsorted.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dsqQuoteFollowup = New clsDsqQuoteFollowup
						' The sorted, filtered rows fill the dataset table named qQuoteFollowup.
						da.Fill(dsqQuoteFollowup, "qQuoteFollowup")
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dsqQuoteFollowup
	End Function

	' Where parameters (with LIKE) specified by user
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
		Dim dsqQuoteFollowup As clsDsqQuoteFollowup
		Try
			' Same checks as the other parameter queries; the LIKE-or-equals choice follows below.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				' A String value selects LIKE, so the caller supplies any % or _ wildcards. Any
				' other value selects =.
				If TypeOf spWhere.Value Is String Then
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spWhere.ParameterName)
				Else
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dsqQuoteFollowup = New clsDsqQuoteFollowup
						' Matching rows fill the dataset table named qQuoteFollowup.
						da.Fill(dsqQuoteFollowup, "qQuoteFollowup")
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dsqQuoteFollowup
	End Function

	' OrderBy and Where parameters (with LIKE) supplied by user
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
		Dim dsqQuoteFollowup As clsDsqQuoteFollowup
		Try
			' Name and sort checks both run before the SQL is assembled. The first failure stops
			' the call.
			CheckParameterNames(aspParams)
			Dim strSQL As String
			Dim spWhere As SqlParameter
			Dim lstWhere As New List(Of String)

			CheckOrderByClause(strOrderBy)
			strSQL = "SELECT [QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"
			For Each spWhere In aspParams
				If Not spWhere.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
				End If
				' The operator is picked per parameter, so text filters and id filters can be
				' mixed in one call and joined with AND.
				If TypeOf spWhere.Value Is String Then
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spWhere.ParameterName)
				Else
					lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spWhere.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' Sorting is appended last, after all conditions. Null or whitespace skips it.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cnn As New SqlConnection(g_strConnectionString)
				cnn.Open()
				Using cmd As New SqlCommand(strSQL, cnn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dsqQuoteFollowup = New clsDsqQuoteFollowup
						' The result lands in the dataset table named qQuoteFollowup, like every
						' dataset method here.
						da.Fill(dsqQuoteFollowup, "qQuoteFollowup")
					End Using
				End Using
				cnn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

		Return dsqQuoteFollowup
	End Function

#End Region

End Class
