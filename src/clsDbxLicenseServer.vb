Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxLicenseServer
    '************************************************************************************
    ' Contains code to interact with the SQL table [xLicenseServer]
    '************************************************************************************

#Region "Field Names and Types"

    ''' <summary>
    ''' SQL table [xLicenseServer].[LicenseServerKey] field's name
    ''' </summary>
    Public Const FieldNameLicenseServerKey As String = "LicenseServerKey"

    ''' <summary>
    ''' SQL table [xLicenseServer].[LicenseServerKey] field's type
    ''' </summary>
    Public Const FieldTypeLicenseServerKey As SqlDbType = System.Data.SqlDbType.VarChar

    ''' <summary>
    ''' SQL table [xLicenseServer].[LicenseServerValue] field's name
    ''' </summary>
    Public Const FieldNameLicenseServerValue As String = "LicenseServerValue"

    ''' <summary>
    ''' SQL table [xLicenseServer].[LicenseServerValue] field's type
    ''' </summary>
    Public Const FieldTypeLicenseServerValue As SqlDbType = System.Data.SqlDbType.VarChar

    ''' <summary>
    ''' SQL table [xLicenseServer].[LicenseServerDate] field's name
    ''' </summary>
    Public Const FieldNameLicenseServerDate As String = "LicenseServerDate"

    ''' <summary>
    ''' SQL table [xLicenseServer].[LicenseServerDate] field's type
    ''' </summary>
    Public Const FieldTypeLicenseServerDate As SqlDbType = System.Data.SqlDbType.DateTime

#End Region 'Field Names and Types

