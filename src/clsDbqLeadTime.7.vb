' Reads and deletes rows of the qLeadTime table through ADO.NET SqlClient. Reads load LeadTimeID,
' LeadTimeDescription and LeadTimeIsActive into a DataTable named qLeadTime in the caller's
' DataSet. Most overloads build a WHERE clause from the caller's SqlParameter objects: each name,
' minus its '@', becomes a bracketed column, and the conditions are joined by AND. The ID
' overloads bind a single @LeadTimeID value instead. Sort variants append ORDER BY text that
' CheckOrderBy7 must accept first, and transaction variants tie each command to the caller's
' SqlTransaction. Every method rewraps failures, except thread aborts, in an ApplicationException
' that keeps the original as InnerException.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqLeadTime

#Region "Methods - Fill"

	''' <summary>
	''' Fills the qLeadTime table of dsDataSet with rows that match every parameter by equality.
	''' With no parameters, the SELECT has no WHERE and returns the whole table. The adapter adds
	''' rows to what the DataTable already holds, refreshing rows with the same primary key if the
	''' table has one, rather than clearing it first.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
								ByVal scConnection As SqlClient.SqlConnection, _
								ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				' Each parameter name doubles as the column name, so it must start with '@'. The
				' check runs before any SQL is sent, so one bad name fails the whole call with
				' nothing read.
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				' Trim strips '@' from both ends of the name, and the name is then reused as the
				' placeholder; for example "@LeadTimeIsActive" becomes "[LeadTimeIsActive] =
				' @LeadTimeIsActive".
				lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
			Next

			' Two parameters, @LeadTimeID and @LeadTimeIsActive, give "WHERE [LeadTimeID] =
			' @LeadTimeID AND [LeadTimeIsActive] = @LeadTimeIsActive". An empty list leaves the
			' query unfiltered.
			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' Thirty seconds is the limit that every command in this class sets.
				scmCommand.CommandTimeout = 30
				' The same parameter objects named in the WHERE text supply the values. A
				' SqlParameter can belong to only one command's collection, so each call needs its
				' own parameter instances.
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					' The adapter opens a closed connection for the fill and closes it again. The
					' caller may therefore pass the connection open or closed, and an open one is
					' left open.
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			' Rethrown unchanged so that the general handler below does not turn a thread abort
			' into an ApplicationException.
			Throw

		Catch exError As Exception
			' Any other failure is rewrapped with the table name and the original as
			' InnerException. This includes the missing '@' exception thrown above, whose message
			' ends up nested inside this one.
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Uses the same equality filter as the parameter Fill, then checks the ORDER BY text and
	''' appends it. Text that CheckOrderBy7 rejects throws before the database is contacted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
															ByVal scConnection As SqlClient.SqlConnection, _
															ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' Appended only once the WHERE is complete, because ORDER BY must follow it in the
			' statement.
			strSQL += " ORDER BY " & CheckOrderBy7(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			' The message names Fill even for this sort variant, as every fill overload here does,
			' so the log text alone does not show which overload failed.
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
											ByVal scConnection As SqlClient.SqlConnection, _
											ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				' The test looks at the .NET type of Value, not at SqlDbType. DBNull.Value or
				' Nothing is not a String, so either takes the = branch.
				If TypeOf (sparParameter.Value) Is String Then
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] LIKE " & sparParameter.ParameterName)
				Else
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
				End If
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Combines the LIKE filter of FillLike with the checked ORDER BY of FillSort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
															ByVal scConnection As SqlClient.SqlConnection, _
															ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				If TypeOf (sparParameter.Value) Is String Then
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] LIKE " & sparParameter.ParameterName)
				Else
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
				End If
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			strSQL += " ORDER BY " & CheckOrderBy7(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Fills dsDataSet with the row whose LeadTimeID equals lngLeadTimeID, or with no rows if none
	''' match. The ID is bound as a parameter rather than written into the SQL text.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
								ByVal scConnection As SqlClient.SqlConnection, _
								ByVal lngLeadTimeID As Int64)

		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int64 argument, so the value is sent
				' as bigint.
				scmCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Runs the same ID query with a checked ORDER BY. Because the filter is a single ID, the order
	''' matters only if several rows share that ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
							 ByVal scConnection As SqlClient.SqlConnection, _
							 ByVal lngLeadTimeID As Int64)

		Try
			' The order text is checked while the SQL string is built, so invalid text throws
			' before any command object exists.
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID ORDER BY " & CheckOrderBy7(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

#End Region

