Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCountries


#Region "Constants"

  ''' <summary>
  ''' Field name for CountryID.
  ''' </summary>
  Public Const FieldNameCountryID As String = "CountryID"

  ''' <summary>
  ''' Field type for CountryID.
  ''' </summary>
  Public Const FieldTypeCountryID As System.Data.SqlDbType = SqlDbType.BigInt

  ''' <summary>
  ''' Field name for CountryName.
  ''' </summary>
  Public Const FieldNameCountryName As String = "CountryName"

  ''' <summary>
  ''' Field type for CountryName.
  ''' </summary>
  Public Const FieldTypeCountryName As System.Data.SqlDbType = SqlDbType.VarChar

  ''' <summary>
  ''' Field name for CountryCode.
  ''' </summary>
  Public Const FieldNameCountryCode As String = "CountryCode"

  ''' <summary>
  ''' Field type for CountryCode.
  ''' </summary>
  Public Const FieldTypeCountryCode As System.Data.SqlDbType = SqlDbType.VarChar


#End Region


#Region "Insert (Own Connection)"

  ''' <summary>
  ''' Adds a record into the xCountries table and returns new auto-assigned CountryID.
  ''' </summary>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  ''' <returns>CountryID</returns>
  Friend Shared Function Insert( _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    ) As Long

    ' The insert and the SELECT @@Identity must run in this order on the same open connection,
    ' because @@Identity reports the last identity value produced on that connection. Reading it
    ' on another connection would not see this insert. @@Identity comes back as a decimal, and
    ' CType turns it into Long; if no identity value was produced, the result is DBNull and the
    ' conversion fails. ThreadAbortException is caught before Exception so it is rethrown as is
    ' rather than wrapped. Every other failure is rethrown as ApplicationException with the
    ' original kept as InnerException. A Nothing name or code leaves its parameter without a
    ' value, and the server rejects the command as missing that parameter.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryName], [CountryCode]) " & _
          "VALUES (@CountryName, @CountryCode)"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create insert command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryName.
          scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
              strCountryName

          ' Add parameter for CountryCode.
          scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
              strCountryCode

          ' Insert record.
          scCommand.ExecuteNonQuery()

        End Using

        ' Create retrieval command.
        Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Execute query return new CountryID.
          Insert = CType(scCommand.ExecuteScalar, Long)

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  Friend Shared Sub Insert( _
      ByVal lngCountryID As Long, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    )

    ' CountryID is supplied by the caller instead of being assigned by the database, and nothing
    ' is read back. Any server rejection of the key or values reaches the caller as
    ' ApplicationException with the original as InnerException.
    Try

      ' Create query.
      Const strQuery As String = _
          "SET IDENTITY_INSERT [xCountries] ON; INSERT INTO [xCountries] ([CountryID], [CountryName], [CountryCode]) " & _
          "VALUES (@CountryID, @CountryName, @CountryCode); SET IDENTITY_INSERT [xCountries] OFF"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create insert command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryID.
          scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
              lngCountryID

          ' Add parameter for CountryName.
          scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
              strCountryName

          ' Add parameter for CountryCode.
          scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
              strCountryCode

          ' Insert record.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="drRow">Record to be inserted.</param>
  Friend Shared Sub InsertAutoKeys( _
      ByVal drRow As clsDrxCountries _
    )

    ' Name and code are read from the row. The new key is written back into the row's CountryID
    ' field, so after the call the caller's row holds the key the database assigned. The value
    ' stored is ExecuteScalar's raw result, without the Long conversion the Insert function
    ' applies.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryName], [CountryCode]) " & _
          "VALUES (@CountryName, @CountryCode)"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create insert command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryName.
          scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
              drRow(FieldNameCountryName)

          ' Add parameter for CountryCode.
          scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
              drRow(FieldNameCountryCode)

          ' Insert record.
          scCommand.ExecuteNonQuery()

        End Using

        ' Create retrieval command.
        Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Execute query return new CountryID.
          drRow(FieldNameCountryID) = scCommand.ExecuteScalar

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.InsertAutoKeys: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="drRow">Record to be inserted.</param>
  Friend Shared Sub InsertManualKeys( _
      ByVal drRow As clsDrxCountries _
    )

    ' All three fields, including CountryID, are read from the row, so the row's CountryID must
    ' already hold the key to store.
    Try

      ' Create query.
      Const strQuery As String = _
          "SET IDENTITY_INSERT [xCountries] ON; INSERT INTO [xCountries] ([CountryID], [CountryName], [CountryCode]) " & _
          "VALUES (@CountryID, @CountryName, @CountryCode); SET IDENTITY_INSERT [xCountries] OFF"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create insert command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryID.
          scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
              drRow(FieldNameCountryID)

          ' Add parameter for CountryName.
          scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
              drRow(FieldNameCountryName)

          ' Add parameter for CountryCode.
          scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
              drRow(FieldNameCountryCode)

          ' Insert record.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Insert (Shared Connection)"

  ''' <summary>
  ''' Adds a record into the xCountries table and returns new auto-assigned CountryID.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  ''' <returns>CountryID</returns>
  Friend Shared Function Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    ) As Long

    ' The caller owns scConnection, and it must already be open; this method never opens or closes
    ' it. The insert and the SELECT @@Identity must stay on this same connection and in this
    ' order, so the identity read sees this insert. If a transaction is pending on the connection,
    ' SqlClient rejects these commands because they carry no Transaction. Any failure, including
    ' the CType of a DBNull identity, reaches the caller as ApplicationException.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryName], [CountryCode]) " & _
          "VALUES (@CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            strCountryName

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            strCountryCode

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

      ' Create retrieval command.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Execute query return new CountryID.
        Insert = CType(scCommand.ExecuteScalar, Long)

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal lngCountryID As Long, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    )

    ' The caller owns scConnection, and it must already be open; this method leaves it open. It
    ' cannot be used while a transaction is pending on the connection, because the command has no
    ' Transaction set.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryID], [CountryName], [CountryCode]) " & _
          "VALUES (@CountryID, @CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            lngCountryID

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            strCountryName

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            strCountryCode

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="drRow">Record to be inserted.</param>
  Friend Shared Sub InsertAutoKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsDrxCountries _
    )

    ' The caller owns scConnection, and it must be open; it is not closed here. The identity read
    ' must follow the insert on this same connection. The assigned key is written back into the
    ' row's CountryID field as ExecuteScalar returned it.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryName], [CountryCode]) " & _
          "VALUES (@CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryName)

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryCode)

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

      ' Create retrieval command.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Execute query return new CountryID.
        drRow(FieldNameCountryID) = scCommand.ExecuteScalar

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.InsertAutoKeys: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="drRow">Record to be inserted.</param>
  Friend Shared Sub InsertManualKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsDrxCountries _
    )

    ' The caller owns the open scConnection. The row's CountryID must already hold the key to
    ' insert.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryID], [CountryName], [CountryCode]) " & _
          "VALUES (@CountryID, @CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            drRow(FieldNameCountryID)

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryName)

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryCode)

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Insert (Shared Connection & Transaction)"

  ''' <summary>
  ''' Adds a record into the xCountries table and returns new auto-assigned CountryID.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for the SqlCommand.</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  ''' <returns>CountryID</returns>
  Friend Shared Function Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    ) As Long

    ' Both commands carry stTransaction, so the insert and the identity read happen inside the
    ' caller's transaction. The row is kept only if the caller commits; after a rollback the
    ' returned CountryID names no row. The caller owns both the connection and the transaction and
    ' must keep them open for the duration of the call.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryName], [CountryCode]) " & _
          "VALUES (@CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            strCountryName

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            strCountryCode

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

      ' Create retrieval command.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Execute query return new CountryID.
        Insert = CType(scCommand.ExecuteScalar, Long)

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for the SqlCommand.</param>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngCountryID As Long, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    )

    ' The insert runs inside the caller's transaction and is kept only if the caller commits.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryID], [CountryName], [CountryCode]) " & _
          "VALUES (@CountryID, @CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            lngCountryID

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            strCountryName

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            strCountryCode

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for the SqlCommand.</param>
  ''' <param name="drRow">Record to be inserted.</param>
  Friend Shared Sub InsertAutoKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsDrxCountries _
    )

    ' Both commands run inside stTransaction. The key written back into the row is only backed by
    ' a stored record if the caller commits.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryName], [CountryCode]) " & _
          "VALUES (@CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryName)

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryCode)

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

      ' Create retrieval command.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Execute query return new CountryID.
        drRow(FieldNameCountryID) = scCommand.ExecuteScalar

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.InsertAutoKeys: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds a record into the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for the SqlCommand.</param>
  ''' <param name="drRow">Record to be inserted.</param>
  Friend Shared Sub InsertManualKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsDrxCountries _
    )

    ' The insert runs inside stTransaction. The row's CountryID must already hold the key, and the
    ' record is kept only on commit.
    Try

      ' Create query.
      Const strQuery As String = _
          "INSERT INTO [xCountries] ([CountryID], [CountryName], [CountryCode]) " & _
          "VALUES (@CountryID, @CountryName, @CountryCode)"

      ' Create insert command.
      Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            drRow(FieldNameCountryID)

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryName)

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryCode)

        ' Insert record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Insert: " & _
          "Error inserting record to table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Own Connection - Individual Parameters)"

  ''' <summary>
  ''' Updates a record in the xCountries table.
  ''' </summary>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  Friend Shared Sub Update( _
      ByVal lngCountryID As Long, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    )

    ' Both name and code are overwritten, even if only one changed. If no row has lngCountryID,
    ' nothing is updated and no error is raised, since the affected-row count is not checked.
    Try

      ' Create query.
      Const strQuery As String = _
          "UPDATE [xCountries] SET " & _
          "[CountryName] = @CountryName, " & _
          "[CountryCode] = @CountryCode " & _
          "WHERE [CountryID] = @CountryID"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create update command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryID.
          scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
              lngCountryID

          ' Add parameter for CountryName.
          scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
              strCountryName

          ' Add parameter for CountryCode.
          scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
              strCountryCode

          ' Update record.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Own Connection - DataRow)"

  ''' <summary>
  ''' Updates a record in the xCountries table.
  ''' </summary>
  ''' <param name="drRow">Record to be updated.</param>
  Friend Shared Sub Update( _
      ByVal drRow As clsDrxCountries _
    )

    ' The row's CountryID selects the record, and its name and code replace the stored ones. A
    ' CountryID with no matching row updates nothing and raises no error.
    Try

      ' Create query.
      Const strQuery As String = _
          "UPDATE [xCountries] SET " & _
          "[CountryName] = @CountryName, " & _
          "[CountryCode] = @CountryCode " & _
          "WHERE [CountryID] = @CountryID"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create update command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryID.
          scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
              drRow(FieldNameCountryID)

          ' Add parameter for CountryName.
          scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
              drRow(FieldNameCountryName)

          ' Add parameter for CountryCode.
          scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
              drRow(FieldNameCountryCode)

          ' Update record.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Own Connection - Partial)"

  ''' <summary>
  ''' Updates one or more fields for a record in the xCountries table.
  ''' </summary>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="aspParams">SqlParameter array for query.</param>
  Friend Shared Sub Update( _
      ByVal lngCountryID As Long, _
      ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    )

    ' Built at run time rather than held in a Const, because the SET list depends on which
    ' parameters the caller passes.
    Dim strQuery As String ' Query string.
    ' Holds one "[Column] = @Column" fragment per passed parameter. Joined with ", " they form the
    ' SET list; passing @CountryName and @CountryCode gives "[CountryName] = @CountryName,
    ' [CountryCode] = @CountryCode".
    Dim btParamList As New List(Of String) ' Parameter List.

    ' Only the columns named by the passed parameters change; every other column keeps its value.
    ' With no parameters the SET list is empty, the statement is not valid SQL, and the server
    ' error reaches the caller wrapped in ApplicationException.
    Try

      ' Add each parameter to parameter list.
      For Each spParam As SqlParameter In aspParams

        ' Check for leading "@" in name.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This throw happens before any connection is opened. It is caught by the general
          ' handler below, so the caller receives an ApplicationException with the
          ' "clsDbxCountries.Update:" prefix ahead of this message.
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. " & _
              "Parameter: " & spParam.ParameterName)
        Else
          ' Each parameter name doubles as the column name. "@CountryCode" becomes the fragment
          ' "[CountryCode] = @CountryCode", so the text after the "@" must be an existing
          ' xCountries column, and the parameter's value is what gets written there.
          btParamList.Add _
              ("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
              spParam.ParameterName)
        End If

      Next spParam

      ' Create query.
      strQuery = "UPDATE [xCountries] SET " & String.Join(", ", btParamList.ToArray) & _
          " WHERE [CountryID] = @CountryID"

      ' Connect to database.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create update command.
        Using scCommand As New SqlCommand(strQuery, scConnection)

          ' Set command timeout.
          scCommand.CommandTimeout = 30

          ' Add parameter for CountryID.
          scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
              lngCountryID

          ' Update record.
          scCommand.Parameters.AddRange(aspParams)
          ' @CountryID is added before the caller's parameters, but SqlClient binds parameters by
          ' name, so their order does not matter. If no row has this CountryID, nothing is updated
          ' and no error is raised.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Shared Connection - Individual Parameters)"

  ''' <summary>
  ''' Updates a record in the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal lngCountryID As Long, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    )

    ' The caller owns the open scConnection, and it is not closed here. The command carries no
    ' Transaction, so it fails if a transaction is pending on the connection. A CountryID with no
    ' row updates nothing, silently.
    Try

      ' Create query.
      Const strQuery As String = _
          "UPDATE [xCountries] SET " & _
          "[CountryName] = @CountryName, " & _
          "[CountryCode] = @CountryCode " & _
          "WHERE [CountryID] = @CountryID"

      ' Create update command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            lngCountryID

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            strCountryName

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            strCountryCode

        ' Update record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Shared Connection - DataRow)"

  ''' <summary>
  ''' Updates a record in the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="drRow">Record to be updated.</param>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsDrxCountries _
    )

    ' The caller owns the open scConnection. The row's CountryID selects the record, and a missing
    ' record updates nothing without error.
    Try

      ' Create query.
      Const strQuery As String = _
          "UPDATE [xCountries] SET " & _
          "[CountryName] = @CountryName, " & _
          "[CountryCode] = @CountryCode " & _
          "WHERE [CountryID] = @CountryID"

      ' Create update command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            drRow(FieldNameCountryID)

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryName)

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            drRow(FieldNameCountryCode)

        ' Update record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Shared Connection - Partial)"

  ''' <summary>
  ''' Updates one or more fields for a record in the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="aspParams">SqlParameter array for query.</param>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal lngCountryID As Long, _
      ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    )

    ' Built at run time because the SET list depends on which parameters are passed.
    Dim strQuery As String ' Query string.
    ' Holds one "[Column] = @Column" fragment per passed parameter, joined with ", " into the SET
    ' list.
    Dim btParamList As New List(Of String) ' Parameter List.

    ' The caller owns scConnection, and it must already be open; this method never opens or closes
    ' it. If a transaction is pending on that connection, SqlClient rejects a command that has no
    ' Transaction set. With no parameters passed the SET list is empty and the server rejects the
    ' statement.
    Try

      ' Add each parameter to parameter list.
      For Each spParam As SqlParameter In aspParams

        ' Check for leading "@" in name.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' Thrown before any command runs on the shared connection, then wrapped by the general
          ' handler below with the "clsDbxCountries.Update:" prefix.
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. " & _
              "Parameter: " & spParam.ParameterName)
        Else
          ' Each parameter name doubles as the column name. "@CountryName" becomes "[CountryName]
          ' = @CountryName", so the text after the "@" must be an existing xCountries column.
          btParamList.Add _
              ("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
              spParam.ParameterName)
        End If

      Next spParam

      ' Create query.
      strQuery = "UPDATE [xCountries] SET " & String.Join(", ", btParamList.ToArray) & _
          " WHERE [CountryID] = @CountryID"

      ' Create update command.
      Using scCommand As New SqlCommand(strQuery, scConnection)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            lngCountryID

        ' Update record.
        scCommand.Parameters.AddRange(aspParams)
        ' SqlClient binds by name, so adding @CountryID first has no effect on matching. A
        ' CountryID with no row updates nothing and raises no error.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


