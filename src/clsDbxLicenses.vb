' Reads and writes rows of the SQL Server table xLicenses, which holds a license key, a text value
' and a date, through shared methods that each build a fixed or generated parameterized statement
' and run it. Each insert and update comes in three forms: one opens and disposes its own
' connection from g_strConnectionString, one runs on a connection the caller has already opened,
' and one also enlists the command in the caller's SqlTransaction. The GetDataRow methods fill a
' clsDtxLicenses table and hand back only its first row, or Nothing when no row matches. Every
' method rethrows ThreadAbortException unchanged and wraps any other exception in an
' ApplicationException whose message names the method and keeps the original as the inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxLicenses

#Region "Public Constants"

    ''' <summary>
    ''' Column names used to read values out of a clsDrxLicenses row in the row-based overloads; the
    ''' SQL text spells these names out itself, so renaming a constant changes only the row lookups
    ''' and not the statements.
    ''' </summary>
    Public Const FieldNameLicenseKey As String = "LicenseKey"
    Public Const FieldTypeLicenseKey As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameLicenseValue As String = "LicenseValue"
    Public Const FieldTypeLicenseValue As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' DateTime maps to SQL Server datetime, whose range starts at 1753-01-01, so a .NET Date
    ''' earlier than that, such as Date.MinValue, fails when the command runs.
    ''' </summary>
    Public Const FieldNameLicenseDate As String = "LicenseDate"
    Public Const FieldTypeLicenseDate As SqlDbType = SqlDbType.DateTime

#End Region

#Region "Friend Functions"

#Region "Insert Functions"

    ''' <summary>
    ''' Opens a new connection for this single INSERT and disposes it afterwards, so the row is
    ''' committed on its own and cannot be grouped with other writes; use the transaction overload
    ''' when it must be.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strLicenseKey As String,
                             ByVal strLicenseValue As String,
                             ByVal dtLicenseDate As Date)
        Try
            'get sql insert query.
            Dim strInsertQuery As String = _
                "INSERT INTO [xLicenses] " & _
                    "([LicenseKey], [LicenseValue], [LicenseDate]) VALUES " & _
                    "(@LicenseKey, @LicenseValue, @LicenseDate)"

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strInsertQuery, Connection)

                    'set command parameters.
                    Command.CommandTimeout = 30
                    ' A Nothing string is not turned into DBNull here; SqlClient sends a parameter
                    ' whose Value is null as not supplied, and the server rejects the statement,
                    ' which reaches the caller as the wrapped ApplicationException.
                    Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey
                    Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = strLicenseValue
                    ' The Date is passed as given, with no time-zone or precision change beyond
                    ' what the datetime column type itself applies.
                    Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = dtLicenseDate

                    'execute query.
                    Command.ExecuteNonQuery()

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so the general handler below does not wrap
            ' it and the abort keeps its own type for code further up.
            Throw
        Catch ex As Exception
            ' Wrapping keeps the original exception as InnerException, so SqlException details
            ' such as the error number stay reachable; the Using blocks have already closed the
            ' connection by the time this runs.
            Throw New ApplicationException("clsDbxLicenses.Insert: Error inserting record to table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same INSERT as the string-based overload, but all three values come from a clsDrxLicenses
    ''' row looked up by the column-name constants, so a DBNull in the row is stored as NULL.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxLicenses)
        Try
            'get sql insert query.
            Dim strInsertQuery As String = _
                "INSERT INTO [xLicenses] " & _
                    "([LicenseKey], [LicenseValue], [LicenseDate]) VALUES " & _
                    "(@LicenseKey, @LicenseValue, @LicenseDate)"

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strInsertQuery, Connection)

                    'set command parameters.
                    Command.CommandTimeout = 30
                    ' Item returns Object, so the row's stored value goes into the parameter
                    ' unconverted; SqlClient converts it to VarChar or DateTime when the command
                    ' runs.
                    Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseKey)
                    Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseValue)
                    Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameLicenseDate)

                    'execute query.
                    Command.ExecuteNonQuery()

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Insert: Error inserting record to table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns: it must already be open, because nothing here opens
    ''' it, and it stays open afterwards for the caller to reuse or close.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal strLicenseKey As String,
                             ByVal strLicenseValue As String,
                             ByVal dtLicenseDate As Date)
        ' Only the command is disposed here; if the caller's connection has a pending local
        ' transaction, SqlClient refuses a command without that transaction set, which is what the
        ' transaction overloads are for.
        Try
            'get sql insert query.
            Dim strInsertQuery As String = _
                "INSERT INTO [xLicenses] " & _
                    "([LicenseKey], [LicenseValue], [LicenseDate]) VALUES " & _
                    "(@LicenseKey, @LicenseValue, @LicenseDate)"

            'create command.
            Using Command As New SqlCommand(strInsertQuery, scConnection)

                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = strLicenseValue
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = dtLicenseDate

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Insert: Error inserting record to table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned open connection; the caller remains responsible for
    ''' closing that connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal drRow As clsDrxLicenses)
        Try
            'get sql insert query.
            Dim strInsertQuery As String = _
                "INSERT INTO [xLicenses] " & _
                    "([LicenseKey], [LicenseValue], [LicenseDate]) VALUES " & _
                    "(@LicenseKey, @LicenseValue, @LicenseDate)"

            'create command.
            Using Command As New SqlCommand(strInsertQuery, scConnection)

                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseKey)
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseValue)
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameLicenseDate)

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Insert: Error inserting record to table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the INSERT in stTransaction, so the row becomes permanent only when the caller
    ''' commits and disappears on rollback; the transaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal stTransaction As SqlClient.SqlTransaction,
                             ByVal strLicenseKey As String,
                             ByVal strLicenseValue As String,
                             ByVal dtLicenseDate As Date)
        Try
            'get sql insert query.
            Dim strInsertQuery As String = _
                "INSERT INTO [xLicenses] " & _
                    "([LicenseKey], [LicenseValue], [LicenseDate]) VALUES " & _
                    "(@LicenseKey, @LicenseValue, @LicenseDate)"

            'create command.
            Using Command As New SqlCommand(strInsertQuery, scConnection, stTransaction)

                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = strLicenseValue
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = dtLicenseDate

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Insert: Error inserting record to table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction; commit and rollback stay with the caller,
    ''' and a failure here does not roll anything back by itself.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal stTransaction As SqlClient.SqlTransaction,
                                       ByVal drRow As clsDrxLicenses)
        Try
            'get sql insert query.
            Dim strInsertQuery As String = _
                "INSERT INTO [xLicenses] " & _
                    "([LicenseKey], [LicenseValue], [LicenseDate]) VALUES " & _
                    "(@LicenseKey, @LicenseValue, @LicenseDate)"

            'create command.
            Using Command As New SqlCommand(strInsertQuery, scConnection, stTransaction)

                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseKey)
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseValue)
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameLicenseDate)

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Insert: Error inserting record to table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Update Functions"

    ''' <summary>
    ''' Overwrites LicenseValue and LicenseDate of the row whose LicenseKey matches.
    ''' ExecuteNonQuery's affected-row count is discarded, so an unknown key, for example one never
    ''' inserted, changes zero rows and raises no error; if the table allows repeated keys, every
    ''' matching row is updated.
    ''' </summary>
    Friend Shared Sub Update(ByVal strLicenseKey As String, _
                             ByVal strLicenseValue As String, _
                             ByVal dtLicenseDate As Date)

        Try
            'get sql update query.
            Dim strUpdateQuery As String = _
                "UPDATE [xLicenses] SET " & _
                    "[LicenseValue] = @LicenseValue, " & _
                    "[LicenseDate] = @LicenseDate " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strUpdateQuery, Connection)


                    'set command parameters.
                    Command.CommandTimeout = 30
                    ' The key only selects the row in the WHERE clause; it is never part of SET,
                    ' so these overloads cannot rename a key.
                    Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey
                    Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = strLicenseValue
                    Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = dtLicenseDate

                    'execute query.
                    Command.ExecuteNonQuery()

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update that reads the key and both new values from drRow through the column-name
    ''' constants, on its own connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxLicenses)

        Try
            'get sql update query.
            Dim strUpdateQuery As String = _
                "UPDATE [xLicenses] SET " & _
                    "[LicenseValue] = @LicenseValue, " & _
                    "[LicenseDate] = @LicenseDate " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strUpdateQuery, Connection)


                    'set command parameters.
                    Command.CommandTimeout = 30
                    ' The key is read from the same row as the new values, so the row must carry
                    ' the key of the database record it is meant to change.
                    Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseKey)
                    Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseValue)
                    Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameLicenseDate)

                    'execute query.
                    Command.ExecuteNonQuery()

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SET list from the caller's parameters, so only the named columns change. Each
    ''' parameter's name minus its leading @ is taken as a column name and placed in brackets. With
    ''' no parameters the SET list is empty, the statement text is not valid SQL, and the server
    ''' error comes back wrapped.
    ''' </summary>
    Friend Shared Sub Update(ByVal strLicenseKey As String, _
                             ByVal ParamArray aspParams() As SqlParameter)
        'create variables.
        Dim strUpdateQuery As String
        ' Worked example: parameters "@LicenseValue" and "@LicenseDate" give "[LicenseValue] =
        ' @LicenseValue, [LicenseDate] = @LicenseDate", and the statement becomes UPDATE
        ' [xLicenses] SET that list WHERE [LicenseKey] = @LicenseKey.
        Dim lstUpdateParams As New List(Of String)

        ' Names are checked before any connection is opened, so one badly named parameter stops
        ' the whole update without touching the database.
        Try
            'make sure there are update params.
            For Each spParam As SqlParameter In aspParams
                'make sure param name propperly starts with @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the general handler below
                    ' catches it and wraps it again, giving a message with the method prefix in
                    ' front of this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'add to list.
                lstUpdateParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'get sql update query.
            strUpdateQuery = _
                "UPDATE [xLicenses] SET " & _
                    String.Join(", ", lstUpdateParams.ToArray) & " " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strUpdateQuery, Connection)


                    'set command parameters.
                    Command.CommandTimeout = 30

                    'set key params.
                    Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey

                    'set other params.
                    Command.Parameters.AddRange(aspParams)

                    'execute query.
                    Command.ExecuteNonQuery()

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The caller's SqlParameter objects are now held by this command's collection;
            ' SqlClient rejects adding a parameter already held by another collection, so the same
            ' instances cannot be passed to a later call.
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fixed-column update on a caller-owned connection that must already be open; as in the other
    ''' updates, a key with no match changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal strLicenseKey As String,
                             ByVal strLicenseValue As String,
                             ByVal dtLicenseDate As Date)

        Try
            'get sql update query.
            Dim strUpdateQuery As String = _
                "UPDATE [xLicenses] SET " & _
                    "[LicenseValue] = @LicenseValue, " & _
                    "[LicenseDate] = @LicenseDate " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create command.
            Using Command As New SqlCommand(strUpdateQuery, scConnection)


                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = strLicenseValue
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = dtLicenseDate

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on a caller-owned open connection; key and new values all come from drRow.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal drRow As clsDrxLicenses)

        Try
            'get sql update query.
            Dim strUpdateQuery As String = _
                "UPDATE [xLicenses] SET " & _
                    "[LicenseValue] = @LicenseValue, " & _
                    "[LicenseDate] = @LicenseDate " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create command.
            Using Command As New SqlCommand(strUpdateQuery, scConnection)


                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseKey)
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseValue)
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameLicenseDate)

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same generated SET list as the self-connected overload, run on the caller's open connection.
    ''' Name checking and the SQL text are built before the command is created, so a bad name leaves
    ''' the connection untouched.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal strLicenseKey As String, _
                             ByVal ParamArray aspParams() As SqlParameter)
        'create variables.
        Dim strUpdateQuery As String
        ' Collects one "[column] = @column" piece per parameter, in the caller's order; that order
        ' is the order of columns in the SET clause.
        Dim lstUpdateParams As New List(Of String)

        Try
            'make sure there are update params.
            For Each spParam As SqlParameter In aspParams
                'make sure param name propperly starts with @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'add to list.
                lstUpdateParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'get sql update query.
            strUpdateQuery = _
                "UPDATE [xLicenses] SET " & _
                    String.Join(", ", lstUpdateParams.ToArray) & " " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create command.
            Using Command As New SqlCommand(strUpdateQuery, scConnection)


                'set command parameters.
                Command.CommandTimeout = 30

                'set key params.
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey

                'set other params.
                Command.Parameters.AddRange(aspParams)

                'execute query.
                Command.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed-column update inside the caller's transaction, so the new value and date become
    ''' visible to others only after the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal strLicenseKey As String, _
                             ByVal strLicenseValue As String, _
                             ByVal dtLicenseDate As Date)

        Try
            'get sql update query.
            Dim strUpdateQuery As String = _
                "UPDATE [xLicenses] SET " & _
                    "[LicenseValue] = @LicenseValue, " & _
                    "[LicenseDate] = @LicenseDate " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create command.
            Using Command As New SqlCommand(strUpdateQuery, scConnection, stTransaction)


                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = strLicenseValue
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = dtLicenseDate

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction; scConnection must be the connection that
    ''' stTransaction was started on.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal drRow As clsDrxLicenses)

        Try
            'get sql update query.
            Dim strUpdateQuery As String = _
                "UPDATE [xLicenses] SET " & _
                    "[LicenseValue] = @LicenseValue, " & _
                    "[LicenseDate] = @LicenseDate " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create command.
            Using Command As New SqlCommand(strUpdateQuery, scConnection, stTransaction)


                'set command parameters.
                Command.CommandTimeout = 30
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseKey)
                Command.Parameters.Add("@LicenseValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameLicenseValue)
                Command.Parameters.Add("@LicenseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameLicenseDate)

                'execute query.
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Generated-column update inside the caller's transaction, for changing a chosen subset of
    ''' columns together with other writes that must commit or roll back as one.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal strLicenseKey As String, _
                             ByVal ParamArray aspParams() As SqlParameter)
        'create variables.
        Dim strUpdateQuery As String
        ' TrimStart removes every leading @, so "@@LicenseValue" would still map to the column
        ' [LicenseValue] while the parameter keeps its full name.
        Dim lstUpdateParams As New List(Of String)

        Try
            'make sure there are update params.
            For Each spParam As SqlParameter In aspParams
                'make sure param name propperly starts with @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'add to list.
                lstUpdateParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'get sql update query.
            strUpdateQuery = _
                "UPDATE [xLicenses] SET " & _
                    String.Join(", ", lstUpdateParams.ToArray) & " " & _
                "WHERE [LicenseKey] = @LicenseKey"

            'create command.
            Using Command As New SqlCommand(strUpdateQuery, scConnection, stTransaction)


                'set command parameters.
                Command.CommandTimeout = 30

                'set key params.
                Command.Parameters.Add("@LicenseKey", SqlDbType.VarChar).Value = strLicenseKey

                'set other params.
                Command.Parameters.AddRange(aspParams)

                'execute query.
                Command.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Update: Error updating record in table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "GetDataRow Functions"

    ''' <summary>
    ''' Reads the whole table with no WHERE and no ORDER BY and returns only the first row filled;
    ''' SQL Server does not guarantee row order without ORDER BY, so with several rows the result is
    ''' whichever the server returns first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxLicenses
        Dim drLicenses As clsDrxLicenses = Nothing

        Try
            'get sql select query.
            Dim strSelectQuery As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strSelectQuery, Connection)

                    'set command parameters.
                    Command.CommandTimeout = 30

                    ' The adapter uses the already open connection, so Fill leaves it open and the
                    ' Using block closes it.
                    Using DataAdapter As New SqlDataAdapter(Command)
                        Using dtLicenses As New clsDtxLicenses

                            'fill the data table.
                            DataAdapter.Fill(DirectCast(dtLicenses, DataTable))

                            'get 1st row.
                            If dtLicenses.Rows.Count > 0 Then
                                ' Only row 0 is kept; the rest of the filled table is dropped, and
                                ' an empty table leaves the result as Nothing.
                                drLicenses = dtLicenses.Rows(0)
                            End If

                        End Using
                    End Using

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

        ' Callers must check for Nothing, which means the table or the filter matched no row; a
        ' database error never returns Nothing but throws the wrapped exception.
        Return drLicenses
    End Function

    Friend Shared Function GetDataRow( _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenses

        Dim drLicenses As clsDrxLicenses = Nothing

        Try
            'create variables.
            Dim strSelectQuery As String
            ' Each entry is one "[column] = @column" test; the column name comes from the
            ' parameter name, so it must match a real column in xLicenses.
            Dim lstWhereParams As New List(Of String)

            'create sql select query.
            strSelectQuery = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            'make sure there are WHERE params.
            For Each spParam As SqlParameter In aspParams
                'make sure param name propperly starts with @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so it reaches the caller wrapped once more with the
                    ' GetDataRow prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'add to list.
                lstWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'add where params.
            If lstWhereParams.Count > 0 Then
                ' Join here is the Visual Basic string function, so two parameters give
                ' "[LicenseKey] = @LicenseKey AND [LicenseValue] = @LicenseValue".
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            'create connection.
            Using Connection As New SqlConnection(g_strConnectionString)

                'open connection.
                Connection.Open()

                'create command.
                Using Command As New SqlCommand(strSelectQuery, Connection)

                    'set command parameters.
                    Command.CommandTimeout = 30

                    ' Adding the caller's parameters ties them to this command, so the same
                    ' SqlParameter instances cannot be reused in another call.
                    Command.Parameters.AddRange(aspParams)

                    Using DataAdapter As New SqlDataAdapter(Command)
                        Using dtLicenses As New clsDtxLicenses

                            'fill the data table.
                            DataAdapter.Fill(DirectCast(dtLicenses, DataTable))

                            'get 1st row.
                            If dtLicenses.Rows.Count > 0 Then
                                ' When several rows match, only the first one returned is kept,
                                ' with no ordering applied.
                                drLicenses = dtLicenses.Rows(0)
                            End If

                        End Using
                    End Using

                End Using

                'close connection.
                Connection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

        ' Returns Nothing when no row met every condition.
        Return drLicenses
    End Function

#End Region

#End Region

End Class
