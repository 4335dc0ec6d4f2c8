' Writes rows to the xAddresses table in SQL Server through parameterized INSERT statements, with
' one column-name constant and one SqlDbType constant for each column. Each insert shape comes in
' up to three connection modes. Some methods open and close their own connection from
' g_strConnectionString, some run on a connection the caller supplies, and some also enlist a
' transaction the caller supplies. Auto-key variants let the database generate AddressID and read
' it back with SELECT @@Identity on the same connection, then return it or store it in the passed
' row; explicit-key variants send AddressID as a parameter. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxAddresses

#Region " Table Constants "

	''' <summary>
	''' The FieldName constants are the column names used to index clsDrxAddresses rows in the
	''' row-based inserts. The FieldType constants record each column's SqlDbType, but the parameter
	''' code repeats those types as literals, so a type change must be made in both places.
	''' </summary>
	Public Const FieldNameAddressID As String = "AddressID"
	Public Const FieldTypeAddressID As SqlDbType = SqlDbType.BigInt

	''' <summary>
	''' AddressLine1 and AddressLine2 are the only text columns; every other column here is a BigInt
	''' id, held as Long by the argument-based methods.
	''' </summary>
	Public Const FieldNameAddressLine1 As String = "AddressLine1"
	Public Const FieldTypeAddressLine1 As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameAddressLine2 As String = "AddressLine2"
	Public Const FieldTypeAddressLine2 As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameSuburbID As String = "SuburbID"
	Public Const FieldTypeSuburbID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameStateID As String = "StateID"
	Public Const FieldTypeStateID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameAddressTypeID As String = "AddressTypeID"
	Public Const FieldTypeAddressTypeID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNamePostcodeID As String = "PostcodeID"
	Public Const FieldTypePostcodeID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameCountryID As String = "CountryID"
	Public Const FieldTypeCountryID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameCompanyID As String = "CompanyID"
	Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.BigInt

#End Region

#Region "Insert Procedures"

	''' -----------------------------------------------------------------------------
	''' Class	 : clsDbxAddresses
	''' 
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Inserts a record to Table "xAddresses"
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="strAddressLine1">An instance of the 'xAddresses.AddressLine1' field </param>
	''' <param name="strAddressLine2">An instance of the 'xAddresses.AddressLine2' field </param>
	''' <param name="lngSuburbID">An instance of the 'xAddresses.SuburbID' field </param>
	''' <param name="lngStateID">An instance of the 'xAddresses.StateID' field </param>
	''' <param name="lngAddressTypeID">An instance of the 'xAddresses.AddressTypeID' field </param>
	''' <param name="lngPostcodeID">An instance of the 'xAddresses.PostcodeID' field </param>
	''' <param name="lngCountryID">An instance of the 'xAddresses.CountryID' field </param>
	''' <param name="lngCompanyID">An instance of the 'xAddresses.CompanyID' field </param>
	'''<returns>The Auto-key value of the record inserted to Table xAddresses</returns>
	Friend Shared Function Insert(ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngStateID As Long, ByVal lngAddressTypeID As Long, ByVal lngPostcodeID As Long, ByVal lngCountryID As Long, ByVal lngCompanyID As Long) As Long

		' Opening the connection happens inside this Try, so a bad connection string or an
		' unreachable server also surfaces as the wrapped ApplicationException below.
		Try
			' AddressID is left out of the column list so the database generates it. The parameter
			' names in VALUES must match the names added below, because SqlClient binds parameters
			' by name, not by position.
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID]" _
			 & ", [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID" _
			 & ", @PostcodeID, @CountryID, @CompanyID)"

			' This method creates and owns the connection, so End Using disposes it even when a
			' statement throws.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using myCommand As New SqlCommand(strSQL, scConnection)
					' Each command waits up to 30 seconds before SqlClient raises a timeout, which
					' then reaches the generic catch and is wrapped.
					myCommand.CommandTimeout = 30

					' A Nothing string is not turned into DBNull here. SqlClient treats a
					' parameter whose Value is Nothing as not supplied, so the insert fails
					' instead of storing NULL.
					myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
					myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
					' Long values map directly onto BigInt. An id of 0 is sent as the number 0,
					' not as NULL.
					myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
					myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
					myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
					myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
					myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
					myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID

					' The returned row count is ignored; a failed insert shows up only as an
					' exception.
					myCommand.ExecuteNonQuery()
				End Using

				' @@Identity holds the last identity value generated in the current session. This
				' query therefore has to run on the same open connection as the insert; on a new
				' connection it would not see the new row's key.
				Using myCommand As New SqlCommand("SELECT @@Identity", scConnection)
					myCommand.CommandTimeout = 30

					' For @@Identity, ExecuteScalar returns a boxed Decimal, and CType converts it
					' to Long. For example, a generated key of 1042 comes back as 1042D and is
					' returned as 1042L.
					Insert = CType(myCommand.ExecuteScalar, Long)
				End Using
				' This explicit Close runs only on success; after an exception, the dispose at End
				' Using closes the connection instead.
				scConnection.Close()
			End Using

		Catch ex As ThreadAbortException
			' A bare Throw keeps the original stack trace and stops the generic handler below from
			' wrapping the abort.
			Throw

		Catch ex As Exception
			' Any other failure is wrapped with the method and table name so the caller can see
			' where it happened, while the original exception stays available as InnerException.
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' Class	 : clsDbxAddresses
	''' 
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Inserts a record to Table xAddresses
	''' using the Primary key as a parameter value
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="lngAddressID">An instance of the 'xAddresses.AddressID' field </param>
	''' <param name="strAddressLine1">An instance of the 'xAddresses.AddressLine1' field </param>
	''' <param name="strAddressLine2">An instance of the 'xAddresses.AddressLine2' field </param>
	''' <param name="lngSuburbID">An instance of the 'xAddresses.SuburbID' field </param>
	''' <param name="lngStateID">An instance of the 'xAddresses.StateID' field </param>
	''' <param name="lngAddressTypeID">An instance of the 'xAddresses.AddressTypeID' field </param>
	''' <param name="lngPostcodeID">An instance of the 'xAddresses.PostcodeID' field </param>
	''' <param name="lngCountryID">An instance of the 'xAddresses.CountryID' field </param>
	''' <param name="lngCompanyID">An instance of the 'xAddresses.CompanyID' field </param>
	Friend Shared Sub Insert(ByVal lngAddressID As Long, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngStateID As Long, ByVal lngAddressTypeID As Long, ByVal lngPostcodeID As Long, ByVal lngCountryID As Long, ByVal lngCompanyID As Long)

		Try
			' IDENTITY_INSERT is a per-session setting, so it is switched on, used and switched
			' off within this one batch on this connection. Without ON, SQL Server rejects an
			' explicit value for the identity column AddressID.
			Dim strSQL As String = "SET IDENTITY_INSERT [xAddresses] ON; INSERT INTO [xAddresses] ([AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID]" _
			 & ", [AddressTypeID], [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressID, @AddressLine1, @AddressLine2, @SuburbID, @StateID" _
			 & ", @AddressTypeID, @PostcodeID, @CountryID, @CompanyID); SET IDENTITY_INSERT [xAddresses] OFF"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using myCommand As New SqlCommand(strSQL, scConnection)
					myCommand.CommandTimeout = 30

					' The key chosen by the caller is sent as given. If that value already exists
					' as a key in the table, the database rejects the insert and the error arrives
					' as the wrapped exception.
					myCommand.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
					myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
					myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
					myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
					myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
					myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
					myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
					myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
					myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID

					' No identity read follows, because the caller already knows the key.
					myCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' Class	 : clsDbxAddresses
	''' 
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Does an Insert to Table "xAddresses"
	''' using the row data as values for fields
	''' </summary>
	''' <remarks>
	''' The auto-key value returned by the database is written back to the row
	''' </remarks>
	''' <param name="drRow">An instance of clsDrxAddresses containing the row data </param>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbxAddresses.clsDrxAddresses)

		Try
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID]" _
			 & ", [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID" _
			 & ", @PostcodeID, @CountryID, @CompanyID)"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using myCommand As New SqlCommand(strSQL, scConnection)
					myCommand.CommandTimeout = 30

					' Whatever object the row holds is passed through as the parameter value, so a
					' DBNull.Value in the row is stored as SQL NULL rather than failing as a
					' Nothing argument would.
					myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
					myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
					myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
					myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
					myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
					myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
					myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
					myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)

					myCommand.ExecuteNonQuery()
				End Using

				' This query runs on the same connection as the insert above, so @@Identity refers
				' to the row just added.
				Using myCommand As New SqlCommand("SELECT @@Identity", scConnection)
					myCommand.CommandTimeout = 30

					' The new key is written back into the row's AddressID column as the raw
					' object from ExecuteScalar, without converting it to Long, so after the call
					' the row holds the database-generated key.
					drRow(FieldNameAddressID) = myCommand.ExecuteScalar
				End Using
				scConnection.Close()
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.InsertAutoKeys: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' Class	 : clsDbxAddresses
	''' 
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Does an Insert to Table "xAddresses"
	''' using the row data, including the Primary key, as values for fields
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="drRow">An instance of clsDrxAddresses containing the row data </param>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbxAddresses.clsDrxAddresses)

		Try
			' Uses the same single-batch IDENTITY_INSERT ON/OFF pattern as the explicit-key
			' Insert, with AddressID taken from the row instead of from an argument.
			Dim strSQL As String = "SET IDENTITY_INSERT [xAddresses] ON; INSERT INTO [xAddresses] ([AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID]" _
			 & ", [AddressTypeID], [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressID, @AddressLine1, @AddressLine2, @SuburbID, @StateID" _
			 & ", @AddressTypeID, @PostcodeID, @CountryID, @CompanyID); SET IDENTITY_INSERT [xAddresses] OFF"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using myCommand As New SqlCommand(strSQL, scConnection)
					myCommand.CommandTimeout = 30

					' The row's AddressID must already hold the wanted key; it is sent as given
					' and the row is not changed afterwards.
					myCommand.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = drRow(FieldNameAddressID)
					myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
					myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
					myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
					myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
					myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
					myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
					myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
					myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)

					myCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "Insert Procedures using Connection and Transaction "

	''' <summary>
	''' Same auto-key insert as the first Insert, but on a connection the caller owns. The
	''' connection is neither opened nor closed here, so it must already be open when called, and it
	''' stays open afterwards.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngStateID As Long, ByVal lngAddressTypeID As Long, ByVal lngPostcodeID As Long, ByVal lngCountryID As Long, ByVal lngCompanyID As Long) As Long

		Try
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID]" _
			 & ", [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID" _
			 & ", @PostcodeID, @CountryID, @CompanyID)"

			Using myCommand As New SqlCommand(strSQL, scConnection)
				myCommand.CommandTimeout = 30

				myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
				myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
				myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
				myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
				myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
				myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
				myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
				myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID

				myCommand.ExecuteNonQuery()
			End Using

			' Running on the caller's connection keeps both commands in one session, which
			' @@Identity needs in order to return this insert's key.
			Using myCommand As New SqlCommand("SELECT @@Identity", scConnection)
				myCommand.CommandTimeout = 30

				Insert = CType(myCommand.ExecuteScalar, Long)
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Explicit-key insert on a caller-owned open connection. Unlike the self-connecting overload,
	''' this statement does not switch IDENTITY_INSERT, so sending AddressID succeeds only if the
	''' caller has already set IDENTITY_INSERT ON for xAddresses on this connection. SQL Server
	''' allows only one table per session to have that setting on at a time.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngAddressID As Long, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngStateID As Long, ByVal lngAddressTypeID As Long, ByVal lngPostcodeID As Long, ByVal lngCountryID As Long, ByVal lngCompanyID As Long)

		Try
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID]" _
			 & ", [AddressTypeID], [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressID, @AddressLine1, @AddressLine2, @SuburbID, @StateID" _
			 & ", @AddressTypeID, @PostcodeID, @CountryID, @CompanyID)"

			Using myCommand As New SqlCommand(strSQL, scConnection)
				myCommand.CommandTimeout = 30

				myCommand.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
				myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
				myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
				myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
				myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
				myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
				myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
				myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
				myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID

				myCommand.ExecuteNonQuery()
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Row-based auto-key insert on a caller-owned open connection. The generated AddressID is
	''' stored back into drRow in the same way as in the self-connecting InsertAutoKeys.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbxAddresses.clsDrxAddresses)

		Try
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID]" _
			 & ", [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID" _
			 & ", @PostcodeID, @CountryID, @CompanyID)"

			Using myCommand As New SqlCommand(strSQL, scConnection)
				myCommand.CommandTimeout = 30

				myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
				myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
				myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
				myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
				myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
				myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
				myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
				myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)

				myCommand.ExecuteNonQuery()
			End Using

			Using myCommand As New SqlCommand("SELECT @@Identity", scConnection)
				myCommand.CommandTimeout = 30

				' The value is stored unconverted, as in the self-connecting version, so the row's
				' column receives the Decimal returned for @@Identity.
				drRow(FieldNameAddressID) = myCommand.ExecuteScalar
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.InsertAutoKeys: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub
	''' <summary>
	''' Row-based explicit-key insert on the caller's connection. This statement does not set
	''' IDENTITY_INSERT, so it must already be on for xAddresses in this session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbxAddresses.clsDrxAddresses)

		Try
			' The statement is the same as in the explicit-key InsertManualKeys that opens its own
			' connection, minus the surrounding IDENTITY_INSERT statements.
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID]" _
			 & ", [AddressTypeID], [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressID, @AddressLine1, @AddressLine2, @SuburbID, @StateID" _
			 & ", @AddressTypeID, @PostcodeID, @CountryID, @CompanyID)"

			Using myCommand As New SqlCommand(strSQL, scConnection)
				myCommand.CommandTimeout = 30

				myCommand.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = drRow(FieldNameAddressID)
				myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
				myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
				myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
				myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
				myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
				myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
				myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
				myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)

				myCommand.ExecuteNonQuery()
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Auto-key insert on the caller's connection inside the caller's transaction. The method
	''' neither commits nor rolls back, so the row becomes permanent only when the caller commits
	''' stTransaction.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngStateID As Long, ByVal lngAddressTypeID As Long, ByVal lngPostcodeID As Long, ByVal lngCountryID As Long, ByVal lngCompanyID As Long) As Long

		Try
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID]" _
			 & ", [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID" _
			 & ", @PostcodeID, @CountryID, @CompanyID)"

			' SqlClient requires any command on a connection with a pending local transaction to
			' be given that transaction, so both commands in this method take stTransaction.
			Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				myCommand.CommandTimeout = 30

				myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
				myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
				myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
				myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
				myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
				myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
				myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
				myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID

				myCommand.ExecuteNonQuery()
			End Using

			' The identity query joins the same transaction, so the returned key can be used by
			' later statements in that transaction before it commits.
			Using myCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				myCommand.CommandTimeout = 30

				Insert = CType(myCommand.ExecuteScalar, Long)
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Explicit-key insert inside the caller's transaction. IDENTITY_INSERT is not set here, so it
	''' must already be on for xAddresses in this session, and the row is discarded if the caller
	''' rolls back stTransaction.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressID As Long, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngStateID As Long, ByVal lngAddressTypeID As Long, ByVal lngPostcodeID As Long, ByVal lngCountryID As Long, ByVal lngCompanyID As Long)

		Try
			Dim strSQL As String = "INSERT INTO [xAddresses] ([AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID]" _
			 & ", [AddressTypeID], [PostcodeID], [CountryID], [CompanyID])" _
			 & " VALUES (@AddressID, @AddressLine1, @AddressLine2, @SuburbID, @StateID" _
			 & ", @AddressTypeID, @PostcodeID, @CountryID, @CompanyID)"

			Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				myCommand.CommandTimeout = 30

				myCommand.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
				myCommand.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
				myCommand.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
				myCommand.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
				myCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
				myCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
				myCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
				myCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
				myCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID

				myCommand.ExecuteNonQuery()
			End Using

		Catch ex As ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

End Class
