' Reads rows of the xDefaults table (DefaultID, DefaultKey, DefaultValue) through shared overloads
' that differ only in how they filter, sort and connect. A filter comes either from a Long
' DefaultID bound as @DefaultID or from caller-built SqlParameters, whose names without the '@'
' are used as column names and joined with AND. The Get methods run on the caller's connection and
' transaction and return a new clsDsxDefaults. The Fill methods load into a DataSet the caller
' passes, over either a connection opened from g_strConnectionString or one the caller supplies.
' Each method rethrows thread aborts unchanged and wraps any other failure in an
' ApplicationException that keeps the cause as InnerException.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Partial Friend NotInheritable Class clsDbxDefaults

#Region "Public Methods"

	''' <summary>
	''' Builds a query with a filter and a sort, runs it on the caller's connection and returns a
	''' new clsDsxDefaults. A transaction needs an open connection. When the connection has a
	''' pending local transaction, stTransaction must be that transaction, because SqlClient refuses
	''' to run the command otherwise.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxDefaults

		Try

			' Collects one condition per parameter; they are joined with AND, so a row must meet
			' every condition to be returned.
			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				' The name needs the '@' because it is also the placeholder in the SQL text. This
				' exception is raised inside the Try, so the general Catch wraps it again, and
				' callers find this message in InnerException.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A String value chooses LIKE, so the caller controls the wildcards. For example,
				' @DefaultKey set to "Print%" matches keys starting with Print, and a value
				' without % or _ matches only that exact text. Any other value type takes the
				' equality branch, and so do DBNull.Value and Nothing.
				If TypeOf spParam.Value Is String Then
					' Trim removes '@' from both ends of the name to get the column, so
					' "@DefaultKey" becomes [DefaultKey]. The name must therefore match a column
					' of xDefaults, or the server rejects the query.
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters, WHERE is left out and every row is selected. Two parameters
			' give, for example, WHERE [DefaultKey] LIKE @DefaultKey AND [DefaultID] = @DefaultID.
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If
			' strOrderBy goes into the SQL text unchanged, so it must be a complete ORDER BY list
			' such as "[DefaultKey] DESC". An empty string leaves out ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

			Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				' After thirty seconds the call fails with a timeout error, which the general
				' Catch then wraps.
				scmCommand.CommandTimeout = 30
				' The same SqlParameter objects named in the WHERE text are attached here, so the
				' placeholders and the parameters always line up. SqlClient rejects a parameter
				' that is already in another command's collection, so pass new parameter objects
				' on each call.
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsDataSet As New clsDsxDefaults()
					' The adapter opens the connection if it is closed and closes it again
					' afterward; an open connection is left open. When nothing matches, the caller
					' gets a dataset with an empty xDefaults table, not Nothing.
					sdaAdapter.Fill(dsDataSet, "xDefaults")
					Return dsDataSet
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as it is, so the catch-all below does not wrap it.
			Throw

		Catch ex As Exception
			' Any other failure ends up here, including the '@' check above and server errors from
			' a bad strOrderBy or column name.
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a dataset containing records (using a supplied transaction) from the table "xDefaults" based on your specified using the primary Key
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDefaultID As Long) As clsDsxDefaults

		Try

			' The key is bound as @DefaultID, so the result holds only rows with that DefaultID,
			' or none. Because the command runs in the caller's transaction, it sees rows written
			' earlier in that transaction.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

			Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, so the key is sent as
				' bigint.
				scmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsDataSet As New clsDsxDefaults()
					sdaAdapter.Fill(dsDataSet, "xDefaults")
					Return dsDataSet
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a dataset containing a record (using a supplied transaction) from the table "xDefaults" based on your specified using the primary Key
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDefaultID As Long) As clsDsxDefaults

		Try

			' Runs the same key query as GetDataSet; the returned clsDsxDefaults has an empty
			' table when no row has that DefaultID.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

			Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsDataSet As New clsDsxDefaults()
					sdaAdapter.Fill(dsDataSet, "xDefaults")
					Return dsDataSet
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns the rows where every given column equals its parameter value, using the caller's
	''' connection and transaction. Unlike GetRecordLike, String values are also compared with =, so
	''' % and _ in a value are matched as plain characters.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxDefaults

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter becomes an equality test, for example "@DefaultKey" with "Print"
				' gives [DefaultKey] = @DefaultKey.
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' An empty ParamArray leaves out WHERE, so the whole table is returned.
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsDataSet As New clsDsxDefaults()
					sdaAdapter.Fill(dsDataSet, "xDefaults")
					Return dsDataSet
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Same as GetRecord with parameters, except that String values are compared with LIKE and
	''' other values with =, the same as in GetDataSetLikeSort. No ORDER BY is added.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxDefaults

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The .NET type of Value picks the operator, not the column's type in the table.
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsDataSet As New clsDsxDefaults()
					sdaAdapter.Fill(dsDataSet, "xDefaults")
					Return dsDataSet
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Fills the dataset "xDefaults" with records from the table "xDefaults"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try
			' Loads the whole table, unfiltered, into the caller's DataSet.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

			' The connection is created and owned here, so no caller transaction can take part.
			' The Using block disposes it even when Open or Fill throws.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						' If the DataSet already has an xDefaults table, Fill adds to it instead
						' of clearing it. When that table has a primary key, rows with the same
						' key are refreshed rather than duplicated, so a caller wanting a fresh
						' load should clear the table first.
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				' Closes on the normal path; disposal at End Using covers the paths where an
				' exception skips this line.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records from the table "xDefaults" with a Order By
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Try
			' strOrderBy goes into the SQL unchanged and must be a complete ORDER BY list or
			' empty.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						' Rows arrive in ORDER BY order, but rows already in the DataTable stay
						' where they are, so the order holds only for a table that starts empty.
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records from the table "xDefaults" using a Where clause
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Equality only, whatever the value type; FillLike is the overload that uses LIKE
				' for strings.
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
			Next
			' An empty ParamArray leaves out WHERE and loads the whole table, as the parameterless
			' Fill does.
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Filters with equality on the parameters, then applies the caller's ORDER BY, over a
	''' connection opened here.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If
			' ORDER BY must follow WHERE in the SQL text, so it is appended only after the filter
			' is complete.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records from the table "xDefaults" using a Like
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' As in GetRecordLike, a String value selects LIKE and any other value selects =.
				' The rows go into the caller's DataSet over a connection opened here.
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
				End If
			Next
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
				End If
			Next
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If
			' The sort is appended after the LIKE and = conditions, and leaving strOrderBy blank
			' gives the same SQL as FillLike.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with a record from the table "xDefaults" based on your specified using the primary Key
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngDefaultID As Long)

		Try
			' Loads the rows whose DefaultID equals the key into the caller's DataSet. If such a
			' row is already in a table with a primary key, Fill refreshes it rather than adding a
			' copy.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with a record from the table "xDefaults" based on your specified using the primary Key
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngDefaultID As Long)

		Try
			' The key filter comes before ORDER BY, and strOrderBy must still be a valid sort
			' list or empty.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scmCommand As New SqlCommand(strSelect, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						sdaAdapter.Fill(dsDataSet, "xDefaults")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records (using a supplied connection) from the table "xDefaults"
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
			' Loads the whole table over the caller's connection.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

			' Nothing opens the connection here: the adapter opens a closed connection just for
			' the Fill and closes it again, and an open one stays open. No transaction is set on
			' the command, so a connection with a pending local transaction makes Fill fail.
			Using scmCommand As New SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records (using a supplied connection) from the table "xDefaults"
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			' strOrderBy is used unchanged; empty leaves out ORDER BY. The connection handling is the
			' same as the unsorted overload.
			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using scmCommand As New SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records (using a supplied connection) from the table "xDefaults" using a Where clause
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Uses the same equality filter as the self-connecting Fill with parameters, but
				' runs on the caller's connection without a transaction.
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
			Next
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 30
				' The parameters join this command's collection, so the rule about new parameter
				' objects on each call applies here as well.
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the dataset "xDefaults" with records (using a supplied connection) from the table "xDefaults" using a Where clause
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim aryWhere As New List(Of String)

			Dim strSelect As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
			Next
			If aryWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If
			' With no parameters, the SQL is the plain SELECT followed by ORDER BY, for example
			' SELECT ... FROM [xDefaults] ORDER BY [DefaultID].
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

			Using scmCommand As New SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					' Fills on the caller's connection, opening and closing it the same way as
					' Fill with a supplied connection.
					sdaAdapter.Fill(dsDataSet, "xDefaults")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
