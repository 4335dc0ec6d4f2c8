Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbqItemType

    ' Fields.
    Public Const FieldNameItemTypeID As String = "ItemTypeID"
    ''' <summary>
    ''' BigInt is a 64-bit integer, matching the Long keys taken and returned below.
    ''' </summary>
    Public Const FieldTypeItemTypeID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' Column names also serve as keys into clsDrqItemType rows, so they must match the row's
    ''' column names exactly.
    ''' </summary>
    Public Const FieldNameItemTypeName As String = "ItemTypeName"
    ''' <summary>
    ''' VarChar is a non-Unicode type, so characters outside the column's code page may not be
    ''' stored as entered.
    ''' </summary>
    Public Const FieldTypeItemTypeName As SqlDbType = SqlDbType.VarChar

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Success: RETURN - Database value of primary key.
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Function Insert(strItemTypeName As String) As Long
        ' Opens and disposes its own connection from g_strConnectionString. The insert and the
        ' identity read therefore share one session, and with no transaction each statement
        ' commits on its own. The ThreadAbortException handler must stay before the general
        ' handler so an abort passes through unwrapped. Every other error is wrapped with the
        ' original kept as InnerException.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " & _
                                      "([ItemTypeName]) VALUES " & _
                                      "(@ItemTypeName)"
            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, insert, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Each statement may run for up to 30 seconds. A timeout raises a
                    ' SqlException, which the handler below wraps.
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from function arguments.
                    scCommand.Parameters.Add( _
                     "@ItemTypeName", SqlDbType.VarChar).Value = _
                     strItemTypeName

                    ' Add new record.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Get value returned from identity field.
                Using scCommand As New SqlCommand("SELECT @@Identity", _
                 scConnection)

                    ' @@Identity is read on the same connection right after the insert because its
                    ' value belongs to the session; a read on another connection would not see
                    ' this insert. SQL Server returns it as a numeric value, which CLng converts,
                    ' e.g. 42 becomes 42L. If no identity value exists for the session the result
                    ' is NULL, CLng throws, and the handler below wraps that error.
                    scCommand.CommandTimeout = 30

                    ' Return value of new record.
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " & _
             "Error inserting record to table ""qItemType"": " & _
            exException.Message, exException)
        End Try
    End Function

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    ' Taking the primary key from the function argument.
    '
    ' lngItemTypeID: Item type primary key.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Insert(lngItemTypeID As Long, strItemTypeName As String)
        ' The key is sent explicitly instead of being generated. ItemTypeID is an identity
        ' column, so the statement itself switches IDENTITY_INSERT on for the table around the
        ' insert, on the new connection opened here.
        Try
            ' Build database command.
            Const strSQL As String = "SET IDENTITY_INSERT [qItemType] ON; INSERT INTO [qItemType] " &
                                      "([ItemTypeID], [ItemTypeName]) " &
                                      "VALUES " &
                                      "(@ItemTypeID, @ItemTypeName); SET IDENTITY_INSERT [qItemType] OFF"
            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, insert, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from function arguments.
                    scCommand.Parameters.Add( _
                     "@ItemTypeID", SqlDbType.BigInt).Value = _
                     lngItemTypeID
                    ' A Nothing name leaves the parameter value unset, and SqlClient then reports
                    ' the parameter as not supplied. To store NULL the value must be DBNull.Value.
                    scCommand.Parameters.Add( _
                     "@ItemTypeName", SqlDbType.VarChar).Value = _
                     strItemTypeName

                    ' Add new record.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException(
             "clsDbqItemType.Insert: " +
             "Error inserting record to table ""qItemType"": " +
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub InsertAutoKeys(drRow As clsDbqItemType.clsDrqItemType)
        ' Like the first Insert, but the name is read from the row and the generated key is
        ' written back into the row instead of being returned.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " & _
                                      "([ItemTypeName]) VALUES " & _
                                      "(@ItemTypeName)"
            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, insert, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Row values are passed as stored, so a DBNull column reaches the database as
                    ' NULL.
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from function arguments.
                    scCommand.Parameters.Add( _
                     "@ItemTypeName", SqlDbType.VarChar).Value = _
                     drRow(FieldNameItemTypeName)

                    ' Add new record.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Get value returned from identity field.
                Using scCommand As New SqlCommand("SELECT @@Identity", _
                 scConnection)

                    ' The scalar is stored in the row's ItemTypeID column as returned, without
                    ' CLng, so converting the numeric value, or storing a NULL, is left to the
                    ' row.
                    scCommand.CommandTimeout = 30

                    ' Return value of new record.
                    drRow(FieldNameItemTypeID) = _
                     scCommand.ExecuteScalar
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.InsertAutoKeys: " + _
             "Error inserting record to table ""qItemType"": " + _
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub InsertManualKeys(drRow As clsDbqItemType.clsDrqItemType)
        ' The key is read from the row's ItemTypeID column rather than generated. The row must
        ' already hold the key before the call.
        Try
            ' Build database command.
            Const strSQL As String = "SET IDENTITY_INSERT [qItemType] ON; INSERT INTO [qItemType] " & _
                                      "([ItemTypeID], [ItemTypeName]) " & _
                                      "VALUES " & _
                                      "(@ItemTypeID, @ItemTypeName); SET IDENTITY_INSERT [qItemType] OFF"
            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, insert, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from function arguments.
                    scCommand.Parameters.Add( _
                     "@ItemTypeID", SqlDbType.BigInt).Value = _
                     drRow(FieldNameItemTypeID)
                    ' A DBNull name in the row is written as NULL. A DBNull key is sent as NULL as
                    ' well.
                    scCommand.Parameters.Add( _
                     "@ItemTypeName", SqlDbType.VarChar).Value = _
                     drRow(FieldNameItemTypeName)

                    ' Add new record.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " + _
             "Error inserting record to table ""qItemType"": " + _
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' scConnection: An open SQL Connection to use.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Success: RETURN - Database value of primary key.
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Function Insert(scConnection As SqlConnection, _
                                  strItemTypeName As String) As Long
        ' The caller owns scConnection. It must already be open, and it is neither opened nor
        ' closed here. If a transaction is active on it, use the overload that takes the
        ' transaction, because SqlClient throws for a command that omits it.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " & _
                                      "([ItemTypeName]) VALUES " & _
                                      "(@ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 strItemTypeName

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using

            ' Get value returned from identity field.
            Using scCommand As New SqlCommand("SELECT @@Identity", _
             scConnection)

                ' The identity read must use the same connection as the insert, and that
                ' connection must stay open between the two commands. The caller must not run
                ' another insert on it in between.
                scCommand.CommandTimeout = 30

                ' Return value of new record.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " & _
             "Error inserting record to table ""qItemType"": " & _
            exException.Message, exException)
        End Try
    End Function

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    ' Taking the primary key from the function argument.
    '
    ' scConnection: An open SQL Connection to use.
    ' lngItemTypeID: Item type primary key.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Insert(scConnection As SqlConnection, _
                             lngItemTypeID As Long, _
                             strItemTypeName As String)
        ' The key is sent explicitly. If ItemTypeID is an identity column, the IDENTITY_INSERT
        ' setting on the caller's connection decides whether the value is accepted.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " + _
                                      "([ItemTypeID], [ItemTypeName]) " + _
                                      "VALUES " + _
                                      "(@ItemTypeID, @ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 lngItemTypeID
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 strItemTypeName

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " +
             "Error inserting record to table ""qItemType"": " +
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' scConnection: An open SQL Connection to use.
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, _
                                     drRow As clsDbqItemType.clsDrqItemType)
        ' Same flow on the caller's open connection. The connection is left open afterwards.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " & _
                                      "([ItemTypeName]) VALUES " & _
                                      "(@ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 drRow(FieldNameItemTypeName)

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using

            ' Get value returned from identity field.
            Using scCommand As New SqlCommand("SELECT @@Identity", _
             scConnection)

                ' The scalar goes straight into the row's ItemTypeID column, so the row holds the
                ' new key after a successful call. If the insert fails first, the row keeps its
                ' earlier value.
                scCommand.CommandTimeout = 30

                ' Return value of new record.
                drRow(FieldNameItemTypeID) = scCommand.ExecuteScalar
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.InsertAutoKeys: " + _
             "Error inserting record to table ""qItemType"": " + _
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    ' Taking the primary key from the class field.
    '
    ' scConnection: An open SQL Connection to use.
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, _
                                       drRow As clsDbqItemType.clsDrqItemType)
        ' The key comes from the row, and the connection is the caller's. Any IDENTITY_INSERT
        ' setting on that session applies.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " + _
                                      "([ItemTypeID], [ItemTypeName]) " + _
                                      "VALUES " + _
                                      "(@ItemTypeID, @ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 drRow(FieldNameItemTypeID)
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 drRow(FieldNameItemTypeName)

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " + _
             "Error inserting record to table ""qItemType"": " + _
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' scConnection: An open SQL Connection to use.
    ' stTransaction: An open SQL transaction to use.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Success: RETURN - Database value of primary key.
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Function Insert(scConnection As SqlConnection, _
                                  stTransaction As SqlTransaction, _
                                  strItemTypeName As String) As Long
        ' Both the connection and the transaction belong to the caller. Nothing here commits or
        ' rolls back, so after a wrapped error the caller decides the transaction's fate.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " & _
                                      "([ItemTypeName]) VALUES " & _
                                      "(@ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection, _
             stTransaction)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 strItemTypeName

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using

            ' Get value returned from identity field.
            Using scCommand As New SqlCommand("SELECT @@Identity", _
             scConnection, stTransaction)

                ' The identity query carries the same transaction as the insert. SqlClient throws
                ' for a command that omits the pending transaction of its connection.
                scCommand.CommandTimeout = 30

                ' Return value of new record.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " & _
             "Error inserting record to table ""qItemType"": " & _
            exException.Message, exException)
        End Try
    End Function

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    ' Taking the primary key from the function argument.
    '
    ' scConnection: An open SQL Connection to use.
    ' stTransaction: An open SQL transaction to use.
    ' lngItemTypeID: Item type primary key.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Insert(scConnection As SqlConnection, _
                             stTransaction As SqlTransaction, _
                             lngItemTypeID As Long, _
                             strItemTypeName As String)
        ' The key is sent explicitly inside the caller's transaction. A rollback by the caller
        ' removes the row.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " + _
                                      "([ItemTypeID], [ItemTypeName]) " + _
                                      "VALUES " + _
                                      "(@ItemTypeID, @ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection, _
             stTransaction)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 lngItemTypeID
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 strItemTypeName

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " +
             "Error inserting record to table ""qItemType"": " +
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' scConnection: An open SQL Connection to use.
    ' stTransaction: An open SQL transaction to use.
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, _
                                     stTransaction As SqlTransaction, _
                                     drRow As clsDbqItemType.clsDrqItemType)
        ' Same flow inside the caller's transaction. Both commands must carry stTransaction.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " + _
                                      "([ItemTypeName]) VALUES " + _
                                      "(@ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection, _
             stTransaction)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 drRow(FieldNameItemTypeName)

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using

            ' Get value returned from identity field.
            Using scCommand As New SqlCommand("SELECT @@Identity", _
             scConnection, stTransaction)

                ' Uses the caller's transaction like the insert above, and writes the new key into
                ' the row even though the transaction may later be rolled back.
                scCommand.CommandTimeout = 30

                ' Return value of new record.
                drRow(FieldNameItemTypeID) = scCommand.ExecuteScalar
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.InsertAutoKeys: " + _
             "Error inserting record to table ""qItemType"": " + _
            exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Inserts the current Item Type record into the
    ' database, creating a new record in the database.
    '
    ' scConnection: An open SQL Connection to use.
    ' stTransaction: An open SQL transaction to use.
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, _
                                       stTransaction As SqlTransaction, _
                                       drRow As clsDbqItemType.clsDrqItemType)
        ' The key comes from the row, and the write stays inside the caller's transaction until it
        ' commits.
        Try
            ' Build database command.
            Const strSQL As String = "INSERT INTO [qItemType] " + _
                                      "([ItemTypeID], [ItemTypeName]) " + _
                                      "VALUES " + _
                                      "(@ItemTypeID, @ItemTypeName)"
            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection, _
             stTransaction)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 drRow(FieldNameItemTypeID)
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 drRow(FieldNameItemTypeName)

                ' Add new record.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Insert: " +
             "Error inserting record to table ""qItemType"": " +
            exException.Message, exException)
        End Try
    End Sub

    ' -----------------------------------------------
    ' Updates the current Item Type record.
    '
    ' lngItemTypeID: Item type primary key.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    ' -----------------------------------------------
    Friend Shared Sub Update(lngItemTypeID As Long, strItemTypeName As String)
        ' ExecuteNonQuery's row count is ignored, so a key that matches no row updates nothing and
        ' raises no error.
        Try
            ' Build database command.
            Const strSQL As String = "UPDATE [qItemType] SET " & _
             "[ItemTypeName] = @ItemTypeName " & _
             "WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, update, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from function arguments.
                    scCommand.Parameters.Add( _
                     "@ItemTypeID", SqlDbType.BigInt).Value = _
                     lngItemTypeID
                    ' A Nothing name is reported by SqlClient as a parameter not supplied. To
                    ' clear the column, the value must be DBNull.Value.
                    scCommand.Parameters.Add( _
                     "@ItemTypeName", SqlDbType.VarChar).Value = _
                     strItemTypeName

                    ' Commit record update.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " & _
             "Error updating record in table ""qItemType"": " & _
             exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Updates the current Item Type record.
    '
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Update(drRow As clsDbqItemType.clsDrqItemType)
        ' Both values are read from the row. A key that matches no record changes nothing and
        ' raises no error, because the affected-row count is not checked.
        Try
            ' Build database command.
            Const strSQL As String = "UPDATE [qItemType] SET " & _
             "[ItemTypeName] = @ItemTypeName " & _
             "WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, update, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from dataset row.
                    scCommand.Parameters.Add( _
                     "@ItemTypeID", SqlDbType.BigInt).Value = _
                     drRow(FieldNameItemTypeID)
                    ' The name is read from the row. A DBNull value clears the column to NULL.
                    scCommand.Parameters.Add( _
                     "@ItemTypeName", SqlDbType.VarChar).Value = _
                     drRow(FieldNameItemTypeName)

                    ' Commit record update.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " & _
             "Error updating record in table ""qItemType"": " & _
             exException.Message, exException)
        End Try
    End Sub

    ' -----------------------------------------------
    ' Updates the current Item Type record in the
    ' database.
    ' Updates only the specified values.
    '
    ' lngItemTypeID: Item type primary key and value to find record with.
    ' aspParams: Array of Sql Parameters to update to.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    ' -----------------------------------------------
    Friend Shared Sub Update(lngItemTypeID As Long, _
                             ParamArray aspParams() As SqlParameter)
        ' The SQL is built at run time because the SET list depends on which parameters are
        ' passed. With no parameters the list is empty and the text becomes "UPDATE [qItemType]
        ' SET  WHERE [ItemTypeID] = @ItemTypeID". SQL Server rejects that as a syntax error, and
        ' the error reaches the caller wrapped in an ApplicationException.
        Dim strSQL As String
        Dim lstAllFields As New List(Of String)

        ' Every name is checked before any connection opens, so one bad name stops the whole
        ' update without touching the database. The ApplicationException thrown here is caught by
        ' the general handler below and wrapped again, so the caller sees the
        ' "clsDbqItemType.Update" prefix followed by this message.
        Try
            For Each spParam As SqlParameter In aspParams
                ' A name without a leading "@" is refused because the same name also serves as the
                ' placeholder in the SET text.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If
                ' Each caller parameter becomes one SET item whose column is its name with the
                ' leading "@" removed. For example, "@ItemTypeName" gives "[ItemTypeName] =
                ' @ItemTypeName". TrimStart removes every leading "@", so "@@X" would give "[X] =
                ' @@X". Items are joined with ", " in the order the parameters were passed.
                lstAllFields.Add("[" + _
                 spParam.ParameterName.TrimStart(New Char() {"@"c}) + _
                 "] = " + _
                 spParam.ParameterName)
            Next

            ' Build database command.
            strSQL = "UPDATE [qItemType] SET " + _
             String.Join(", ", lstAllFields.ToArray) + _
             " WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open connection to database, update, and close connection.
                scConnection.Open()

                ' Open database command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The key parameter is added apart from the caller's list because its name is
                    ' fixed by the WHERE clause text.
                    scCommand.CommandTimeout = 30

                    ' Set database command fields from function arguments.
                    scCommand.Parameters.Add( _
                     "@ItemTypeID", SqlDbType.BigInt).Value = _
                     lngItemTypeID
                    ' The caller's SqlParameter objects are attached to this command's collection.
                    ' SqlClient refuses to add a parameter that already belongs to another
                    ' collection, so each call needs fresh parameter objects. Their types, sizes
                    ' and values are used exactly as given.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Commit record update.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " & _
             "Error updating record in table ""qItemType"": " & _
             exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Updates the current Item Type record.
    '
    ' scConnection: An open SQL Connection to use.
    ' lngItemTypeID: Item type primary key.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, _
                             lngItemTypeID As Long, _
                             strItemTypeName As String)
        ' Runs on the caller's open connection. An unmatched key is silently a no-op, because the
        ' row count is discarded.
        Try
            ' Build database command.
            Const strSQL As String = "UPDATE [qItemType] SET " + _
             "[ItemTypeName] = @ItemTypeName " + _
             "WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 lngItemTypeID
                ' A Nothing name fails with a parameter-not-supplied error, which arrives wrapped
                ' in an ApplicationException.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 strItemTypeName

                ' Commit record update.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " + _
             "Error updating record in table ""qItemType"": " + _
             exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Updates the current Item Type record.
    '
    ' scConnection: An open SQL Connection to use.
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, _
                             drRow As clsDbqItemType.clsDrqItemType)
        ' Runs on the caller's open connection with values from the row. An unmatched key updates
        ' nothing.
        Try
            ' Build database command.
            Const strSQL As String = "UPDATE [qItemType] SET " + _
             "[ItemTypeName] = @ItemTypeName " + _
             "WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from dataset row.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 drRow(FieldNameItemTypeID)
                ' The key and the name both come from the row. A DBNull key matches no record,
                ' because NULL never equals a value in SQL.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 drRow(FieldNameItemTypeName)

                ' Commit record update.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " & _
             "Error updating record in table ""qItemType"": " & _
             exException.Message, exException)
        End Try
    End Sub

    ' -----------------------------------------------
    ' Updates the current Item Type record in the
    ' database.
    ' Updates only the specified values.
    '
    ' scConnection: An open SQL Connection to use.
    ' lngItemTypeID: Item type primary key and value to find record with.
    ' aspParams: Array of Sql Parameters to update to.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    ' -----------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, _
                             lngItemTypeID As Long, _
                             ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstAllFields As New List(Of String)

        ' Same rules as the overload that opens its own connection. Names are checked before any
        ' command runs. An empty list produces a SET clause with no items, which SQL Server
        ' rejects. The caller must supply an open connection, which stays open afterwards.
        Try
            For Each spParam As SqlParameter In aspParams
                ' The name doubles as the SQL placeholder, so it must carry the leading "@".
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If
                ' Column name is the parameter name without its leading "@". For example,
                ' "@ItemTypeName" gives "[ItemTypeName] = @ItemTypeName".
                lstAllFields.Add("[" + _
                 spParam.ParameterName.TrimStart(New Char() {"@"c}) + _
                 "] = " + _
                 spParam.ParameterName)
            Next

            ' Build database command.
            strSQL = "UPDATE [qItemType] SET " + _
             String.Join(", ", lstAllFields.ToArray) + _
             " WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 lngItemTypeID
                ' The passed SqlParameter objects become owned by this command's collection and
                ' cannot be added to another command afterwards.
                scCommand.Parameters.AddRange(aspParams)

                ' Commit record update.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " & _
             "Error updating record in table ""qItemType"": " & _
             exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Updates the current Item Type record.
    '
    ' scConnection: An open SQL Connection to use.
    ' stTransaction: An open SQL transaction to use.
    ' lngItemTypeID: Item type primary key.
    ' strItemTypeName: Type of an item.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, _
                             stTransaction As SqlTransaction, _
                             lngItemTypeID As Long, _
                             strItemTypeName As String)
        ' Runs inside the caller's transaction, so the change stays uncommitted until the caller
        ' commits.
        Try
            ' Build database command.
            Const strSQL As String = "UPDATE [qItemType] SET " + _
             "[ItemTypeName] = @ItemTypeName " + _
             "WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection, _
             stTransaction)
                scCommand.CommandTimeout = 30

                ' Set database command fields from function arguments.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 lngItemTypeID
                ' A Nothing name fails with a parameter-not-supplied error, and the transaction is
                ' left for the caller to roll back.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 strItemTypeName

                ' Commit record update.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " + _
             "Error updating record in table ""qItemType"": " + _
             exException.Message, exException)
        End Try
    End Sub

    '------------------------------------------------
    ' Updates the current Item Type record.
    '
    ' scConnection: An open SQL Connection to use.
    ' stTransaction: An open SQL transaction to use.
    ' drRow: Dataset row containing data to save.
    '
    ' Return values:
    '   On Failure: If a database or other programmatic error occurs:
    '               From this function - We throw an ApplicationException
    '               and add this Subroutine name and the original
    '               error message to the Exception.Message property.
    '------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, _
                             stTransaction As SqlTransaction, _
                             drRow As clsDbqItemType.clsDrqItemType)
        ' Runs inside the caller's transaction with values from the row. Nothing here commits or
        ' rolls back.
        Try
            ' Build database command.
            Const strSQL As String = "UPDATE [qItemType] SET " + _
             "[ItemTypeName] = @ItemTypeName " + _
             "WHERE [ItemTypeID] = @ItemTypeID"

            ' Open database command.
            Using scCommand As New SqlCommand(strSQL, scConnection, _
                                              stTransaction)
                scCommand.CommandTimeout = 30

                ' Set database command fields from dataset row.
                scCommand.Parameters.Add( _
                 "@ItemTypeID", SqlDbType.BigInt).Value = _
                 drRow(FieldNameItemTypeID)
                ' Values come from the row. A DBNull key matches nothing, so the update changes no
                ' record.
                scCommand.Parameters.Add( _
                 "@ItemTypeName", SqlDbType.VarChar).Value = _
                 drRow(FieldNameItemTypeName)

                ' Commit record update.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Application is exiting. Rethrow error and exit the subroutine.
            Throw
        Catch exException As Exception
            ' Error. Return custom error message.
            Throw New ApplicationException( _
             "clsDbqItemType.Update: " + _
             "Error updating record in table ""qItemType"": " + _
             exException.Message, exException)
        End Try
    End Sub

End Class
