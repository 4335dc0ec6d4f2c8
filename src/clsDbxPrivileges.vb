' Inserts and updates rows of the xPrivileges table with parameterized SQL, in three overload
' families: one opens and disposes its own connection from g_strConnectionString, one runs on a
' connection the caller has already opened, and one also enlists each command in the caller's
' transaction. Auto-key inserts leave PrivilegeID to the table and read it back with SELECT
' @@Identity on the same connection right after the insert, while manual-key inserts send
' PrivilegeID themselves. Row-based overloads read and write a clsDrxPrivileges through its
' indexer, keyed by the field-name constants. Except for ThreadAbortException, every failure
' leaves as an ApplicationException naming the method, with the original as inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPrivileges

	''' <summary>
	''' The FieldName constants are the keys used to index clsDrxPrivileges rows below; the
	''' FieldType constants pair each column with its SqlDbType, but the parameters below spell the
	''' types out again, so a column type change must be made in both places.
	''' </summary>
	Public Const FieldNamePrivilegeID As String = "PrivilegeID"
	Public Const FieldTypePrivilegeID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamePrivilegeLevel As String = "PrivilegeLevel"
	Public Const FieldTypePrivilegeLevel As SqlDbType = SqlDbType.Int
	Public Const FieldNamePrivilegeDescription As String = "PrivilegeDescription"
	Public Const FieldTypePrivilegeDescription As SqlDbType = SqlDbType.VarChar

	Friend Shared Function Insert(ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String) As Long

		Dim strInsert As String

		' ThreadAbortException is caught first and rethrown as itself so an aborted thread is not
		' reported as a database error; everything else falls to the general handler.
		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeLevel], " & _
			 "[PrivilegeDescription]) VALUES (@PrivilegeLevel, " & _
			 "@PrivilegeDescription)"
			' The Using block disposes the connection even when a command throws, so the explicit
			' Close only matters on the success path.
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdInsert As New SqlCommand(strInsert, conxMain)
					' Thirty seconds per command, applied separately to the insert and to the
					' identity query.
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@PrivilegeLevel", _
					 SqlDbType.Int).Value = intPrivilegeLevel
					cmdInsert.Parameters.Add("@PrivilegeDescription", _
					 SqlDbType.VarChar).Value = strPrivilegeDescription
					cmdInsert.ExecuteNonQuery()
				End Using

				' Must run after ExecuteNonQuery and before the connection closes; on a new
				' connection @@Identity would not see this insert.
				Using cmdQuery As New SqlCommand("SELECT @@Identity", conxMain)
					cmdQuery.CommandTimeout = 30
					Insert = cmdQuery.ExecuteScalar
				End Using

				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wraps any failure, including a failed Open, with the table name prefixed to the
			' original message and keeps the original as InnerException.
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			 "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen PrivilegeID; the batch turns IDENTITY_INSERT on, inserts,
	''' and turns it off again, all in one command on one session, since SQL Server lets only one
	''' table per session have IDENTITY_INSERT on at a time.
	''' </summary>
	Friend Shared Sub Insert(ByVal lngPrivilegeID As Long, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String)

		Dim strInsert As String

		Try
			strInsert = "SET IDENTITY_INSERT [xPrivileges] ON; INSERT INTO [xPrivileges] ([PrivilegeID], " & _
			 "[PrivilegeLevel], [PrivilegeDescription]) VALUES (@PrivilegeID, " & _
			 "@PrivilegeLevel, @PrivilegeDescription); SET IDENTITY_INSERT [xPrivileges] OFF"
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdInsert As New SqlCommand(strInsert, conxMain)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
					cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = intPrivilegeLevel
					cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = strPrivilegeDescription
					cmdInsert.ExecuteNonQuery()
				End Using
				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			  "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same flow as the auto-key Insert function, but the level and description come from the row
	''' and the new identity is written back into the row's PrivilegeID field instead of being
	''' returned, so the caller's row object carries the key afterwards.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxPrivileges)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeLevel], " & _
			 "[PrivilegeDescription]) VALUES (@PrivilegeLevel, " & _
			 "@PrivilegeDescription)"
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdInsert As New SqlCommand(strInsert, conxMain)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@PrivilegeLevel", _
					 SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
					cmdInsert.Parameters.Add("@PrivilegeDescription", _
					 SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
					cmdInsert.ExecuteNonQuery()
				End Using

				Using cmdQuery As New SqlCommand("SELECT @@Identity", conxMain)
					cmdQuery.CommandTimeout = 30
					' Stores the scalar exactly as ExecuteScalar returns it; any conversion to the
					' row's column type is left to the row's indexer.
					drRow(FieldNamePrivilegeID) = cmdQuery.ExecuteScalar
				End Using

				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.InsertAutoKeys: " & _
			 "Error inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Manual-key counterpart of InsertAutoKeys: PrivilegeID is taken from the row and sent with
	''' the other two fields inside the same IDENTITY_INSERT ON/OFF batch as the explicit-ID Insert
	''' above.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxPrivileges)

		Dim strInsert As String

		Try
			strInsert = "SET IDENTITY_INSERT [xPrivileges] ON; INSERT INTO [xPrivileges] ([PrivilegeID], " & _
			 "[PrivilegeLevel], [PrivilegeDescription]) VALUES (@PrivilegeID, " & _
			 "@PrivilegeLevel, @PrivilegeDescription); SET IDENTITY_INSERT [xPrivileges] OFF"
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdInsert As New SqlCommand(strInsert, conxMain)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(FieldNamePrivilegeID)
					cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
					cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
					cmdInsert.ExecuteNonQuery()
				End Using
				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			  "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String) As Long

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeLevel], " & _
			 "[PrivilegeDescription]) VALUES (@PrivilegeLevel, " & _
			 "@PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeLevel", _
				  SqlDbType.Int).Value = intPrivilegeLevel
				cmdInsert.Parameters.Add("@PrivilegeDescription", _
				  SqlDbType.VarChar).Value = strPrivilegeDescription
				cmdInsert.ExecuteNonQuery()
			End Using

			Using cmdQuery As New SqlCommand("SELECT @@Identity", scConnection)
				cmdQuery.CommandTimeout = 30
				Insert = cmdQuery.ExecuteScalar
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			 "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Unlike the self-connecting version, this batch carries no IDENTITY_INSERT statements, so
	''' whether an explicit PrivilegeID is accepted depends on the session state the caller has set
	''' on scConnection.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngPrivilegeID As Long, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeID], " & _
			 "[PrivilegeLevel], [PrivilegeDescription]) VALUES (@PrivilegeID, " & _
			 "@PrivilegeLevel, @PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
				cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = intPrivilegeLevel
				cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = strPrivilegeDescription
				cmdInsert.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			  "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert on the caller's open connection; the generated key is written back
	''' into drRow just as in the self-connecting overload.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsDrxPrivileges)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeLevel], " & _
			 "[PrivilegeDescription]) VALUES (@PrivilegeLevel, " & _
			 "@PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeLevel", _
				  SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
				cmdInsert.Parameters.Add("@PrivilegeDescription", _
				  SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
				cmdInsert.ExecuteNonQuery()
			End Using

			Using cmdQuery As New SqlCommand("SELECT @@Identity", scConnection)
				cmdQuery.CommandTimeout = 30
				drRow(FieldNamePrivilegeID) = cmdQuery.ExecuteScalar
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.InsertAutoKeys: Error " & _
			 "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based manual-key insert on the caller's connection; as with the other caller-connection
	''' explicit-ID insert, any IDENTITY_INSERT setting must already be in place on that session.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsDrxPrivileges)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeID], " & _
			 "[PrivilegeLevel], [PrivilegeDescription]) VALUES (@PrivilegeID, " & _
			 "@PrivilegeLevel, @PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(FieldNamePrivilegeID)
				cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
				cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
				cmdInsert.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			  "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction-aware auto-key insert: both the insert and the identity query are built with
	''' stTransaction, because SqlClient rejects a command on a connection with a pending local
	''' transaction unless the command carries that transaction. The returned key belongs to a row
	''' that disappears if the caller later rolls back.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String) As Long

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeLevel], " & _
			 "[PrivilegeDescription]) VALUES (@PrivilegeLevel, " & _
			 "@PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeLevel", _
				  SqlDbType.Int).Value = intPrivilegeLevel
				cmdInsert.Parameters.Add("@PrivilegeDescription", _
				  SqlDbType.VarChar).Value = strPrivilegeDescription
				cmdInsert.ExecuteNonQuery()
			End Using

			Using cmdQuery As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdQuery.CommandTimeout = 30
				Insert = cmdQuery.ExecuteScalar
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			 "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-ID insert inside the caller's transaction; the batch has no IDENTITY_INSERT
	''' statements, so that session setting is the caller's responsibility.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal lngPrivilegeID As Long, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeID], " & _
			 "[PrivilegeLevel], [PrivilegeDescription]) VALUES (@PrivilegeID, " & _
			 "@PrivilegeLevel, @PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
				cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = intPrivilegeLevel
				cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = strPrivilegeDescription
				cmdInsert.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			 "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert inside the caller's transaction; the key written back into drRow
	''' is only durable once the caller commits.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsDrxPrivileges)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeLevel], " & _
			 "[PrivilegeDescription]) VALUES (@PrivilegeLevel, " & _
			 "@PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
				cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = _
				  drRow(FieldNamePrivilegeDescription)
				cmdInsert.ExecuteNonQuery()
			End Using

			' The identity query shares the transaction with the insert so it runs in the same
			' session and sees the just-inserted row.
			Using cmdQuery As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdQuery.CommandTimeout = 30
				drRow(FieldNamePrivilegeID) = cmdQuery.ExecuteScalar
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.InsertAutoKeys: Error " & _
			  "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based manual-key insert within the caller's transaction, sending the row's PrivilegeID
	''' with the other two fields.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsDrxPrivileges)

		Dim strInsert As String

		Try
			strInsert = "INSERT INTO [xPrivileges] ([PrivilegeID], " & _
			 "[PrivilegeLevel], [PrivilegeDescription]) VALUES (@PrivilegeID, " & _
			 "@PrivilegeLevel, @PrivilegeDescription)"
			Using cmdInsert As New SqlCommand(strInsert, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(FieldNamePrivilegeID)
				cmdInsert.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
				cmdInsert.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
				cmdInsert.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Insert: Error " & _
			  "inserting record to table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites both non-key columns of the row whose PrivilegeID matches; the affected-row count
	''' from ExecuteNonQuery is discarded, so a missing ID updates nothing and raises no error.
	''' </summary>
	Friend Shared Sub Update(ByVal lngPrivilegeID As Long, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String)

		Dim strUpdate As String

		Try
			strUpdate = "UPDATE [xPrivileges] SET [PrivilegeLevel] = " & _
			 "@PrivilegeLevel, [PrivilegeDescription] = @PrivilegeDescription " & _
			 "WHERE [PrivilegeID] = @PrivilegeID"
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdUpdate As New SqlCommand(strUpdate, conxMain)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@PrivilegeID", _
					 SqlDbType.BigInt).Value = lngPrivilegeID
					cmdUpdate.Parameters.Add("@PrivilegeLevel", _
					 SqlDbType.Int).Value = intPrivilegeLevel
					cmdUpdate.Parameters.Add("@PrivilegeDescription", _
					 SqlDbType.VarChar).Value = strPrivilegeDescription
					cmdUpdate.ExecuteNonQuery()
				End Using
				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Update: Error " & _
			 "updating record in table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based form of the full update: the key and both values come from drRow by field name, on
	''' a private connection opened and disposed here.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDrxPrivileges)

		Dim strUpdate As String

		Try
			strUpdate = "UPDATE [xPrivileges] SET [PrivilegeLevel] = " & _
			 "@PrivilegeLevel, [PrivilegeDescription] = @PrivilegeDescription " & _
			 "WHERE [PrivilegeID] = @PrivilegeID"
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdUpdate As New SqlCommand(strUpdate, conxMain)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@PrivilegeID", _
					 SqlDbType.BigInt).Value = drRow(FieldNamePrivilegeID)
					cmdUpdate.Parameters.Add("@PrivilegeLevel", _
					 SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
					cmdUpdate.Parameters.Add("@PrivilegeDescription", _
					  SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
					cmdUpdate.ExecuteNonQuery()
				End Using
				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Update: Error " & _
			 "updating record in table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal lngPrivilegeID As Long, _
	 ByVal ParamArray aspParams() As SqlParameter)

		Dim strUpdate As String
		Dim asbSetClauses As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				' This ApplicationException is raised inside the Try, so it reaches the caller
				' wrapped by the handler at the end of the method, with its text after the table
				' prefix.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				asbSetClauses.Add( _
				 "[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the SET list is empty, the server rejects the statement, and the
			' error comes back wrapped.
			strUpdate = "UPDATE [xPrivileges] SET " & _
			 String.Join(", ", asbSetClauses.ToArray) & _
			 " WHERE [PrivilegeID] = @PrivilegeID"
			Using conxMain As New SqlConnection(g_strConnectionString)
				conxMain.Open()
				Using cmdUpdate As New SqlCommand(strUpdate, conxMain)
					cmdUpdate.CommandTimeout = 30
					' @PrivilegeID is added first and is the only parameter this method supplies
					' itself; every other value must arrive already typed and valued in aspParams.
					cmdUpdate.Parameters.Add("@PrivilegeID", _
					 SqlDbType.BigInt).Value = lngPrivilegeID
					' Adds the caller's own SqlParameter objects rather than copies; SqlClient
					' lets a parameter belong to only one collection at a time.
					cmdUpdate.Parameters.AddRange(aspParams)
					cmdUpdate.ExecuteNonQuery()
				End Using
				conxMain.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Update: Error " & _
			 "updating record in table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Full two-column update on the caller's open connection; the connection is left open for the
	''' caller to reuse or close.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngPrivilegeID As Long, _
	 ByVal intPrivilegeLevel As Integer, _
	 ByVal strPrivilegeDescription As String)

		Dim strUpdate As String

		Try
			strUpdate = "UPDATE [xPrivileges] SET [PrivilegeLevel] = " & _
			   "@PrivilegeLevel, [PrivilegeDescription] = @PrivilegeDescription " & _
			   "WHERE [PrivilegeID] = @PrivilegeID"
			Using cmdUpdate As New SqlCommand(strUpdate, scConnection)
				cmdUpdate.CommandTimeout = 30
				cmdUpdate.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
				cmdUpdate.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = intPrivilegeLevel
				cmdUpdate.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = strPrivilegeDescription
				cmdUpdate.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Update: Error " & _
			 "updating record in table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based full update on the caller's connection, reading the key and both values from drRow
	''' by field name; as with every update here, a PrivilegeID with no match changes nothing and
	''' raises no error.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsDrxPrivileges)

		Dim strUpdate As String

		Try
			strUpdate = "UPDATE [xPrivileges] SET [PrivilegeLevel] = " & _
			   "@PrivilegeLevel, [PrivilegeDescription] = @PrivilegeDescription " & _
			   "WHERE [PrivilegeID] = @PrivilegeID"
			Using cmdUpdate As New SqlCommand(strUpdate, scConnection)
				cmdUpdate.CommandTimeout = 30
				cmdUpdate.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(FieldNamePrivilegeID)
				cmdUpdate.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
				cmdUpdate.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
				cmdUpdate.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPrivileges.Update: Error " & _
			  "updating record in table ""xPrivileges"": " & ex.Message, ex)
		End Try
	End Sub

End Class
