Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbxSalutation

#Region " Constants "

    ''' <summary>
    ''' The FieldName constants index the row passed to the DataRow overloads. The SQL text spells
    ''' the same column names literally, so renaming a column means changing both.
    ''' </summary>
    Public Const FieldNameSalutationID As String = "SalutationID"
    ''' <summary>
    ''' BigInt maps to Long, which matches the Long key parameters and the CLng conversion of new
    ''' keys.
    ''' </summary>
    Public Const FieldTypeSalutationID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameSalutationName As String = "SalutationName"
    ''' <summary>
    ''' VarChar is non-Unicode. Every name parameter below uses this same type.
    ''' </summary>
    Public Const FieldTypeSalutationName As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Methods "

    ''' <summary>
    ''' Create a new record in the underlying table.  Returns the new autonumber key value.
    ''' </summary>
    Friend Shared Function Insert(ByVal strSalutationName As String) As Long

        Try
            Dim strSQLcommand As String

            'Insert the new record and return the autonumber key
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationName]) VALUES (@SalutationName)"

            'Create connection and command
            'These objects will be cleaned up when the using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Each call opens its own connection. This insert therefore commits on its own and
                ' is not part of any transaction the caller may hold elsewhere.
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, cnConnection)
                    cmCommand.CommandTimeout = 30

                    'Add parameters and values
                    cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                    'Insert record
                    cmCommand.ExecuteNonQuery()
                End Using

                'Get new autonumber key value
                Using cmCommand As New SqlClient.SqlCommand("SELECT @@Identity", cnConnection)
                    ' @@IDENTITY is scoped to the session, so this query must run on the same open
                    ' connection and after the INSERT. The value comes back as a numeric, and CLng
                    ' turns it into Long. If no identity was produced in this session the value is
                    ' DBNull, CLng throws, and the catch below wraps the error.
                    cmCommand.CommandTimeout = 30

                    'Return autonumber value
                    Insert = CLng(cmCommand.ExecuteScalar())
                End Using

                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not wrapped into the
            ' ApplicationException below.
            Throw

        Catch exError As Exception
            ' Every other failure is wrapped. The message is prefixed with the method and table
            ' name, and the original exception is kept as InnerException.
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Create a new record in the underlying table.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngSalutationID As Long, ByVal strSalutationName As String)

        Try
            Dim strSQLcommand As String

            'Insert the new record
            strSQLcommand = "SET IDENTITY_INSERT [xSalutation] ON; INSERT INTO [xSalutation] ([SalutationID], [SalutationName]) VALUES (@SalutationID, @SalutationName); SET IDENTITY_INSERT [xSalutation] OFF"

            'Create connection and command
            'These objects will be cleaned up when the using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' This uses its own connection, so the row commits independently of any caller
                ' transaction.
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, cnConnection)
                    cmCommand.CommandTimeout = 30

                    'Add parameters and values
                    cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                    ' The key comes from the caller instead of being generated, so nothing is read
                    ' back after this insert.
                    cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                    'Insert record
                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table. Updates the provided DataRow with the
    ''' new autonumber key value.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxSalutation)

        Try
            Dim strSQLcommand As String

            'Insert the new record and gather the autonumber key
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationName]) VALUES (@SalutationName)"

            'Create connection and command
            'These objects will be cleaned up when the using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' This uses its own connection. The key read below only works because the INSERT
                ' and the SELECT share this one session.
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, cnConnection)
                    cmCommand.CommandTimeout = 30

                    'Add parameters and values
                    cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                    'Insert record
                    cmCommand.ExecuteNonQuery()
                End Using

                'Get new autonumber key value
                Using cmCommand As New SqlClient.SqlCommand("SELECT @@Identity", cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The scalar is assigned as returned, without CLng, unlike the Long-returning
                    ' Insert. A NULL identity reaches the row as DBNull instead of raising an
                    ' error on this line.
                    drRow(FieldNameSalutationID) = cmCommand.ExecuteScalar()
                End Using

                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.InsertAutoKeys: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table. 
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxSalutation)

        Try
            Dim strSQLcommand As String

            'Insert the new record
            strSQLcommand = "SET IDENTITY_INSERT [xSalutation] ON; INSERT INTO [xSalutation] ([SalutationID], [SalutationName]) VALUES (@SalutationID, @SalutationName); SET IDENTITY_INSERT [xSalutation] OFF"

            'Create connection and command
            'These objects will be cleaned up when the using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, cnConnection)
                    cmCommand.CommandTimeout = 30

                    'Add parameters and values
                    cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                    ' Both values are read from the row. A DBNull in the row is sent as SQL NULL.
                    cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                    'Insert record
                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table using the provided connection.
    ''' Returns the new autonumber key value.
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strSalutationName As String) _
        As Long

        ' The connection belongs to the caller. It must already be open, and it is neither opened,
        ' closed nor disposed here.
        Try
            Dim strSQLcommand As String

            'Insert the new record and return the autonumber key
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationName]) VALUES (@SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

            'Get new autonumber key value
            Using cmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' This runs on the same caller connection as the INSERT above, so @@IDENTITY reads
                ' this session's most recent identity value. Any other identity-producing
                ' statement run on this connection between the two commands would change that
                ' value.
                cmCommand.CommandTimeout = 30

                'Return autonumber value
                Insert = CLng(cmCommand.ExecuteScalar())
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Create a new record in the underlying table using the provided connection.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngSalutationID As Long, ByVal strSalutationName As String)

        ' The caller's connection must already be open. The key is supplied by the caller and is
        ' not read back.
        Try
            Dim strSQLcommand As String

            'Insert the new record
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationID], [SalutationName]) VALUES (@SalutationID, @SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table using the provided connection.
    ''' Updates the provided DataRow with the autonumber key value.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrxSalutation)

        ' The caller's connection must already be open and is left open afterwards.
        Try
            Dim strSQLcommand As String

            'Insert the new record and gather the autonumber key
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationName]) VALUES (@SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

            'Get new autonumber key value
            Using cmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 30
                ' The row receives the raw scalar from the same session as the INSERT. A NULL
                ' identity is stored rather than thrown here.
                drRow(FieldNameSalutationID) = cmCommand.ExecuteScalar()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.InsertAutoKeys: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table using the provided connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrxSalutation)

        ' The caller's connection must already be open. Both key and name come from the row, and a
        ' DBNull is sent as SQL NULL.
        Try
            Dim strSQLcommand As String

            'Insert the new record
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationID], [SalutationName]) VALUES (@SalutationID, @SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table using the provided active transaction.
    ''' Returns the new autonumber key value.
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal strSalutationName As String) _
        As Long

        ' Both commands carry the transaction. SqlClient rejects any command on a connection with
        ' a pending local transaction unless the command is enlisted in that transaction.
        Try
            Dim strSQLcommand As String

            'Insert the new record and return the autonumber key
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationName]) VALUES (@SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

            'Get new autonumber key value
            Using cmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity read happens inside the same transaction. If the caller later rolls
                ' back, the returned key refers to a row that no longer exists.
                cmCommand.CommandTimeout = 30

                'Return autonumber value
                Insert = CLng(cmCommand.ExecuteScalar())
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Create a new record in the underlying table using the provided active transaction.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngSalutationID As Long, _
        ByVal strSalutationName As String)

        ' Both the connection and the transaction belong to the caller. Nothing is committed here,
        ' so the row exists only once the caller commits.
        Try
            Dim strSQLcommand As String

            'Insert the new record
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationID], [SalutationName]) VALUES (@SalutationID, @SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table using the provided active transaction.
    ''' Updates the provided DataRow with the autonumber key value.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal drRow As clsDrxSalutation)

        ' Both the connection and the transaction belong to the caller. The key stored in the row
        ' stays meaningful only if the caller commits.
        Try
            Dim strSQLcommand As String

            'Insert the new record and gather the autonumber key
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationName]) VALUES (@SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

            'Get new autonumber key value
            Using cmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The same transaction is used as for the INSERT. A rollback leaves this key in
                ' the row without a matching record.
                drRow(FieldNameSalutationID) = cmCommand.ExecuteScalar()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.InsertAutoKeys: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Create a new record in the underlying table using the provided active transaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal drRow As clsDrxSalutation)

        ' Nothing is committed here. The caller's transaction decides whether the row persists.
        Try
            Dim strSQLcommand As String

            'Insert the new record
            strSQLcommand = "INSERT INTO [xSalutation] ([SalutationID], [SalutationName]) VALUES (@SalutationID, @SalutationName)"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                'Insert record
                cmCommand.ExecuteNonQuery()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Insert: Error inserting record to table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngSalutationID As Long, ByVal strSalutationName As String)

        ' The row count from ExecuteNonQuery is not checked. An ID that matches no row changes
        ' nothing and raises no error.
        Try
            Dim strSQLcommand As String

            'Update non-key values in the record
            strSQLcommand = "UPDATE [xSalutation] SET [SalutationName] = @SalutationName WHERE [SalutationID] = @SalutationID"

            'Create connection and command
            'These objects will be cleaned up when the using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' This uses its own connection, so the update commits immediately and
                ' independently of any caller transaction.
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, cnConnection)
                    cmCommand.CommandTimeout = 30

                    'Add parameters and values
                    cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                    cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                    'Update record
                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxSalutation)

        ' As with the scalar overload, an ID that matches no row updates nothing and raises no
        ' error.
        Try
            Dim strSQLcommand As String

            'Update non-key values in the record
            strSQLcommand = "UPDATE [xSalutation] SET [SalutationName] = @SalutationName WHERE [SalutationID] = @SalutationID"

            'Create connection and command
            'These objects will be cleaned up when the using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, cnConnection)
                    cmCommand.CommandTimeout = 30

                    'Add parameters and values
                    cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                    ' Both values come from the row. A DBNull name is sent as SQL NULL.
                    cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                    'Update record
                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table with all values explicitly provided
    ''' with the SqlParameter array. Parameter names should exactly match field names.
    ''' </summary>
    ''' <param name="lngSalutationID">Primary key field of record to update. To update foreign key, pass its new value as a SqlParameter in the next arg.</param>
    ''' <param name="aspParams">Pass parameter name, SqlDbType, and value for each field you wish to update. ex: New SqlParameter("@MyField", SqlDbType.VarChar).Value = "new value"</param>
    Friend Shared Sub Update(ByVal lngSalutationID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Each parameter name, minus its leading '@', becomes the column name. For example, a
        ' parameter "@SalutationName" yields "[SalutationName] = @SalutationName".
        Dim strSQLCommand As String
        ' With no parameters this list stays empty, so the SET clause is blank and the server
        ' rejects the statement. That error is wrapped like any other.
        Dim strSetFields As New List(Of String)
        ' Names are checked before any connection opens. A bad name throws inside this Try, so it
        ' is wrapped again by the catch below, and the caller sees an ApplicationException whose
        ' InnerException names the parameter.
        Try
            'Validate parameter names
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' A Nothing entry in the array fails here with a NullReferenceException, and that
                ' exception is wrapped as well.
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' TrimStart removes every leading '@', so "@@X" also maps to column [X].
                strSetFields.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            'Build update command
            strSQLCommand = "UPDATE [xSalutation] SET " & String.Join(", ", strSetFields.ToArray()) & " WHERE [SalutationID] = @SalutationID"
            'Create connection and command
            'These objects will be cleaned up when the Using block completes
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'Open connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQLCommand, cnConnection)
                    'Add parameters and values
                    cmCommand.CommandTimeout = 30
                    ' The key parameter is added separately. The WHERE clause always names
                    ' @SalutationID.
                    cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                    ' AddRange attaches the caller's own SqlParameter objects. SqlClient refuses
                    ' to add a parameter that another collection already holds, so these objects
                    ' cannot be attached to a second command while this one holds them.
                    cmCommand.Parameters.AddRange(aspParams)
                    'Update record
                    cmCommand.ExecuteNonQuery()
                End Using
                'Close connection
                cnConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the underlying table.
    ''' </summary>
    Friend Shared Sub Update _
        (ByVal scConnection As SqlClient.SqlConnection, _
         ByVal lngSalutationID As Long, ByVal strSalutationName As String)

        ' The caller's connection must already be open and is left open. The row count is not
        ' checked.
        Try
            Dim strSQLcommand As String

            'Update non-key values in the record
            strSQLcommand = "UPDATE [xSalutation] SET [SalutationName] = @SalutationName WHERE [SalutationID] = @SalutationID"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                'Update record
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table.
    ''' </summary>
    Friend Shared Sub Update _
        (ByVal scConnection As SqlClient.SqlConnection, _
         ByVal drRow As clsDrxSalutation)

        ' The caller's connection must already be open. Both values come from the row.
        Try
            Dim strSQLcommand As String

            'Update non-key values in the record
            strSQLcommand = "UPDATE [xSalutation] SET [SalutationName] = @SalutationName WHERE [SalutationID] = @SalutationID"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                'Update record
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table.
    ''' </summary>
    Friend Shared Sub Update _
        (ByVal scConnection As SqlClient.SqlConnection, _
         ByVal lngSalutationID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This uses the same column mapping and empty-array behaviour as the own-connection
        ' overload, but runs on the caller's already open connection.
        Dim strSQLCommand As String
        Dim strSetFields As New List(Of String)
        Try
            'Validate parameter names
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' The check runs before any SQL is sent. A failure is wrapped again by the catch
                ' below.
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                strSetFields.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            'Build update command
            strSQLCommand = "UPDATE [xSalutation] SET " & String.Join(", ", strSetFields.ToArray()) & " WHERE [SalutationID] = @SalutationID"
            'Create command
            'This object will be cleaned up when the Using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                'Add parameters and values
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                ' These are the caller's SqlParameter objects, and while this command holds them
                ' they cannot be added to another command's collection.
                cmCommand.Parameters.AddRange(aspParams)
                'Update record
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table using the provided active transaction.
    ''' </summary>
    Friend Shared Sub Update _
        (ByVal scConnection As SqlClient.SqlConnection, _
         ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal lngSalutationID As Long, _
         ByVal strSalutationName As String)

        ' The command is enlisted in the caller's transaction. Nothing is committed here, and the
        ' row count is not checked.
        Try
            Dim strSQLcommand As String

            'Update non-key values in the record
            strSQLcommand = "UPDATE [xSalutation] SET [SalutationName] = @SalutationName WHERE [SalutationID] = @SalutationID"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = strSalutationName

                'Update record
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table using the provided active transaction.
    ''' </summary>
    Friend Shared Sub Update _
        (ByVal scConnection As SqlClient.SqlConnection, _
         ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal drRow As clsDrxSalutation)

        ' The command is enlisted in the caller's transaction. Both values come from the row.
        Try
            Dim strSQLcommand As String

            'Update non-key values in the record
            strSQLcommand = "UPDATE [xSalutation] SET [SalutationName] = @SalutationName WHERE [SalutationID] = @SalutationID"

            'Create command
            'This object will be cleaned up when the using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLcommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                'Add parameters and values
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                cmCommand.Parameters.Add("@SalutationName", SqlDbType.VarChar).Value = drRow(FieldNameSalutationName)

                'Update record
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the underlying table using the provided active transaction.
    ''' </summary>
    Friend Shared Sub Update _
        (ByVal scConnection As SqlClient.SqlConnection, _
         ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal lngSalutationID As Long, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This uses the same column mapping as the other parameter-array overloads, with the
        ' command enlisted in the caller's transaction. An empty array still produces a blank SET
        ' clause that the server rejects.
        Dim strSQLCommand As String
        Dim strSetFields As New List(Of String)
        Try
            'Validate parameter names
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                strSetFields.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            'Build update command
            strSQLCommand = "UPDATE [xSalutation] SET " & String.Join(", ", strSetFields.ToArray()) & " WHERE [SalutationID] = @SalutationID"
            'Create command
            'This object will be cleaned up when the Using block completes
            Using cmCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                'Add parameters and values
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                ' These are the caller's SqlParameter objects, and they stay attached to this
                ' command's collection.
                cmCommand.Parameters.AddRange(aspParams)
                'Update record
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.Update: Error updating record in table ""xSalutation"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

End Class
