Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPostcodes

#Region " Declarations "

    ''' <summary>
    ''' Row items are read and written through these names, but the SQL text spells the columns out
    ''' literally. Renaming a constant does not change the statements, and renaming a column means
    ''' editing both.
    ''' </summary>
    Public Const FieldNamePostcodeID As String = "PostcodeID"
    Public Const FieldTypePostcodeID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' This name must match the column name used by clsDrxPostcodes and the literal
    ''' [PostcodeNumber] in every statement below.
    ''' </summary>
    Public Const FieldNamePostcodeNumber As String = "PostcodeNumber"
    Public Const FieldTypePostcodeNumber As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Insert "

    ''' <summary>
    ''' Each call opens its own connection and commits on its own. Use the
    ''' scConnection/stTransaction overloads when the insert must succeed or fail together with
    ''' other work.
    ''' </summary>
    Friend Shared Function Insert(ByVal strPostcodeNumber As String) As Long

        Try
            '   Create the insert statement.
            Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                    "([PostcodeNumber]) " & _
                    "VALUES (@PostcodeNumber)"

            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    ' The timeout is in seconds and applies to each command separately. The insert
                    ' and the identity query each get their own 30 seconds.
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeNumber] parameter.
                    scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                    '   Execute the insert.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    ' The identity query must stay on the same connection as the insert, because
                    ' @@Identity is kept per session. On a new connection it would come back as
                    ' DBNull, and CLng would fail. Both commands therefore share scConnection
                    ' inside one Using block.
                    scCommand.CommandTimeout = 30

                    '   Return the record ID which was inserted.
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            ' The message keeps the method name and the table name, and the original exception is
            ' kept as InnerException for the full server detail.
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Function  '   Insert

    ''' <summary>
    ''' Uses a fresh pooled connection, so the row is committed at once and takes no part in any
    ''' transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngPostcodeID As Long, _
            ByVal strPostcodeNumber As String)
        '   Create the insert statement.
        Const strSqlCommand As String = "SET IDENTITY_INSERT [xPostcodes] ON; INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber); SET IDENTITY_INSERT [xPostcodes] OFF"

        Try
            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeID] parameter.
                    scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                    '   Set the value for the [PostcodeNumber] parameter.
                    scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                    '   Execute the insert.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Insert (with values)

    ''' <summary>
    ''' Reads PostcodeNumber from drRow and fills in drRow's PostcodeID from the server. Any
    ''' PostcodeID already in the row is ignored by the insert and then overwritten.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxPostcodes)

        Try
            '   Create the insert statement.
            Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                    "([PostcodeNumber]) " & _
                    "VALUES (@PostcodeNumber)"

            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeNumber] parameter.
                    scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                    '   Execute the insert.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30

                    '   Retrieve the ID and assign it to the row.
                    drRow.Item(FieldNamePostcodeID) = scCommand.ExecuteScalar
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.InsertAutoKeys: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   InsertAutoKeys

    ''' <summary>
    ''' The key comes from the row, not from the server. A duplicate or rejected PostcodeID fails
    ''' the insert, and the error returns as an ApplicationException.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxPostcodes)
        '   Create the insert statement.
        Const strSqlCommand As String = "SET IDENTITY_INSERT [xPostcodes] ON; INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber); SET IDENTITY_INSERT [xPostcodes] OFF"

        Try
            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeID] parameter.
                    scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePostcodeID)

                    '   Set the value for the [PostcodeNumber] parameter.
                    scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                    '   Execute the insert.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   InsertManualKeys

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open. This method never opens or
    ''' closes it. If a local transaction is pending on scConnection, SqlClient refuses commands
    ''' that have no Transaction set, so use the overload that takes stTransaction instead.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strPostcodeNumber As String) As Long

        Try
            '   Create the insert statement.
            Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                    "([PostcodeNumber]) " & _
                    "VALUES (@PostcodeNumber)"

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                '   Return the record ID which was inserted.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Function  '   Insert

    ''' <summary>
    ''' Runs in the caller's session, so any session setting made earlier on scConnection also
    ''' applies to this insert. For example, IDENTITY_INSERT, if PostcodeID is an identity column,
    ''' is needed for an explicit key to be accepted.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngPostcodeID As Long, _
            ByVal strPostcodeNumber As String)
        '   Create the insert statement.
        Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber)"

        Try

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Insert

    ''' <summary>
    ''' Same ownership rule as the other caller-connection overloads. scConnection must be open and
    ''' have no pending local transaction, and the caller keeps responsibility for closing it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsDrxPostcodes)

        Try
            '   Create the insert statement.
            Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                    "([PostcodeNumber]) " & _
                    "VALUES (@PostcodeNumber)"

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                '   Retrieve the ID and assign it to the row.
                drRow.Item(FieldNamePostcodeID) = scCommand.ExecuteScalar
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.InsertAutoKeys: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   InsertAutoKeys

    ''' <summary>
    ''' Uses the caller's open connection with no transaction. A pending local transaction on
    ''' scConnection makes SqlClient reject the command.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsDrxPostcodes)
        '   Create the insert statement.
        Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber)"

        Try
            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePostcodeID)

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   InsertManualKeys

    ''' <summary>
    ''' stTransaction must belong to scConnection. Both the insert and the identity query run inside
    ''' it, so the returned key is only final once the caller commits. A rollback removes the row,
    ''' but SQL Server does not hand the identity value out again.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strPostcodeNumber As String) As Long

        Try
            '   Create the insert statement.
            Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                    "([PostcodeNumber]) " & _
                    "VALUES (@PostcodeNumber)"

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Return the record ID which was inserted.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Function  '   Insert

    ''' <summary>
    ''' The explicit key and number are written inside stTransaction. Nothing is visible to other
    ''' sessions until the caller commits.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngPostcodeID As Long, _
            ByVal strPostcodeNumber As String)
        '   Create the insert statement.
        Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber)"

        Try

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Insert

    ''' <summary>
    ''' The key is written to drRow before the caller commits. If stTransaction is rolled back, the
    ''' row still holds a PostcodeID that no longer exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal drRow As clsDrxPostcodes)

        Try
            '   Create the insert statement.
            Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                    "([PostcodeNumber]) " & _
                    "VALUES (@PostcodeNumber)"

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Retrieve the ID and assign it to the row.
                drRow.Item(FieldNamePostcodeID) = scCommand.ExecuteScalar
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.InsertAutoKeys: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   InsertAutoKeys

    ''' <summary>
    ''' The key comes from drRow and runs inside stTransaction. A duplicate PostcodeID fails here,
    ''' and the caller decides whether to roll back.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal drRow As clsDrxPostcodes)
        '   Create the insert statement.
        Const strSqlCommand As String = "INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber)"

        Try
            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePostcodeID)

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                '   Execute the insert.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   InsertManualKeys

