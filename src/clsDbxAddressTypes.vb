' Inserts and updates rows of the xAddressTypes table on SQL Server, using parameterized commands
' whose values come either from plain arguments or from a clsDrxAddressTypes row indexed by the
' FieldName constants. The inserts come in three families: one opens its own connection from
' g_strConnectionString, one runs on an open connection the caller owns, and one also enlists a
' caller transaction. Each family has auto-key inserts, which let the server assign AddressTypeID
' and read it back with SELECT @@Identity on the same connection, and manual-key inserts, which
' send the ID explicitly. The updates use their own connection or the caller's, and none of them
' take a transaction. Every insert and update rethrows ThreadAbortException unchanged and wraps
' any other failure in an ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAddressTypes
    ' Table "xAddressTypes"
    ' Primary Key(s): AddressTypeID
    Public Const FieldNameAddressTypeID As String = "AddressTypeID"
    ''' <summary>
    ''' Each FieldName constant is the column key used to read or write clsDrxAddressTypes rows
    ''' below, and the paired FieldType constant matches the SqlDbType that the methods give that
    ''' column's parameter.
    ''' </summary>
    Public Const FieldTypeAddressTypeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameAddressTypeName As String = "AddressTypeName"
    Public Const FieldTypeAddressTypeName As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameAddressTypeShow As String = "AddressTypeShow"
    Public Const FieldTypeAddressTypeShow As SqlDbType = SqlDbType.Bit

    ' Constructors -------------------------------------------------------------

    Public Sub New()
        ' Default constructor.
    End Sub

    ' Insert Procedures --------------------------------------------------------

    Friend Shared Function Insert(ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean) As Long
        ' Opens its own connection, inserts one row and lets the server assign AddressTypeID, then
        ' returns that ID. The SELECT runs on the same connection because @@Identity is scoped to
        ' the session, so a different connection would not see this insert.
        Try
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeName, @AddressTypeShow)"
            ' A fresh connection per call means the insert commits on its own under autocommit,
            ' with no transaction spanning other calls.
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)
                    ' The limit is 30 seconds. A command that exceeds it raises a SqlException,
                    ' which the general handler below wraps.
                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                    Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
                    Command.ExecuteNonQuery()
                End Using

                ' Get the new Auto Key value
                Using SqlCommand As New SqlCommand("SELECT @@Identity", Connection)
                    SqlCommand.CommandTimeout = 30
                    ' @@Identity comes back as numeric(38,0), which arrives as a Decimal, and CLng
                    ' turns, for example, 42D into 42L. If the session produced no identity value
                    ' the result is DBNull, CLng throws, and the caller receives the wrapped
                    ' ApplicationException.
                    Insert = CLng(SqlCommand.ExecuteScalar())
                End Using
                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            ' Catching ThreadAbortException first keeps it out of the general handler, so it is
            ' not disguised as an ApplicationException.
            Throw
        Catch oEx As Exception
            ' The original exception is kept as InnerException and its message is appended, so
            ' callers can catch one exception type and still see the SqlException detail.
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row whose AddressTypeID is chosen by the caller. It returns nothing because the
    ''' key is already known.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngAddressTypeID As Long, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean)
        Try
            ' The session must have IDENTITY_INSERT ON to supply a value to the identity column,
            ' and only one table per session may have it on. Sending ON, INSERT and OFF in one
            ' batch switches it back off as soon as the insert succeeds.
            Dim strSQL As String = "SET IDENTITY_INSERT [xAddressTypes] ON; INSERT INTO [xAddressTypes] ([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow); SET IDENTITY_INSERT [xAddressTypes] OFF"
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)
                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
                    Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                    Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
                    Command.ExecuteNonQuery()
                End Using
                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the name and the show flag from the row by column name, inserts them, and then writes
    ''' the server-assigned ID back into the row's AddressTypeID field, so the caller's row object
    ''' carries the new key afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeName], [AddressTypeShow]) " &
               "VALUES (@AddressTypeName, @AddressTypeShow)"

            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)

                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                    Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
                    Command.ExecuteNonQuery()
                End Using

                ' Get the new Auto Key value
                Using SqlCommand As New SqlCommand("SELECT @@Identity", Connection)
                    SqlCommand.CommandTimeout = 30
                    ' Stores the raw scalar (the Decimal from @@Identity) into the row, without
                    ' the CLng conversion that the Long-returning Insert applies.
                    drRow(FieldNameAddressTypeID) = SqlCommand.ExecuteScalar()
                End Using

                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.InsertAutoKeys: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the row's own AddressTypeID as an explicit key, switching IDENTITY_INSERT on and off
    ''' around the insert in the same way as the value-based overload.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            Dim strSQL As String = "SET IDENTITY_INSERT [xAddressTypes] ON; INSERT INTO [xAddressTypes] ([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " &
               "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow); SET IDENTITY_INSERT [xAddressTypes] OFF"
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)

                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
                    Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                    Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
                    Command.ExecuteNonQuery()
                End Using
                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean) As Long
        Try
            ' Keep this SQL string as one continuous line. SqlDeploy gets confused by line continue underscores inside strings.
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeName], [AddressTypeShow]) VALUES (@AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
                Command.ExecuteNonQuery()
            End Using

            ' Get the new Auto Key value
            Using SqlCommand As New SqlCommand("SELECT @@Identity", scConnection)
                SqlCommand.CommandTimeout = 30
                ' Same conversion as the self-connecting overload: the Decimal becomes a Long, and
                ' a NULL identity throws and is wrapped.
                Insert = CLng(SqlCommand.ExecuteScalar())
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' This batch does not switch IDENTITY_INSERT, so the explicit ID is accepted only if the
    ''' caller has already turned IDENTITY_INSERT ON for xAddressTypes on this connection. Otherwise
    ''' the server rejects the insert and the error comes back wrapped.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngAddressTypeID As Long, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean)
        Try
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection)
                Command.CommandTimeout = 30

                Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow

                Command.ExecuteNonQuery()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The new ID is written into the
    ''' row's AddressTypeID field, and the connection is left open for the caller.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            ' Keep this SQL string as one continuous line. SqlDeploy gets confused by line continue underscores inside strings.
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeName], [AddressTypeShow]) VALUES (@AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)

                Command.ExecuteNonQuery()
            End Using

            ' Get the new Auto Key value
            Using SqlCommand As New SqlCommand("SELECT @@Identity", scConnection)
                SqlCommand.CommandTimeout = 30
                ' Like the self-connecting row overload, the row receives the unconverted
                ' @@Identity value.
                drRow(FieldNameAddressTypeID) = SqlCommand.ExecuteScalar()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.InsertAutoKeys: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the key from the row's AddressTypeID. As with the value overload on a caller
    ''' connection, IDENTITY_INSERT is not switched here and must already be ON in the caller's
    ''' session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
                Command.ExecuteNonQuery()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Both commands receive stTransaction. ADO.NET refuses to execute a command on a connection
    ''' with a pending local transaction unless the command carries that transaction. The insert
    ''' therefore commits or rolls back together with the caller's other work.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean) As Long
        Try
            ' Keep this SQL string as one continuous line. SqlDeploy gets confused by line continue underscores inside strings.
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeName], [AddressTypeShow]) VALUES (@AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection, stTransaction)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
                Command.ExecuteNonQuery()
            End Using

            ' Get the new Auto Key value
            Using SqlCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                SqlCommand.CommandTimeout = 30
                ' Running inside the transaction on the same session, @@Identity reports the row
                ' that was just inserted, even before the caller commits.
                Insert = CLng(SqlCommand.ExecuteScalar())
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert enlisted in the caller's transaction. IDENTITY_INSERT must already be ON
    ''' for xAddressTypes on this connection, because this batch does not set it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressTypeID As Long, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean)
        Try
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection, stTransaction)
                Command.CommandTimeout = 30

                Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow

                Command.ExecuteNonQuery()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert inside the caller's transaction. The generated ID is written back
    ''' to the row before the transaction is committed or rolled back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            ' Keep this SQL string as one continuous line. SqlDeploy gets confused by line continue underscores inside strings.
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeName], [AddressTypeShow]) VALUES (@AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection, stTransaction)
                Command.CommandTimeout = 30

                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)

                Command.ExecuteNonQuery()
            End Using

            ' Get the new Auto Key value
            Using SqlCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                SqlCommand.CommandTimeout = 30
                ' If the caller later rolls back, the row still holds this ID even though no such
                ' database row remains.
                drRow(FieldNameAddressTypeID) = SqlCommand.ExecuteScalar()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.InsertAutoKeys: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert inside the caller's transaction, under the same
    ''' IDENTITY_INSERT precondition as the value-based transactional overload.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            Dim strSQL As String = "INSERT INTO [xAddressTypes] ([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow)"
            Using Command As New SqlCommand(strSQL, scConnection, stTransaction)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
                Command.ExecuteNonQuery()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ' Update Procedures --------------------------------------------------------

    Friend Shared Sub Update(ByVal lngAddressTypeID As Long, _
            ByVal strAddressTypeName As String, _
            ByVal blnAddressTypeShow As Boolean)
        ' Overwrites the name and the show flag of the row whose AddressTypeID matches, on a
        ' connection this method opens and closes. When no row matches, ExecuteNonQuery affects
        ' zero rows and raises no error, and because the count is discarded the caller cannot tell
        ' that nothing happened.
        Try

            Dim strSQL As String = "UPDATE [xAddressTypes] SET [AddressTypeName] = @AddressTypeName, [AddressTypeShow] = @AddressTypeShow " & _
                "WHERE [AddressTypeID] = @AddressTypeID"
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)
                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
                    Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                    Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
                    Command.ExecuteNonQuery()
                End Using
                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Update: Error updating record in table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Same full update, with the key and both values taken from the row. The row's AddressTypeID
    ''' selects the target, so it must hold an existing key for any change to occur.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try

            Dim strSQL As String = "UPDATE [xAddressTypes] SET [AddressTypeName] = @AddressTypeName, [AddressTypeShow] = @AddressTypeShow " & _
                "WHERE [AddressTypeID] = @AddressTypeID"
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)
                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
                    Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                    Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
                    Command.ExecuteNonQuery()
                End Using
                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Update: Error updating record in table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal lngAddressTypeID As Long, ByVal ParamArray aspParams As SqlParameter())
        Dim strSQL As String
        Dim oList As New List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                ' The '@' prefix is required because the name appears verbatim as the SQL
                ' placeholder. This throw sits inside the Try, so the caller receives it nested
                ' inside the wrapping ApplicationException from the handler below.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' TrimStart strips every leading '@', so "@@X" maps to column [X] but keeps "@@X"
                ' as the placeholder.
                oList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With no parameters the SET list is empty, the server rejects the statement, and the
            ' caller gets the wrapped error. With two parameters String.Join places ", " between
            ' the assignments.
            strSQL = "UPDATE [xAddressTypes] SET " & String.Join(", ", oList.ToArray()) & " WHERE [AddressTypeID] = @AddressTypeID"
            Using Connection As New SqlConnection(g_strConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(strSQL, Connection)
                    Command.CommandTimeout = 30
                    Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
                    ' The caller's SqlParameter objects themselves join this command's collection,
                    ' and ADO.NET rejects a parameter that already belongs to another collection,
                    ' so pass new parameter objects on each call.
                    Command.Parameters.AddRange(aspParams)
                    Command.ExecuteNonQuery()
                End Using
                Connection.Close()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Update: Error updating record in table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Full update on the caller's open connection, which the method leaves open. No transaction is
    ''' attached, so if the caller has a pending transaction on this connection the execute throws
    ''' and comes back wrapped.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngAddressTypeID As Long, _
            ByVal strAddressTypeName As String, _
            ByVal blnAddressTypeShow As Boolean)
        Try
            Dim strSQL As String = "UPDATE [xAddressTypes] SET [AddressTypeName] = @AddressTypeName, [AddressTypeShow] = @AddressTypeShow " &
                "WHERE [AddressTypeID] = @AddressTypeID"
            Using Command As New SqlCommand(strSQL, scConnection)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
                Command.ExecuteNonQuery()
            End Using

        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Update: Error updating record in table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full update on the caller's open connection. The target is the row's
    ''' AddressTypeID, and the same no-transaction rule as the value overload applies.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbxAddressTypes.clsDrxAddressTypes)
        Try
            Dim strSQL As String = "UPDATE [xAddressTypes] SET [AddressTypeName] = @AddressTypeName, [AddressTypeShow] = @AddressTypeShow " &
                "WHERE [AddressTypeID] = @AddressTypeID"
            Using Command As New SqlCommand(strSQL, scConnection)
                Command.CommandTimeout = 30
                Command.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
                Command.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
                Command.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
                Command.ExecuteNonQuery()
            End Using
        Catch oThreadAbortEx As Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.Update: Error updating record in table ""xAddressTypes"": " & oEx.Message, oEx)
        End Try
    End Sub

End Class
