Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbqPayment

#Region "'qPayment' table definition"

	''' <summary>
	''' Each name constant must match the bracketed column name spelled out in the SQL text below
	''' and the key used to index clsDrqPayment records. Changing a name here does not change the
	''' SQL literals. Each type constant matches the SqlDbType given to that column's parameter.
	''' </summary>
	Public Const FieldNamePaymentID As String = "PaymentID"
	Public Const FieldTypePaymentID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamePaymentDescription As String = "PaymentDescription"
	Public Const FieldTypePaymentDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamePaymentIsActive As String = "PaymentIsActive"
	Public Const FieldTypePaymentIsActive As SqlDbType = SqlDbType.Bit
#End Region

#Region "Methods"

#Region "Insert Methods"

	''' <summary>
	''' Insert a record to the "qPayment" table, with an auto-generated key.
	''' </summary>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	''' <returns>The auto-generated 'PaymentID' of inserted record.</returns>
	Friend Shared Function Insert(ByVal strPaymentDescription As String, _
	                              ByVal blnPaymentIsActive As Boolean) As Long

		' @@Identity is scoped to the session. The SELECT must run on the same open connection,
		' after the INSERT, or it will not see this insert's key. The two statements share no
		' transaction, so if the identity read fails, the row stays inserted while the caller gets
		' an exception. A NULL result makes CLng throw, and that error is wrapped below.
		Try
			' Initialize result.
			Dim lngPaymentID As Long

			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentDescription, @PaymentIsActive)"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
					' VarChar is given without a size, so SqlClient sizes it from the value. A
					' Nothing description leaves the parameter without a value, and the command
					' fails instead of storing NULL.
					scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

					' Execute INSERT command.
					scCommand.ExecuteNonQuery()

				End Using

				' Initialize command to get last IDENTITY value.
				Using cmdGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

					' Set command timeout.
					cmdGetIdentity.CommandTimeout = 30

					' Execute command.
					lngPaymentID = CLng(cmdGetIdentity.ExecuteScalar())

				End Using

				' Close connection.
				scConnection.Close()

			End Using

			' Return result.
			Return lngPaymentID

		Catch ex As ThreadAbortException
			' ThreadAbortException is rethrown unchanged so an abort is not turned into an
			' ApplicationException. Every other error is wrapped below.
			Throw

		Catch ex As Exception
			' The wrapper names the method and the table and keeps the original exception as
			' InnerException, so the SQL Server details stay reachable.
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Insert a record to the "qPayment" table, with a manually-defined key.
	''' </summary>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	Friend Shared Sub Insert(ByVal lngPaymentID As Long, _
	                         ByVal strPaymentDescription As String, _
	                         ByVal blnPaymentIsActive As Boolean)

		' The given key is written as is and nothing is read back, so the caller already knows the
		' PaymentID.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "SET IDENTITY_INSERT [qPayment] ON; INSERT INTO [qPayment] ([PaymentID], [PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentID, @PaymentDescription, @PaymentIsActive); SET IDENTITY_INSERT [qPayment] OFF"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
					scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
					scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

					' Execute INSERT command.
					scCommand.ExecuteNonQuery()

				End Using

				' Close connection.
				scConnection.Close()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with a value from a 'clsDataRecordqPayment' object.
	''' </summary>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrqPayment)

		' The generated key is written back into drRow only after the INSERT succeeds. If the
		' identity read then fails, the row exists in the table but drRow keeps its previous
		' PaymentID.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentDescription, @PaymentIsActive)"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
					' Values are read from drRow through the field-name constants, so those
					' constants must match the record's keys.
					scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

					' Execute INSERT command.
					scCommand.ExecuteNonQuery()

				End Using

				' Initialize command to get last IDENTITY value.
				Using cmdGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

					' Set command timeout.
					cmdGetIdentity.CommandTimeout = 30

					' Execute command.
					drRow(FieldNamePaymentID) = cmdGetIdentity.ExecuteScalar()

				End Using

				' Close connection.
				scConnection.Close()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.InsertAutoKeys: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with a value from a 'clsDataRecordqPayment' object.
	''' </summary>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqPayment)

		Try
			' Define SQL INSERT statement.
			Const strSql As String = "SET IDENTITY_INSERT [qPayment] ON; INSERT INTO [qPayment] ([PaymentID], [PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentID, @PaymentDescription, @PaymentIsActive); SET IDENTITY_INSERT [qPayment] OFF"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
					scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
					scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)


					' Execute INSERT command.
					scCommand.ExecuteNonQuery()

				End Using

				' Close connection.
				scConnection.Close()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub


	''' <summary>
	''' Insert a record to the "qPayment" table, with an auto-generated key, using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	''' <returns>The auto-generated 'PaymentID' of inserted record.</returns>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
	                              ByVal strPaymentDescription As String, _
	                              ByVal blnPaymentIsActive As Boolean) As Long

		' The caller's connection must already be open; this overload neither opens nor closes it.
		' No transaction is set on the commands, so SqlClient refuses to run them while the
		' connection has a pending local transaction. Use the overload that takes the transaction
		' in that case.
		Try
			' Initialize result.
			Dim lngPaymentID As Long

			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

			' Initialize command to get last IDENTITY value.
			Using cmdGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

				' Set command timeout.
				cmdGetIdentity.CommandTimeout = 30

				' Execute command.
				lngPaymentID = CLng(cmdGetIdentity.ExecuteScalar())

			End Using

			' Return result.
			Return lngPaymentID

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Insert a record to the "qPayment" table, with a manually-defined key, using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
	                         ByVal lngPaymentID As Long, _
	                         ByVal strPaymentDescription As String, _
	                         ByVal blnPaymentIsActive As Boolean)

		' Requires an open, caller-owned connection without a pending transaction. The connection
		' is left open.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentID], [PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentID, @PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with a value from a 'clsDataRecordqPayment' object,
	''' using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
	                                 ByVal drRow As clsDrqPayment)

		' Requires an already open connection owned by the caller. Both commands run outside any
		' transaction, so the write-back of the key follows the same rules as the self-connecting
		' overload.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

			' Initialize command to get last IDENTITY value.
			Using cmdGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

				' Set command timeout.
				cmdGetIdentity.CommandTimeout = 30

				' Execute command.
				drRow(FieldNamePaymentID) = cmdGetIdentity.ExecuteScalar()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.InsertAutoKeys: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with a value from a 'clsDataRecordqPayment' object,
	''' using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
	                                 ByVal drRow As clsDrqPayment)

		' The key comes from drRow's PaymentID. The connection must be open, is owned by the
		' caller and stays open.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentID], [PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentID, @PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with an auto-generated key, using a specific
	''' SQL connection and transaction.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="stTransaction">A 'SqlTransaction' object.</param>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	''' <returns>The auto-generated 'PaymentID' of inserted record.</returns>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
	                              ByVal stTransaction As SqlTransaction, _
	                              ByVal strPaymentDescription As String, _
	                              ByVal blnPaymentIsActive As Boolean) As Long

		' The INSERT and the identity read both run in the caller's transaction. The returned key
		' names a row that disappears if the caller rolls back.
		Try
			' Initialize result.
			Dim lngPaymentID As Long

			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

			' Initialize command to get last IDENTITY value.
			Using cmdGetIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

				' Set command timeout.
				cmdGetIdentity.CommandTimeout = 30

				' Execute command.
				lngPaymentID = CLng(cmdGetIdentity.ExecuteScalar())

			End Using

			' Return result.
			Return lngPaymentID

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Insert a record to the "qPayment" table, with a manually-defined key, using a specific
	''' SQL connection and transaction.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="stTransaction">A 'SqlTransaction' object.</param>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
	                         ByVal stTransaction As SqlTransaction, _
	                         ByVal lngPaymentID As Long, _
	                         ByVal strPaymentDescription As String, _
	                         ByVal blnPaymentIsActive As Boolean)

		' The row becomes permanent only when the caller commits the transaction.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentID], [PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentID, @PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with a value from a 'clsDataRecordqPayment' object,
	''' using a specific SQL connection and transaction.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="stTransaction">A 'SqlTransaction' object.</param>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
	                                 ByVal stTransaction As SqlTransaction, _
	                                 ByVal drRow As clsDrqPayment)

		' Both commands run in the caller's transaction. drRow keeps the new key even if the
		' caller later rolls back.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

			' Initialize command to get last IDENTITY value.
			Using cmdGetIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

				' Set command timeout.
				cmdGetIdentity.CommandTimeout = 30

				' Execute command.
				drRow(FieldNamePaymentID) = cmdGetIdentity.ExecuteScalar()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.InsertAutoKeys: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert a record to the "qPayment" table, with a manually-defined key, using a specific
	''' SQL connection and transaction.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="stTransaction">A 'SqlTransaction' object.</param>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
	                                 ByVal stTransaction As SqlTransaction, _
	                                 ByVal drRow As clsDrqPayment)

		' The key comes from drRow's PaymentID. The row is committed or rolled back with the
		' caller's transaction.
		Try
			' Define SQL INSERT statement.
			Const strSql As String = "INSERT INTO [qPayment] ([PaymentID], [PaymentDescription], [PaymentIsActive])" & _
				" VALUES (@PaymentID, @PaymentDescription, @PaymentIsActive)"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

				' Execute INSERT command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Insert: Error inserting record to table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub


