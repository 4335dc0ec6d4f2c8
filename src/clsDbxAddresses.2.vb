Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAddresses

#Region " Fields Collection "

#End Region

#Region " Create "

  ''' <summary>
  ''' Insert a new xAddresses record with auto incremented key.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="stTransaction">The SqlTransaction object (inside transaction).</param>
  ''' <param name="drRow">The xAddresses DataRow.</param>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxAddresses)

    Try

      ' AddressID is left out of the column list so that the server supplies the key.
      Dim strSql As String = "INSERT INTO [xAddresses] ([AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID]) VALUES (@AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID, @PostcodeID, @CountryID, @CompanyID)"
      ' Both the insert and the identity read take stTransaction, so a rollback by the caller
      ' undoes the insert. The key already written to the row stays set.
      Using cmdInsert = New SqlCommand(strSql, scConnection, stTransaction)
        ' The limit is thirty seconds. A statement that runs longer fails with a SqlException,
        ' which is wrapped below.
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
        cmdInsert.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
        cmdInsert.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
        cmdInsert.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
        cmdInsert.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
        cmdInsert.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
        cmdInsert.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
        cmdInsert.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        cmdInsert.ExecuteNonQuery()
      End Using
      ' The key is read by a second command on the same connection and transaction right after the
      ' insert, so the identity returned is the one this session's insert produced. Another insert
      ' on this connection between the two commands would change the value read here.
      Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        cmdIdentity.CommandTimeout = 30
        ' The generated key is written back into the caller's row, so the row can then be passed
        ' to the Update overloads. If the insert fails, this line is never reached and AddressID
        ' keeps its earlier value.
        drRow(FieldNameAddressID) = cmdIdentity.ExecuteScalar()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      ' The exception is rethrown as is so a thread abort is not wrapped into an
      ' ApplicationException by the handler below.
      Throw
    Catch exError As Exception
      ' Every other failure is wrapped with the method and table name in the message. The original
      ' exception stays available as InnerException.
      Throw New ApplicationException("clsDbxAddresses.InsertAutoKeys: Error inserting record to table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Insert a new xAddresses record with manual key.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="stTransaction">The SqlTransaction object (inside transaction).</param>
  ''' <param name="drRow">The xAddresses DataRow.</param>
  Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxAddresses)

    Try

      Dim strSql As String = "INSERT INTO [xAddresses] ([AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID]) VALUES (@AddressID, @AddressLine1, @AddressLine2, @SuburbID, @StateID, @AddressTypeID, @PostcodeID, @CountryID, @CompanyID)"
      Using cmdInsert = New SqlCommand(strSql, scConnection, stTransaction)
        cmdInsert.CommandTimeout = 30
        ' The caller supplies the key. A value already in the table fails the insert with a
        ' SqlException, which is wrapped below.
        cmdInsert.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = drRow(FieldNameAddressID)
        cmdInsert.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
        cmdInsert.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
        cmdInsert.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
        cmdInsert.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
        cmdInsert.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
        cmdInsert.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
        cmdInsert.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
        cmdInsert.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        cmdInsert.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Insert: Error inserting record to table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

#End Region

