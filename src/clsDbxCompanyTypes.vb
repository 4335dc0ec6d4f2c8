' Writes rows to the xCompanyTypes SQL Server table with parameterized INSERT and UPDATE
' statements. Inserts come in three connection modes: overloads that open and close their own
' connection from g_strConnectionString, overloads that run on a caller's open connection, and
' overloads that also enlist in a caller's SqlTransaction. Updates come in the first two modes.
' Each operation takes either plain values or a clsDrxCompanyTypes row, read and written through
' the field-name constants. Auto-key inserts read the generated ID with SELECT @@Identity on the
' same connection straight after the INSERT. Every method wraps failures in an
' ApplicationException holding the original, except ThreadAbortException, which is rethrown
' unchanged.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Data.SqlDbType

Partial Friend NotInheritable Class clsDbxCompanyTypes

#Region " Field Constants "

	''' <summary>
	''' Column names and SQL types of xCompanyTypes, kept in pairs. The name constants are the keys
	''' the row-based overloads use to read and write clsDrxCompanyTypes values. Renaming a column
	''' therefore means changing both the constant and the SQL text in each statement below.
	''' </summary>
	Public Const FieldNameCompanyTypeID As String = "CompanyTypeID"
	Public Const FieldTypeCompanyTypeID As System.Data.SqlDbType = System.Data.SqlDbType.BigInt
	Public Const FieldNameCompanyTypeName As String = "CompanyTypeName"
	''' <summary>
	''' VarChar pairs with the String name argument, and the parameters below use the same type.
	''' </summary>
	Public Const FieldTypeCompanyTypeName As System.Data.SqlDbType = System.Data.SqlDbType.VarChar
	Public Const FieldNameCompanyTypeShow As String = "CompanyTypeShow"
	''' <summary>
	''' Bit pairs with the Boolean show flag, so True is stored as 1 and False as 0.
	''' </summary>
	Public Const FieldTypeCompanyTypeShow As System.Data.SqlDbType = System.Data.SqlDbType.Bit

#End Region

#Region " Insert "

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean) As Long

		Try

			' CompanyTypeID is left out of the column list so the server assigns it. The second
			' command below reads the assigned value back.
			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeName, @CompanyTypeShow)"

			' This connection is opened per call and disposed on exit, so this overload cannot
			' join a caller's transaction. The overloads that take a connection and transaction
			' exist for that.
			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					' The timeout is in seconds; every command in this class uses the same
					' 30-second limit.
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
					scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
					' The affected-row count from ExecuteNonQuery is discarded, so the method does
					' not confirm that exactly one row went in.
					scCommand.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so it must run on this same connection and
				' after the INSERT. Issued on a fresh connection, it would not report this
				' insert's key.
				Using scCommand As New System.Data.SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' The scalar comes back as a numeric object and is converted to Long.
					' Assigning to the function name sets the return value while the connection
					' still closes normally below.
					Insert = CType(scCommand.ExecuteScalar, Long)
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not repackaged as a database error by the
			' general handler below.
			Throw

		Catch ex As System.Exception
			' Any other failure, such as a connection, SQL or conversion error, is wrapped with
			' the method and table name. The original exception stays available as InnerException.
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal lngCompanyTypeID As Long, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean)

		Try

			' IDENTITY_INSERT is switched on and back off within the same batch as the INSERT.
			' This lets an explicit CompanyTypeID be written on a connection that exists only for
			' this call.
			Const strSQL As String = "SET IDENTITY_INSERT [xCompanyTypes] ON; INSERT INTO [xCompanyTypes] ([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow); SET IDENTITY_INSERT [xCompanyTypes] OFF"

			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The caller chooses the key, and nothing here checks it against rows already
					' in the table.
					scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = lngCompanyTypeID
					scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
					scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeName, @CompanyTypeShow)"

			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' Values are read from the row by the column-name constants, so the row must
					' expose columns with exactly those names.
					scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
					scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
					scCommand.ExecuteNonQuery()
				End Using

				Using scCommand As New System.Data.SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' The raw scalar is written into the row's ID column, so after the call the
					' row carries the key the database assigned. Any conversion of the object is
					' left to the row.
					drRow(FieldNameCompanyTypeID) = scCommand.ExecuteScalar()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.InsertAutoKeys: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			' This is the same IDENTITY_INSERT batch as the value-based overload, fed from the row
			' instead of arguments.
			Const strSQL As String = "SET IDENTITY_INSERT [xCompanyTypes] ON; INSERT INTO [xCompanyTypes] ([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow); SET IDENTITY_INSERT [xCompanyTypes] OFF"

			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' Unlike InsertAutoKeys, this sends the row's own CompanyTypeID, so that
					' column must be filled before the call.
					scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
					scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
					scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean) As Long

		Try

			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeName, @CompanyTypeShow)"

			' This runs on the caller's connection, which must already be open. The method neither
			' opens nor closes it, so the caller keeps ownership and may issue further commands on
			' it.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
				scCommand.ExecuteNonQuery()
			End Using

			' Because the caller's connection is reused, @@Identity still sees the INSERT just
			' executed in this session.
			Using scCommand As New System.Data.SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' Returning from inside the Using block still disposes the command before control
				' leaves the method.
				Return CType(scCommand.ExecuteScalar, Long)
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal lngCompanyTypeID As Long, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean)

		Try

			' Unlike the overload that opens its own connection, this SQL has no SET
			' IDENTITY_INSERT. Whether an explicit CompanyTypeID is accepted depends on the
			' session state the caller has set on scConnection.
			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow)"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = lngCompanyTypeID
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeName, @CompanyTypeShow)"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' Values come from the row by column name, exactly as in the self-connecting
				' InsertAutoKeys.
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New System.Data.SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' The generated key is written back into the row while the caller's connection
				' stays open for further work.
				drRow(FieldNameCompanyTypeID) = scCommand.ExecuteScalar()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.InsertAutoKeys: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			' There is no IDENTITY_INSERT switch here either, so the caller's session must already
			' allow the explicit ID from the row.
			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow)"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean) As Long

		Try

			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeName, @CompanyTypeShow)"

			' SqlClient refuses to run a command on a connection with a pending local transaction
			' unless that transaction is passed, so stTransaction is required here. Commit or
			' rollback is left entirely to the caller.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
				scCommand.ExecuteNonQuery()
			End Using

			' This uses the same connection and transaction as the INSERT, so the identity read
			' happens in the session and transaction that created the row.
			Using scCommand As New System.Data.SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The key is returned before the caller commits, so it refers to a row that a
				' later rollback would remove.
				Return CType(scCommand.ExecuteScalar, Long)
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal lngCompanyTypeID As Long, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean)

		Try

			' This joins the caller's transaction, and like the other caller-connection variants
			' it does not switch IDENTITY_INSERT on.
			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow)"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = lngCompanyTypeID
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeName, @CompanyTypeShow)"

			' Both commands in this method carry stTransaction, so the row insert and the key
			' written back to drRow belong to one transaction.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New System.Data.SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' If the caller later rolls back, the row object keeps this ID even though the
				' database row is gone.
				drRow(FieldNameCompanyTypeID) = scCommand.ExecuteScalar()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.InsertAutoKeys: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			Const strSQL As String = "INSERT INTO [xCompanyTypes] ([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow)"

			' The row's CompanyTypeID is sent as the key inside the caller's transaction, with no
			' IDENTITY_INSERT switch.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " Update "

	''' <summary>
	''' Updates a record in the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal lngCompanyTypeID As Long, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean)

		Try

			' Both non-key columns are always overwritten. A CompanyTypeID that matches no row
			' updates nothing and raises no error, since the affected count is not checked.
			Const strSQL As String = "UPDATE [xCompanyTypes] SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] = @CompanyTypeShow WHERE [CompanyTypeID] = @CompanyTypeID"

			' This opens a private connection for the single UPDATE, so the change commits on its
			' own as soon as the statement completes.
			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = lngCompanyTypeID
					scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
					scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			Const strSQL As String = "UPDATE [xCompanyTypes] SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] = @CompanyTypeShow WHERE [CompanyTypeID] = @CompanyTypeID"

			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The row's CompanyTypeID selects the record to change, so it must hold the
					' key of an existing row.
					scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
					scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
					scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal lngCompanyTypeID As Long _
	 , ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		' This collects one "[column] = @column" fragment per caller parameter, to be joined into
		' the SET clause.
		Dim colAssignments As New List(Of String)

		Try

			' Each parameter name minus its '@' is taken as the column name. For example, a
			' parameter named @CompanyTypeShow becomes "[CompanyTypeShow] = @CompanyTypeShow", and
			' only the columns passed are changed.
			For Each parameter As SqlParameter In aspParams
				' The ApplicationException raised by this check is inside the Try, so callers
				' receive it wrapped in the outer "Error updating record" exception.
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				colAssignments.Add("[" & parameter.ParameterName.TrimStart("@"c) & "] = " & parameter.ParameterName)
			Next parameter

			' Two parameters give "SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] =
			' @CompanyTypeShow". With none, the SET list is empty and the statement cannot run, so
			' the call fails with the wrapped exception.
			strSQL = "UPDATE [xCompanyTypes] SET " & String.Join(", ", colAssignments.ToArray()) & " WHERE [CompanyTypeID] = @CompanyTypeID"

			Using scConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The key parameter is supplied here from lngCompanyTypeID, so aspParams
					' should carry only the columns to set.
					scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = lngCompanyTypeID
					' The caller's own SqlParameter objects are attached to this command, so the
					' SqlDbType and Value they were built with are sent as they stand.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal lngCompanyTypeID As Long, _
	 ByVal strCompanyTypeName As String, _
	 ByVal blnCompanyTypeShow As Boolean)

		Try

			' This is the same full-row UPDATE as the self-connecting overload, but run on the
			' caller's open connection, which the method leaves open.
			Const strSQL As String = "UPDATE [xCompanyTypes] SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] = @CompanyTypeShow WHERE [CompanyTypeID] = @CompanyTypeID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = lngCompanyTypeID
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = strCompanyTypeName
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = blnCompanyTypeShow
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the "xCompanyTypes" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal drRow As clsDrxCompanyTypes)

		Try

			Const strSQL As String = "UPDATE [xCompanyTypes] SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] = @CompanyTypeShow WHERE [CompanyTypeID] = @CompanyTypeID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The key comes from the row, and the other two columns are overwritten from it on
				' the caller's connection.
				scCommand.Parameters.Add("@CompanyTypeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
				scCommand.Parameters.Add("@CompanyTypeName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
				scCommand.Parameters.Add("@CompanyTypeShow", System.Data.SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' As elsewhere, an abort passes through untouched while any other failure is wrapped
			' with the Update method name.
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException( _
			 "clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