#End Region

#Region "Update Methods"

	''' <summary>
	''' Update a record in the "qPayment" table.
	''' </summary>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	Friend Shared Sub Update(ByVal lngPaymentID As Long, _
	                         ByVal strPaymentDescription As String, _
	                         ByVal blnPaymentIsActive As Boolean)

		' The affected-row count is ignored. A PaymentID with no matching row completes without
		' error and changes nothing.
		Try
			' Define SQL UPDATE statement.
			Const strSql As String = "UPDATE [qPayment] SET" & _
				" [PaymentDescription] = @PaymentDescription," & _
				" [PaymentIsActive] = @PaymentIsActive" & _
				" WHERE [PaymentID] = @PaymentID"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
					scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
					scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

					' Execute UPDATE command.
					scCommand.ExecuteNonQuery()

				End Using

				' Close connection.
				scConnection.Close()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Update a record in the "qPayment" table, with values from a 'clsDrqPayment' object.
	''' </summary>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub Update(ByVal drRow As clsDrqPayment)

		' The record is located by drRow's PaymentID, and both other fields are overwritten. As
		' above, no error is raised when no row matches.
		Try
			' Define SQL UPDATE statement.
			Const strSql As String = "UPDATE [qPayment] SET" & _
				" [PaymentDescription] = @PaymentDescription," & _
				" [PaymentIsActive] = @PaymentIsActive" & _
				" WHERE [PaymentID] = @PaymentID"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
					scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
					scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

					' Execute UPDATE command.
					scCommand.ExecuteNonQuery()

				End Using

				' Close connection.
				scConnection.Close()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Update a record in the "qPayment" table, with specific values.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameter objects that holds the values to be updated.</param>
	Friend Shared Sub Update(ByVal lngPaymentID As Long, _
	                         ByVal ParamArray aspParams() As SqlParameter)

		' Holds one "[Column] = @Column" entry per parameter, in the order given. At least one
		' parameter is required, because an empty list leaves nothing between SET and WHERE.
		Dim strFieldParams As New List(Of String)

		' Name validation sits inside the Try, so a bad name reaches the caller wrapped in the
		' same way as a database error.
		Try
			' Loop through params to generate field assignments.
			For Each pParam As SqlParameter In aspParams

				' Verify param names have leading "@" - to protect against injection attacks.
				If (Not pParam.ParameterName.StartsWith("@")) Then
					' A rejected name throws inside the Try, so the caller receives it wrapped.
					' E.g. "clsDbqPayment.Update: Error updating record in table "qPayment":
					' Parameter name missing leading '@'. Parameter: Foo".
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				' Verify param names hold only letters, digits and underscores.
				If (Not Regex.IsMatch(pParam.ParameterName, "^@\w+$")) Then
					' The parameter name is pasted into the SQL text as a column name inside
					' brackets, so it must be "@" followed only by word characters. A name holding
					' "]", a space or a semicolon is rejected before any SQL is built. For
					' example, "@PaymentIsActive" becomes "[PaymentIsActive] = @PaymentIsActive".
					Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & pParam.ParameterName)
				End If

				' Add SQL field assignment text.
				strFieldParams.Add("[" & pParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next

			' Define SQL UPDATE statement.
			' (The strFieldParams() array, which contains field assignments, is converted to a comma-
			' delimited string. E.g., "[FieldOne] = @FieldOne, [FieldTwo] = @FieldTwo, [FieldThree] = @FieldThree")
			Dim strSql As String = "UPDATE [qPayment] SET " & String.Join(", ", strFieldParams.ToArray()) & _
				" WHERE [PaymentID] = @PaymentID"

			' Initialize connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				' Open connection.
				scConnection.Open()

				' Initialize command.
				Using scCommand As New SqlCommand(strSql, scConnection)

					' Set command timeout.
					scCommand.CommandTimeout = 30

					' Add parameter(s) to command.
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
					' Each SqlParameter object joins this command's collection and stays there. A
					' parameter already held by another command's collection throws here, so
					' callers need fresh parameter objects for every call. A parameter named
					' "@PaymentID" would clash with the key parameter added just above.
					scCommand.Parameters.AddRange(aspParams)

					' Execute UPDATE command.
					scCommand.ExecuteNonQuery()

				End Using

				' Close connection.
				scConnection.Close()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Update a record in the "qPayment" table, using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="strPaymentDescription">A 'String' value for the record's "PaymentDescription" field.</param>
	''' <param name="blnPaymentIsActive">A 'Boolean' value for the record's "PaymentIsActive" field.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	                         ByVal lngPaymentID As Long, _
	                         ByVal strPaymentDescription As String, _
	                         ByVal blnPaymentIsActive As Boolean)

		' The connection is the caller's; it must be open and is left open. The affected-row count
		' is not checked.
		Try
			' Define SQL UPDATE statement.
			Const strSql As String = "UPDATE [qPayment] SET" & _
				" [PaymentDescription] = @PaymentDescription," & _
				" [PaymentIsActive] = @PaymentIsActive" & _
				" WHERE [PaymentID] = @PaymentID"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = strPaymentDescription
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = blnPaymentIsActive

				' Execute UPDATE command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Update a record in the "qPayment" table, with values from a 'clsDrqPayment' object,
	''' using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="drRow">A 'clsDrqPayment' object.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	                         ByVal drRow As clsDrqPayment)

		' Uses the caller's open connection without a transaction. The record is located by
		' drRow's PaymentID.
		Try
			' Define SQL UPDATE statement.
			Const strSql As String = "UPDATE [qPayment] SET" & _
				" [PaymentDescription] = @PaymentDescription," & _
				" [PaymentIsActive] = @PaymentIsActive" & _
				" WHERE [PaymentID] = @PaymentID"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
				scCommand.Parameters.Add("@PaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
				scCommand.Parameters.Add("@PaymentIsActive", SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)

				' Execute UPDATE command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & _
				ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Update a record in the "qPayment" table, with specific values,
	''' using a specific SQL connection.
	''' </summary>
	''' <param name="scConnection">A 'SqlConnection' object.</param>
	''' <param name="aspParams">An array of SqlParameter objects that holds the values to be updated.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	                         ByVal lngPaymentID As Long, _
	                         ByVal ParamArray aspParams() As SqlParameter)

		' Holds one assignment per parameter. An empty ParamArray leaves the SET clause empty, so
		' at least one parameter is required.
		Dim strFieldParams As New List(Of String)

		' The connection is the caller's and stays open. No transaction is set on the command.
		Try
			' Loop through params to generate field assignments.
			For Each pParam As SqlParameter In aspParams

				' Verify param names have leading "@" - to protect against injection attacks.
				If (Not pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				' Verify param names hold only letters, digits and underscores.
				If (Not Regex.IsMatch(pParam.ParameterName, "^@\w+$")) Then
					' Keep this check identical to the one in the self-connecting overload,
					' because the name becomes SQL text in both.
					Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & pParam.ParameterName)
				End If

				' Add SQL field assignment text.
				strFieldParams.Add("[" & pParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next

			' Define SQL UPDATE statement.
			' (The strFieldParams() array, which contains field assignments, is converted to a comma-
			' delimited string. E.g., "[FieldOne] = @FieldOne, [FieldTwo] = @FieldTwo, [FieldThree] = @FieldThree")
			Dim strSql As String = "UPDATE [qPayment] SET " & String.Join(", ", strFieldParams.ToArray()) & _
				" WHERE [PaymentID] = @PaymentID"

			' Initialize command.
			Using scCommand As New SqlCommand(strSql, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add parameter(s) to command.
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				' Parameter objects become owned by this command's collection, so callers must not
				' reuse them in another call.
				scCommand.Parameters.AddRange(aspParams)

				' Execute UPDATE command.
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & _
				ex.Message, ex)
		End Try
	End Sub

#End Region

#End Region

End Class
