' Reads and writes rows of the [qQuoteFollowup] table through parameterized SqlClient commands,
' with every SQL text built inside the method that runs it. The update overloads come in three
' connection modes: some open and close their own connection from g_strConnectionString, some run
' on a connection the caller has already opened, and some also enlist in the caller's transaction.
' The insert shown here exists only in the transaction mode. Values arrive as separate arguments,
' as a clsDrqQuoteFollowup row read through the FieldName constants, or as a SqlParameter array
' whose names become column names in a SET or WHERE clause. The GetDataRow functions fill a
' clsDtqQuoteFollowup table and return its first row, or Nothing when no row comes back.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteFollowup

	' Insert a record in the [qQuoteFollowup] table, specifying values for all columns, including primary keys.
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqQuoteFollowup)
		' The caller owns both the connection and the transaction, and the connection must already
		' be open because nothing here opens it. QuoteFollowupID is taken from the row rather than
		' generated, so the caller must supply a key that is not yet in the table. If the key
		' already exists, the failure surfaces from ExecuteNonQuery as the wrapped
		' ApplicationException below.
		Try
			Dim strInsert As String = "INSERT INTO " & _
				"[qQuoteFollowup] ([QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], " & _
				"[QuoteFollowupDate], [QuoteFollowupTime]) " & _
				"VALUES (@QuoteFollowupID, @QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, " & _
				"@QuoteFollowupDate, @QuoteFollowupTime)"

			Using scCommand As New SqlCommand(strInsert, scConnection, stTransaction)
				' Thirty seconds per statement. A statement that runs longer raises a
				' SqlException, which the general handler turns into an ApplicationException.
				scCommand.CommandTimeout = 30

				' Each value is read from the row by its column-name constant and passed through
				' unchanged. If the row holds DBNull for a column, that column is written as SQL
				' NULL.
				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteFollowupID)
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				' Date and time are declared VarChar, so they travel as text in whatever form the
				' row stores them.
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			' An abort is rethrown as it is, so callers see a ThreadAbortException rather than the
			' ApplicationException that the next handler would build.
			Throw
		Catch exp As Exception
			' The original exception is kept as InnerException, and its message is appended after
			' the method and table label.
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub


	' Update a record specified by the passed-in values in the [qQuoteFollowup] table.
	Friend Shared Sub Update(lngQuoteFollowupID As Long, strQuoteFollowupNote As String, strQuoteFollowupPerson As String, lngQuoteID As Long, strQuoteFollowupDate As String, strQuoteFollowupTime As String)
		' Opens a private connection for this one statement, so the change can never join a
		' caller's transaction. All five non-key columns are overwritten, and the row is located
		' only by QuoteFollowupID. When no row has that ID, nothing changes and no error is
		' raised, because the affected-row count from ExecuteNonQuery is ignored.
		Try
			Dim strUpdate As String = "UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				"[QuoteFollowupNote] = @QuoteFollowupNote, " & _
				"[QuoteFollowupPerson] = @QuoteFollowupPerson, " & _
				"[QuoteID] = @QuoteID, " & _
				"[QuoteFollowupDate] = @QuoteFollowupDate, " & _
				"[QuoteFollowupTime] = @QuoteFollowupTime " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strUpdate, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID
					scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
					scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
					scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime

					scCommand.ExecuteNonQuery()
				End Using
				' The explicit Close covers the normal path. On an exception, the End Using
				' disposal still releases the connection.
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the datarow in the [qQuoteFollowup] table.
	Friend Shared Sub Update(drRow As clsDrqQuoteFollowup)
		' Same statement as the value overload. The WHERE key comes from the row's own
		' QuoteFollowupID value, so the row must carry the ID of the record to change.
		Try
			Dim strUpdate As String = "UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				"[QuoteFollowupNote] = @QuoteFollowupNote, " & _
				"[QuoteFollowupPerson] = @QuoteFollowupPerson, " & _
				"[QuoteID] = @QuoteID, " & _
				"[QuoteFollowupDate] = @QuoteFollowupDate, " & _
				"[QuoteFollowupTime] = @QuoteFollowupTime " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strUpdate, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteFollowupID)
					scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
					scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
					scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
					scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)

					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the parameter array in the [qQuoteFollowup] table.
	Friend Shared Sub Update(lngQuoteFollowupID As Long, ParamArray aspParams() As SqlParameter)
		' Collects one "[column] = @name" fragment per caller parameter, and these fragments form
		' the SET list.
		Dim aList As New List(Of String)

		Try
			' Each parameter name, minus its leading '@', is taken as a column name. For example,
			' a parameter "@QuoteFollowupNote" yields "[QuoteFollowupNote] = @QuoteFollowupNote".
			For Each spParam As SqlParameter In aspParams
				' A name without '@' is rejected here, before any connection is opened, so nothing
				' reaches the server.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' TrimStart removes every leading '@', so "@@X" would produce "[X] = @@X".
				aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' The key is never part of the SET list; it only selects the row. An empty parameter
			' array leaves the SET list empty, the server rejects the statement, and the caller
			' receives the wrapped ApplicationException.
			Dim strUpdate As String = ("UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				String.Join(", ", aList.ToArray()) & " " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID")

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strUpdate, scConnection)
					scCommand.CommandTimeout = 30
					' The key parameter is added first. The caller's parameter objects are then
					' attached as they are, keeping their own types, sizes and values.
					scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID

					scCommand.Parameters.AddRange(aspParams)

					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the passed-in values in the [qQuoteFollowup] table.
	Friend Shared Sub Update(scConnection As SqlConnection, lngQuoteFollowupID As Long, strQuoteFollowupNote As String, strQuoteFollowupPerson As String, lngQuoteID As Long, strQuoteFollowupDate As String, strQuoteFollowupTime As String)
		' Runs on the caller's connection, which must already be open, and leaves it open. Its
		' lifetime stays with the caller. No transaction is assigned to the command, so a
		' connection with a pending transaction needs the transaction overloads instead.
		Try
			Dim strUpdate As String = "UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				"[QuoteFollowupNote] = @QuoteFollowupNote, " & _
				"[QuoteFollowupPerson] = @QuoteFollowupPerson, " & _
				"[QuoteID] = @QuoteID, " & _
				"[QuoteFollowupDate] = @QuoteFollowupDate, " & _
				"[QuoteFollowupTime] = @QuoteFollowupTime " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID"

			Using scCommand As New SqlCommand(strUpdate, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the datarow in the [qQuoteFollowup] table.
	Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrqQuoteFollowup)
		' Row-based form on the caller's open connection, with no transaction. The key and all
		' five values come from the row.
		Try
			Dim strUpdate As String = "UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				"[QuoteFollowupNote] = @QuoteFollowupNote, " & _
				"[QuoteFollowupPerson] = @QuoteFollowupPerson, " & _
				"[QuoteID] = @QuoteID, " & _
				"[QuoteFollowupDate] = @QuoteFollowupDate, " & _
				"[QuoteFollowupTime] = @QuoteFollowupTime " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID"

			Using scCommand As New SqlCommand(strUpdate, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteFollowupID)
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the parameter array in the [qQuoteFollowup] table.
	Friend Shared Sub Update(scConnection As SqlConnection, lngQuoteFollowupID As Long, ParamArray aspParams() As SqlParameter)
		' Same dynamic SET construction and '@' check as the parameter-array overload above,
		' executed on the caller's connection.
		Dim aList As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			Dim strUpdate As String = ("UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				String.Join(", ", aList.ToArray()) & " " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID")

			Using scCommand As New SqlCommand(strUpdate, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID

				' Because the caller's parameters join this command's collection, their names must
				' match the "@column" names used in the SET fragments built above.
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the passed-in values in the [qQuoteFollowup] table.
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngQuoteFollowupID As Long, strQuoteFollowupNote As String, strQuoteFollowupPerson As String, lngQuoteID As Long, strQuoteFollowupDate As String, strQuoteFollowupTime As String)
		' Same full-column update as the other value overloads. Binding to stTransaction means the
		' change becomes permanent only when the caller commits that transaction.
		Try
			Dim strUpdate As String = "UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				"[QuoteFollowupNote] = @QuoteFollowupNote, " & _
				"[QuoteFollowupPerson] = @QuoteFollowupPerson, " & _
				"[QuoteID] = @QuoteID, " & _
				"[QuoteFollowupDate] = @QuoteFollowupDate, " & _
				"[QuoteFollowupTime] = @QuoteFollowupTime " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID"

			Using scCommand As New SqlCommand(strUpdate, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the datarow in the [qQuoteFollowup] table.
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqQuoteFollowup)
		' Row-based update inside the caller's transaction. It is the update counterpart of
		' InsertManualKeys, taking the same connection and transaction arguments.
		Try
			Dim strUpdate As String = "UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				"[QuoteFollowupNote] = @QuoteFollowupNote, " & _
				"[QuoteFollowupPerson] = @QuoteFollowupPerson, " & _
				"[QuoteID] = @QuoteID, " & _
				"[QuoteFollowupDate] = @QuoteFollowupDate, " & _
				"[QuoteFollowupTime] = @QuoteFollowupTime " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID"

			Using scCommand As New SqlCommand(strUpdate, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteFollowupID)
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Update a record specified by the parameter array in the [qQuoteFollowup] table.
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngQuoteFollowupID As Long, ParamArray aspParams() As SqlParameter)
		' Dynamic-SET update inside the caller's transaction. Only the columns named by the
		' parameters change; every other column keeps its stored value.
		Dim aList As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			Dim strUpdate As String = ("UPDATE " & _
				"[qQuoteFollowup] " & _
				"SET " & _
				String.Join(", ", aList.ToArray()) & " " & _
				"WHERE " & _
				"[QuoteFollowupID] = @QuoteFollowupID")

			Using scCommand As New SqlCommand(strUpdate, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID

				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Update: Error updating record in table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try
	End Sub

	' Returns the first data row of the [qQuoteFollowup] table.
	Friend Shared Function GetDataRow() As clsDrqQuoteFollowup

		' Stays Nothing when the table is empty, so callers must test the result before using it.
		Dim drRow As clsDrqQuoteFollowup = Nothing

		Try
			' There is no WHERE or ORDER BY, so the "first" row is whichever row the server
			' happens to return first, not a defined one.
			Dim strSelect As String = "SELECT " & _
				"[QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30

					Using sdpAdapter As New SqlDataAdapter(scCommand)
						Using dtqQuoteFollowup As New clsDtqQuoteFollowup()
							' Fill reads every row of the table into memory even though only one
							' is kept. The connection is already open, so Fill uses it as it is.
							sdpAdapter.Fill(dtqQuoteFollowup)

							If (dtqQuoteFollowup.Rows.Count > 0) Then
								' The cast expects the rows of clsDtqQuoteFollowup to be
								' clsDrqQuoteFollowup instances.
								drRow = CType(dtqQuoteFollowup.Rows(0), clsDrqQuoteFollowup)
							End If

						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try

		Return drRow
	End Function

	' Returns the first data row matching the passed-in optional parameters. Without parameters, the first row of the table.
	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrqQuoteFollowup

		' Stays Nothing when no row matches the filter.
		Dim drRow As clsDrqQuoteFollowup = Nothing

		Try
			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim aList As New List(Of String)

			strSelect = "SELECT " & _
				"[QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"

			' Each parameter becomes an equality test on the column of the same name. For example,
			' @QuoteID with value 5 together with @QuoteFollowupPerson gives "WHERE [QuoteID] =
			' @QuoteID AND [QuoteFollowupPerson] = @QuoteFollowupPerson".
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim strips '@' from both ends of the name, whereas the update methods strip it
				' only from the front.
				aList.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next

			' With no parameters, no WHERE clause is added, and the query returns the whole table
			' just as the parameterless overload does.
			If (aList.Count > 0) Then
				' Conditions are joined with AND, so a row must satisfy every parameter to be
				' returned.
				strSelect &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' The same parameter objects that named the columns also supply the values. A
					' parameter's name and its value therefore always describe the same column.
					scCommand.Parameters.AddRange(aspParams)
					Using sdpAdapter As New SqlDataAdapter(scCommand)
						Using dtqQuoteFollowup As New clsDtqQuoteFollowup()
							sdpAdapter.Fill(dtqQuoteFollowup)

							If (dtqQuoteFollowup.Rows.Count > 0) Then
								drRow = CType(dtqQuoteFollowup.Rows(0), clsDrqQuoteFollowup)
							End If

						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try

		Return drRow
	End Function

	' Returns the first data row matching the passed-in optional parameters, comparing string values with LIKE. Without parameters, the first row of the table.
	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrqQuoteFollowup

		' Stays Nothing when no row matches.
		Dim drRow As clsDrqQuoteFollowup = Nothing

		Try
			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim aList As New List(Of String)

			strSelect = "SELECT " & _
				"[QuoteFollowupID], " & _
				"[QuoteFollowupNote], " & _
				"[QuoteFollowupPerson], " & _
				"[QuoteID], " & _
				"[QuoteFollowupDate], " & _
				"[QuoteFollowupTime] " & _
				"FROM [qQuoteFollowup]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' LIKE or equality is chosen from the runtime type of each Value. A string value
				' such as "%call%" for @QuoteFollowupNote becomes "[QuoteFollowupNote] LIKE
				' @QuoteFollowupNote", and its '%' and '_' act as wildcards.
				If (TypeOf spParam.Value Is String) Then
					aList.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, such as the BigInt keys or a DBNull, are compared with
					' "=".
					aList.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aList.Count > 0) Then
				' As in GetDataRow, all conditions are joined with AND, and an empty array returns
				' the first row of the whole table.
				strSelect &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdpAdapter As New SqlDataAdapter(scCommand)
						Using dtqQuoteFollowup As New clsDtqQuoteFollowup()
							sdpAdapter.Fill(dtqQuoteFollowup)

							If (dtqQuoteFollowup.Rows.Count > 0) Then
								' Only the first matching row is returned. When several rows match
								' a LIKE pattern, which one comes first is not ordered.
								drRow = CType(dtqQuoteFollowup.Rows(0), clsDrqQuoteFollowup)
							End If

						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			' Failures here carry the "GetDataRow" label in their message text.
			Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & exp.Message, exp)
		End Try

		Return drRow
	End Function

End Class
