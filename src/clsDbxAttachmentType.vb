' Writes rows to the xAttachmentType table, whose AttachmentTypeID is an identity column, through
' SqlClient commands built from fixed SQL and typed parameters. Every Insert or Update operation
' comes in overloads: one opens and closes its own connection from g_strConnectionString, one runs
' on a connection the caller supplies, and one also enlists in the caller's transaction. Auto-key
' inserts let the server assign the ID and read it back with SELECT @@Identity on the same
' connection. Manual-key inserts send the ID explicitly. Every failure other than a thread abort
' is rethrown as an ApplicationException that names the method and wraps the original error.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbxAttachmentType

  ''' <summary>
  ''' Column names in xAttachmentType. They double as the keys used to read and write the row
  ''' object's fields, so renaming one changes both the SQL mapping and the row lookups.
  ''' </summary>
  Public Const FieldNameAttachmentTypeID As String = "AttachmentTypeID"
  ''' <summary>
  ''' The SqlDbType pairs match the parameter types the commands below declare: BigInt for the ID
  ''' and VarChar for the description.
  ''' </summary>
  Public Const FieldTypeAttachmentTypeID As SqlDbType = SqlDbType.BigInt
  Public Const FieldNameAttachmentTypeDescription As String = "AttachmentTypeDescription"
  Public Const FieldTypeAttachmentTypeDescription As SqlDbType = SqlDbType.VarChar

