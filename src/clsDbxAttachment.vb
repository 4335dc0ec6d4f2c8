' Writes rows of the xAttachment table through ADO.NET, either inserting them with a
' server-generated or a caller-supplied AttachmentID, or updating them by AttachmentID. Most
' operations come in three connection styles. The first opens its own connection from
' g_strConnectionString and closes it. The second runs on an open connection the caller owns, and
' the third also enlists in the caller's SqlTransaction. Value-based overloads take column values
' as arguments, while row-based ones read and write a clsDrxAttachment through the column-name
' constants below. Every method rethrows ThreadAbortException unchanged and wraps any other error
' in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxAttachment

    ''' <summary>
    ''' Column name and SqlDbType pairs: the row-based methods index clsDrxAttachment by these names
    ''' and type their parameters with these types, while the value-based overloads spell the same
    ''' types out directly, so a column type change has to be made in both places.
    ''' </summary>
    Public Const FieldNameAttachmentID As String = "AttachmentID"
    ''' <summary>
    ''' BigInt matches the Long used for the key by the value-based overloads and by the value that
    ''' Insert returns.
    ''' </summary>
    Public Const FieldTypeAttachmentID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameForeignID As String = "ForeignID"
    ''' <summary>
    ''' SmallInt matches the Short argument, so ForeignID values are limited to -32768 through 32767
    ''' before they ever reach the server.
    ''' </summary>
    Public Const FieldTypeForeignID As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNameAttachmentFileName As String = "AttachmentFileName"
    ''' <summary>
    ''' VarChar is declared without a size, so each parameter's size is inferred from the string
    ''' actually assigned to it.
    ''' </summary>
    Public Const FieldTypeAttachmentFileName As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameAttachmentTypeID As String = "AttachmentTypeID"
    Public Const FieldTypeAttachmentTypeID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Opens a private connection, inserts ForeignID, AttachmentFileName and AttachmentTypeID, and
    ''' returns the key the server generated; AttachmentID is left out of the column list so the
    ''' server supplies it.
    ''' </summary>
    Friend Shared Function Insert(shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long) As Long
        Try
            ' create and execute insert command
            Const strSQL As String = "INSERT INTO [xAttachment] ([ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@ForeignID, @AttachmentFileName, @AttachmentTypeID)"
            ' The connection must stay open across both commands, because @@Identity reports the
            ' last identity value created in this session, and a fresh connection would not see
            ' this insert.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds and applies to each command on its own, so the
                    ' insert and the identity read can together take up to about 60 seconds.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                    scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                    scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                    scCommand.ExecuteNonQuery()
                End Using
                ' This runs only after ExecuteNonQuery has returned, so the identity being read
                ' has already been produced by the insert above.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' @@Identity comes back as a numeric value and is converted to Long here. If
                    ' no identity exists in the session the result is NULL, CLng fails on DBNull,
                    ' and that failure reaches the caller through the wrapper below.
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using
                ' Close is reached only on success; when an exception is thrown, End Using still
                ' disposes the connection and so closes it.
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Rethrowing keeps a thread abort as its own exception type, instead of letting the
            ' general handler below turn it into an ordinary ApplicationException.
            Throw
        Catch exError As Exception
            ' The message gets the method name and table as a prefix, and the original exception
            ' (often a SqlException) stays available as InnerException for callers that need its
            ' details.
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen AttachmentID on a private connection; nothing is returned
    ''' because the key is already known.
    ''' </summary>
    Friend Shared Sub Insert(lngAttachmentID As Long, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long)
        Try
            ' create and execute insert command
            Const strSQL As String = "SET IDENTITY_INSERT [xAttachment] ON; INSERT INTO [xAttachment] ([AttachmentID], [ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@AttachmentID, @ForeignID, @AttachmentFileName, @AttachmentTypeID); SET IDENTITY_INSERT [xAttachment] OFF"
            ' The SQL runs as one batch on this connection: IDENTITY_INSERT is switched on so the
            ' explicit AttachmentID can be written, and then switched off again in the same
            ' session.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is sent as BigInt, next to the same three data columns that the
                    ' auto-key insert writes.
                    scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                    scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                    scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                    scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                    ' The affected-row count is discarded; a failed insert shows up only as an
                    ' exception.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert. The three data columns are read from drRow by the name constants,
    ''' and after the insert the generated key is written back into the row's AttachmentID column,
    ''' so the caller sees the new key on the same object it passed in.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "INSERT INTO [xAttachment] ([ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@ForeignID, @AttachmentFileName, @AttachmentTypeID)"

            ' create and execute insert command
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                ' create and execute insert command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values are passed exactly as the row holds them, so a DBNull in the row is
                    ' sent as SQL NULL rather than being converted to a default.
                    scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                    scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                    scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                    scCommand.ExecuteNonQuery()
                End Using
                ' create and execute command to get AutoNumber Value
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' The identity read uses the same connection as the insert, so it sees this
                    ' insert's key. The scalar is stored without CLng, so the row receives the
                    ' Decimal that @@Identity returns, and any conversion is left to the row's
                    ' AttachmentID column.
                    scCommand.CommandTimeout = 30
                    ' assign value to primary key
                    drRow(clsDbxAttachment.FieldNameAttachmentID) = scCommand.ExecuteScalar
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.InsertAutoKeys: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based manual-key insert on a private connection: AttachmentID is read from drRow
    ''' together with the data columns, and the row itself is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "SET IDENTITY_INSERT [xAttachment] ON; INSERT INTO [xAttachment] ([AttachmentID], [ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@AttachmentID, @ForeignID, @AttachmentFileName, @AttachmentTypeID); SET IDENTITY_INSERT [xAttachment] OFF"

            ' create and execute insert command
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' IDENTITY_INSERT is switched on and off inside the single batch, so it is enabled
                ' only in the session that writes the explicit key.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is whatever the row's AttachmentID holds at call time, so the row
                    ' must already carry the intended key before this method is called.
                    scCommand.Parameters.Add("@AttachmentID", FieldTypeAttachmentID).Value = drRow(clsDbxAttachment.FieldNameAttachmentID)
                    scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                    scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                    scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the first Insert, but it runs on a connection the caller opened and owns. The
    ''' connection is neither opened nor closed here, so it must already be open and it stays open
    ''' afterwards.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long) As Long
        Try
            ' create and execute insert command
            Const strSQL As String = "INSERT INTO [xAttachment] ([ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@ForeignID, @AttachmentFileName, @AttachmentTypeID)"
            ' No transaction is attached to this command, so the overload is for a connection
            ' without a pending SqlTransaction; the overload that takes a transaction covers that
            ' case.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                scCommand.ExecuteNonQuery()
            End Using
            ' Reading @@Identity on the caller's connection depends on no other identity-producing
            ' statement running on it between the insert and this read.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' The result is converted with CLng as in the private-connection version, so a
                ' NULL identity produces a wrapped cast error.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Manual-key insert on the caller's connection. Unlike the private-connection version, this
    ''' SQL does not switch IDENTITY_INSERT, so writing an explicit value into an identity column
    ''' succeeds only if the caller has already enabled it for xAttachment on this connection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, lngAttachmentID As Long, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long)
        Try
            ' create and execute insert command
            Const strSQL As String = "INSERT INTO [xAttachment] ([AttachmentID], [ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@AttachmentID, @ForeignID, @AttachmentFileName, @AttachmentTypeID)"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                ' Only the command is disposed here; the caller's connection remains open for
                ' further work.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The generated key is written back
    ''' into drRow just as in the private-connection version, and the connection is left open.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "INSERT INTO [xAttachment] ([ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@ForeignID, @AttachmentFileName, @AttachmentTypeID)"

            ' create and execute insert command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Parameter types come from the field constants, so they follow any change made to
                ' those constants.
                scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                scCommand.ExecuteNonQuery()
            End Using
            ' create and execute command to get AutoNumber Value
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' The uncast @@Identity value goes into the row's AttachmentID column.
                scCommand.CommandTimeout = 30
                ' assign value to primary key
                drRow(clsDbxAttachment.FieldNameAttachmentID) = scCommand.ExecuteScalar
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.InsertAutoKeys: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based manual-key insert on the caller's connection. The IDENTITY_INSERT rule from the
    ''' value-based overload above applies here too, and drRow is only read.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "INSERT INTO [xAttachment] ([AttachmentID], [ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@AttachmentID, @ForeignID, @AttachmentFileName, @AttachmentTypeID)"

            ' create and execute insert command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The row's current AttachmentID is sent as the explicit key.
                scCommand.Parameters.Add("@AttachmentID", FieldTypeAttachmentID).Value = drRow(clsDbxAttachment.FieldNameAttachmentID)
                scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional auto-key insert. Both commands are bound to stTransaction, which has to belong
    ''' to scConnection. The row and the returned key become permanent only when the caller commits,
    ''' and a rollback removes the row again.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long) As Long
        Try
            ' create and execute insert command
            Const strSQL As String = "INSERT INTO [xAttachment] ([ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@ForeignID, @AttachmentFileName, @AttachmentTypeID)"
            ' SqlClient requires a command's Transaction to be set when its connection has a
            ' pending local transaction, which is why the transaction is passed as the third
            ' constructor argument.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                scCommand.ExecuteNonQuery()
            End Using
            ' The identity read also runs inside the transaction on the same session, so it sees
            ' the uncommitted insert's key.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key is returned at once, before the caller has decided whether to commit.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Transactional manual-key insert. As on the other caller-connection overloads, no
    ''' IDENTITY_INSERT switch is made here, and the row exists permanently only after the caller
    ''' commits.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngAttachmentID As Long, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long)
        Try
            ' create and execute insert command
            Const strSQL As String = "INSERT INTO [xAttachment] ([AttachmentID], [ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@AttachmentID, @ForeignID, @AttachmentFileName, @AttachmentTypeID)"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                ' A failure here leaves stTransaction open; deciding between rollback and commit
                ' stays with the caller.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based transactional auto-key insert. The generated key is written into drRow
    ''' immediately, so if the caller later rolls back, the row still holds a key that no longer
    ''' exists in the table unless the caller resets it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "INSERT INTO [xAttachment] ([ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@ForeignID, @AttachmentFileName, @AttachmentTypeID)"

            ' create and execute insert command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The data columns are read from drRow by the shared name constants, just as in
                ' the non-transactional versions.
                scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                scCommand.ExecuteNonQuery()
            End Using
            ' create and execute command to get AutoNumber Value
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity read is bound to the same transaction so that it runs in the
                ' insert's session.
                scCommand.CommandTimeout = 30
                ' assign value to primary key
                drRow(clsDbxAttachment.FieldNameAttachmentID) = scCommand.ExecuteScalar
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.InsertAutoKeys: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based transactional manual-key insert: the key and data columns come from drRow, the row
    ''' is not changed, and the insert is durable only after a commit.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "INSERT INTO [xAttachment] ([AttachmentID], [ForeignID], [AttachmentFileName], " & _
                 "[AttachmentTypeID]) VALUES (@AttachmentID, @ForeignID, @AttachmentFileName, @AttachmentTypeID)"

            ' create and execute insert command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AttachmentID must already be set in the row before this call.
                scCommand.Parameters.Add("@AttachmentID", FieldTypeAttachmentID).Value = drRow(clsDbxAttachment.FieldNameAttachmentID)
                scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Insert: Error inserting record to table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites all three data columns of the row selected by lngAttachmentID, on a private
    ''' connection; AttachmentID itself is never changed. If no row matches, zero rows are affected,
    ''' and because the count is discarded no error is raised.
    ''' </summary>
    Friend Shared Sub Update(lngAttachmentID As Long, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long)
        Try
            ' build command
            Const strSQL As String = "UPDATE [xAttachment] SET " & _
              "[ForeignID] = @ForeignID, [AttachmentFileName] = @AttachmentFileName, " & _
              "[AttachmentTypeID] = @AttachmentTypeID WHERE " & _
              "[AttachmentID] = @AttachmentID"

            ' open connection and execute update
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' One connection per call, so this update never joins a caller's transaction.
                scConnection.Open()
                ' create and execute update command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is used only in the WHERE clause.
                    scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                    scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                    scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                    scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                    ' An unmatched key is not distinguishable from a successful update at this
                    ' point.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full update: drRow's AttachmentID chooses the target row, and its other three
    ''' columns replace the stored values.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDrxAttachment)
        Try
            ' build command
            Const strSQL As String = "UPDATE [xAttachment] SET " & _
              "[ForeignID] = @ForeignID, [AttachmentFileName] = @AttachmentFileName, " & _
              "[AttachmentTypeID] = @AttachmentTypeID WHERE " & _
              "[AttachmentID] = @AttachmentID"

            ' open connection and execute update
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                ' create and execute update command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameter types come from the field constants, so they stay aligned with the
                    ' row-based inserts.
                    scCommand.Parameters.Add("@AttachmentID", FieldTypeAttachmentID).Value = drRow(clsDbxAttachment.FieldNameAttachmentID)
                    scCommand.Parameters.Add("@ForeignID", FieldTypeForeignID).Value = drRow(clsDbxAttachment.FieldNameForeignID)
                    scCommand.Parameters.Add("@AttachmentFileName", FieldTypeAttachmentFileName).Value = drRow(clsDbxAttachment.FieldNameAttachmentFileName)
                    scCommand.Parameters.Add("@AttachmentTypeID", FieldTypeAttachmentTypeID).Value = drRow(clsDbxAttachment.FieldNameAttachmentTypeID)
                    ' As in the value-based Update, a missing key affects zero rows without
                    ' raising an error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Update(lngAttachmentID As Long, ParamArray aspParams() As SqlClient.SqlParameter)
        ' The SQL text is built at run time, so unlike the other methods it cannot be a constant.
        Dim strSQL As String
        ' This list collects one "[column] = @column" entry per parameter, in the order the
        ' parameters were passed.
        Dim clsColumns As New List(Of String)
        Try
            ' build command
            For Each spParam As SqlParameter In aspParams
                ' The check runs inside the Try block, so a name like ForeignID without the @ is
                ' wrapped by the handler below. The message then starts with the Update prefix,
                ' followed by this text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart strips every leading @ character, and the remainder becomes the
                ' bracketed column name; the parameter name itself is reused as the placeholder on
                ' the right-hand side.
                clsColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the SET list is empty, so the server rejects the statement, and
            ' the error arrives wrapped like any other failure.
            strSQL = "UPDATE [xAttachment] SET " & String.Join(", ", clsColumns.ToArray) & " WHERE [AttachmentID] = @AttachmentID"

            ' open connection and execute update
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                ' create and execute update command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' add where parameters
                    scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                    ' The caller's SqlParameter objects are added as they are, keeping their own
                    ' SqlDbType, size and value, so typing each one correctly is the caller's job.
                    scCommand.Parameters.AddRange(aspParams)
                    ' execute update command
                    scCommand.ExecuteNonQuery()
                End Using
                ' The connection is closed on success; on failure End Using still disposes it.
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' A thread abort is passed on unchanged, the same as in every other method here.
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Full update on the caller's open connection, with no transaction attached to the command.
    ''' The connection stays open afterwards, and as in the other updates a missing key affects zero
    ''' rows without an error.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, lngAttachmentID As Long, shtForeignID As Short, strAttachmentFileName As String, lngAttachmentTypeID As Long)
        Try
            ' build command
            Const strSQL As String = "UPDATE [xAttachment] SET " & _
              "[ForeignID] = @ForeignID, [AttachmentFileName] = @AttachmentFileName, " & _
              "[AttachmentTypeID] = @AttachmentTypeID WHERE " & _
              "[AttachmentID] = @AttachmentID"

            ' create and execute update command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The key parameter feeds only the WHERE clause, so AttachmentID is never
                ' rewritten.
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                ' The affected-row count is discarded here, as in the other update overloads.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & exError.Message, exError)
        End Try
    End Sub

End Class
