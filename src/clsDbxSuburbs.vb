' Wraps INSERT and UPDATE statements for the xSuburbs table, whose SuburbID identity column and
' SuburbName text column are named by the constants at the top. Each operation comes in three
' forms: one that opens and closes its own connection from g_strConnectionString, one that runs on
' a caller's open connection, and one that also enlists in a caller's transaction. Auto-key
' inserts let the server assign SuburbID and read it back with SELECT @@Identity on the same
' connection, then either return it or write it into the passed row. Manual-key inserts send the
' caller's SuburbID instead. Every method rethrows ThreadAbortException unchanged and wraps any
' other error in an ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxSuburbs

    ''' <summary>
    ''' The name constants are the keys used to read and write fields on the row objects passed in,
    ''' so they must match both the table's columns and the row's field names.
    ''' </summary>
    Public Const FieldNameSuburbID As String = "SuburbID"
    Public Const FieldTypeSuburbID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameSuburbName As String = "SuburbName"
    Public Const FieldTypeSuburbName As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Inserts one name on a private connection and returns the SuburbID the server assigned to it.
    ''' </summary>
    Friend Shared Function Insert(ByVal strSuburbName As String) As Long

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbName]) VALUES (@SuburbName)"

            ' The connection is created and disposed inside this method, so it is released even
            ' when the insert or the identity read throws.
            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                    cm.ExecuteNonQuery()
                End Using

                ' @@Identity is tracked per session, so this query must run on the same open
                ' connection straight after the insert. For example, if the insert was given
                ' SuburbID 42, this returns 42.
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", cn)
                    cm.CommandTimeout = 30
                    ' CLng converts the boxed scalar to Long. A NULL result cannot convert, and
                    ' the resulting error is wrapped by the catch below.
                    Insert = CLng(cm.ExecuteScalar)
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are. Because this catch comes first, the general
            ' Exception handler never wraps them.
            Throw
        Catch ex As Exception
            ' The message names the method and table and appends the original text, and ex is kept
            ' as InnerException so the stack trace survives.
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a row whose SuburbID is chosen by the caller rather than generated by the server.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngSuburbID As Long, ByVal strSuburbName As String)

        Try

            ' All three statements run as one batch in one session. IDENTITY_INSERT must be ON to
            ' write an explicit value into an identity column, and it is switched OFF again at the
            ' end of the batch.
            Dim strSQL As String = "SET IDENTITY_INSERT [xSuburbs] ON; INSERT INTO [xSuburbs] ([SuburbID], [SuburbName]) VALUES (@SuburbID, @SuburbName); SET IDENTITY_INSERT [xSuburbs] OFF"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                    cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                    cm.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the row's SuburbName and writes the generated key back into the same row, so after
    ''' return the caller's object holds its new SuburbID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbName]) VALUES (@SuburbName)"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' The row value is passed through as an object without conversion, and the
                    ' parameter's VarChar type governs how it is sent.
                    cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                    cm.ExecuteNonQuery()
                End Using

                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", cn)
                    cm.CommandTimeout = 30
                    ' The scalar is stored exactly as returned, with no CLng conversion, so the
                    ' row's SuburbID field receives the server's identity value type directly.
                    drRow(clsDbxSuburbs.FieldNameSuburbID) = cm.ExecuteScalar
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.InsertAutoKeys: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the row using the SuburbID it already carries, through the same IDENTITY_INSERT
    ''' batch as the explicit-id overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "SET IDENTITY_INSERT [xSuburbs] ON; INSERT INTO [xSuburbs] ([SuburbID], [SuburbName]) VALUES (@SuburbID, @SuburbName); SET IDENTITY_INSERT [xSuburbs] OFF"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' Both values are read from the row by the column-name constants, so the row
                    ' must already hold a SuburbID before this is called.
                    cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(clsDbxSuburbs.FieldNameSuburbID)
                    cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                    cm.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the first Insert, but it runs on scConnection. That connection must already be open,
    ''' and it stays open afterwards because the caller owns it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strSuburbName As String) As Long

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbName]) VALUES (@SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                cm.ExecuteNonQuery()
            End Using

            ' The identity read shares scConnection's session with the insert just above, which is
            ' what lets @@Identity report that insert's key.
            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cm.CommandTimeout = 30
                ' Returning inside Using still disposes the command before control leaves the
                ' method.
                Return CLng(cm.ExecuteScalar)
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the self-connecting overload, this sends no SET IDENTITY_INSERT. The caller's session
    ''' must already have it ON for xSuburbs, or the server rejects the explicit SuburbID.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal lngSuburbID As Long, ByVal strSuburbName As String)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbID], [SuburbName]) VALUES (@SuburbID, @SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Auto-key row insert on the caller's open connection. The connection is left open and the row
    ''' receives the generated SuburbID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbName]) VALUES (@SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                cm.ExecuteNonQuery()
            End Using

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cm.CommandTimeout = 30
                ' The generated key is written into the passed row object, the same way the
                ' self-connecting InsertAutoKeys does it.
                drRow(clsDbxSuburbs.FieldNameSuburbID) = cm.ExecuteScalar
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.InsertAutoKeys: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Manual-key row insert on the caller's connection. As with the explicit-id Insert on a
    ''' connection, IDENTITY_INSERT must already be ON in that session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbID], [SuburbName]) VALUES (@SuburbID, @SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(clsDbxSuburbs.FieldNameSuburbID)
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The transaction variants need stTransaction to be an active transaction on scConnection.
    ''' Committing or rolling back is left to the caller.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strSuburbName As String) As Long

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbName]) VALUES (@SuburbName)"

            ' The transaction is passed to every command because SqlClient refuses to execute a
            ' command on a connection that has a pending local transaction unless the command is
            ' enlisted in it.
            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                cm.ExecuteNonQuery()
            End Using

            ' The identity query is enlisted too. If the caller later rolls back, the returned
            ' SuburbID no longer refers to a stored row.
            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cm.CommandTimeout = 30
                Return CLng(cm.ExecuteScalar)
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-id insert inside the caller's transaction. No IDENTITY_INSERT is sent, so that
    ''' setting must already be ON in the session.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngSuburbID As Long, ByVal strSuburbName As String)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbID], [SuburbName]) VALUES (@SuburbID, @SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Auto-key row insert inside the caller's transaction, writing the generated SuburbID back
    ''' into drRow.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbName]) VALUES (@SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                cm.ExecuteNonQuery()
            End Using

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cm.CommandTimeout = 30
                ' The row keeps this key even if the transaction is rolled back afterwards, so the
                ' caller must discard or reset it in that case.
                drRow(clsDbxSuburbs.FieldNameSuburbID) = cm.ExecuteScalar
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.InsertAutoKeys: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Manual-key row insert inside the caller's transaction, taking both values from drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "INSERT INTO [xSuburbs] ([SuburbID], [SuburbName]) VALUES (@SuburbID, @SuburbName)"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                ' The row's SuburbID is sent as the explicit key, with the same IDENTITY_INSERT
                ' precondition as the other connection-based manual inserts.
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(clsDbxSuburbs.FieldNameSuburbID)
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Insert: Error inserting record to table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites SuburbName for one SuburbID. If no row matches, zero rows change and no error is
    ''' raised, because the affected-row count is ignored.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngSuburbID As Long, ByVal strSuburbName As String)

        Try

            Dim strSQL As String = "UPDATE [xSuburbs] SET [SuburbName] = @SuburbName WHERE [SuburbID] = @SuburbID"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                    cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                    cm.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same update, with both the key and the new name taken from the row object.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "UPDATE [xSuburbs] SET [SuburbName] = @SuburbName WHERE [SuburbID] = @SuburbID"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' The row's SuburbID only selects the record; SuburbID is never in the SET
                    ' list, so keys cannot be changed through this method.
                    cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(clsDbxSuburbs.FieldNameSuburbID)
                    cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                    cm.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates any chosen columns of one record, building the SET clause from the names of the
    ''' supplied parameters.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngSuburbID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        ' Collects one "[Column] = @Column" fragment per parameter, in the order the parameters
        ' were passed.
        Dim lstrSet As New List(Of String)

        Try

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' Names are checked before any SQL is built. A bad name raises an
                ' ApplicationException, which the catch below then wraps again with the Update
                ' prefix.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its leading '@' characters trimmed,
                ' so "@SuburbName" becomes "[SuburbName] = @SuburbName".
                lstrSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With a single @SuburbName parameter this gives "UPDATE [xSuburbs] SET [SuburbName] =
            ' @SuburbName WHERE [SuburbID] = @SuburbID". With no parameters the SET list is empty,
            ' and the server's rejection arrives wrapped as ApplicationException.
            strSQL = "UPDATE [xSuburbs] SET " & String.Join(", ", lstrSet.ToArray) & " WHERE [SuburbID] = @SuburbID"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' The key is bound separately from the caller's parameters, because it appears
                    ' only in the WHERE clause.
                    cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                    ' AddRange attaches the caller's own SqlParameter objects. An object that
                    ' already belongs to another command's collection makes SqlClient throw
                    ' ArgumentException here.
                    cm.Parameters.AddRange(aspParams)

                    cm.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Name update on the caller's open connection, which is neither opened nor closed here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngSuburbID As Long, ByVal strSuburbName As String)

        Try

            Dim strSQL As String = "UPDATE [xSuburbs] SET [SuburbName] = @SuburbName WHERE [SuburbID] = @SuburbID"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection. The key and name are read from drRow by the
    ''' column-name constants.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "UPDATE [xSuburbs] SET [SuburbName] = @SuburbName WHERE [SuburbID] = @SuburbID"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(clsDbxSuburbs.FieldNameSuburbID)
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Dynamic-column update on the caller's connection. The SET clause is built and validated
    ''' exactly as in the self-connecting version.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngSuburbID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        Dim lstrSet As New List(Of String)

        Try

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The same SET-list join as above, so an empty parameter array fails at the server in
            ' the same way.
            strSQL = "UPDATE [xSuburbs] SET " & String.Join(", ", lstrSet.ToArray) & " WHERE [SuburbID] = @SuburbID"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                ' The caller's parameter objects join this command's collection, alongside
                ' @SuburbID.
                cm.Parameters.AddRange(aspParams)

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Name update enlisted in the caller's transaction. The change stays uncommitted until the
    ''' caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngSuburbID As Long, ByVal strSuburbName As String)

        Try

            Dim strSQL As String = "UPDATE [xSuburbs] SET [SuburbName] = @SuburbName WHERE [SuburbID] = @SuburbID"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction, with the same zero-rows-is-not-an-error
    ''' behaviour as the other updates.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrxSuburbs)

        Try

            Dim strSQL As String = "UPDATE [xSuburbs] SET [SuburbName] = @SuburbName WHERE [SuburbID] = @SuburbID"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = drRow(clsDbxSuburbs.FieldNameSuburbID)
                cm.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(clsDbxSuburbs.FieldNameSuburbName)

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Dynamic-column update inside the caller's transaction. It combines the SET building above
    ''' with enlisting the command in stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngSuburbID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        Dim lstrSet As New List(Of String)

        Try

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [xSuburbs] SET " & String.Join(", ", lstrSet.ToArray) & " WHERE [SuburbID] = @SuburbID"

            Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 30
                cm.Parameters.Add("@SuburbID", SqlDbType.BigInt).Value = lngSuburbID
                ' The caller's parameters are attached after @SuburbID. Both are bound to a
                ' command enlisted in stTransaction, so the update commits or rolls back with the
                ' rest of the caller's work.
                cm.Parameters.AddRange(aspParams)

                cm.ExecuteNonQuery()
            End Using

        Catch vExThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Update: Error updating record in table ""xSuburbs"": " & ex.Message, ex)
        End Try

    End Sub

End Class