#Region " Insert Functions "
  ''' <summary>
  ''' Inserts a description and returns the server-assigned ID. The returned value comes from a
  ''' second command, and it is valid only because both commands run on the one connection opened
  ''' here.
  ''' </summary>
  Friend Shared Function Insert(strAttachmentTypeDescription As String) As Long
    Try
      ' The ID column is left out so the identity column generates it.
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeDescription)"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          ' Thirty seconds per command. A timeout surfaces as an exception and is wrapped by the
          ' catch below.
          sqCmd.CommandTimeout = 30
          ' The VarChar size is not set, so it is taken from the value. A Nothing description
          ' leaves the parameter without a value, and the server rejects the statement.
          sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
          sqCmd.ExecuteNonQuery()
        End Using
        ' @@Identity is the last identity value created in this session in any scope, so it must
        ' be read before any other insert on this connection. It can also pick up an identity
        ' created by a trigger on the table.
        Using sqCmd As New SqlCommand("SELECT @@Identity", scConnection)
          sqCmd.CommandTimeout = 30
          ' If the session has produced no identity, ExecuteScalar yields DBNull and CLng throws.
          ' That error is reported through the wrapper below.
          Insert = CLng(sqCmd.ExecuteScalar())
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not turned into an ordinary application
      ' error.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException. Its message is appended, for example
      ' "clsDbxAttachmentType.Insert: Error inserting record to table "xAttachmentType": Timeout
      ' expired...".
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Inserts a row with a caller-chosen ID, for example to copy keys from another database. No
  ''' value is returned because the ID is already known.
  ''' </summary>
  Friend Shared Sub Insert(lngAttachmentTypeID As Long, strAttachmentTypeDescription As String)
    Try
      ' IDENTITY_INSERT must be ON before the INSERT, or SQL Server refuses an explicit identity
      ' value. It is switched OFF in the same batch because only one table per session may have it
      ' ON at a time.
      Dim strCmd As String = "SET IDENTITY_INSERT [xAttachmentType] ON; INSERT INTO [xAttachmentType] ([AttachmentTypeID], [AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeID, @AttachmentTypeDescription); SET IDENTITY_INSERT [xAttachmentType] OFF"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          sqCmd.CommandTimeout = 30
          ' A duplicate ID makes the server raise a key violation, which is wrapped below.
          sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
          sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
          sqCmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same as the auto-key Insert, but the description comes from the row and the new ID is written
  ''' back into the row's ID field, so the caller's object afterwards matches the database.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeDescription)"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          sqCmd.CommandTimeout = 30
          ' The row's field value is passed as-is, so a DBNull field is sent as SQL NULL.
          sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
          sqCmd.ExecuteNonQuery()
        End Using
        Using sqCmd As New SqlCommand("SELECT @@Identity", scConnection)
          sqCmd.CommandTimeout = 30
          ' The raw scalar is stored without conversion, typically a Decimal from @@Identity, or
          ' DBNull if no identity was produced. The row's own field handling decides how that is
          ' accepted.
          drRow(FieldNameAttachmentTypeID) = sqCmd.ExecuteScalar()
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.InsertAutoKeys: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based counterpart of the explicit-ID Insert. It reads both columns from the row and leaves
  ''' the row unchanged.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "SET IDENTITY_INSERT [xAttachmentType] ON; INSERT INTO [xAttachmentType] ([AttachmentTypeID], [AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeID, @AttachmentTypeDescription); SET IDENTITY_INSERT [xAttachmentType] OFF"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          sqCmd.CommandTimeout = 30
          ' The value is handed to a BigInt parameter as-is, so the row's ID must already hold a
          ' convertible number.
          sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)
          sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
          sqCmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Auto-key insert on a caller's connection. The connection must already be open, and it is
  ''' neither opened nor closed here, so it stays with the caller.
  ''' </summary>
  Friend Shared Function Insert(scConnection As SqlConnection, strAttachmentTypeDescription As String) As Long
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
        sqCmd.ExecuteNonQuery()
      End Using
      ' This overload has no transaction parameter, so both commands fail if the caller has begun
      ' a local transaction on this connection. SqlClient requires such commands to be enlisted.
      Using sqCmd As New SqlCommand("SELECT @@Identity", scConnection)
        sqCmd.CommandTimeout = 30
        ' As with the self-connecting overload, this throws if @@Identity returns DBNull.
        Insert = CLng(sqCmd.ExecuteScalar())
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Explicit-ID insert on a caller's open connection. This statement does not switch
  ''' IDENTITY_INSERT, so it succeeds only if the caller has already set IDENTITY_INSERT ON for
  ''' xAttachmentType in this session.
  ''' </summary>
  Friend Shared Sub Insert(scConnection As SqlConnection, lngAttachmentTypeID As Long, strAttachmentTypeDescription As String)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeID], [AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeID, @AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based auto-key insert on a caller's open connection. The generated ID is written back into
  ''' the row just as in the self-connecting version.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
        sqCmd.ExecuteNonQuery()
      End Using
      Using sqCmd As New SqlCommand("SELECT @@Identity", scConnection)
        sqCmd.CommandTimeout = 30
        drRow(FieldNameAttachmentTypeID) = sqCmd.ExecuteScalar()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.InsertAutoKeys: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based explicit-ID insert on a caller's connection. It has the same precondition as the
  ''' other caller-connection overloads: IDENTITY_INSERT must already be ON for this table.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeID], [AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeID, @AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Auto-key insert inside the caller's transaction. Commit or rollback stays with the caller, so
  ''' a rollback removes the row even though the ID was already returned.
  ''' </summary>
  Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strAttachmentTypeDescription As String) As Long
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeDescription)"
      ' The connection passed must be the transaction's own connection; SqlClient rejects a
      ' mismatch.
      Using sqCmd As New SqlCommand(strCmd, scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
        sqCmd.ExecuteNonQuery()
      End Using
      ' The identity lookup is enlisted in the same transaction and session, so it sees the row
      ' inserted just above.
      Using sqCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        Insert = CLng(sqCmd.ExecuteScalar())
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Explicit-ID insert inside the caller's transaction. IDENTITY_INSERT is not set here, so the
  ''' caller must have turned it ON within this session first.
  ''' </summary>
  Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngAttachmentTypeID As Long, strAttachmentTypeDescription As String)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeID], [AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeID, @AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based auto-key insert in the caller's transaction. The ID written into the row is only
  ''' durable if the caller commits.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
        sqCmd.ExecuteNonQuery()
      End Using
      Using sqCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        drRow(FieldNameAttachmentTypeID) = sqCmd.ExecuteScalar()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.InsertAutoKeys: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based explicit-ID insert in the caller's transaction, with the same IDENTITY_INSERT
  ''' precondition as the other caller-connection overloads.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "INSERT INTO [xAttachmentType] ([AttachmentTypeID], [AttachmentTypeDescription]) " & _
                              "VALUES (@AttachmentTypeID, @AttachmentTypeDescription)"
      Using sqCmd As New SqlCommand(strCmd, scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Insert: Error inserting record to table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region " Update Functions "

  ''' <summary>
  ''' Replaces the description of the row with the given ID. If no row matches, zero rows are
  ''' affected and no error is raised, because the affected-row count is not checked.
  ''' </summary>
  Friend Shared Sub Update(lngAttachmentTypeID As Long, strAttachmentTypeDescription As String)
    Try
      Dim strCmd As String = "UPDATE [xAttachmentType] SET [AttachmentTypeDescription] = @AttachmentTypeDescription " & _
                            "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          sqCmd.CommandTimeout = 30
          sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
          sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
          sqCmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same update, but both the key and the new description are read from the row object.
  ''' </summary>
  Friend Shared Sub Update(drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "UPDATE [xAttachmentType] SET [AttachmentTypeDescription] = @AttachmentTypeDescription " & _
                            "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          sqCmd.CommandTimeout = 30
          sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)
          sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
          sqCmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates any set of columns for one ID. Each parameter's name, minus its '@', is taken as the
  ''' column name. The parameters are added to this command's collection, so they cannot be reused
  ''' on another command at the same time.
  ''' </summary>
  Friend Shared Sub Update(lngAttachmentTypeID As Long, ParamArray aspParams() As SqlParameter)
    Dim strCmd As String
    Dim alsClauses As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        ' This check runs before any connection is opened. The exception it throws is caught by
        ' the general catch below and wrapped again, so its text appears after the "Update: Error
        ' updating record" prefix.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Example: a parameter named "@AttachmentTypeDescription" produces the clause
        ' "[AttachmentTypeDescription] = @AttachmentTypeDescription".
        alsClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters the SET list is empty, and the server rejects the statement as a syntax
      ' error, which is wrapped below.
      strCmd = "UPDATE [xAttachmentType] SET " & String.Join(", ", alsClauses.ToArray()) & " " & _
               "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using sqCmd As New SqlCommand(strCmd, scConnection)
          sqCmd.CommandTimeout = 30
          ' The key parameter is added alongside the caller's parameters and is always named
          ' @AttachmentTypeID, matching the WHERE clause.
          sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
          ' Values and types come from the caller's SqlParameter objects exactly as built,
          ' including any size or null value.
          sqCmd.Parameters.AddRange(aspParams)
          sqCmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Description update on a caller's open connection, which is left open. Call this only when no
  ''' transaction is pending on that connection.
  ''' </summary>
  Friend Shared Sub Update(scConnection As SqlConnection, lngAttachmentTypeID As Long, strAttachmentTypeDescription As String)
    Try
      Dim strCmd As String = "UPDATE [xAttachmentType] SET [AttachmentTypeDescription] = @AttachmentTypeDescription " & _
                            "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based description update on a caller's open connection. The row's ID field selects the
  ''' record to change.
  ''' </summary>
  Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDbxAttachmentType.clsDrxAttachmentType)
    Try
      Dim strCmd As String = "UPDATE [xAttachmentType] SET [AttachmentTypeDescription] = @AttachmentTypeDescription " & _
                            "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Caller-connection version of the column-list update. It builds the same SET clause and applies
  ''' the same '@' check before running the command on the supplied open connection.
  ''' </summary>
  Friend Shared Sub Update(scConnection As SqlConnection, lngAttachmentTypeID As Long, ParamArray aspParams() As SqlParameter)
    Dim strCmd As String
    Dim alsClauses As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        alsClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      strCmd = "UPDATE [xAttachmentType] SET " & String.Join(", ", alsClauses.ToArray()) & " " & _
               "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using sqCmd As New SqlCommand(strCmd, scConnection)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
        sqCmd.Parameters.AddRange(aspParams)
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Description update enlisted in the caller's transaction. The change becomes permanent only
  ''' when the caller commits.
  ''' </summary>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngAttachmentTypeID As Long, strAttachmentTypeDescription As String)
    Try
      Dim strCmd As String = "UPDATE [xAttachmentType] SET [AttachmentTypeDescription] = @AttachmentTypeDescription " & _
                            "WHERE [AttachmentTypeID] = @AttachmentTypeID"
      Using sqCmd As New SqlCommand(strCmd, scConnection, stTransaction)
        sqCmd.CommandTimeout = 30
        sqCmd.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
        sqCmd.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = strAttachmentTypeDescription
        sqCmd.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
