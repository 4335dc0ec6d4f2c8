' Reads rows of the qQuoteFollowup table into a new clsDsqQuoteFollowup or into a caller's
' DataSet, always into a table named "qQuoteFollowup" with the same six columns. The retrieval
' variants differ in three ways: who owns the connection (the caller's connection with an optional
' transaction, or a fresh one built from g_strConnectionString), how rows are filtered (not at
' all, by QuoteFollowupID, or by a WHERE clause generated from SqlParameter names using = or
' LIKE), and whether an ORDER BY is appended once CheckOrderBy7 has accepted it. Every failure
' other than a thread abort is rethrown as an ApplicationException that names the method group and
' keeps the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteFollowup


	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	''' <param name="scConnection">SQL Connection to use for retrieval of data from datasource</param>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup
		' Loads the rows whose QuoteFollowupID equals the argument into a new typed dataset, using
		' the caller's connection and transaction. Nothing here opens the connection:
		' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and
		' leaves an already open one open. When a transaction is pending on the connection it must
		' be passed, because SqlClient refuses to run a command outside the connection's pending
		' transaction. No match yields an empty table, not an error.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] " & _
			   "WHERE [QuoteFollowupID] = @QuoteFollowupID"

			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				' The timeout is in seconds; a query running longer raises a SqlException, which
				' the catch below wraps.
				scCommand.CommandTimeout = 30
				' AddWithValue infers the parameter type from the Long, so the value is sent as
				' bigint.
				scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsqQuoteFollowup
					' The table name given to Fill places the rows in the typed table
					' "qQuoteFollowup" rather than in a new table named "Table".
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					Return dsDataSet
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is re-raised as it is, so it is not wrapped by the general handler
			' below and code watching for the abort still sees its own exception type.
			Throw

		Catch ex As Exception
			' The message prefix names the class and method, and ex is kept as InnerException so
			' the SqlException details survive.
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets records from table "qQuoteFollowup"
	''' </summary>
	''' <param name="scConnection">SQL Connection to use for retrieval of data from datasource</param>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup
		' Same query, parameter and result as GetDataSet; either one serves a single follow-up
		' looked up by QuoteFollowupID.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] " & _
			   "WHERE [QuoteFollowupID] = @QuoteFollowupID"

			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsqQuoteFollowup
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					Return dsDataSet
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets records from table "qQuoteFollowup"
	''' </summary>
	''' <param name="scConnection">SQL Connection to use for retrieval of data from datasource</param>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
		' Builds an equality filter from the parameters themselves: each name without its '@' is
		' taken as the column, so a parameter named "@QuoteID" with value 42 produces "WHERE
		' [QuoteID] = @QuoteID". Several parameters are joined with AND, and an empty array leaves
		' the query unfiltered, so the whole table is returned.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				' The name check rejects a name such as "QuoteID" before any SQL is built; a
				' Nothing element in the array fails here with a NullReferenceException, which the
				' handler below wraps.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips every '@' from both ends of the name, so the bracketed column must
				' match a real column of qQuoteFollowup or SQL Server rejects the query when Fill
				' runs.
				slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Join puts " AND " between terms: "@QuoteID" and "@QuoteFollowupPerson" give
			' "[QuoteID] = @QuoteID AND [QuoteFollowupPerson] = @QuoteFollowupPerson".
			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' AddRange attaches the caller's own SqlParameter objects; SqlClient lets a
				' parameter belong to only one command's collection, so the same instances cannot
				' be passed again to a later call.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsqQuoteFollowup
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					Return dsDataSet
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets records from table "qQuoteFollowup"
	''' </summary>
	''' <param name="scConnection">SQL Connection to use for retrieval of data from datasource</param>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
		' Works like the ParamArray GetRecord except that a parameter whose Value is a String is
		' matched with LIKE, so wildcards come from the caller's value. For example,
		' @QuoteFollowupNote = "%price%" yields "[QuoteFollowupNote] LIKE @QuoteFollowupNote",
		' which matches any note containing that text. Values of other types keep the equality
		' test.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' TypeOf ... Is String is False for Nothing and for DBNull, so those values fall
				' through to the = branch.
				If TypeOf spParam.Value Is String Then
					slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' With no parameters the SELECT returns every row.
			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsqQuoteFollowup
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					Return dsDataSet
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Loads the whole table into the caller's DataSet over a connection that is opened and
		' disposed here from g_strConnectionString, so it cannot take part in a caller's
		' transaction. Fill adds to any rows already in the "qQuoteFollowup" table; if that table
		' has a primary key, incoming rows with matching keys update the existing rows instead of
		' duplicating them.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' The Using block disposes the connection even when Fill throws; the Close below
				' runs only on the success path.
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' Same as the unfiltered Fill but appends an ORDER BY built from strOrderBy. That string
		' is spliced into the SQL text, so CheckOrderBy7 must accept it first.
		Dim strSqlSelect As String

		Try
			' CheckOrderBy7 runs inside the Try, so a rejected sort string reaches the caller
			' wrapped in this method's ApplicationException, and no connection is opened.
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]" & " ORDER BY " & CheckOrderBy7(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Connection-owning counterpart of the ParamArray GetRecord: the same WHERE text is built
		' from the parameter names, and the rows are added to the caller's DataSet rather than to
		' a new one.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)
		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					' Parameters are attached once the SQL text is final; the placeholders in the
					' WHERE text are the parameter names themselves, which is how SQL Server binds
					' each value.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Combines a filter and a sort: the WHERE from the parameters comes first, then the ORDER
		' BY, the order SQL requires. For example, strOrderBy "QuoteFollowupDate DESC,
		' QuoteFollowupTime DESC" with @QuoteID gives "... WHERE [QuoteID] = @QuoteID ORDER BY
		' QuoteFollowupDate DESC, QuoteFollowupTime DESC".
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			strSqlSelect &= " ORDER BY " & CheckOrderBy7(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Applies the LIKE-for-strings filter and fills the caller's DataSet on a connection made
		' here; each parameter becomes a term exactly as in GetRecordLike.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)
		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Builds the same terms as FillLike, followed by a checked ORDER BY; an empty parameter
		' list sorts the whole table.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			' The ORDER BY goes after any WHERE, so the statement stays valid whether or not
			' parameters were given.
			strSqlSelect &= " ORDER BY " & CheckOrderBy7(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngQuoteFollowupID As Long)
		' Adds the rows with the given QuoteFollowupID to the caller's DataSet, opening its own
		' connection; calling it for several IDs in turn accumulates rows in the same table.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] " & _
			   "WHERE [QuoteFollowupID] = @QuoteFollowupID"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngQuoteFollowupID As Long)
		' Orders whatever rows share the given QuoteFollowupID; the sort string is still checked,
		' and an invalid one throws before any connection is opened.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] " & _
			   "WHERE [QuoteFollowupID] = @QuoteFollowupID ORDER BY " & CheckOrderBy7(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
					Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		' Loads the whole table over the caller's connection with no transaction argument, so if
		' that connection has a pending transaction SqlClient rejects the command. Fill opens a
		' closed connection and closes it again, so the connection may be passed either open or
		' closed.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		' Uses the caller's connection plus a checked ORDER BY; nothing here opens or closes the
		' connection beyond what SqlDataAdapter.Fill does itself.
		Dim strSqlSelect As String

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]" & " ORDER BY " & CheckOrderBy7(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Applies an equality filter over the caller's connection, with the same '@' rule and AND
		' joining as the other parameter overloads.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)
		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill dataset with records from table "qQuoteFollowup"
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Combines the caller's connection, an equality filter built from the parameters and a
		' checked ORDER BY, in that order in the SQL text.
		Dim strSqlSelect As String
		Dim spParam As SqlParameter
		Dim slstWhere As New List(Of String)

		Try
			strSqlSelect = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				slstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If slstWhere.Count > 0 Then strSqlSelect &= " WHERE " & Join(slstWhere.ToArray, " AND ")

			strSqlSelect &= " ORDER BY " & CheckOrderBy7(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaSqlDataAdapter.Fill(dsDataSet, "qQuoteFollowup")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Accepts only a sort list of this table's columns, each optionally followed by ASC or DESC
	''' </summary>
	Private Shared Function CheckOrderBy7(ByVal strOrderBy As String) As String
		' This list is exactly the set of columns the SELECTs return; a new column must also be
		' added here before it can be sorted on.
		Dim astrColumns() As String = {"QuoteFollowupID", "QuoteFollowupNote", "QuoteFollowupPerson", "QuoteID", "QuoteFollowupDate", "QuoteFollowupTime"}

		' Each comma-separated term is checked on its own: "QuoteFollowupDate DESC, [QuoteID]"
		' gives two terms, and each passes. An empty strOrderBy, or a trailing comma, still yields
		' an empty term, which fails the word-count test, so "ORDER BY" is never emitted with
		' nothing after it.
		For Each strTerm As String In Split(strOrderBy, ",")
			Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' Splitting on spaces and tabs with empty entries removed tolerates extra spacing, but
			' any term of three or more words, such as "QuoteID DESC X", is refused.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' Brackets are stripped only for the check, so "[QuoteID]" is matched as QuoteID.
			Dim strColumn As String = astrWords(0).Trim(New Char() {"["c, "]"c})
			' Matching is case-insensitive, so "quoteid" is accepted.
			If Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' A direction word, when present, must be ASC or DESC in any letter case.
			If astrWords.Length = 2 AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The input is returned unchanged, brackets and spacing included, so the SQL receives
		' exactly the text that was validated.
		Return strOrderBy
	End Function

End Class
