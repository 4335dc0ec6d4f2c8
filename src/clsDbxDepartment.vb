' Writes rows of the xDepartment table: inserts where the database assigns DepartmentID, inserts
' where the caller supplies it, and updates keyed by DepartmentID. Each operation comes in three
' forms. One opens its own connection from g_strConnectionString, one runs on a caller-owned open
' connection, and one also enlists the caller's transaction. Values come either as separate
' arguments or from a clsDrxDepartment row, read through the field-name constants. Auto-key
' inserts learn the new key by reading @@Identity on the same connection. Each method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxDepartment

	''' <summary>
	''' Column names used both in the SQL text and as keys into clsDrxDepartment.Item, each paired
	''' with the SQL type of that column; the parameter types in the methods below are written as
	''' literals that match these.
	''' </summary>
	Public Const FieldNameDepartmentID As String = "DepartmentID"
	Public Const FieldTypeDepartmentID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameDepartmentCode As String = "DepartmentCode"
	Public Const FieldTypeDepartmentCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameDepartmentName As String = "DepartmentName"
	Public Const FieldTypeDepartmentName As SqlDbType = SqlDbType.VarChar

	Friend Shared Function Insert( _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			) As Long
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentCode, @DepartmentName)"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					' Each command gets 30 seconds before SqlClient abandons it and throws a
					' timeout, which the handler below wraps.
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
					scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
					scComm.ExecuteNonQuery()
				End Using
				' @@Identity comes back as numeric(38,0), which ExecuteScalar returns as a
				' Decimal, and CType narrows it to Long. If this session produced no identity
				' value the result is DBNull, the cast throws, and the catch below wraps that.
				Using scComm As New SqlCommand("SELECT @@Identity", scConn)
					scComm.CommandTimeout = 30
					Insert = CType(scComm.ExecuteScalar, Long)
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			' Passing ThreadAbortException on as it is keeps an abort from being turned into an
			' ApplicationException by the general handler below.
			Throw
		Catch ex As Exception
			' Any other failure, including SQL errors and cast failures, is wrapped with the
			' method name in the message while the original stays in InnerException.
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts with a caller-chosen DepartmentID. The batch turns IDENTITY_INSERT on for
	''' xDepartment, inserts, and turns it off, all in one command on this connection, because SQL
	''' Server accepts an explicit identity value only while that setting is ON for the session.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal lngDepartmentID As Long, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			)
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [xDepartment] ON; INSERT INTO [xDepartment] ([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentID, @DepartmentCode, @DepartmentName); SET IDENTITY_INSERT [xDepartment] OFF"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
					scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
					scComm.ExecuteNonQuery()
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Auto-key insert driven by a row: code and name are read from drRow through the field-name
	''' constants, and the new key is written back into drRow's DepartmentID item, so the caller's
	''' row object carries the key after the call. A DBNull item is sent as SQL NULL.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxDepartment)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentCode, @DepartmentName)"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
					scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
					scComm.ExecuteNonQuery()
				End Using
				Using scComm As New SqlCommand("SELECT @@Identity", scConn)
					scComm.CommandTimeout = 30
					' The identity value is stored as ExecuteScalar returns it, without the Long
					' conversion that Insert applies.
					drRow.Item(FieldNameDepartmentID) = scComm.ExecuteScalar
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.InsertAutoKeys: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based form of the explicit-key Insert: DepartmentID is read from drRow instead of being
	''' generated, and the same IDENTITY_INSERT ON, insert, OFF batch runs on a connection opened
	''' here.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxDepartment)
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [xDepartment] ON; INSERT INTO [xDepartment] ([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentID, @DepartmentCode, @DepartmentName); SET IDENTITY_INSERT [xDepartment] OFF"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
					scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
					scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
					scComm.ExecuteNonQuery()
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Function Insert( _
				ByVal scConnection As SqlConnection, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			) As Long
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
				scComm.ExecuteNonQuery()
			End Using
			Using scComm As New SqlCommand("SELECT @@Identity", scConnection)
				scComm.CommandTimeout = 30
				Insert = CType(scComm.ExecuteScalar, Long)
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert on the caller's connection. Unlike the self-connected version, this
	''' statement does not switch IDENTITY_INSERT, so it succeeds only if IDENTITY_INSERT is already
	''' ON for xDepartment on this session.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal scConnection As SqlConnection, _
				ByVal lngDepartmentID As Long, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentID, @DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxDepartment)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
				scComm.ExecuteNonQuery()
			End Using
			Using scComm As New SqlCommand("SELECT @@Identity", scConnection)
				scComm.CommandTimeout = 30
				drRow.Item(FieldNameDepartmentID) = scComm.ExecuteScalar
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.InsertAutoKeys: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Caller-connection form of InsertManualKeys. As with the explicit-key Insert on a caller
	''' connection, no IDENTITY_INSERT switching happens here.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxDepartment)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentID, @DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Function Insert( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			) As Long
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
				scComm.ExecuteNonQuery()
			End Using
			Using scComm As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scComm.CommandTimeout = 30
				Insert = CType(scComm.ExecuteScalar, Long)
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert inside the caller's transaction. The IDENTITY_INSERT precondition of the
	''' caller-connection overloads holds here too, because the statement does not set it.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal lngDepartmentID As Long, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentID, @DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of InsertAutoKeys. drRow receives the key as soon as the insert runs, so if
	''' the caller later rolls back, the row object holds a key with no matching table row.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal drRow As clsDrxDepartment _
			)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
				scComm.ExecuteNonQuery()
			End Using
			Using scComm As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scComm.CommandTimeout = 30
				drRow.Item(FieldNameDepartmentID) = scComm.ExecuteScalar
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.InsertAutoKeys: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form of InsertManualKeys, again with no IDENTITY_INSERT switching.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal drRow As clsDrxDepartment _
			)
		Try
			Dim strSql As String = "INSERT INTO [xDepartment] ([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
				"VALUES (@DepartmentID, @DepartmentCode, @DepartmentName)"
			Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites both code and name of the row whose DepartmentID matches. The affected-row count
	''' from ExecuteNonQuery is discarded, so an ID that matches no row updates nothing and raises
	''' no error.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal lngDepartmentID As Long, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			)
		Try
			Dim strSql As String = "UPDATE [xDepartment] SET [DepartmentCode] = @DepartmentCode, " & _
				"[DepartmentName] = @DepartmentName WHERE [DepartmentID] = @DepartmentID"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
					scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
					scComm.ExecuteNonQuery()
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update: the WHERE key and both new values all come from drRow. Changing
	''' DepartmentID in the row therefore targets a different record; it does not change the key of
	''' the current one.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDrxDepartment)
		Try
			Dim strSql As String = "UPDATE [xDepartment] SET [DepartmentCode] = @DepartmentCode, " & _
				"[DepartmentName] = @DepartmentName WHERE [DepartmentID] = @DepartmentID"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
					scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
					scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
					scComm.ExecuteNonQuery()
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update that sets only the columns named by the given parameters, on a connection
	''' opened here. Each parameter's name without its leading '@' becomes the column name, so the
	''' names must match xDepartment columns.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal lngDepartmentID As Long, _
				ByVal ParamArray aspParams() As SqlParameter _
			)
		Dim strSql As String
		Dim aList As New List(Of String)
		Try
			For Each scParam As SqlParameter In aspParams
				' This check throws inside the Try, so its message reaches the caller as the
				' InnerException of the ApplicationException built below.
				If Not scParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Example: a parameter named @DepartmentName yields "[DepartmentName] =
				' @DepartmentName". TrimStart with the one-character array removes every leading
				' '@', so a name like @@X would give [X].
				aList.Add("[" & scParam.ParameterName.TrimStart(CType("@", Char())) & "] = " & scParam.ParameterName)
			Next
			' With @DepartmentCode and @DepartmentName passed, the text becomes UPDATE
			' [xDepartment] SET [DepartmentCode] = @DepartmentCode, [DepartmentName] =
			' @DepartmentName WHERE [DepartmentID] = @DepartmentID. With no parameters the SET
			' list is empty, the SQL is invalid, and the server error is wrapped.
			strSql = "UPDATE [xDepartment] SET " & String.Join(", ", aList.ToArray) & " WHERE [DepartmentID] = @DepartmentID"
			Using scConn As New SqlConnection(g_strConnectionString)
				scConn.Open()
				Using scComm As New SqlCommand(strSql, scConn)
					scComm.CommandTimeout = 30
					scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					' AddRange attaches the caller's own SqlParameter objects. SqlClient lets a
					' parameter belong to only one collection at a time, so instances already
					' added to another command are rejected.
					scComm.Parameters.AddRange(aspParams)
					scComm.ExecuteNonQuery()
				End Using
				scConn.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Full update on the caller's open connection, which stays open afterwards; as in the
	''' self-connected form, zero matching rows is not an error.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal lngDepartmentID As Long, _
				ByVal strDepartmentCode As String, _
				ByVal strDepartmentName As String _
			)
		Try
			Dim strSql As String = "UPDATE [xDepartment] SET [DepartmentCode] = @DepartmentCode, " & _
				"[DepartmentName] = @DepartmentName WHERE [DepartmentID] = @DepartmentID"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update on the caller's connection, keyed by drRow's DepartmentID item.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxDepartment)
		Try
			Dim strSql As String = "UPDATE [xDepartment] SET [DepartmentCode] = @DepartmentCode, " & _
				"[DepartmentName] = @DepartmentName WHERE [DepartmentID] = @DepartmentID"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
				scComm.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentCode)
				scComm.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDepartmentName)
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update on the caller's connection. It builds the SET list from the parameter names
	''' in the same way as the self-connected ParamArray overload, with the same '@' check and the
	''' same failure on an empty list.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal lngDepartmentID As Long, _
				ByVal ParamArray aspParams() As SqlParameter _
			)
		Dim strSql As String
		Dim aList As New List(Of String)
		Try
			For Each scParam As SqlParameter In aspParams
				If Not scParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				aList.Add("[" & scParam.ParameterName.TrimStart(CType("@", Char())) & "] = " & scParam.ParameterName)
			Next
			strSql = "UPDATE [xDepartment] SET " & String.Join(", ", aList.ToArray) & " WHERE [DepartmentID] = @DepartmentID"
			Using scComm As New SqlCommand(strSql, scConnection)
				scComm.CommandTimeout = 30
				scComm.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				scComm.Parameters.AddRange(aspParams)
				scComm.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

End Class