#Region "Public Sub [Insert]()"

    '************************************************************************************
    ' Overload accepting parameters matching fields in SQL table [xLicenseServer].
    '************************************************************************************
    ''' <summary>
    ''' Insert a record into your database's table [xLicenseServer]
    ''' </summary>
    ''' <param name="strLicenseServerKey">varchar(100) field</param>
    ''' <param name="strLicenseServerValue">varchar(50) field</param>
    ''' <param name="dtLicenseServerDate">datetime field</param>
    Friend Shared Sub Insert(ByVal strLicenseServerKey As String, ByVal strLicenseServerValue As String, ByVal dtLicenseServerDate As Date)

        Try
            'Create the main SQL query
            Const strSQL As String = "INSERT INTO [xLicenseServer] ([LicenseServerKey], [LicenseServerValue], [LicenseServerDate]) VALUES (@LicenseServerKey, @LicenseServerValue, @LicenseServerDate)"

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Each call opens its own connection, released at End Using, so this overload
                ' cannot take part in a caller's transaction. Use the connection or transaction
                ' overloads for that.
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Seconds. 30 is also the SqlCommand default.
                    scCommand.CommandTimeout = 30

                    'Add field data
                    scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                    ' No size is given, so the whole string is sent and the column length is
                    ' enforced by the server. A Nothing string leaves the parameter without a
                    ' value, and the command fails with a not-supplied error, wrapped below.
                    scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = strLicenseServerValue
                    ' SQL datetime stores times in steps of about 3 ms: 12:00:00.001 is stored as
                    ' 12:00:00.000, so a value read back can differ from the one written. The
                    ' default Date value lies below the datetime range, so an unset date makes the
                    ' command fail.
                    scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = dtLicenseServerDate

                    'Insert the record
                    scCommand.ExecuteNonQuery()
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort reaches the caller as itself and is not
            ' wrapped like other errors.
            Throw
        Catch ex As Exception
            ' The message names the method and the table and appends the original message. The
            ' original exception stays as InnerException.
            Throw New ApplicationException("clsDbxLicenseServer.Insert: Error inserting record to table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <summary>
    ''' Insert a record into your database's table [xLicenseServer]
    ''' </summary>
    ''' </overloadsdoc>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxLicenseServer)
        Try
            'Create the main SQL query
            Const strSQL As String = "INSERT INTO [xLicenseServer] ([LicenseServerKey], [LicenseServerValue], [LicenseServerDate]) VALUES (@LicenseServerKey, @LicenseServerValue, @LicenseServerDate)"

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add field data from drRow
                    scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerKey)
                    scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerValue)
                    scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = drRow(FieldNameLicenseServerDate)

                    'Insert the record
                    scCommand.ExecuteNonQuery()
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Insert: Error inserting record to table ""xLicenseServer"": " & ex.Message, ex)
        End Try
    End Sub

    '************************************************************************************
    ' Overload accepting a Connection object and parameters matching fields in SQL table 
    ' [xLicenseServer].
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' </overloadsdoc>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String, ByVal strLicenseServerValue As String, ByVal dtLicenseServerDate As Date)

        ' The connection must already be open. This overload neither opens nor closes it, so the
        ' caller owns its lifetime. If a local transaction is pending on the connection, use the
        ' overload that takes the transaction, because a command without it throws
        ' InvalidOperationException.
        Try
            'Create the main SQL query
            Const strSQL As String = "INSERT INTO [xLicenseServer] ([LicenseServerKey], [LicenseServerValue], [LicenseServerDate]) VALUES (@LicenseServerKey, @LicenseServerValue, @LicenseServerDate)"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add field data
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = strLicenseServerValue
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = dtLicenseServerDate

                'Insert the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Insert: Error inserting record to table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <param name="scConnection">The connection object to be used to execute the code against the server referenced by the connection</param>
    ''' </overloadsdoc>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxLicenseServer)
        ' The caller's connection must be open and stays open afterwards. If a transaction is
        ' pending on it, the command has no transaction set and throws InvalidOperationException.
        Try
            'Create the main SQL query
            Const strSQL As String = "INSERT INTO [xLicenseServer] ([LicenseServerKey], [LicenseServerValue], [LicenseServerDate]) VALUES (@LicenseServerKey, @LicenseServerValue, @LicenseServerDate)"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add field data from drRow
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerKey)
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerValue)
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = drRow(FieldNameLicenseServerDate)

                'Insert the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Insert: Error inserting record to table ""xLicenseServer"": " & ex.Message, ex)
        End Try
    End Sub

    '************************************************************************************
    ' Overload accepting a Connection and Transaction objects and parameters matching 
    ' fields from SQL table [xLicenseServer].
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="stTransaction">An SqlTransaction object including the newly created connection and started explicit transaction</param>
    ''' </overloadsdoc>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strLicenseServerKey As String, ByVal strLicenseServerValue As String, ByVal dtLicenseServerDate As Date)

        ' stTransaction must belong to scConnection, or the command fails. Nothing here commits or
        ' rolls back: on error the exception is rethrown wrapped, and the caller decides the
        ' transaction's outcome.
        Try
            'Create the main SQL query
            Const strSQL As String = "INSERT INTO [xLicenseServer] ([LicenseServerKey], [LicenseServerValue], [LicenseServerDate]) VALUES (@LicenseServerKey, @LicenseServerValue, @LicenseServerDate)"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add field data
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = strLicenseServerValue
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = dtLicenseServerDate

                'Insert the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Insert: Error inserting record to table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <param name="stTransaction">A started transaction object to be used in order to sql the code as part of a defined transaction</param>
    ''' </overloadsdoc>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxLicenseServer)
        ' stTransaction must belong to scConnection. Commit and rollback stay with the caller, and
        ' a failure here is only rethrown.
        Try
            'Create the main SQL query
            Const strSQL As String = "INSERT INTO [xLicenseServer] ([LicenseServerKey], [LicenseServerValue], [LicenseServerDate]) VALUES (@LicenseServerKey, @LicenseServerValue, @LicenseServerDate)"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add field data from drRow
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerKey)
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerValue)
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = drRow(FieldNameLicenseServerDate)

                'Insert the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Insert: Error inserting record to table ""xLicenseServer"": " & ex.Message, ex)
        End Try
    End Sub