#Region " Update "
  '------------------------------------------------------------
  '-- With params
  '------------------------------------------------------------

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="lngAddressID">The [AddressID] value which identifies the record to be updated.</param>
  ''' <param name="strAddressLine1">The value of the [AddressLine1] column to be updated.</param>
  ''' <param name="strAddressLine2">The value of the [AddressLine2] column to be updated.</param>
  ''' <param name="lngSuburbID">The value of the [SuburbID] column to be updated.</param>
  ''' <param name="lngStateID">The value of the [StateID] column to be updated.</param>
  ''' <param name="lngAddressTypeID">The value of the [AddressTypeID] column to be updated.</param>
  ''' <param name="lngPostcodeID">The value of the [PostcodeID] column to be updated.</param>
  ''' <param name="lngCountryID">The value of the [CountryID] column to be updated.</param>
  ''' <param name="lngCompanyID">The value of the [CompanyID] column to be updated.</param>
  Friend Shared Sub Update(lngAddressID As Long, strAddressLine1 As String, strAddressLine2 As String, lngSuburbID As Long, lngStateID As Long, lngAddressTypeID As Long, lngPostcodeID As Long, lngCountryID As Long, lngCompanyID As Long)

    Try

      Dim strSql As String = "UPDATE [xAddresses] SET [AddressLine1] = @AddressLine1, [AddressLine2] = @AddressLine2, [SuburbID] = @SuburbID, [StateID] = @StateID, [AddressTypeID] = @AddressTypeID, [PostcodeID] = @PostcodeID, [CountryID] = @CountryID, [CompanyID] = @CompanyID WHERE [AddressID] = @AddressID"
      ' Each call opens its own connection from g_strConnectionString, so this update commits on
      ' its own and is never part of a caller's transaction.
      Using cnConnection As New SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdUpdate As New SqlCommand(strSql, cnConnection)
          cmdUpdate.CommandTimeout = 30
          cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
          ' A Nothing string leaves the parameter value unset, and SQL Server then rejects the
          ' statement as missing that parameter; it is not stored as NULL.
          cmdUpdate.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
          cmdUpdate.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
          cmdUpdate.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
          cmdUpdate.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
          cmdUpdate.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
          cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
          cmdUpdate.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
          cmdUpdate.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
          ' The affected-row count is not checked. An AddressID that matches no row changes
          ' nothing and raises no error.
          cmdUpdate.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="drRow">The xAddresses DataRow.</param>
  Friend Shared Sub Update(drRow As clsDrxAddresses)

    Try

      Dim strSql As String = "UPDATE [xAddresses] SET [AddressLine1] = @AddressLine1, [AddressLine2] = @AddressLine2, [SuburbID] = @SuburbID, [StateID] = @StateID, [AddressTypeID] = @AddressTypeID, [PostcodeID] = @PostcodeID, [CountryID] = @CountryID, [CompanyID] = @CompanyID WHERE [AddressID] = @AddressID"
      Using cnConnection As New SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdUpdate As New SqlCommand(strSql, cnConnection)
          cmdUpdate.CommandTimeout = 30
          ' Values are taken from the row as objects, so a DBNull in the row is sent as NULL. The
          ' Long overloads cannot pass NULL for the ID columns.
          cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = drRow(FieldNameAddressID)
          cmdUpdate.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
          cmdUpdate.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
          cmdUpdate.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
          cmdUpdate.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
          cmdUpdate.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
          cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
          cmdUpdate.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
          cmdUpdate.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
          cmdUpdate.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="lngAddressID">The [AddressID] value identifies the record to be updated.</param>
  ''' <param name="aspParams">SqlParmeters to be updated.</param>
  Friend Shared Sub Update(lngAddressID As Long, ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    Dim lstUpdate As New List(Of String)

    Try

      For Each spParameter In aspParams
        ' A name without the prefix is refused before any SQL is built, so nothing reaches the
        ' server.
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' The column name is the parameter name without its leading '@', so every parameter must
        ' be named after a column. For example "@PostcodeID" becomes "[PostcodeID] = @PostcodeID".
        ' TrimStart removes every leading '@', not only the first.
        lstUpdate.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next
      ' With no parameters the SET clause is empty and the statement fails when executed, which
      ' surfaces as the ApplicationException below.
      strSql = "UPDATE [xAddresses] SET " & String.Join(", ", lstUpdate.ToArray) & " WHERE [AddressID] = @AddressID"

      Using cnConnection As New SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdUpdate As New SqlCommand(strSql, cnConnection)
          cmdUpdate.CommandTimeout = 30
          ' @AddressID is always added here, so callers must not pass a parameter of that name: it
          ' would declare the same variable twice.
          cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
          ' The caller's parameter objects are attached to this command as they are. A
          ' SqlParameter can belong to only one parameter collection, so the same instances cannot
          ' be passed to a second call.
          cmdUpdate.Parameters.AddRange(aspParams)
          cmdUpdate.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  '------------------------------------------------------------
  '-- With SQL Param, External Connection
  '------------------------------------------------------------

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="lngAddressID">The [AddressID] value which identifies the record to be updated.</param>
  ''' <param name="strAddressLine1">The value of the [AddressLine1] column to be updated.</param>
  ''' <param name="strAddressLine2">The value of the [AddressLine2] column to be updated.</param>
  ''' <param name="lngSuburbID">The value of the [SuburbID] column to be updated.</param>
  ''' <param name="lngStateID">The value of the [StateID] column to be updated.</param>
  ''' <param name="lngAddressTypeID">The value of the [AddressTypeID] column to be updated.</param>
  ''' <param name="lngPostcodeID">The value of the [PostcodeID] column to be updated.</param>
  ''' <param name="lngCountryID">The value of the [CountryID] column to be updated.</param>
  ''' <param name="lngCompanyID">The value of the [CompanyID] column to be updated.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, lngAddressID As Long, strAddressLine1 As String, strAddressLine2 As String, lngSuburbID As Long, lngStateID As Long, lngAddressTypeID As Long, lngPostcodeID As Long, lngCountryID As Long, lngCompanyID As Long)

    Try

      Dim strSql As String = "UPDATE [xAddresses] SET [AddressLine1] = @AddressLine1, [AddressLine2] = @AddressLine2, [SuburbID] = @SuburbID, [StateID] = @StateID, [AddressTypeID] = @AddressTypeID, [PostcodeID] = @PostcodeID, [CountryID] = @CountryID, [CompanyID] = @CompanyID WHERE [AddressID] = @AddressID"
      ' This uses the caller's connection, which must already be open; it is neither opened nor
      ' closed here. If that connection has a transaction in progress, this command is not
      ' enlisted in it and SqlClient refuses to run it. Use the overloads that take stTransaction
      ' in that case.
      Using cmdUpdate As New SqlCommand(strSql, scConnection)
        cmdUpdate.CommandTimeout = 30
        cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
        cmdUpdate.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
        cmdUpdate.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
        cmdUpdate.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
        cmdUpdate.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
        cmdUpdate.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
        cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
        cmdUpdate.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
        cmdUpdate.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="drRow">The xAddresses DataRow.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrxAddresses)

    Try

      Dim strSql As String = "UPDATE [xAddresses] SET [AddressLine1] = @AddressLine1, [AddressLine2] = @AddressLine2, [SuburbID] = @SuburbID, [StateID] = @StateID, [AddressTypeID] = @AddressTypeID, [PostcodeID] = @PostcodeID, [CountryID] = @CountryID, [CompanyID] = @CompanyID WHERE [AddressID] = @AddressID"
      ' The connection must already be open and must not have a transaction in progress. The
      ' transaction overloads cover that case.
      Using cmdUpdate As New SqlCommand(strSql, scConnection)
        cmdUpdate.CommandTimeout = 30
        cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = drRow(FieldNameAddressID)
        cmdUpdate.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
        cmdUpdate.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
        cmdUpdate.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
        cmdUpdate.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
        cmdUpdate.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
        cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
        cmdUpdate.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
        cmdUpdate.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="lngAddressID">The [AddressID] value identifies the record to be updated.</param>
  ''' <param name="aspParams">SqlParmeters to be updated.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, lngAddressID As Long, ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    Dim lstUpdate As New List(Of String)

    Try

      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' The column mapping is the same as in the overload without a connection: the parameter
        ' name minus '@' must be a column name.
        lstUpdate.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next
      ' An empty parameter list gives an empty SET clause and a failed statement. A caller
      ' parameter named @AddressID clashes with the one added below.
      strSql = "UPDATE [xAddresses] SET " & String.Join(", ", lstUpdate.ToArray) & " WHERE [AddressID] = @AddressID"
      ' The connection must already be open and must not have a transaction in progress.
      Using cmdUpdate As New SqlCommand(strSql, scConnection)
        cmdUpdate.CommandTimeout = 30
        cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
        cmdUpdate.Parameters.AddRange(aspParams)
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  '------------------------------------------------------------
  '-- With SQL Param, External Connection and Transaction
  '------------------------------------------------------------

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="stTransaction">The SqlTransaction object (inside transaction).</param>
  ''' <param name="lngAddressID">The [AddressID] value which identifies the record to be updated.</param>
  ''' <param name="strAddressLine1">The value of the [AddressLine1] column to be updated.</param>
  ''' <param name="strAddressLine2">The value of the [AddressLine2] column to be updated.</param>
  ''' <param name="lngSuburbID">The value of the [SuburbID] column to be updated.</param>
  ''' <param name="lngStateID">The value of the [StateID] column to be updated.</param>
  ''' <param name="lngAddressTypeID">The value of the [AddressTypeID] column to be updated.</param>
  ''' <param name="lngPostcodeID">The value of the [PostcodeID] column to be updated.</param>
  ''' <param name="lngCountryID">The value of the [CountryID] column to be updated.</param>
  ''' <param name="lngCompanyID">The value of the [CompanyID] column to be updated.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngAddressID As Long, strAddressLine1 As String, strAddressLine2 As String, lngSuburbID As Long, lngStateID As Long, lngAddressTypeID As Long, lngPostcodeID As Long, lngCountryID As Long, lngCompanyID As Long)

    Try

      Dim strSql As String = "UPDATE [xAddresses] SET [AddressLine1] = @AddressLine1, [AddressLine2] = @AddressLine2, [SuburbID] = @SuburbID, [StateID] = @StateID, [AddressTypeID] = @AddressTypeID, [PostcodeID] = @PostcodeID, [CountryID] = @CountryID, [CompanyID] = @CompanyID WHERE [AddressID] = @AddressID"
      ' stTransaction must belong to scConnection. The update then commits or rolls back with the
      ' caller's transaction, which this method never ends.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 30
        cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
        cmdUpdate.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = strAddressLine1
        cmdUpdate.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = strAddressLine2
        cmdUpdate.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
        cmdUpdate.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
        cmdUpdate.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
        cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID
        cmdUpdate.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
        cmdUpdate.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="stTransaction">The SqlTransaction object (inside transaction).</param>
  ''' <param name="drRow">The xAddresses DataRow.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxAddresses)

    Try

      Dim strSql As String = "UPDATE [xAddresses] SET [AddressLine1] = @AddressLine1, [AddressLine2] = @AddressLine2, [SuburbID] = @SuburbID, [StateID] = @StateID, [AddressTypeID] = @AddressTypeID, [PostcodeID] = @PostcodeID, [CountryID] = @CountryID, [CompanyID] = @CompanyID WHERE [AddressID] = @AddressID"
      ' stTransaction must belong to scConnection. Committing or rolling back is left to the
      ' caller.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 30
        cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = drRow(FieldNameAddressID)
        cmdUpdate.Parameters.Add("@AddressLine1", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine1)
        cmdUpdate.Parameters.Add("@AddressLine2", SqlDbType.VarChar).Value = drRow(FieldNameAddressLine2)
        cmdUpdate.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(FieldNameSuburbID)
        cmdUpdate.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
        cmdUpdate.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
        cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow(FieldNamePostcodeID)
        cmdUpdate.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow(FieldNameCountryID)
        cmdUpdate.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

  ''' <summary>
  ''' Update a xAddresses record.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection object.</param>
  ''' <param name="stTransaction">The SqlTransaction object (inside transaction).</param>
  ''' <param name="lngAddressID">The [AddressID] value identifies the record to be updated.</param>
  ''' <param name="aspParams">SqlParmeters to be updated.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngAddressID As Long, ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    Dim lstUpdate As New List(Of String)

    Try

      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' The column mapping is the same as in the other ParamArray overloads: the parameter name
        ' minus '@' must be a column name.
        lstUpdate.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next
      ' An empty parameter list gives an empty SET clause and a failed statement. Caller
      ' parameters must not use @AddressID.
      strSql = "UPDATE [xAddresses] SET " & String.Join(", ", lstUpdate.ToArray) & " WHERE [AddressID] = @AddressID"
      ' stTransaction must belong to scConnection. Committing or rolling back is left to the
      ' caller.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 30
        cmdUpdate.Parameters.Add("@AddressID", SqlDbType.BigInt).Value = lngAddressID
        cmdUpdate.Parameters.AddRange(aspParams)
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.Update: Error updating record in table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Sub

#End Region

#Region " Get "

  ''' <summary>
  ''' Returns first row of xAddresses table, or Nothing if no xAddresses record exists.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrxAddresses

    GetDataRow = Nothing

    Try

      ' There is no WHERE or ORDER BY, so the whole table is loaded and only one row is kept.
      ' Which row comes first is up to SQL Server.
      Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

      Using cnConnection As New SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          cmdSelect.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(cmdSelect)
            Using dtTable As New clsDtxAddresses
              daAdapter.Fill(dtTable)
              ' An empty table leaves the result as Nothing, as set at the start.
              If dtTable.Rows.Count > 0 Then
                ' The cast relies on clsDtxAddresses producing clsDrxAddresses rows.
                GetDataRow = DirectCast(dtTable.Rows(0), clsDrxAddresses)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & exError.Message, exError)
    End Try

  End Function

#End Region

End Class