#Region " Methods - Fill With Transaction "

	''' <summary>
	''' Reads the whole table inside the caller's transaction. SqlClient refuses to run a command on
	''' a connection that has a pending local transaction unless the command carries that
	''' transaction, which is why these overloads take both objects.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
								ByVal scConnection As SqlClient.SqlConnection, _
								ByVal stTransaction As SqlClient.SqlTransaction)

		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			' Running under stTransaction lets the read see rows that the same transaction has
			' changed but not yet committed.
			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Reads the whole table inside stTransaction, ordered by the checked strOrderBy. With blank
	''' order text, rows come back in no defined order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
								ByVal strOrderBy As String, _
								ByVal scConnection As SqlClient.SqlConnection, _
								ByVal stTransaction As SqlClient.SqlTransaction)

		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime] ORDER BY " & CheckOrderBy7(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Applies the equality parameter filter inside stTransaction. The ParamArray comes last, so
	''' the transaction must be passed before any parameters.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
										 ByVal scConnection As SqlClient.SqlConnection, _
										 ByVal stTransaction As SqlClient.SqlTransaction, _
										 ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Applies the equality filter plus the checked ORDER BY, inside stTransaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
										 ByVal strOrderBy As String, _
										 ByVal scConnection As SqlClient.SqlConnection, _
										 ByVal stTransaction As SqlClient.SqlTransaction, _
										 ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			strSQL += " ORDER BY " & CheckOrderBy7(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Uses LIKE for String values and = for all others, as in FillLike, inside stTransaction.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
										 ByVal scConnection As SqlClient.SqlConnection, _
										 ByVal stTransaction As SqlClient.SqlTransaction, _
										 ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				If TypeOf (sparParameter.Value) Is String Then
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] LIKE " & sparParameter.ParameterName)
				Else
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
				End If
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Applies both the LIKE filter and the checked ORDER BY inside stTransaction.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
												 ByVal strOrderBy As String, _
												 ByVal scConnection As SqlClient.SqlConnection, _
												 ByVal stTransaction As SqlClient.SqlTransaction, _
												 ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				If TypeOf (sparParameter.Value) Is String Then
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] LIKE " & sparParameter.ParameterName)
				Else
					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
				End If
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			strSQL += " ORDER BY " & CheckOrderBy7(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Reads the single ID inside stTransaction, so a row inserted or changed earlier in that
	''' transaction is visible here before commit.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
								ByVal scConnection As SqlClient.SqlConnection, _
								ByVal stTransaction As SqlClient.SqlTransaction, _
								ByVal lngLeadTimeID As Int64)

		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					sdaAdapter.Fill(dsDataSet, "qLeadTime")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Every ORDER BY text in this class passes through here. It either throws or returns text that
	''' is appended after ORDER BY exactly as given.
	''' </summary>
	Private Shared Function CheckOrderBy7(ByVal strOrderBy As String) As String

		' The pattern allows only a comma-separated list of column names, plain or in brackets and
		' optionally dotted, each optionally followed by ASC or DESC. For example,
		' "[LeadTimeDescription] DESC, LeadTimeID" passes, while any other word, quote, semicolon,
		' dash or parenthesis fails. Nothing, "" and a blank text give "(SELECT NULL)", which keeps
		' the ORDER BY clause valid without choosing a column.
		If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then _
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

		If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
		Return strOrderBy

	End Function

#End Region

#Region "Methods - Delete"

	''' <summary>
	''' Deletes the row with lngLeadTimeID on a connection of its own, opened from
	''' g_strConnectionString, so the delete cannot join a caller's transaction. An ID with no row
	''' deletes nothing and raises no error, because the affected count from ExecuteNonQuery is
	''' ignored.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngLeadTimeID As Int64)

		Try
			Dim strSQL As String = "DELETE FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' Unlike the adapter fills, ExecuteNonQuery needs an open connection, so the
				' connection is opened here explicitly.
				scConnection.Open()

				Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

					scmCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Delete: Error deleting data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes, on its own connection, every row that matches all parameters by equality. With no
	''' parameters, no WHERE is added and the statement deletes every row of qLeadTime.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "DELETE FROM [qLeadTime]"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				' The names are checked only after the connection is opened, so a bad name still
				' opens a connection and disposes it before the call fails.
				For Each sparParameter As SqlClient.SqlParameter In aspParams
					If Not sparParameter.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

					lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
				Next

				If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

				Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)

					scmCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Delete: Error deleting data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes by ID on the caller's connection, which must already be open because ExecuteNonQuery
	''' does not open it. The connection is left open afterwards.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
									ByVal lngLeadTimeID As Int64)

		Try
			Dim strSQL As String = "DELETE FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

				' The affected row count is discarded, so deleting a missing ID goes unreported.
				scmCommand.ExecuteNonQuery()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Delete: Error deleting data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Runs the equality-filtered delete on the caller's open connection. As with the version that
	''' opens its own connection, an empty parameter list removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
									ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "DELETE FROM [qLeadTime]"

			For Each sparParameter As SqlClient.SqlParameter In aspParams
				If Not sparParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)

				lstrWhere.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
			Next

			If lstrWhere.Count > 0 Then strSQL += " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				scmCommand.ExecuteNonQuery()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Delete: Error deleting data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

#End Region

#Region "Methods - Delete With Transaction"

	''' <summary>
	''' Deletes by ID inside stTransaction. The removal becomes permanent only when the caller
	''' commits, and a rollback restores the row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
								 ByVal stTransaction As SqlClient.SqlTransaction, _
								 ByVal lngLeadTimeID As Int64)

		Try
			Dim strSQL As String = "DELETE FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

			' The command must carry stTransaction, because SqlClient rejects a command without it
			' on a connection with a pending local transaction.
			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

				scmCommand.ExecuteNonQuery()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbqLeadTime.Delete: Error deleting data from table ""qLeadTime"": " & exError.Message, exError)

		End Try

	End Sub

#End Region

End Class