#End Region 'Public Sub [Insert]()

#Region "Public Sub [Update]()"

    '************************************************************************************
    ' Overload accepting parameters matching fields in SQL table [xLicenseServer].
    ' Updates a single row in the table replacing its current values.
    '************************************************************************************
    ''' <summary>
    ''' Updates a single row in the table replacing its current data
    ''' </summary>
    ''' <param name="strLicenseServerKey">varchar(100) field</param>
    ''' <param name="strLicenseServerValue">varchar(50) field</param>
    ''' <param name="dtLicenseServerDate">datetime field</param>
    ''' <remarks>All passed parameters are expected to match the value types and names in the declarations region of the <msgroup>clsDbxLicenseServer</msgroup>.  Failure to pass the expected parameter names can result in potential serious data loss if a parameter is added, deleted or shifted in the declarations region.</remarks>
    Friend Shared Sub Update(ByVal strLicenseServerKey As String, ByVal strLicenseServerValue As String, ByVal dtLicenseServerDate As Date)

        ' Only rows whose key matches are changed, and the key itself is never written. The
        ' affected row count is ignored, so a key with no row changes nothing and raises no error.
        Try
            'Create the main SQL query
            Const strSQL As String = "UPDATE [xLicenseServer] SET [LicenseServerValue] = @LicenseServerValue, [LicenseServerDate] = @LicenseServerDate WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Each call opens its own connection, so the update commits on its own and cannot
                ' join a caller's transaction.
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add field data
                    scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                    ' A Nothing string leaves the parameter without a value and the command fails.
                    ' A string longer than the column is checked by the server, since no size is
                    ' set here.
                    scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = strLicenseServerValue
                    ' Stored with datetime precision of about 3 ms. An unset Date is below the
                    ' datetime range and fails.
                    scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = dtLicenseServerDate

                    'Update the record
                    scCommand.ExecuteNonQuery()
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    '************************************************************************************
    ' Overload accepting a clsDrxLicenseServer object. The drRow parameter is expected to
    ' match the value types and names in the declarations region of the clsDrxLicenseServer
    ' class.
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal drRow As clsDrxLicenseServer)

        ' The key read from drRow only selects the row and is never written, so this overload
        ' cannot change a row's key. If no row has that key, nothing changes and no error is
        ' raised.
        Try
            'Create the main SQL query
            Const strSQL As String = "UPDATE [xLicenseServer] SET [LicenseServerValue] = @LicenseServerValue, [LicenseServerDate] = @LicenseServerDate WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add field data from drRow
                    scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerKey)
                    scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerValue)
                    scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = drRow(FieldNameLicenseServerDate)

                    'Update the record
                    scCommand.ExecuteNonQuery()
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    '************************************************************************************
    ' Overload accepting parameter with names and types matching of any the columns in 
    ' [xLicenseServer] table.
    ' Updates the record with the given key replacing the values of the specified fields.
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates records replacing the values of the specified fields
    ''' </summary>
    ''' <param name="aspParams">A list of parameters with names and values</param>
    ''' <remarks>All passed parameter names are expected to match the column names of the table SQL [xLicenseServer].  Failure to pass the expected parameter names can result in potential serious data loss if a parameter is added, deleted or shifted in the declarations region.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal strLicenseServerKey As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim aList As New List(Of String)

        ' The SET list holds only the passed columns, and other columns keep their values. A key
        ' with no row updates nothing and raises no error.
        Try
            ' Pass at least one parameter. An empty array leaves the SET list empty, the server
            ' rejects the statement, and the error comes back as ApplicationException. Do not
            ' include @LicenseServerKey here: the key is added separately, and a second parameter
            ' with that name makes the statement fail.
            For Each sp As SqlParameter In aspParams
                ' Names are checked before any connection is opened, so a bad name fails without
                ' touching the database. The exception is raised inside Try, so it reaches the
                ' caller wrapped in ApplicationException with the Update prefix.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The column name is the parameter name without its leading "@". For example,
                ' "@LicenseServerValue" becomes "[LicenseServerValue] = @LicenseServerValue".
                ' Every name must match a column of [xLicenseServer], or the server rejects the
                ' statement.
                aList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            'Create the main SQL query
            Dim strSQL As String = "UPDATE [xLicenseServer] SET " & String.Join(", ", aList.ToArray()) & " WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add field data from the parameter list
                    scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                    ' A SqlParameter can belong to only one command's parameter collection at a
                    ' time. The objects passed in are attached to this command, so callers need
                    ' new parameter instances for each call rather than reusing the same ones.
                    scCommand.Parameters.AddRange(aspParams)

                    'Update the record
                    scCommand.ExecuteNonQuery()
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub


    '************************************************************************************
    ' Overload accepting a Connection object and parameters matching fields in SQL table 
    ' [xLicenseServer]. Updates a single row in the table replacing its current values.
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="strLicenseServerKey">varchar(100) field</param>
    ''' <param name="strLicenseServerValue">varchar(50) field</param>
    ''' <param name="dtLicenseServerDate">datetime field</param>
    ''' <remarks>All passed parameters are expected to match the value types and names in the declarations region of the <msgroup>clsDbxLicenseServer</msgroup>.  Failure to pass the expected parameter names can result in potential serious data loss if a parameter is added, deleted or shifted in the declarations region.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String, ByVal strLicenseServerValue As String, ByVal dtLicenseServerDate As Date)

        ' Runs on the caller's open connection and leaves it open. A pending local transaction on
        ' that connection makes this command throw, because none is set here.
        Try
            'Create the main SQL query
            Const strSQL As String = "UPDATE [xLicenseServer] SET [LicenseServerValue] = @LicenseServerValue, [LicenseServerDate] = @LicenseServerDate WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add field data
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = strLicenseServerValue
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = dtLicenseServerDate

                'Update the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="drRow">A data row packet containing the <msgroup>clsDrxLicenseServer</msgroup> types resulting from a database table sql of the table</param>
    ''' <remarks>The drRow parameter is expected to match the value types and names in the declarations region of the <msgroup>clsDrxLicenseServer</msgroup>.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxLicenseServer)
        ' Runs on the caller's open connection and leaves it open. A pending local transaction on
        ' that connection makes this command throw, because none is set here.
        Try
            'Create the main SQL query
            Const strSQL As String = "UPDATE [xLicenseServer] SET [LicenseServerValue] = @LicenseServerValue, [LicenseServerDate] = @LicenseServerDate WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add field data from drRow
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerKey)
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerValue)
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = drRow(FieldNameLicenseServerDate)

                'Update the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="strLicenseServerKey">varchar(100) field</param>
    ''' <param name="aspParams">A list of parameters with names and values</param>
    ''' <remarks>All passed parameter names are expected to match the column names of the table SQL [xLicenseServer].  Failure to pass the expected parameter names can result in potential serious data loss if a parameter is added, deleted or shifted in the declarations region.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim aList As New List(Of String)

        ' Runs on the caller's open connection and leaves it open. A pending local transaction on
        ' it makes this command throw.
        Try
            ' Needs at least one parameter, because an empty array produces an empty SET list that
            ' the server rejects. @LicenseServerKey must stay out of the array, because the key
            ' parameter is added separately and a duplicate name fails the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Each name maps to a column by dropping the leading "@". For example,
                ' "@LicenseServerDate" gives "[LicenseServerDate] = @LicenseServerDate".
                aList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            'Create the main SQL query
            Dim strSQL As String = "UPDATE [xLicenseServer] SET " & String.Join(", ", aList.ToArray()) & " WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add field data from the parameter list
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                ' The caller's SqlParameter objects become attached to this command, and a
                ' SqlParameter can be in only one collection at a time. Pass new instances on each
                ' call.
                scCommand.Parameters.AddRange(aspParams)

                'Update the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub


    '************************************************************************************
    ' Overload accepting a Connection and Transaction objects and parameters matching 
    ' fields from SQL table [xLicenseServer].
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="stTransaction">An SqlTransaction object including the newly created connection and started explicit transaction</param>
    ''' <param name="strLicenseServerKey">varchar(100) field</param>
    ''' <param name="strLicenseServerValue">varchar(50) field</param>
    ''' <param name="dtLicenseServerDate">datetime field</param>
    ''' <remarks>All passed parameters are expected to match the value types and names in the declarations region of the <msgroup>clsDbxLicenseServer</msgroup>.  Failure to pass the expected parameter names can result in potential serious data loss if a parameter is added, deleted or shifted in the declarations region.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strLicenseServerKey As String, ByVal strLicenseServerValue As String, ByVal dtLicenseServerDate As Date)

        ' stTransaction must belong to scConnection. Commit and rollback stay with the caller.
        Try
            'Create the main SQL query
            Const strSQL As String = "UPDATE [xLicenseServer] SET [LicenseServerValue] = @LicenseServerValue, [LicenseServerDate] = @LicenseServerDate WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add field data
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = strLicenseServerValue
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = dtLicenseServerDate

                'Update the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="stTransaction">An SqlTransaction object including the newly created connection and started explicit transaction.</param>
    ''' <param name="drRow">A data row packet containing the <msgroup>clsDrxLicenseServer</msgroup> types resulting from a database table sql of the table.</param>
    ''' <remarks>The drRow parameter is expected to match the value types and names in the declarations region of the <msgroup>clsDrxLicenseServer</msgroup>.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxLicenseServer)
        ' stTransaction must belong to scConnection. Commit and rollback stay with the caller.
        Try
            'Create the main SQL query
            Const strSQL As String = "UPDATE [xLicenseServer] SET [LicenseServerValue] = @LicenseServerValue, [LicenseServerDate] = @LicenseServerDate WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add field data from drRow
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerKey)
                scCommand.Parameters.Add("@LicenseServerValue", SqlDbType.VarChar).Value = drRow(FieldNameLicenseServerValue)
                scCommand.Parameters.Add("@LicenseServerDate", SqlDbType.DateTime).Value = drRow(FieldNameLicenseServerDate)

                'Update the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <overloadsdoc>
    ''' <summary>
    ''' Updates a single row in the table replacing its current values
    ''' </summary>
    ''' <param name="scConnection">A connection object that is already defined to an initialized</param>
    ''' <param name="stTransaction">An SqlTransaction object including the newly created connection and started explicit transaction.</param>
    ''' <param name="strLicenseServerKey">varchar(100) field</param>
    ''' <param name="aspParams">A list of parameters with names and values</param>
    ''' <remarks>All passed parameter names are expected to match the column names of the table SQL [xLicenseServer].  Failure to pass the expected parameter names can result in potential serious data loss if a parameter is added, deleted or shifted in the declarations region.</remarks>
    ''' </overloadsdoc>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strLicenseServerKey As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim aList As New List(Of String)

        ' stTransaction must belong to scConnection. Commit and rollback stay with the caller.
        Try
            ' Needs at least one parameter, because an empty SET list is rejected by the server.
            ' Keep @LicenseServerKey out of the array, because it is added separately below and a
            ' duplicate name fails.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Each name maps to a column by dropping the leading "@". For example,
                ' "@LicenseServerValue" gives "[LicenseServerValue] = @LicenseServerValue".
                aList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            'Create the main SQL query
            Dim strSQL As String = "UPDATE [xLicenseServer] SET " & String.Join(", ", aList.ToArray()) & " WHERE [LicenseServerKey] = @LicenseServerKey"

            'Create a database command on the connection using the main SQL query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add field data from the parameter list
                scCommand.Parameters.Add("@LicenseServerKey", SqlDbType.VarChar).Value = strLicenseServerKey
                ' The passed SqlParameter objects join this command's collection, and a parameter
                ' can be in only one collection at a time. Create new ones for each call.
                scCommand.Parameters.AddRange(aspParams)

                'Update the record
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Update: Error updating record in table ""xLicenseServer"": " & ex.Message, ex)
        End Try

    End Sub


#End Region 'Public Sub [Update]()

#Region "Function GetDataRow()"

    ''' <summary>
    ''' Returns a typed DataRow that is composed of singular corresponding type fields that are derived from the SQL table [xLicenseServer]
    ''' </summary>
    ''' <remarks>This code can be used to update a table's row.</remarks>
    Friend Shared Function GetDataRow() As clsDrxLicenseServer
        ' Stays Nothing when the table has no rows, and that is what the caller receives.
        Dim drRow As clsDrxLicenseServer = Nothing

        Try
            'Create the main SQL query
            Const strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Reads on its own connection, so it does not see uncommitted changes made inside
                ' a caller's transaction.
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Create a data adapter to fill a typed data table with the returned data
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        'Create a data table and fill it with the returned records
                        Using dtTable As New clsDtxLicenseServer
                            ' Only the first filled row is returned, and any other rows are
                            ' discarded. The query has no ORDER BY, so when the table holds
                            ' several rows, which one comes first is up to the server.
                            daAdapter.Fill(dtTable)

                            'Check if any rows were returned
                            If (dtTable.Rows.Count > 0) Then
                                'Lift the first row returned
                                drRow = dtTable.Rows(0)
                            End If

                        End Using
                    End Using
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataRow: Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function


    '************************************************************************************
    ' Overload accepting parameters with names and types matching of any the columns in SQL table
    ' [xLicenseServer]. Can be used for retrieving the record(s) matching the passed parameters.
    ' Returns a typed DataRow that is composed of singular corresponding type fields that are derived from your SQL table.  If no row is returned nothing is returned.
    '************************************************************************************
    ''' <overloadsdoc>
    ''' <summary>
    ''' Returns a typed DataRow that is composed of singular corresponding type fields that are derived from the SQL table [xLicenseServer]
    ''' </summary>
    ''' <remarks>This code can be used to update a table's row.</remarks>
    ''' </overloadsdoc>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer
        ' Stays Nothing when no row matches all the parameters, and that is what the caller
        ' receives.
        Dim drRow As clsDrxLicenseServer = Nothing

        Try
            Dim aList As New List(Of String)

            'Create the main SQL query
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

            ' Names are checked before the connection opens. A name without a leading "@" throws
            ' here and is wrapped as a GetDataRow error below.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. The column part of the condition is
                ' the name without its "@" characters, compared for equality with the parameter.
                aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' With no parameters there is no WHERE clause, and the whole table is read.
            If (aList.Count > 0) Then
                ' Conditions are joined with AND, so a row must match every parameter passed. For
                ' example, key and value parameters give "WHERE [LicenseServerKey] =
                ' @LicenseServerKey AND [LicenseServerValue] = @LicenseServerValue".
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create a database connection and open it
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                'Create a database command on the connection using the main SQL query
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add field data from the parameter list
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a data adapter to fill a typed data table with the returned data
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        'Create a data table and fill it with the returned records
                        Using dtTable As New clsDtxLicenseServer
                            ' Only the first matching row is returned. Without ORDER BY, which of
                            ' several matches comes first is up to the server.
                            daAdapter.Fill(dtTable)

                            'Check if any rows were returned
                            If (dtTable.Rows.Count > 0) Then
                                'Lift the first row returned
                                drRow = dtTable.Rows(0)
                            End If

                        End Using
                    End Using
                End Using

                'Manually close the database connection
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataRow: Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

#End Region 'Function GetDataRow()

End Class 'clsDbxLicenseServer
