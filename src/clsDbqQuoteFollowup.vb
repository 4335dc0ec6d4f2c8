' Writes follow-up records into the qQuoteFollowup table through SqlClient, with one insert method
' for each combination of key handling and connection ownership. Auto-key variants let the server
' assign QuoteFollowupID and then read the generated value with SELECT @@Identity on the same
' connection, either returning it or storing it in the row. Explicit-key variants write a
' QuoteFollowupID supplied by the caller. Overloads without a connection argument open and close
' their own from g_strConnectionString, those taking scConnection expect it already open and leave
' it open, and those also taking stTransaction enlist both commands in that transaction. Every
' variant uses the shared field-name constants to read row values and rethrows failures as
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteFollowup
	' field name constants
	Public Const FieldNameQuoteFollowupID As String = "QuoteFollowupID"
	''' <summary>
	''' Each column has a name constant, used as the key when reading or writing clsDrqQuoteFollowup
	''' rows, and a SqlDbType constant that matches the type given to that column's command
	''' parameter below, so a schema change must update both constants and every parameter list.
	''' </summary>
	Public Const FieldTypeQuoteFollowupID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameQuoteFollowupNote As String = "QuoteFollowupNote"
	Public Const FieldTypeQuoteFollowupNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameQuoteFollowupPerson As String = "QuoteFollowupPerson"
	Public Const FieldTypeQuoteFollowupPerson As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameQuoteID As String = "QuoteID"
	Public Const FieldTypeQuoteID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameQuoteFollowupDate As String = "QuoteFollowupDate"
	''' <summary>
	''' Date and time are typed VarChar, so they travel as caller-formatted strings and nothing here
	''' parses or validates them as dates.
	''' </summary>
	Public Const FieldTypeQuoteFollowupDate As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameQuoteFollowupTime As String = "QuoteFollowupTime"
	Public Const FieldTypeQuoteFollowupTime As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Self-contained auto-key insert: it opens a private connection, inserts the five non-key
	''' columns, then reads the generated key on that same connection and returns it as a Long.
	''' </summary>
	Friend Shared Function Insert(ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long, ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String) As Long
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			' A new connection per call means this insert cannot join a caller's transaction, and
			' the insert and the identity read share one session only because both run inside this
			' Using block.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					' Thirty seconds per command; each of the two commands gets its own limit.
					scCommand.CommandTimeout = 30
					' No size is passed, so SqlClient sizes each VarChar parameter from the string
					' it receives.
					scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
					scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
					scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime
					scCommand.ExecuteNonQuery()
				End Using
				' @@Identity reports the last identity value generated in the current session, so
				' it has to run on this connection right after the INSERT, before the connection
				' is closed.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' @@Identity comes back as a numeric value, so CLng narrows it; for example, a
					' new key of 1042 returns 1042L. If no identity value was produced, the result
					' is DBNull, CLng throws, and the catch below wraps that error.
					Insert = CLng(scCommand.ExecuteScalar())
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts pass through unchanged, so they are not turned into an
			' ApplicationException by the general handler.
			Throw
		Catch ex As Exception
			' Any other failure, from opening the connection through reading the key, is rethrown
			' with the table name prefixed and the original kept as InnerException.
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Self-contained explicit-key insert: the caller chooses QuoteFollowupID, for example 500, and
	''' the row is stored under that key instead of the next generated one.
	''' </summary>
	Friend Shared Sub Insert(ByVal lngQuoteFollowupID As Long, ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long, ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String)
		Try
			' IDENTITY_INSERT is a session setting that can be on for only one table per session,
			' so it is switched on and back off inside this single batch, on a connection this
			' method owns and disposes.
			Dim strSql As String = "SET IDENTITY_INSERT [qQuoteFollowup] ON; INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupID, @QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime); SET IDENTITY_INSERT [qQuoteFollowup] OFF"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID
					scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
					scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
					scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert: it reads the five non-key columns from drRow, inserts them, and
	''' then writes the generated key back into the same row instead of returning it.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbqQuoteFollowup.clsDrqQuoteFollowup)
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' Values come from the row as Object, so a DBNull stored in the row goes to
					' the server as SQL NULL.
					scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
					scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
					scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
					scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)
					scCommand.ExecuteNonQuery()
				End Using
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' The raw @@Identity result is written into the row without CLng, so any
					' conversion is left to the row's QuoteFollowupID column; the caller sees the
					' new key on the object it passed in.
					drRow(FieldNameQuoteFollowupID) = scCommand.ExecuteScalar()
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.InsertAutoKeys: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert: the key is taken from drRow's QuoteFollowupID, so the row
	''' must already hold the intended value, wrapped by the same IDENTITY_INSERT ON/OFF batch as
	''' the self-contained explicit-key overload.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbqQuoteFollowup.clsDrqQuoteFollowup)
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [qQuoteFollowup] ON; INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupID, @QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime); SET IDENTITY_INSERT [qQuoteFollowup] OFF"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' The row's key value is passed through as Object, so its type must convert to
					' BigInt when the command runs.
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
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Caller-connection auto-key insert: scConnection must already be open, and it is neither
	''' opened nor closed here, so the caller controls its lifetime and can run several inserts on
	''' one session.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long, ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String) As Long
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime
				scCommand.ExecuteNonQuery()
			End Using
			' Running the identity read on the caller's connection keeps it in the same session as
			' the INSERT, which @@Identity requires.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				Insert = CLng(scCommand.ExecuteScalar())
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Caller-connection explicit-key insert. This batch omits the SET IDENTITY_INSERT wrapper used
	''' by the self-contained overload, so any session setting the server needs before
	''' QuoteFollowupID can be written explicitly must already be in effect on scConnection.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long, ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long, ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String)
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupID, @QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert on an open caller connection; as in the self-contained row
	''' version, the generated key is written back into drRow.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbqQuoteFollowup.clsDrqQuoteFollowup)
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)
				scCommand.ExecuteNonQuery()
			End Using
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' The key goes into the row only after the INSERT succeeds; if either command
				' throws, the row's QuoteFollowupID is left as it was.
				drRow(FieldNameQuoteFollowupID) = scCommand.ExecuteScalar()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.InsertAutoKeys: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert on a caller connection, with no IDENTITY_INSERT handling, so
	''' the same session precondition as the explicit-key connection overload applies.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbqQuoteFollowup.clsDrqQuoteFollowup)
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupID, @QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteFollowupID)
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional auto-key insert: the INSERT and the identity read both run under
	''' stTransaction, so if the caller rolls back, the row is undone even though the returned key
	''' has already been handed out.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long, ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String) As Long
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			' SqlClient rejects a command on a connection with a pending local transaction unless
			' the command is given that transaction, so both commands here receive stTransaction.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime
				scCommand.ExecuteNonQuery()
			End Using
			' Reading @@Identity inside the same transaction and session returns the key produced
			' by the INSERT just above.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Insert = CLng(scCommand.ExecuteScalar())
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transactional explicit-key insert: it writes the caller's QuoteFollowupID under
	''' stTransaction without touching IDENTITY_INSERT, so that setting, if required, must already
	''' be on for this session.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteFollowupID As Long, ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long, ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String)
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupID, @QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupID", SqlDbType.BigInt).Value = lngQuoteFollowupID
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = strQuoteFollowupNote
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = strQuoteFollowupPerson
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = strQuoteFollowupDate
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = strQuoteFollowupTime
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.Insert: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based auto-key insert: it combines the row handling of InsertAutoKeys with
	''' stTransaction on both commands, and the connection and transaction are owned by the caller.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbqQuoteFollowup.clsDrqQuoteFollowup)
		Try
			Dim strSql As String = "INSERT INTO [qQuoteFollowup] " & _
					"([QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime]) " & _
					"VALUES (@QuoteFollowupNote, @QuoteFollowupPerson, @QuoteID, @QuoteFollowupDate, @QuoteFollowupTime)"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@QuoteFollowupNote", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupNote)
				scCommand.Parameters.Add("@QuoteFollowupPerson", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupPerson)
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				scCommand.Parameters.Add("@QuoteFollowupDate", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupDate)
				scCommand.Parameters.Add("@QuoteFollowupTime", SqlDbType.VarChar).Value = drRow(FieldNameQuoteFollowupTime)
				scCommand.ExecuteNonQuery()
			End Using
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The key is copied into drRow before the caller commits, so after a rollback the
				' row still holds a key that no longer exists in the table.
				drRow(FieldNameQuoteFollowupID) = scCommand.ExecuteScalar()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.InsertAutoKeys: Error inserting record to table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
	End Sub

End Class
