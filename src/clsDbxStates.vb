' Wraps the xStates table in shared SQL Server commands that insert, update and read
' StateID/StateName rows. Each operation comes in three connection modes: one that opens and
' closes its own connection from g_strConnectionString, one that runs on a caller-supplied open
' connection, and one that also enlists the caller's transaction so several calls can share one
' unit of work. Inserts either let the server assign StateID and read it back with SELECT
' @@Identity on the same connection, or write an explicit StateID; row-based variants read from
' and write back to a clsDrxStates row through the FieldName constants. Updates rewrite StateName
' by key or build their SET list from caller-named parameters, and GetDataRow returns the first
' row read or Nothing.
Imports System.Data.SqlClient

#Region " States "

Partial Friend NotInheritable Class clsDbxStates

    ''' <summary>
    ''' Column-name keys used to index clsDrxStates rows in the row-based overloads; each paired
    ''' type constant matches the SqlDbType its parameter is declared with below (BigInt for
    ''' StateID, VarChar for StateName).
    ''' </summary>
    Public Const FieldNameStateID As String = "StateID"
    Public Const FieldTypeStateID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameStateName As String = "StateName"
    Public Const FieldTypeStateName As SqlDbType = SqlDbType.VarChar

#Region " Insert Methods "

    ''' <summary>
    ''' Inserts a row with only StateName so the server generates StateID, then returns that
    ''' generated value as a Long. It opens and closes its own connection, so the insert commits by
    ''' itself and can't join a caller's transaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal strStateName As String _
    ) As Long

        Dim lngNewRowID As Long

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateName]) " & _
                "VALUES (@StateName)"

            ' Both commands must run on this one connection: @@Identity reports the last identity
            ' value generated in the session, so a query on another connection would not see this
            ' insert.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A Nothing strStateName leaves @StateName without a value, so SQL Server
                    ' rejects the statement for an unsupplied parameter and the error comes back
                    ' wrapped below.
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as an Object holding a Decimal; the
                    ' implicit conversion stores it as Long, e.g. a returned 42D becomes 42L.
                    lngNewRowID = scCommand.ExecuteScalar
                End Using

                ' Dispose at End Using would also close the connection, including when an
                ' exception leaves the block.
                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they aren't wrapped; every other exception
            ' becomes an ApplicationException naming the method and table, with the original kept
            ' as InnerException. The same pattern ends every method in this class.
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

        Return lngNewRowID

    End Function

    ''' <summary>
    ''' Stores a caller-chosen StateID instead of a generated one, on a connection this method opens
    ''' and closes, and returns nothing.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngStateID As Long, ByVal strStateName As String _
    )

        Try

            ' IDENTITY_INSERT is switched on just around the INSERT so an explicit value is
            ' accepted in the identity column, then off again in the same batch, because a session
            ' may have it on for only one table at a time.
            Const strSQL As String = _
                "SET IDENTITY_INSERT [xStates] ON; INSERT INTO [xStates] ([StateID], [StateName]) " & _
                "VALUES (@StateID, @StateName); SET IDENTITY_INSERT [xStates] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the StateName taken from drRow and writes the generated identity back into the row's
    ''' StateID column, so afterwards the caller's row carries its database key; the row is the only
    ''' output.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateName]) " & _
                "VALUES (@StateName)"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A DBNull StateName in the row is sent to the server as SQL NULL.
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' Read on the same connection as the insert, so @@Identity reflects this row;
                    ' the value is stored straight into the row's StateID column.
                    drRow(FieldNameStateID) = scCommand.ExecuteScalar
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.InsertAutoKeys: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert: both StateID and StateName come from
    ''' drRow, and IDENTITY_INSERT is toggled around the insert in the same batch.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "SET IDENTITY_INSERT [xStates] ON; INSERT INTO [xStates] ([StateID], [StateName]) " & _
                "VALUES (@StateID, @StateName); SET IDENTITY_INSERT [xStates] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Overrides for custom connection "

    ''' <summary>
    ''' Same generated-key insert, but on a connection the caller supplies: it must already be open,
    ''' and it is neither closed nor disposed here, so the caller owns its lifetime. If that
    ''' connection has a pending local transaction these commands fail because they carry no
    ''' Transaction; the transaction overloads cover that case.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strStateName As String _
    ) As Long

        Dim lngNewRowID As Long

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateName]) " & _
                "VALUES (@StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                lngNewRowID = scCommand.ExecuteScalar
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

        Return lngNewRowID

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. Unlike the self-connecting version this
    ''' statement doesn't switch IDENTITY_INSERT, so if StateID is an identity column the caller
    ''' must have turned IDENTITY_INSERT on for xStates in this session first, and off afterwards.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngStateID As Long, ByVal strStateName As String _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateID], [StateName]) " & _
                "VALUES (@StateID, @StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Caller's-connection version of InsertAutoKeys; the generated StateID is written back into
    ''' drRow as soon as it is read.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateName]) " & _
                "VALUES (@StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                drRow(FieldNameStateID) = scCommand.ExecuteScalar
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.InsertAutoKeys: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Caller's-connection version of InsertManualKeys, with the same IDENTITY_INSERT precondition
    ''' as the explicit-key Insert on a caller's connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateID], [StateName]) " & _
                "VALUES (@StateID, @StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Overrides for custom connection and custom transaction "

    ''' <summary>
    ''' Transaction-enlisted variant: both commands carry stTransaction, which must belong to
    ''' scConnection and which ADO.NET requires whenever the connection has a pending local
    ''' transaction. The row becomes permanent only when the caller commits; after a rollback the
    ''' returned ID refers to no row.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strStateName As String _
    ) As Long

        Dim lngNewRowID As Long

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateName]) " & _
                "VALUES (@StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

            ' @@Identity is read inside the same transaction, before any commit, so the new value
            ' is available even though the row isn't committed yet.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                lngNewRowID = scCommand.ExecuteScalar
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

        Return lngNewRowID

    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction; as with the connection-only overload,
    ''' IDENTITY_INSERT must already be on for xStates in this session if StateID is an identity
    ''' column.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngStateID As Long, ByVal strStateName As String _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateID], [StateName]) " & _
                "VALUES (@StateID, @StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Transaction-enlisted InsertAutoKeys; drRow receives the new StateID immediately, before the
    ''' caller commits, so after a rollback the row holds a key with no matching database row.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateName]) " & _
                "VALUES (@StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                drRow(FieldNameStateID) = scCommand.ExecuteScalar
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.InsertAutoKeys: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Transaction-enlisted InsertManualKeys; the IDENTITY_INSERT precondition of the other
    ''' caller-connection explicit-key inserts applies here too.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "INSERT INTO [xStates] ([StateID], [StateName]) " & _
                "VALUES (@StateID, @StateName)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Insert: Error inserting record to table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Update Methods "

    ''' <summary>
    ''' Overwrites StateName for the row whose StateID matches. The rows-affected count is ignored,
    ''' so a StateID with no matching row completes without error and changes nothing.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngStateID As Long, ByVal strStateName As String _
    )

        Try

            Const strSQL As String = _
                "UPDATE [xStates] SET [StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based form of the update: the key comes from drRow's StateID column and the new value
    ''' from its StateName column; a DBNull StateName writes SQL NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "UPDATE [xStates] SET [StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Update Methods (dynamic SET clause) "

    Friend Shared Sub Update(ByVal lngStateID As Long, ByVal ParamArray aspParams() As SqlParameter _
    )

        Dim strSQL As String
        Dim strSET As New List(Of String)

        Try

            ' Each parameter must already carry its leading '@', because one name serves both as
            ' the SQL placeholder and, stripped, as the bracketed column name; a name without it
            ' stops the method before any SQL is built.
            For Each splParam As SqlParameter In aspParams
                If splParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so the column part of the pair never starts
                ' with one.
                strSET.Add("[" & splParam.ParameterName.TrimStart("@"c) & "] = " & splParam.ParameterName)
            Next

            ' With an empty ParamArray the SET list is blank, so the server rejects the statement
            ' as a syntax error, which surfaces wrapped below.
            strSQL = _
                "UPDATE [xStates] SET " & String.Join(", ", strSET.ToArray) & " " & _
                "WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                    ' The caller's parameter objects join this command's collection; SqlClient
                    ' lets a parameter belong to only one collection, so the same instances can't
                    ' be handed to another command later.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Update Overrides for custom connection "

    ''' <summary>
    ''' Caller's-connection update of StateName by key; the connection must be open and stays open,
    ''' and a missing StateID again changes nothing without error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngStateID As Long, ByVal strStateName As String _
    )

        Try

            Const strSQL As String = _
                "UPDATE [xStates] SET [StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection, taking key and value from drRow's columns.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "UPDATE [xStates] SET [StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Update Overrides for custom connection (dynamic SET clause) "

    ''' <summary>
    ''' Dynamic SET update on the caller's connection; the SET list and the '@' check work exactly
    ''' as in the self-connecting dynamic overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngStateID As Long, ByVal ParamArray aspParams() As SqlParameter _
    )

        Dim strSQL As String
        Dim strSET As New List(Of String)

        Try

            For Each splParam As SqlParameter In aspParams
                If splParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                strSET.Add("[" & splParam.ParameterName.TrimStart("@"c) & "] = " & splParam.ParameterName)
            Next

            strSQL = _
                "UPDATE [xStates] SET " & String.Join(", ", strSET.ToArray) & " " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Update Overrides for custom connection and custom transaction "

    ''' <summary>
    ''' Transaction-enlisted update by key; the change stays part of the caller's transaction and is
    ''' undone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngStateID As Long, ByVal strStateName As String _
    )

        Try

            Const strSQL As String = _
                "UPDATE [xStates] SET [StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction, with key and value read from drRow.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxStates _
    )

        Try

            Const strSQL As String = _
                "UPDATE [xStates] SET [StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = drRow(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Update Overrides for custom connection and custom transaction (dynamic SET clause) "

    ''' <summary>
    ''' Dynamic SET update inside the caller's transaction; the caller's parameters join a command
    ''' bound to stTransaction, so their values persist only if the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngStateID As Long, ByVal ParamArray aspParams() As SqlParameter _
    )

        Dim strSQL As String
        Dim strSET As New List(Of String)

        Try

            For Each splParam As SqlParameter In aspParams
                If splParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                strSET.Add("[" & splParam.ParameterName.TrimStart("@"c) & "] = " & splParam.ParameterName)
            Next

            strSQL = _
                "UPDATE [xStates] SET " & String.Join(", ", strSET.ToArray) & " " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@StateID", SqlDbType.BigInt).Value = lngStateID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.Update: Error updating record in table ""xStates"": " & y.Message, y)
        End Try

    End Sub

#End Region
#Region " Select "

    ''' <summary>
    ''' Reads every row of xStates into a clsDtxStates table and returns the first one, or Nothing
    ''' when the table is empty. The query has no WHERE or ORDER BY, so the row returned is
    ''' whichever the server sends first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxStates

        Dim drData As clsDrxStates = Nothing

        Try

            Const strSQL As String = _
                "SELECT [StateID], [StateName] " & _
                "FROM [xStates]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using saAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtxStates
                            saAdapter.Fill(dtTable)
                            ' Fill leaves the already-open connection open; disposing the table at
                            ' End Using doesn't detach the row, which keeps its reference to the
                            ' filled table for the caller.
                            If dtTable.Rows.Count > 0 Then drData = dtTable.Rows(0)
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch z As System.Threading.ThreadAbortException
            Throw
        Catch y As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & y.Message, y)
        End Try

        ' Nothing means the table was empty; a query failure throws instead of returning Nothing.
        Return drData

    End Function

#End Region

End Class

#End Region
