Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxStatus

#Region "Constants"
	''' <summary>
	''' These are the column names and SqlDbTypes for xStatus. The names index clsDrxStatus rows in
	''' the DataRow overloads, and the types match the parameters built below.
	''' </summary>
	Public Const FieldNameStatusID As String = "StatusID"
	Public Const FieldTypeStatusID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameStatusName As String = "StatusName"
	Public Const FieldTypeStatusName As SqlDbType = SqlDbType.VarChar
#End Region

#Region "Insert"

	''' <summary>
	''' Inserts a new record to table "xStatus".
	''' Returns the automatically generated value of primary key field "StatusID".
	''' </summary>
	''' <returns>Returns a value of type Int64.</returns>
	''' <remarks>Field "StatusID" is assumed to be an auto-generated value.</remarks>
	Friend Shared Overloads Function Insert _
		(ByVal strStatusName As String) As Int64

		Dim lngStatusID As Int64

		Try

			Const strSql As String = "INSERT INTO [xStatus] ([StatusName]) VALUES (@StatusName)"

			' Each call opens its own connection, so this insert is not part of any caller
			' transaction and commits on its own.
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' If strStatusName is Nothing, the parameter value is left unset, and
					' SqlClient reports the parameter as not supplied. DBNull.Value stores NULL.
					scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

					scCommand.ExecuteNonQuery()
				End Using

				' This must run on the same connection as the insert, and after it, because
				' @@Identity gives the last identity value created in this session. On another
				' connection it would not see the new row.
				Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30

					' @@Identity comes back as a numeric value, which ExecuteScalar returns as a
					' Decimal, so CType narrows it to Int64. If the session has created no
					' identity value, the result is DBNull and the cast throws; the Catch below
					' wraps that error.
					lngStatusID = CType(scCommand.ExecuteScalar, Int64)
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort keeps its type instead of being wrapped like
			' the errors below.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException; only its message is copied into
			' the new text.
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

		Return lngStatusID

	End Function

	''' <summary>
	''' Inserts a new record to table "xStatus" using caller-specified values for all fields, 
	''' including auto-incrementing key fields. 
	''' </summary>
	''' <remarks>Use this variant when inserting a record with auto key fields 
	''' (isAutoIncrement = true) and you want this method to use, rather than generate,
	''' a specific value for the new key field.</remarks>
	Friend Shared Overloads Sub Insert _
		(ByVal lngStatusID As Int64, _
		 ByVal strStatusName As String)

		Try

			' StatusID is an identity column, so the statement itself switches IDENTITY_INSERT
			' ON for xStatus around the insert of the explicit value.
			Const strSql As String = "SET IDENTITY_INSERT [xStatus] ON; INSERT INTO [xStatus] ([StatusID], [StatusName]) VALUES (@StatusID, @StatusName); SET IDENTITY_INSERT [xStatus] OFF"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
					scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a new record to table "xStatus". Stores the automatically 
	''' generated value of the primary key field in field "StatusID" of row drRow.
	''' </summary>
	''' <remarks>Field "StatusID" is assumed to be an auto-generated value.</remarks>
	Friend Shared Overloads Sub InsertAutoKeys _
		(ByVal drRow As clsDrxStatus)

		Try

			Const strSql As String = "INSERT INTO [xStatus] ([StatusName]) VALUES (@StatusName)"

			' This uses its own connection, so the insert commits independently of any caller
			' transaction.
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' A DBNull in the row's StatusName column is sent as SQL NULL.
					scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

					scCommand.ExecuteNonQuery()
				End Using

				Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30

					' The key is stored exactly as ExecuteScalar returns it, a Decimal or DBNull,
					' with no conversion in this method.
					drRow(FieldNameStatusID) = scCommand.ExecuteScalar
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.InsertAutoKeys: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a new record to table "xStatus" using a caller-
	''' specified values for all fields, including an 
	''' auto-increment key field.
	''' </summary>
	''' <remarks>The primary key field, "StatusID", should be an auto-generated
	''' value (isAutoIncrement = true), however this is method allows
	''' both a an auto-increment key value from an intial retreval 
	''' and using that value in the insert operation.</remarks>
	Friend Shared Overloads Sub InsertManualKeys _
		(ByVal drRow As clsDrxStatus)

		Try

			' As above, the statement switches IDENTITY_INSERT on for xStatus around the insert
			' of the row's explicit StatusID.
			Const strSql As String = "SET IDENTITY_INSERT [xStatus] ON; INSERT INTO [xStatus] ([StatusID], [StatusName]) VALUES (@StatusID, @StatusName); SET IDENTITY_INSERT [xStatus] OFF"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Both values are read from the row as they stand, so the caller must fill
					' StatusID before calling.
					scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = drRow(FieldNameStatusID)
					scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Inserts a new record to table "xStatus". Uses a SqlConnection 
	''' object specified by the caller. Returns the automatically generated 
	''' value of primary key field "StatusID".
	''' </summary>
	''' <returns>Returns a value of type Int64.</returns>
	''' <remarks>Field "StatusID" is assumed to be an auto-generated value.
	''' The database connection and/or any open transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Function Insert _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal strStatusName As String) As Int64

		Dim lngStatusID As Int64

		Try

			Const strSql As String = "INSERT INTO [xStatus] ([StatusName]) VALUES (@StatusName)"

			' The caller's connection must already be open; this method neither opens nor closes
			' it. If a local transaction is pending on it, SqlClient refuses to run the command,
			' and the overloads that take a SqlTransaction must be used instead.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

				scCommand.ExecuteNonQuery()
			End Using

			' Same session as the insert above, which @@Identity requires.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30

				' The Decimal is narrowed to Int64 here; a DBNull result throws and is wrapped
				' below.
				lngStatusID = CType(scCommand.ExecuteScalar, Int64)
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

		Return lngStatusID

	End Function

	''' <summary>
	''' Inserts a new record to table "xStatus." Uses a
	''' SqlConnection object specified by the caller. 
	''' Uses caller-specified values for all fields, including
	''' auto-incrementing key fields.
	''' </summary>
	''' <remarks>Use this variant when inserting a record with an auto key field 
	''' (AutoIncrement = true) where you need to specify a specific value
	''' for the new key value. The database connection and/or
	''' any transaction remain open after this method is called.</remarks>
	Friend Shared Overloads Sub Insert _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal lngStatusID As Int64, _
		 ByVal strStatusName As String)

		Try

			' If StatusID is an identity column, the caller must have set IDENTITY_INSERT ON for
			' xStatus on this connection beforehand.
			Const strSql As String = "INSERT INTO [xStatus] ([StatusID], [StatusName]) VALUES (@StatusID, @StatusName)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a new record to table "xStatus". 
	''' Uses caller-specified connection object.
	''' Stores the automatically 
	''' generated value of the primary key field in field "StatusID" of row drRow.
	''' </summary>
	''' <remarks>Field "StatusID" is assumed to be an auto-generated value.
	''' The database connection and/or any transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Sub InsertAutoKeys _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal drRow As clsDrxStatus)

		Try

			Const strSql As String = "INSERT INTO [xStatus] ([StatusName]) VALUES (@StatusName)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

				scCommand.ExecuteNonQuery()
			End Using

			' Same session as the insert above, which @@Identity requires.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30

				' Stored unconverted, as a Decimal, or as DBNull if no identity was created.
				drRow(FieldNameStatusID) = scCommand.ExecuteScalar
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.InsertAutoKeys: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a new record to table "xStatus".
	''' Uses caller-specified connection object.
	''' Uses caller-specified values for all fields, including an 
	''' auto-increment key field.
	''' </summary>
	''' <remarks>The primary key field, "StatusID", should be an auto-generated
	''' value (isAutoIncrement = true), however this is method allows
	''' both a an auto-increment key value from an intial retreval 
	''' and using that value in the insert operation.</remarks>
	Friend Shared Overloads Sub InsertManualKeys _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal drRow As clsDrxStatus)

		Try

			' If StatusID is an identity column, the caller must have set IDENTITY_INSERT ON for
			' xStatus on this connection beforehand.
			Const strSql As String = "INSERT INTO [xStatus] ([StatusID], [StatusName]) VALUES (@StatusID, @StatusName)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = drRow(FieldNameStatusID)
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Inserts a new record to table "xStatus". Uses SqlConnection and
	''' SqlTransaction objects specified by the caller. Returns the automatically 
	''' generated value of primary key field "StatusID".
	''' </summary>
	''' <returns>Returns a value of type Int64.</returns>
	''' <remarks>Field "StatusID" is assumed to be an auto-generated value.
	''' The database connection and/or any transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Function Insert _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal strStatusName As String) As Int64

		Dim lngStatusID As Int64

		Try

			Const strSql As String = "INSERT INTO [xStatus] ([StatusName]) VALUES (@StatusName)"

			' The insert joins the caller's transaction, so it commits or rolls back with the
			' caller's other work. This method never commits.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

				scCommand.ExecuteNonQuery()
			End Using

			' The transaction is given to this command too. SqlClient refuses to run a command on
			' a connection with a pending local transaction unless the command is enlisted in it.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				lngStatusID = CType(scCommand.ExecuteScalar, Int64)
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

		Return lngStatusID

	End Function

	''' <summary>
	''' Inserts a new record to table "xStatus." Uses
	''' SqlConnection and SqlTransaction objects specified
	''' by the caller. Inserts a record and uses a
	''' caller-specified values for all fields, including auto-incrementing key field.
	''' </summary>
	''' <remarks>Use this variant when inserting a record with an auto key field 
	''' (AutoIncrement = true) where you need to specify a specific value
	''' for the new key value.
	''' The database connection and/or
	''' any transaction remain open after this method is called.</remarks>
	Friend Shared Overloads Sub Insert _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal lngStatusID As Int64, _
		 ByVal strStatusName As String)

		Try

			' If StatusID is an identity column, IDENTITY_INSERT for xStatus must be ON in this
			' session before the insert runs.
			Const strSql As String = "INSERT INTO [xStatus] ([StatusID], [StatusName]) VALUES (@StatusID, @StatusName)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a new record to table "xStatus". Uses
	''' SqlConnection and SqlTransaction objects specified by 
	''' the caller. Stores the automatically 
	''' generated value of the primary key field in field "StatusID" of row drRow.
	''' </summary>
	''' <remarks>Field "StatusID" is assumed to be an auto-generated value.
	''' The database connection and/or any transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Sub InsertAutoKeys _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal drRow As clsDrxStatus)

		Try

			Const strSql As String = "INSERT INTO [xStatus] ([StatusName]) VALUES (@StatusName)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

				scCommand.ExecuteNonQuery()
			End Using

			' It runs in the same connection and transaction as the insert. SqlClient requires the
			' transaction, and @@Identity requires the same session.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Stored unconverted, as a Decimal, or as DBNull if no identity was created.
				drRow(FieldNameStatusID) = scCommand.ExecuteScalar
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.InsertAutoKeys: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a new record to table "xStatus". 
	''' Uses SqlConnection and SqlTransaction objects specified
	''' by the caller. Uses a caller-specified values for all fields, 
	''' including auto-incrementing key field.
	''' </summary>
	''' <remarks>The primary key field, "StatusID", should be an auto-generated
	''' value (isAutoIncrement = true), however this is method allows
	''' both a an auto-increment key value from an
	''' initial retreval and using that value in the insert operation.</remarks>
	Friend Shared Overloads Sub InsertManualKeys _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal drRow As clsDrxStatus)

		Try

			' If StatusID is an identity column, IDENTITY_INSERT for xStatus must be ON in this
			' session before the insert runs.
			Const strSql As String = "INSERT INTO [xStatus] ([StatusID], [StatusName]) VALUES (@StatusID, @StatusName)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = drRow(FieldNameStatusID)
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Insert: Error inserting record to table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "Update"

	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Specifies new values for each non-key field. The record
	''' to be updated is selected based on the specified key field values.
	''' </summary>
	''' <param name="lngStatusID">Specifies the value 
	''' of key field "StatusID" that identifies the record to be updated.
	''' </param>
	''' <param name="strStatusName">Specifies the new
	''' value for field "StatusName". </param>
	''' <remarks>If the record identified by the specified key fields is not found in the 
	''' database, a database error is raised. </remarks>
	Friend Shared Overloads Sub Update _
		(ByVal lngStatusID As Int64, _
		 ByVal strStatusName As String)

		Try

			' This runs on its own connection, so the update commits independently of any caller
			' transaction.
			Const strSql As String = "UPDATE [xStatus] SET [StatusName] = @StatusName WHERE [StatusID] = @StatusID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
					scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

					' The row count is ignored. An unknown lngStatusID leaves the table unchanged
					' and returns normally.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Inserts the values of each field from the specified DataRow
	''' into the corresponding fields of the selected record in the
	''' database. The record to be updated is selected based on the
	''' specified key field values.
	''' </summary>
	''' <param name="drRow">Specifies a DataRow object that has
	''' been initialized using function clsDbxStatus.NewRow.
	''' This DataRow specifies the new values to be
	''' updated to the database.
	''' </param>
	''' <remarks>The key fields of the specified row are used to select the
	''' record to be updated in the database. If the record identified by 
	''' the specified key fields is not found in the 
	''' database, a database error is raised.
	''' 
	''' If datarow is a stand-alone object, that is, not one obtained via
	''' the Methods.Fetch(...) function, then method clsDbxStatus.InitDataRow
	''' should be called to initialize the DataRow values, or at least set
	''' the PrimaryKeys to valid values before calling clsDbxStatus.Update.
	''' 
	''' For more information on DataRows, refer to the ".NET Framework
	''' Developer's Guide," "The .NET Compact Framework," and
	''' "ADO.NET Overview" in the .NET Framework documentation.
	''' </remarks>
	Friend Shared Overloads Sub Update(ByVal drRow As clsDrxStatus)

		Try
			Const strSql As String = "UPDATE [xStatus] SET [StatusName] = @StatusName WHERE [StatusID] = @StatusID"

			Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
				scConn.Open()

				Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
					scCmd.CommandTimeout = 30

					' The row supplies both the key that selects the record and the new name, so
					' its StatusID must identify an existing record.
					scCmd.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = drRow(FieldNameStatusID)
					scCmd.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

					' The affected-row count is discarded. A key that matches no row updates
					' nothing and raises no error.
					scCmd.ExecuteNonQuery()
				End Using

				scConn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates an existing record in table "xStatus". Specifies
	''' new values for each non-key field. The record to be
	''' updated is selected based on the specified key field values.
	''' </summary>
	''' <param name="lngStatusID">Specifies the value 
	''' of key field "StatusID" that identifies the record to be updated.
	''' </param>
	''' <param name="aspParams">Each parameter of aspParams array must 
	''' be a <c>SqlParameter</c> object. The parameter name must
	''' match column name of a non-key column in table "xStatus."
	''' The value of each parameter specifies the new
	''' value for the associated column in the updated record.</param>
	''' <remarks>If he record identified by the specified key fields is not found in the 
	''' database, a database error is raised.</remarks>
	Friend Shared Overloads Sub Update _
		(ByVal lngStatusID As Int64, _
		 ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSql As String
		Dim alCols As New List(Of String)

		Try

			' Names are checked before the connection is opened, so a bad name fails without
			' touching the database.
			For Each parameter As SqlClient.SqlParameter In aspParams
				' This check runs inside the Try, so the exception reaches the caller wrapped in
				' the Update ApplicationException, with this text after the prefix.
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				Else
					' This turns "@StatusName" into "[StatusName] = @StatusName". TrimStart
					' removes every leading '@', so the bracketed column name is the parameter
					' name without them.
					alCols.Add("[" & parameter.ParameterName.TrimStart("@"c) & "] = " & parameter.ParameterName)
				End If
			Next

			' With one parameter "@StatusName" this gives "UPDATE [xStatus] SET [StatusName] =
			' @StatusName WHERE [StatusID] = @StatusID". With no parameters the SET list is empty
			' and SQL Server rejects the statement as a syntax error, which is wrapped below.
			strSql = "UPDATE [xStatus] SET " & String.Join(", ", alCols.ToArray) & " WHERE [StatusID] = @StatusID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
					' The caller's SqlParameter objects are added as they are, so their own types
					' and sizes apply. They must not use the name @StatusID, which the key already
					' holds. A parameter that already belongs to another command's collection
					' makes AddRange throw.
					scCommand.Parameters.AddRange(aspParams)

					' The affected-row count is discarded. A StatusID that matches no row updates
					' nothing and raises no error.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Uses caller-specified connection object.
	''' Specifies new values for each non-key field. The record
	''' to be updated is selected based on the specified key field values.
	''' </summary>
	''' <param name="lngStatusID">Specifies the value 
	''' of key field "StatusID" that identifies the record to be updated.
	''' </param>
	''' <param name="strStatusName">Specifies the new
	''' value for field "StatusName". </param>
	''' <remarks>If the record identified by the specified key fields is not found in the 
	''' database, a database error is raised. The database
	''' connection and/or any transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Sub Update _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal lngStatusID As Int64, _
		 ByVal strStatusName As String)

		Try

			' The connection must be open and have no pending local transaction; the transaction
			' overload below covers that case.
			Const strSql As String = "UPDATE [xStatus] SET [StatusName] = @StatusName WHERE [StatusID] = @StatusID"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

				' The row count is ignored, so a missing record raises no error.
				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Uses caller-specified connection object.
	''' Inserts the values of each field from the specified DataRow
	''' into the corresponding fields of the selected record in the
	''' database. The record to be updated is selected based on the
	''' specified key field values.
	''' </summary>
	''' <param name="drRow">Specifies a DataRow object that has
	''' been initialized using function clsDbxStatus.NewRow.
	''' This DataRow specifies the new values to be
	''' updated to the database.
	''' </param>
	''' <remarks>The key fields of the specified row are used to select the
	''' record to be updated in the database. If the record identified by 
	''' the specified key fields is not found in the 
	''' database, a database error is raised.
	''' 
	''' If the specified DataRow is a stand-alone object, that is, not 
	''' one obtained via the Methods.Fetch(...) function, then method 
	''' clsDbxStatus.InitDataRow should 
	''' be called before to initialize the DataRow values, or at least set
	''' the PrimaryKeys property to valid values, before calling clsDbxStatus.Update.
	''' 
	''' For more information on DataRows, refer to the ".NET Framework
	''' Developer's Guide," "The .NET Compact Framework," and
	''' "ADO.NET Overview" in the .NET Framework documentation.
	''' </remarks>
	Friend Shared Overloads Sub Update _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal drRow As clsDrxStatus)

		Try

			Const strSql As String = "UPDATE [xStatus] SET [StatusName] = @StatusName WHERE [StatusID] = @StatusID"

			' The row supplies both the key and the new name; the caller's connection stays open
			' afterwards.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = drRow(FieldNameStatusID)
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)


				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Uses caller-specified connection object.
	''' Specifies new values for each non-key field. The record
	''' to be updated is selected based on the specified key field values.
	''' </summary>
	''' <param name="lngStatusID">Specifies the value 
	''' of key field "StatusID" that identifies the record to be updated.
	''' </param>
	''' <param name="aspParams">Each parameter of aspParams array must 
	''' be a <c>SqlParameter</c> object. The parameter name must
	''' match column name of a non-key column in table "xStatus."
	''' The value of each parameter specifies the new
	''' value for the associated column in the updated record.</param>
	''' <remarks>If the record identified by the specified key fields is not found in the 
	''' database, a database error is raised. The database
	''' connection and/or any transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Sub Update _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal lngStatusID As Int64, _
		 ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSql As String
		Dim alCols As New List(Of String)

		Try
			' Names are checked before the command is built; a failure is wrapped by the Catch
			' below.
			For Each parameter As SqlClient.SqlParameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				Else
					alCols.Add("[" & parameter.ParameterName.TrimStart("@"c) & "] = " & parameter.ParameterName)
				End If
			Next

			' No parameters leaves an empty SET list, which SQL Server rejects.
			strSql = "UPDATE [xStatus] SET " & String.Join(", ", alCols.ToArray) & " WHERE [StatusID] = @StatusID"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
				' A caller parameter named @StatusID would clash with the key parameter above.
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Uses caller-specified connection and transaction objects.
	''' Specifies new values for each non-key field. The record
	''' to be updated is selected based on the specified key field values.
	''' </summary>
	''' <param name="lngStatusID">Specifies the value 
	''' of key field "StatusID" that identifies the record to be updated.
	''' </param>
	''' <param name="strStatusName">Specifies the new
	''' value for field "StatusName". </param>
	''' <remarks>If the record identified by the specified key fields is not found in the 
	''' database, a database error is raised. The database
	''' connection and/or any transaction remain open after
	''' this method is called.</remarks>
	Friend Shared Overloads Sub Update _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal lngStatusID As Int64, _
		 ByVal strStatusName As String)

		Try

			Const strSql As String = "UPDATE [xStatus] SET [StatusName] = @StatusName WHERE [StatusID] = @StatusID"

			' The update joins the caller's transaction and is committed or rolled back with it.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = strStatusName

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Uses caller-specified connection and transaction objects.
	''' Inserts the values of each field from the specified DataRow
	''' into the corresponding fields of the selected record in the
	''' database. The record to be updated is selected based on the
	''' specified key field values.
	''' </summary>
	''' <param name="drRow">Specifies a DataRow object that has
	''' been initialized using function clsDbxStatus.NewRow.
	''' This DataRow specifies the new values to be
	''' updated to the database.
	''' </param>
	''' <remarks>The key fields of the specified row are used to select the
	''' record to be updated in the database. If the record identified by 
	''' the specified key fields is not found in the 
	''' database, a database error is raised. 
	''' 
	''' The database
	''' connection and/or any transaction remain open after
	''' this method is called.
	''' 
	''' If drRow is a stand-alone object, that is, not one obtained via
	''' the Methods.Fetch(...) function, then method clsDbxStatus.InitDataRow
	''' should be called to initialize the DataRow values, or at least set
	''' the PrimaryKeys to valid values, before calling clsDbxStatus.Update.
	''' 
	''' For more information on DataRows, refer to the ".NET Framework
	''' Developer's Guide," "The .NET Compact Framework," and
	''' "ADO.NET Overview" in the .NET Framework documentation.
	''' </remarks>
	Friend Shared Overloads Sub Update _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal drRow As clsDrxStatus)

		Try

			Const strSql As String = "UPDATE [xStatus] SET [StatusName] = @StatusName WHERE [StatusID] = @StatusID"

			' Both the connection and the transaction come from the caller; nothing is committed
			' here.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = drRow(FieldNameStatusID)
				scCommand.Parameters.Add("@StatusName", SqlDbType.VarChar).Value = drRow(FieldNameStatusName)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates an existing record in table "xStatus".
	''' Uses caller-specified connection and transaction objects.
	''' Specifies new values for each non-key field. The record
	''' to be updated is selected based on the specified key field values.
	''' </summary>
	''' <param name="lngStatusID">Specifies the value 
	''' of key field "StatusID" that identifies the record to be updated.
	''' </param>
	''' <param name="aspParams">Each parameter of aspParams array must 
	''' be a <c>SqlParameter</c> object. The parameter name must
	''' match column name of a non-key column in table "xStatus."
	''' The value of each parameter specifies the new
	''' value for the associated column in the updated record.</param>
	''' <remarks>The key fields of the specified row are used to select the
	''' record to be updated in the database. If the record identified by 
	''' the specified key fields is not found in the 
	''' database, a database error is raised. 
	''' 
	''' The database
	''' connection and/or any transaction remain open after
	''' this method is called.
	''' </remarks>
	Friend Shared Overloads Sub Update _
		(ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal stTransaction As SqlClient.SqlTransaction, _
		 ByVal lngStatusID As Int64, _
		 ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSql As String
		Dim alCols As New List(Of String)

		Try
			' Names are checked before the command is built; a failure is wrapped by the Catch
			' below.
			For Each parameter As SqlClient.SqlParameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				Else
					alCols.Add("[" & parameter.ParameterName.TrimStart("@"c) & "] = " & parameter.ParameterName)
				End If
			Next

			' An empty aspParams gives an empty SET list, which SQL Server rejects.
			strSql = "UPDATE [xStatus] SET " & String.Join(", ", alCols.ToArray) & " WHERE [StatusID] = @StatusID"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@StatusID", SqlDbType.BigInt).Value = lngStatusID
				' The parameters join a command enlisted in the caller's transaction, so the
				' change commits or rolls back with it.
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.Update: Error updating record in table ""xStatus"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