#End Region

#Region " Update "

    ''' <summary>
    ''' The number of affected rows is discarded. An ID that matches no row updates nothing and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngPostcodeID As Long, _
            ByVal strPostcodeNumber As String)
        '   Create the update statement.
        Const strSqlCommand As String = "UPDATE [xPostcodes] " & _
                "SET " & _
                "[PostcodeNumber] = @PostcodeNumber " & _
                "WHERE [PostcodeID] = @PostcodeID"

        Try
            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeID] parameter.
                    scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                    '   Set the value for the [PostcodeNumber] parameter.
                    scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                    '   Execute the update.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (with values)

    ''' <summary>
    ''' PostcodeID selects the row and PostcodeNumber is the only column written. A DBNull in the
    ''' row is sent to the server as NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxPostcodes)
        '   Create the update statement.
        Const strSqlCommand As String = "UPDATE [xPostcodes] " & _
                "SET " & _
                "[PostcodeNumber] = @PostcodeNumber " & _
                "WHERE [PostcodeID] = @PostcodeID"

        Try
            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeID] parameter.
                    scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePostcodeID)

                    '   Set the value for the [PostcodeNumber] parameter.
                    scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                    '   Execute the update.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (row)

    ''' <summary>
    ''' A partial update: only the columns named by aspParams are written. Use it when other columns
    ''' must keep their stored values.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngPostcodeID As Long, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSqlCommand As String
        Dim astrFields As New List(Of String)

        Try
            '   Create the update statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw happens inside the Try, so the Catch below wraps it. The caller
                    ' sees "clsDbxPostcodes.Update: Error updating record ... Parameter name
                    ' missing leading '@'", with this exception as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with the leading '@' removed. For
                ' example, a parameter "@PostcodeNumber" becomes "[PostcodeNumber] =
                ' @PostcodeNumber", so each parameter name must match a column of xPostcodes.
                astrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' With an empty aspParams the SET list is empty and the statement reads "SET  WHERE".
            ' The server rejects it, and the error returns as an ApplicationException. The WHERE
            ' clause always uses lngPostcodeID, which is bound separately from aspParams.
            strSqlCommand = "UPDATE [xPostcodes] SET " & String.Join(", ", astrFields.ToArray) & " WHERE [PostcodeID] = @PostcodeID"

            '   Create and open the Sql connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                '   Create the Sql command.
                Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    '   Set the value for the [PostcodeID] parameter.
                    scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                    '   Add the specified parameters to the command.
                    scCommand.Parameters.AddRange(aspParams)

                    '   Execute the update.
                    scCommand.ExecuteNonQuery()
                End Using  '   scCommand

                '   Close the Sql connection.
                scConnection.Close()
            End Using  '   scConnection

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (with parameters)

    ''' <summary>
    ''' Like the other caller-connection overloads, scConnection must be open, must have no pending
    ''' local transaction, and is left open for the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngPostcodeID As Long, _
            ByVal strPostcodeNumber As String)
        '   Create the update statement.
        Const strSqlCommand As String = "UPDATE [xPostcodes] " & _
                "SET " & _
                "[PostcodeNumber] = @PostcodeNumber " & _
                "WHERE [PostcodeID] = @PostcodeID"

        Try
            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                '   Execute the update.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (with values)

    ''' <summary>
    ''' PostcodeID from the row selects the target. No match means nothing is updated and no error
    ''' is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsDrxPostcodes)
        '   Create the update statement.
        Const strSqlCommand As String = "UPDATE [xPostcodes] " & _
                "SET " & _
                "[PostcodeNumber] = @PostcodeNumber " & _
                "WHERE [PostcodeID] = @PostcodeID"

        Try
            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePostcodeID)

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                '   Execute the update.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (row)

    ''' <summary>
    ''' The same partial update on the caller's connection. It takes no transaction, so scConnection
    ''' must not have a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngPostcodeID As Long, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSqlCommand As String
        Dim astrFields As New List(Of String)

        Try
            '   Create the update statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the Catch below wraps this message in the standard
                    ' Update error text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' Example: parameters "@PostcodeNumber" and "@Other" produce "UPDATE [xPostcodes] SET
            ' [PostcodeNumber] = @PostcodeNumber, [Other] = @Other WHERE [PostcodeID] =
            ' @PostcodeID". With no parameters the statement is invalid and fails on the server.
            strSqlCommand = "UPDATE [xPostcodes] SET " & String.Join(", ", astrFields.ToArray) & " WHERE [PostcodeID] = @PostcodeID"

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                '   Add the specified parameters to the command.
                scCommand.Parameters.AddRange(aspParams)

                '   Execute the update.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (with parameters)

    ''' <summary>
    ''' stTransaction must belong to scConnection. The change becomes visible to other sessions only
    ''' when the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngPostcodeID As Long, _
            ByVal strPostcodeNumber As String)
        '   Create the update statement.
        Const strSqlCommand As String = "UPDATE [xPostcodes] " & _
                "SET " & _
                "[PostcodeNumber] = @PostcodeNumber " & _
                "WHERE [PostcodeID] = @PostcodeID"

        Try

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = strPostcodeNumber

                '   Execute the update.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (with values)

    ''' <summary>
    ''' Runs inside stTransaction. A rollback by the caller restores the previous PostcodeNumber.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal drRow As clsDrxPostcodes)
        '   Create the update statement.
        Const strSqlCommand As String = "UPDATE [xPostcodes] " & _
                "SET " & _
                "[PostcodeNumber] = @PostcodeNumber " & _
                "WHERE [PostcodeID] = @PostcodeID"

        Try

            '   Create the Sql command.
            Using scCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '   Set the value for the [PostcodeID] parameter.
                scCommand.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePostcodeID)

                '   Set the value for the [PostcodeNumber] parameter.
                scCommand.Parameters.Add("@PostcodeNumber", SqlDbType.VarChar).Value = drRow.Item(FieldNamePostcodeNumber)

                '   Execute the update.
                scCommand.ExecuteNonQuery()
            End Using  '   scCommand

        Catch oEx As Threading.ThreadAbortException
            '   This will happen if the application shuts down so
            '   just let it bubble up.
            Throw

        Catch oEx As Exception
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & oEx.Message, oEx)

        End Try
    End Sub  '   Update (row)

#End Region

End Class  'clsDbxPostcodes
