' Writes rows to the qUserContact SQL Server table with parameterized ADO.NET commands. Inserts
' either let the database assign UserContactID or supply it explicitly, and updates find their row
' by UserContactID. Each operation has overloads of up to three kinds: one opens and closes its
' own connection from g_strConnectionString, one runs on a caller's open connection, and one also
' joins a caller's transaction. Row-based overloads read values from a clsDrqUserContact, and
' write them back to it, through the field-name constants. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Forms
Imports System.Threading
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbqUserContact

#Region "  Public Constants  "

    ''' <summary>
    ''' Column names and SQL types for qUserContact. The row-based overloads pass the names as keys
    ''' to clsDrqUserContact.Item. Each type matches the SqlDbType.BigInt given to the matching
    ''' command parameter, so all three columns travel as 64-bit integers (VB Long).
    ''' </summary>
    Public Const FieldNameUserContactID As String = "UserContactID"
    Public Const FieldTypeUserContactID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameContactID As String = "ContactID"
    Public Const FieldTypeContactID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameUserID As String = "UserID"
    Public Const FieldTypeUserID As SqlDbType = SqlDbType.BigInt

#End Region

#Region "  Insert Methods  "
    ''' <summary>
    ''' Inserts a row, lets the database assign UserContactID and returns the new key. It opens its
    ''' own connection and disposes it before returning, so the insert commits by itself with no
    ''' surrounding transaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal lngContactID As Long, lngUserID As Long) As Long
        Try
            ' Only ContactID and UserID are listed, so the identity column fills UserContactID.
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([ContactID], [UserID]) VALUES (@ContactID, @UserID)"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdInsert As New SqlCommand(sSql, scConn)

                    ' The timeout is in seconds and applies to each command separately, not to the
                    ' method as a whole.
                    cmdInsert.CommandTimeout = 30
                    cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                    cmdInsert.ExecuteNonQuery()
                End Using

                ' @@Identity reports the last identity value produced on this session. It
                ' therefore runs on the same open connection directly after the insert; on a fresh
                ' connection it would return NULL.
                Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConn)

                    cmdAutoKey.CommandTimeout = 30

                    ' SQL Server returns @@Identity as a numeric value, which CType converts to
                    ' Long. If the session has produced no identity, the result is DBNull and the
                    ' conversion throws, which surfaces as the ApplicationException below.
                    Insert = CType(cmdAutoKey.ExecuteScalar, Long)
                End Using
                ' Close is called explicitly; disposing the connection at End Using would also
                ' close it.
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            ' A thread abort passes through unwrapped. Every other failure, including one from
            ' opening the connection, becomes an ApplicationException whose message names the
            ' method and table.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a UserContactID chosen by the caller, on its own connection, and returns
    ''' nothing.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngUserContactID As Long, ByVal lngContactID As Long, lngUserID As Long)
        Try
            ' The three statements run as one batch on one connection. IDENTITY_INSERT must be ON
            ' for qUserContact to accept an explicit value in its identity column. Turning it OFF
            ' again in the same batch restores the session for any later statement.
            Const sSql As String = "SET IDENTITY_INSERT [qUserContact] ON; INSERT INTO [qUserContact] " _
                & "([UserContactID], [ContactID], [UserID]) VALUES (@UserContactID, @ContactID, @UserID); SET IDENTITY_INSERT [qUserContact] OFF"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdInsert As New SqlCommand(sSql, scConn)

                    cmdInsert.CommandTimeout = 30
                    cmdInsert.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                    cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                    cmdInsert.ExecuteNonQuery()
                End Using
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based form of the auto-key insert. It reads ContactID and UserID from drRow and writes
    ''' the generated key back into drRow's UserContactID, so the caller's row holds its new key
    ''' after the call.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([ContactID], [UserID]) VALUES (@ContactID, @UserID)"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdInsert As New SqlCommand(sSql, scConn)

                    cmdInsert.CommandTimeout = 30
                    cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                    cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                    cmdInsert.ExecuteNonQuery()
                End Using

                Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConn)

                    cmdAutoKey.CommandTimeout = 30

                    ' The scalar is stored exactly as returned, with no conversion to Long, unlike
                    ' the Insert function.
                    drRow.Item(FieldNameUserContactID) = cmdAutoKey.ExecuteScalar
                End Using
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.InsertAutoKeys: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based form of the explicit-key insert. drRow must already hold UserContactID, because
    ''' that value is sent as the key.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "SET IDENTITY_INSERT [qUserContact] ON; INSERT INTO [qUserContact] " _
                & "([UserContactID], [ContactID], [UserID]) VALUES (@UserContactID, @ContactID, @UserID); SET IDENTITY_INSERT [qUserContact] OFF"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdInsert As New SqlCommand(sSql, scConn)

                    cmdInsert.CommandTimeout = 30
                    cmdInsert.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserContactID)
                    cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                    cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                    cmdInsert.ExecuteNonQuery()
                End Using
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert on the caller's connection, which must already be open. The method neither
    ''' opens nor closes it, so the caller owns its lifetime. If a local transaction is pending on
    ''' that connection, ADO.NET refuses commands that have no Transaction set, so the transaction
    ''' overload is needed then.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal lngContactID As Long, lngUserID As Long) As Long
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([ContactID], [UserID]) VALUES (@ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmdInsert.ExecuteNonQuery()
            End Using

            ' Using the caller's connection keeps the identity lookup in the same session as the
            ' insert it follows.
            Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection)

                cmdAutoKey.CommandTimeout = 30

                Insert = CType(cmdAutoKey.ExecuteScalar, Long)
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's open connection. This SQL does not switch
    ''' IDENTITY_INSERT, unlike the self-connecting form. To store an explicit value in the identity
    ''' column, the caller must already have set IDENTITY_INSERT ON for qUserContact on this
    ''' connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngUserContactID As Long, ByVal lngContactID As Long, lngUserID As Long)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([UserContactID], [ContactID], [UserID]) VALUES (@UserContactID, @ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. As in the self-connecting form,
    ''' drRow receives the generated UserContactID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([ContactID], [UserID]) VALUES (@ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmdInsert.ExecuteNonQuery()
            End Using

            Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection)

                cmdAutoKey.CommandTimeout = 30

                drRow.Item(FieldNameUserContactID) = cmdAutoKey.ExecuteScalar
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.InsertAutoKeys: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's open connection. The same IDENTITY_INSERT
    ''' precondition applies as for the value-based overload on a caller's connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([UserContactID], [ContactID], [UserID]) VALUES (@UserContactID, @ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserContactID)
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert inside the caller's transaction. Both the insert and the identity query
    ''' carry stTransaction, so the row becomes permanent only when the caller commits. After a
    ''' rollback, the returned key no longer matches any row.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngContactID As Long, lngUserID As Long) As Long
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([ContactID], [UserID]) VALUES (@ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection, stTransaction)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmdInsert.ExecuteNonQuery()
            End Using

            ' The identity query needs the same transaction as the insert, because ADO.NET refuses
            ' a command without it on a connection with a pending transaction.
            Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdAutoKey.CommandTimeout = 30

                Insert = CType(cmdAutoKey.ExecuteScalar, Long)
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. As with the other overloads that use a
    ''' caller's connection, IDENTITY_INSERT must already be ON on this connection for the identity
    ''' column to accept the given value.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long, ByVal lngContactID As Long, lngUserID As Long)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([UserContactID], [ContactID], [UserID]) VALUES (@UserContactID, @ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection, stTransaction)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert inside the caller's transaction. drRow receives the new key at
    ''' once, before the caller commits or rolls back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([ContactID], [UserID]) VALUES (@ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection, stTransaction)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmdInsert.ExecuteNonQuery()
            End Using

            Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdAutoKey.CommandTimeout = 30

                drRow.Item(FieldNameUserContactID) = cmdAutoKey.ExecuteScalar
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.InsertAutoKeys: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert inside the caller's transaction, with drRow supplying all
    ''' three columns.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "INSERT INTO [qUserContact] " _
                & "([UserContactID], [ContactID], [UserID]) VALUES (@UserContactID, @ContactID, @UserID)"

            Using cmdInsert As New SqlCommand(sSql, scConnection, stTransaction)

                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserContactID)
                cmdInsert.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                cmdInsert.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmdInsert.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Insert: Error inserting record to table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "  Update Methods  "
    ''' <summary>
    ''' Overwrites ContactID and UserID of the row whose UserContactID matches, using its own
    ''' connection. The key itself never changes. The affected-row count from ExecuteNonQuery is
    ''' discarded, so an ID that matches no row changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngUserContactID As Long, ByVal lngContactID As Long, lngUserID As Long)
        Try
            Const sSql As String = "UPDATE [qUserContact] SET " _
                & "[ContactID] = @ContactID, [UserID] = @UserID" _
                & " WHERE [UserContactID] = @UserContactID"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdUpdate As New SqlCommand(sSql, scConn)

                    cmdUpdate.CommandTimeout = 30
                    cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                    cmdUpdate.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    cmdUpdate.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                    cmdUpdate.ExecuteNonQuery()
                End Using
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update that takes the key and both new values from drRow. An ID that matches no
    ''' row again changes nothing silently.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "UPDATE [qUserContact] SET " _
                & "[ContactID] = @ContactID, [UserID] = @UserID" _
                & " WHERE [UserContactID] = @UserContactID"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdUpdate As New SqlCommand(sSql, scConn)

                    cmdUpdate.CommandTimeout = 30
                    cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserContactID)
                    cmdUpdate.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                    cmdUpdate.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal lngUserContactID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim sSql As String
            Dim alstrFields As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                ' Each name must start with @ because it serves both as the SQL placeholder and,
                ' once trimmed, as the column name. The check runs before any connection is
                ' opened, and the Catch below wraps its ApplicationException again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For @ContactID this adds "[ContactID] = @ContactID". TrimStart removes every
                ' leading @, so "@@X" would become the column [X] with placeholder @@X.
                alstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters the joined list reads [ContactID] = @ContactID, [UserID] =
            ' @UserID. With an empty parameter array the SET list is empty, the server rejects the
            ' statement, and the caller receives an ApplicationException.
            sSql = "UPDATE [qUserContact] SET " _
                & String.Join(", ", alstrFields.ToArray) _
                & " WHERE [UserContactID] = @UserContactID"

            Using scConn As New SqlConnection(g_strConnectionString)

                scConn.Open()

                Using cmdUpdate As New SqlCommand(sSql, scConn)

                    cmdUpdate.CommandTimeout = 30
                    ' The method adds the key parameter itself and then the caller's parameters.
                    ' The caller's SqlParameter objects join this command's collection, so they
                    ' cannot be passed while they still belong to another command.
                    cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                    cmdUpdate.Parameters.AddRange(aspParams)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                scConn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Value-based update on the caller's open connection, which the method neither opens nor
    ''' closes. Because it takes no transaction, it cannot run on a connection with a pending local
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngUserContactID As Long, ByVal lngContactID As Long, lngUserID As Long)

        Try
            Const sSql As String = "UPDATE [qUserContact] SET " _
                & "[ContactID] = @ContactID, [UserID] = @UserID" _
                & " WHERE [UserContactID] = @UserContactID"

            Using cmdUpdate As New SqlCommand(sSql, scConnection)

                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                cmdUpdate.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdUpdate.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection, reading the key and both values from drRow
    ''' through the field-name constants.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqUserContact)
        Try
            Const sSql As String = "UPDATE [qUserContact] SET " _
                & "[ContactID] = @ContactID, [UserID] = @UserID" _
                & " WHERE [UserContactID] = @UserContactID"

            Using cmdUpdate As New SqlCommand(sSql, scConnection)

                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserContactID)
                cmdUpdate.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
                cmdUpdate.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Column-selective update on the caller's open connection. It builds the SET list the same way
    ''' as the self-connecting overload, including the @ check and the failure on an empty array.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngUserContactID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim sSql As String
            Dim alstrFields As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            sSql = "UPDATE [qUserContact] SET " _
                & String.Join(", ", alstrFields.ToArray) _
                & " WHERE [UserContactID] = @UserContactID"

            Using cmdUpdate As New SqlCommand(sSql, scConnection)

                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Value-based update inside the caller's transaction; the change becomes permanent only when
    ''' the caller commits. It is the only update overload that accepts a transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long, ByVal lngContactID As Long, lngUserID As Long)
        Try
            Const sSql As String = "UPDATE [qUserContact] SET " _
                & "[ContactID] = @ContactID, [UserID] = @UserID WHERE [UserContactID] = @UserContactID"

            Using cmdUpdate As New SqlCommand(sSql, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
                cmdUpdate.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdUpdate.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
