' Writes rows to the SQL Server table qStage with parameterized INSERT and UPDATE statements,
' using one of three strategies. The first opens and closes its own connection from
' g_strConnectionString. The second runs on a connection the caller supplies. The third runs on a
' caller's connection and transaction. Auto-key inserts let the server generate StageID and then
' read it back with SELECT @@Identity on the same connection, while manual-key inserts send
' StageID explicitly. Every method wraps failures in an ApplicationException that keeps the
' original as InnerException, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqStage

    ''' <summary>
    ''' The FieldName constants are the column names used as indexer keys on clsDrqStage rows, so a
    ''' renamed column must change here and in the row type together.
    ''' </summary>
    Public Const FieldNameStageID As String = "StageID"
    ''' <summary>
    ''' Each FieldType constant gives the SqlDbType of its column, matching the parameter types
    ''' hard-coded in the commands below (BigInt key, VarChar description, Bit flag).
    ''' </summary>
    Public Const FieldTypeStageID As SqlDbType = SqlDbType.[BigInt]
    Public Const FieldNameStageDescription As String = "StageDescription"
    Public Const FieldTypeStageDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameStageIsActive As String = "StageIsActive"
    Public Const FieldTypeStageIsActive As SqlDbType = SqlDbType.[Bit]

#Region "Methods for Normal Connection Strategy"

    ''' <summary>
    ''' Inserts one row with a server-generated StageID and returns that new key, doing both
    ''' statements on one private connection that is opened here and disposed before returning.
    ''' </summary>
    Friend Shared Function Insert(strStageDescription As String, blnStageIsActive As Boolean) As Long

        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageDescription, @StageIsActive)"

            ' Define Insert SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' The connection must be open before either command executes, and both commands
                ' share it so the identity lookup sees this session's insert.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Timeout is in seconds and applies to this command only; the identity query
                    ' below sets its own.
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                    ' VarChar is given no size, so it is inferred from the value. A Nothing
                    ' description leaves the parameter without a value, so the server rejects the
                    ' statement and the error surfaces through the wrapper below. True is sent as
                    ' bit 1.
                    scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Retrieve new Identity key for this new record.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' @@Identity is scoped to the session, which is why this query must reuse the
                    ' connection that ran the insert. The server returns it as a decimal, which
                    ' CType narrows to Long. If the session produced no identity the scalar is
                    ' DBNull, so the cast fails and is reported as an insert error.
                    scCommand.CommandTimeout = 30

                    ' Execute statement.
                    Insert = CType(scCommand.ExecuteScalar(), Long)
                End Using
                ' The enclosing Using still disposes, and so closes, the connection when an
                ' exception skips this line.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort is not turned into an ApplicationException by the
            ' general handler below.
            Throw
        Catch ex As Exception
            ' The message prefixes the method and table to the driver's message, and the original
            ' exception is kept as InnerException for callers that need the SQL error details.
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen StageID on a private connection. Nothing is returned
    ''' because the key is already known.
    ''' </summary>
    Friend Shared Sub Insert(lngStageID As Long, strStageDescription As String, blnStageIsActive As Boolean)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "SET IDENTITY_INSERT [qStage] ON; INSERT INTO [qStage] ([StageID], [StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageID, @StageDescription, @StageIsActive); SET IDENTITY_INSERT [qStage] OFF"

            ' Define Insert SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                ' The batch turns IDENTITY_INSERT on, inserts, and turns it off again in one
                ' command, so the explicit key is accepted and the setting does not outlive this
                ' statement. A StageID that already exists makes the insert fail, and that failure
                ' is wrapped below.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                    scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                    scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the key-returning Insert, but reads description and active flag from the row
    ''' and stores the generated key back into the row's StageID field instead of returning it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow As clsDrqStage)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageDescription, @StageIsActive)"

            ' Define Insert SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                    ' Row values go in as the indexer returns them, so a DBNull in the row is sent
                    ' as SQL NULL rather than being rejected on the client.
                    scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Retrieve new Identity key for this new record.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' The raw scalar (a decimal from @@Identity, or DBNull) is assigned to the row
                    ' without conversion, so any typing is left to the row's indexer.
                    scCommand.CommandTimeout = 30

                    ' Execute statement.
                    drRow(FieldNameStageID) = scCommand.ExecuteScalar()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.InsertAutoKeys: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row using the StageID it already carries, under the same IDENTITY_INSERT batch
    ''' as the explicit-key Insert above. The row is read but not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsDrqStage)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "SET IDENTITY_INSERT [qStage] ON; INSERT INTO [qStage] ([StageID], [StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageID, @StageDescription, @StageIsActive); SET IDENTITY_INSERT [qStage] OFF"

            ' Define Insert SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                    scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                    scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Methods for Specific Connection Strategy"

    ''' <summary>
    ''' Caller-owned connection variant. The connection must already be open, and it is neither
    ''' opened nor closed here, so it can be reused across several calls.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, strStageDescription As String, blnStageIsActive As Boolean) As Long

        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using

            ' Retrieve new Identity key for this new record.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' Reusing the caller's connection keeps @@Identity in the same session as the
                ' insert above. Any other identity-producing statement run on that session in
                ' between would change what is read.
                scCommand.CommandTimeout = 30

                ' Execute statement.
                Insert = CType(scCommand.ExecuteScalar(), Long)
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert on a caller's open connection. Unlike the self-connecting overload, no
    ''' SET IDENTITY_INSERT is issued, so if StageID is an identity column the caller must already
    ''' have that setting on for qStage in this session.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, lngStageID As Long, strStageDescription As String, blnStageIsActive As Boolean)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageID], [StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageID, @StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the generated key back into drRow like the self-connecting InsertAutoKeys, but runs
    ''' on the caller's open connection and leaves it open.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDrqStage)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using

            ' Retrieve new Identity key for this new record.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                ' Execute statement.
                drRow(FieldNameStageID) = scCommand.ExecuteScalar()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.InsertAutoKeys: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit-key insert from a row on a caller's connection. As with the matching Insert
    ''' overload, any IDENTITY_INSERT setting must already be in force on that session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrqStage)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageID], [StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageID, @StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Methods for Specific Transaction Strategy"

    ''' <summary>
    ''' Transaction variant. Commit and rollback belong to the caller, so the new row and its
    ''' returned key become permanent only if the caller commits stTransaction.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strStageDescription As String, blnStageIsActive As Boolean) As Long

        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' SqlClient refuses to run a command on a connection with a pending local
                ' transaction unless the command carries that transaction, so both commands here
                ' are given stTransaction.
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using

            ' Retrieve new Identity key for this new record.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Execute statement.
                Insert = CType(scCommand.ExecuteScalar(), Long)
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. It issues no IDENTITY_INSERT, so that
    ''' setting must already be on for the session if StageID is an identity column.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngStageID As Long, strStageDescription As String, blnStageIsActive As Boolean)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageID], [StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageID, @StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the generated key in drRow before the caller commits. After a rollback the row keeps
    ''' a key that no longer exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqStage)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using

            ' Retrieve new Identity key for this new record.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity lookup is enlisted in the same transaction so it runs in the
                ' session that performed the insert.
                scCommand.CommandTimeout = 30

                ' Execute statement.
                drRow(FieldNameStageID) = scCommand.ExecuteScalar()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.InsertAutoKeys: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit-key row insert inside the caller's transaction, with the same IDENTITY_INSERT
    ''' precondition as the other connection-supplied manual-key methods.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqStage)
        Try
            ' Define Insert SQL statement.
            Const strSQL As String = "INSERT INTO [qStage] ([StageID], [StageDescription], [StageIsActive]) " & _
                                        "VALUES (@StageID, @StageDescription, @StageIsActive)"

            ' Define Insert SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Insert: Error inserting record to table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update Methods for Normal Connection Strategy"

    ''' <summary>
    ''' Overwrites both data columns of the row whose StageID matches, using a private connection.
    ''' The key itself is never changed.
    ''' </summary>
    Friend Shared Sub Update(lngStageID As Long, strStageDescription As String, blnStageIsActive As Boolean)
        Try
            ' Define Update SQL statement.
            Const strSQL As String = "UPDATE [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive " & _
                                        "WHERE [StageID] = @StageID"

            ' Define Update SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                    scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                    ' A StageID with no matching row updates zero rows without any error. The
                    ' affected-row count from ExecuteNonQuery is discarded, so callers cannot tell
                    ' this apart from success.
                    scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same fixed-column update, with key and values read from drRow. Every column is rewritten
    ''' even if only one changed in the row.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDrqStage)
        Try
            ' Define Update SQL statement.
            Const strSQL As String = "UPDATE [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive " & _
                                        "WHERE [StageID] = @StageID"

            ' Define Update SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                    scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                    scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters, with the SET list built from the
    ''' parameter names at run time.
    ''' </summary>
    Friend Shared Sub Update(lngStageID As Long, ParamArray aspParams As SqlParameter())
        Dim strSQL As String
        Dim lstSetClauses As New List(Of String)

        ' Validation runs inside the Try, so a bad parameter name is rethrown wrapped as
        ' "clsDbqStage.Update: Error updating record in table "qStage": Parameter name missing
        ' leading '@'. Parameter: ...".
        Try
            ' Build the SET clauses from the parameter names.
            For Each spParam As SqlParameter In aspParams
                ' A leading '@' is required because the name serves both as the SQL placeholder
                ' and, with '@' removed, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @StageIsActive yields "[StageIsActive] = @StageIsActive". With
                ' parameters @StageDescription and @StageIsActive the statement becomes "UPDATE
                ' [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] =
                ' @StageIsActive WHERE [StageID] = @StageID". With no parameters the SET list is
                ' empty and the server rejects the statement.
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Define Update SQL statement.
            strSQL = "UPDATE [qStage] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [StageID] = @StageID"

            ' Define Update SQL Connection and Command objects.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add SQL parameters and values.
                    scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                    ' The caller's SqlParameter objects are added to this command's collection as
                    ' they are, so their types, sizes and values are used unchanged. @StageID is
                    ' added first because the WHERE clause always needs it.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute statement.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update Methods for Specific Connection Strategy"

    ''' <summary>
    ''' Fixed-column update on a caller's open connection, which stays open afterwards. Zero
    ''' matching rows is not an error here either.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, lngStageID As Long, strStageDescription As String, blnStageIsActive As Boolean)
        Try
            ' Define Update SQL statement.
            Const strSQL As String = "UPDATE [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive " & _
                                        "WHERE [StageID] = @StageID"

            ' Define Update SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on a caller's connection, reading StageID and both data columns from drRow.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrqStage)
        Try
            ' Define Update SQL statement.
            Const strSQL As String = "UPDATE [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive " & _
                                        "WHERE [StageID] = @StageID"

            ' Define Update SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dynamic-column update on a caller's open connection. The SET list is built from the
    ''' parameter names exactly as in the self-connecting overload, including the '@' check and the
    ''' failure when no parameters are given.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, lngStageID As Long, ParamArray aspParams As SqlParameter())
        Dim strSQL As String
        Dim lstSetClauses As New List(Of String)

        Try
            ' Build the SET clauses from the parameter names.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Define Update SQL statement.
            strSQL = "UPDATE [qStage] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [StageID] = @StageID"

            ' Define Update SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                ' The parameters are attached to this command's collection, which the command
                ' disposal at the end of the Using block does not empty.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update Methods for Specific Transaction Strategy"

    ''' <summary>
    ''' Fixed-column update enlisted in the caller's transaction, so the change becomes permanent
    ''' only when the caller commits. The command must carry stTransaction for SqlClient to run it
    ''' on a connection with a pending transaction.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngStageID As Long, strStageDescription As String, blnStageIsActive As Boolean)
        Try
            ' Define Update SQL statement.
            Const strSQL As String = "UPDATE [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive " & _
                                        "WHERE [StageID] = @StageID"

            ' Define Update SQL Command object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add SQL parameters and values.
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                scCommand.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = strStageDescription
                scCommand.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = blnStageIsActive

                ' Execute statement.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
