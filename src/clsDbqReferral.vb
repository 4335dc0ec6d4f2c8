' Inserts and updates rows of the qReferral table in SQL Server using parameterized statements.
' Each insert comes in three forms: one that opens and closes its own connection from
' g_strConnectionString, one that runs on a connection the caller has already opened, and one that
' also joins the caller's transaction. Updates have only the first two forms. Auto-key inserts let
' the server assign ReferralID and read it back with SELECT @@Identity on the same connection,
' while explicit-ID inserts send the ID themselves. Row-based variants read fields from a
' clsDrqReferral by the column-name constants, and every method rethrows failures other than
' thread aborts as ApplicationException with the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqReferral
	''' <summary>
	''' Each column name is paired with its SQL type. The row-based overloads use the names as keys
	''' into a clsDrqReferral to read and write field values.
	''' </summary>
	Public Const FieldNameReferralID As String = "ReferralID"
	Public Const FieldTypeReferralID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameReferralDescription As String = "ReferralDescription"
	Public Const FieldTypeReferralDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameReferralIsActive As String = "ReferralIsActive"
	Public Const FieldTypeReferralIsActive As SqlDbType = SqlDbType.Bit

	Friend Shared Function Insert(ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean) As Long
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralDescription], [ReferralIsActive]) VALUES (@ReferralDescription, @ReferralIsActive)"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' The connection stays open across both the insert and the identity query.
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					' Each statement gets 30 seconds before the client times out. A timeout
					' surfaces as the wrapped ApplicationException below.
					scCmd.CommandTimeout = 30
					' A Nothing description leaves this parameter without a value, and the server
					' then reports it as not supplied; DBNull is not substituted automatically.
					scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
					scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
					scCmd.ExecuteNonQuery()
				End Using
				Using scID As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scID.CommandTimeout = 30
					' ExecuteScalar returns the identity as a boxed numeric, and CLng narrows it
					' to Long. A NULL result comes back as DBNull, which makes CLng throw, and
					' that error is wrapped by the catch below.
					Insert = CLng(scID.ExecuteScalar())
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen ReferralID on a fresh connection. IDENTITY_INSERT is
	''' switched on and back off within the same batch, so the explicit ID is accepted for this one
	''' statement on this connection only.
	''' </summary>
	Friend Shared Sub Insert(ByVal lngReferralID As Long, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean)
		Try
			Dim strSQL As String = "SET IDENTITY_INSERT [qReferral] ON; INSERT INTO [qReferral] ([ReferralID], [ReferralDescription], [ReferralIsActive]) VALUES (@ReferralID, @ReferralDescription, @ReferralIsActive); SET IDENTITY_INSERT [qReferral] OFF"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					scCmd.CommandTimeout = 30
					scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
					scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
					scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
					scCmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based counterpart of the auto-key Insert. The description and active flag are read from
	''' drRow by column name, and the generated ID is written back into drRow's ReferralID field
	''' instead of being returned. Any ReferralID already in the row is ignored by the insert and
	''' then overwritten.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralDescription], [ReferralIsActive]) VALUES (@ReferralDescription, @ReferralIsActive)"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					scCmd.CommandTimeout = 30
					' Row values are passed as objects straight from drRow, so a DBNull field is
					' sent as SQL NULL.
					scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
					scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
					scCmd.ExecuteNonQuery()
				End Using
				Using scID As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scID.CommandTimeout = 30
					' The scalar is stored exactly as ExecuteScalar returns it, without the CLng
					' conversion that the Insert functions apply.
					drRow(FieldNameReferralID) = scID.ExecuteScalar()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.InsertAutoKeys: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based counterpart of the explicit-ID Insert. All three values, including ReferralID,
	''' come from drRow, and the same IDENTITY_INSERT on/off wrapping lets the row's ID become the
	''' key.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "SET IDENTITY_INSERT [qReferral] ON; INSERT INTO [qReferral] ([ReferralID], [ReferralDescription], [ReferralIsActive]) VALUES (@ReferralID, @ReferralDescription, @ReferralIsActive); SET IDENTITY_INSERT [qReferral] OFF"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					scCmd.CommandTimeout = 30
					scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
					scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
					scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
					scCmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean) As Long
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralDescription], [ReferralIsActive]) VALUES (@ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
				scCmd.ExecuteNonQuery()
			End Using
			Using scID As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scID.CommandTimeout = 30
				Insert = CLng(scID.ExecuteScalar())
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-ID insert on a caller's connection. This SQL contains no SET IDENTITY_INSERT, so if
	''' ReferralID is an identity column, the caller must turn IDENTITY_INSERT on for qReferral on
	''' this connection first, or the server refuses the explicit value.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal lngReferralID As Long, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralID], [ReferralDescription], [ReferralIsActive]) VALUES (@ReferralID, @ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert on a caller-owned open connection. Like the self-connecting
	''' version, it writes the generated ID back into drRow.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralDescription], [ReferralIsActive]) VALUES (@ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
				scCmd.ExecuteNonQuery()
			End Using
			Using scID As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scID.CommandTimeout = 30
				drRow(FieldNameReferralID) = scID.ExecuteScalar()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.InsertAutoKeys: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-ID insert on a caller-owned connection. It has the same IDENTITY_INSERT
	''' precondition as the connection-taking explicit-ID Insert above.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralID], [ReferralDescription], [ReferralIsActive]) VALUES (@ReferralID, @ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional auto-key insert. Both commands are bound to stTransaction, because SqlClient
	''' refuses to run a command on a connection with a pending local transaction unless the command
	''' carries that transaction. The row becomes permanent only when the caller commits; after a
	''' rollback, the returned ID refers to no row.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean) As Long
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralDescription], [ReferralIsActive]) VALUES (@ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
				scCmd.ExecuteNonQuery()
			End Using
			Using scID As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scID.CommandTimeout = 30
				Insert = CLng(scID.ExecuteScalar())
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transactional explicit-ID insert. Like the other caller-connection variants, it does not
	''' toggle IDENTITY_INSERT, so setting it is the caller's responsibility.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngReferralID As Long, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralID], [ReferralDescription], [ReferralIsActive]) VALUES (@ReferralID, @ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based auto-key insert. drRow receives the new ID immediately, before the
	''' caller commits, and keeps it even if the transaction is later rolled back.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralDescription], [ReferralIsActive]) VALUES (@ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
				scCmd.ExecuteNonQuery()
			End Using
			Using scID As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scID.CommandTimeout = 30
				drRow(FieldNameReferralID) = scID.ExecuteScalar()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.InsertAutoKeys: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based explicit-ID insert. ReferralID comes from drRow, and IDENTITY_INSERT
	''' is left to the caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "INSERT INTO [qReferral] ([ReferralID], [ReferralDescription], [ReferralIsActive]) VALUES (@ReferralID, @ReferralDescription, @ReferralIsActive)"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Insert: Error inserting record to table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites the description and active flag of the row whose ReferralID matches. The
	''' affected-row count from ExecuteNonQuery is discarded, so an ID that matches nothing
	''' completes silently.
	''' </summary>
	Friend Shared Sub Update(ByVal lngReferralID As Long, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean)
		Try
			Dim strSQL As String = "UPDATE [qReferral] SET [ReferralDescription] = @ReferralDescription, [ReferralIsActive] = @ReferralIsActive WHERE [ReferralID] = @ReferralID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					scCmd.CommandTimeout = 30
					scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
					scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
					scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
					scCmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Performs the same full update, with all three values taken from drRow. The row's ReferralID
	''' selects the target and is not itself changed.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "UPDATE [qReferral] SET [ReferralDescription] = @ReferralDescription, [ReferralIsActive] = @ReferralIsActive WHERE [ReferralID] = @ReferralID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					scCmd.CommandTimeout = 30
					scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
					scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
					scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
					scCmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update that sets only the columns named by aspParams. Each parameter name must start
	''' with '@', and the rest of the name must be an existing column of qReferral, because it is
	''' reused as the column name in the SET list.
	''' </summary>
	Friend Shared Sub Update(ByVal lngReferralID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim alsSet As New List(Of String)

			' For example, parameters @ReferralDescription and @ReferralIsActive produce "SET
			' [ReferralDescription] = @ReferralDescription, [ReferralIsActive] =
			' @ReferralIsActive". TrimStart removes every leading '@', not just the first.
			For Each scParam As SqlParameter In aspParams
				' This check runs before any connection is opened, so a bad name fails fast. The
				' exception it throws is still caught below and wrapped a second time.
				If Not scParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				alsSet.Add("[" & scParam.ParameterName.TrimStart("@"c) & "] = " & scParam.ParameterName)
			Next
			' If aspParams is empty, the SET list is empty and the resulting SQL is invalid, so
			' the server rejects it when the command executes.
			strSQL = "UPDATE [qReferral] SET " & String.Join(", ", alsSet.ToArray()) & " WHERE [ReferralID] = @ReferralID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					scCmd.CommandTimeout = 30
					scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
					' The caller's SqlParameter objects are added as they are, so their declared
					' types, sizes and values are what reach the server. The key parameter is
					' added ahead of them.
					scCmd.Parameters.AddRange(aspParams)
					scCmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Full update on a caller-owned open connection, which is left open afterwards. This command
	''' carries no transaction, so it cannot run while the caller has a pending local transaction on
	''' that connection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngReferralID As Long, ByVal strReferralDescription As String, ByVal blnReferralIsActive As Boolean)
		Try
			Dim strSQL As String = "UPDATE [qReferral] SET [ReferralDescription] = @ReferralDescription, [ReferralIsActive] = @ReferralIsActive WHERE [ReferralID] = @ReferralID"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based full update on a caller-owned open connection. The ReferralID from drRow picks
	''' which row is changed.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrqReferral)
		Try
			Dim strSQL As String = "UPDATE [qReferral] SET [ReferralDescription] = @ReferralDescription, [ReferralIsActive] = @ReferralIsActive WHERE [ReferralID] = @ReferralID"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
				scCmd.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
				scCmd.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update on a caller-owned open connection. It builds the SET list from the parameter
	''' names exactly as the self-connecting partial Update does, with the same '@' requirement and
	''' the same outcome for an empty list.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngReferralID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim alsSet As New List(Of String)

			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				alsSet.Add("[" & scParam.ParameterName.TrimStart("@"c) & "] = " & scParam.ParameterName)
			Next
			strSQL = "UPDATE [qReferral] SET " & String.Join(", ", alsSet.ToArray()) & " WHERE [ReferralID] = @ReferralID"

			Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				scCmd.CommandTimeout = 30
				scCmd.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				scCmd.Parameters.AddRange(aspParams)
				scCmd.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & ex.Message, ex)
		End Try
	End Sub
End Class