#Region "Update (Shared Connection & Transaction - Individual Parameters)"

  ''' <summary>
  ''' Updates a record in the xCountries table.
  ''' </summary>
  ''' <param name="scConnection">Open SqlConnection to be used for the SqlCommand.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for the SqlCommand.</param>
  ''' <param name="lngCountryID">CountryID</param>
  ''' <param name="strCountryName">CountryName</param>
  ''' <param name="strCountryCode">CountryCode</param>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngCountryID As Long, _
      ByVal strCountryName As String, _
      ByVal strCountryCode As String _
    )

    ' The update runs inside stTransaction and is kept only if the caller commits. A CountryID
    ' with no row updates nothing and raises no error.
    Try

      ' Create query.
      Const strQuery As String = _
          "UPDATE [xCountries] SET " & _
          "[CountryName] = @CountryName, " & _
          "[CountryCode] = @CountryCode " & _
          "WHERE [CountryID] = @CountryID"

      ' Create update command.
      Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

        ' Set command timeout.
        scCommand.CommandTimeout = 30

        ' Add parameter for CountryID.
        scCommand.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = _
            lngCountryID

        ' Add parameter for CountryName.
        scCommand.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = _
            strCountryName

        ' Add parameter for CountryCode.
        scCommand.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = _
            strCountryCode

        ' Update record.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Thread aborting is normal; don't do anything.
      Throw

    Catch ex As Exception

      ' Throw error.
      Throw New ApplicationException _
          ("clsDbxCountries.Update: " & _
          "Error updating record in table ""xCountries"": " & _
          ex.Message, ex)

    End Try

  End Sub


#End Region


End Class
