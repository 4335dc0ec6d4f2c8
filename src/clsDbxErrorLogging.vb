' Reads no data: it writes rows to the xErrorLogging table through parameterized INSERT and UPDATE
' statements. The overloads fall into three groups. In the first, each call opens its own
' connection from g_strConnectionString and closes it. In the second, the statement runs on an
' open connection the caller supplies. In the third, it also runs inside the caller's
' SqlTransaction. Inserts either let the table assign LogId and read it back with SELECT
' @@Identity on the same connection, or write an explicit LogId. Every failure except a thread
' abort is rethrown as an ApplicationException that names the method and keeps the original as
' InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxErrorLogging

#Region " Constructors "

#End Region 'Constructors

#Region " CRUD Methods "

    ''' <summary>
    ''' Each column is described by a name constant and a SqlDbType constant. The row-based
    ''' overloads use the name constants as keys into the clsDrxErrorLogging indexer, so renaming a
    ''' column means changing the constant and the literal column names in every SQL string below.
    ''' </summary>
    Public Const FieldNameLogId As String = "LogId"
    Public Const FieldTypeLogId As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameLogDescription As String = "LogDescription"
    Public Const FieldTypeLogDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameLogDate As String = "LogDate"
    ''' <summary>
    ''' SqlDbType.DateTime maps to SQL Server datetime, which starts at 1753-01-01, so a Date
    ''' earlier than that, such as an unset Date, fails when the command executes.
    ''' </summary>
    Public Const FieldTypeLogDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameLogUser As String = "LogUser"
    Public Const FieldTypeLogUser As SqlDbType = SqlDbType.VarChar

    Friend Shared Function Insert(
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String) As Long

        Try

            ' LogId is left out of the column list so the table generates it.
            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogDescription, @LogDate, @LogUser)"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds per command; a slower statement raises a timeout
                    ' SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 30

                    ' A string argument of Nothing leaves the parameter value null, and SqlClient
                    ' then reports the parameter as not supplied rather than inserting NULL.
                    scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                    scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                    scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                    scCommand.ExecuteNonQuery()

                End Using

                ' This must run on the connection that did the INSERT and before that connection
                ' is closed or disposed; on a new connection @@Identity would not see this insert.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30

                    ' @@Identity comes back as a numeric value boxed in an Object, so CLng
                    ' converts it. If it were NULL, the DBNull would make CLng throw and the error
                    ' would be wrapped like any other failure.
                    Insert = CLng(scCommand.ExecuteScalar)

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that the general handler below does
            ' not wrap it in an ApplicationException.
            Throw

        Catch ex As Exception
            ' The wrapped message prefixes the method and table to the original text; ex is passed
            ' as InnerException so the SqlException details stay reachable.
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen LogId on a private connection. Nothing is returned
    ''' because the key is already known.
    ''' </summary>
    Friend Shared Sub Insert(
      ByVal lngLogId As Long,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String)

        Try

            ' IDENTITY_INSERT is switched on and off in the same batch and session as the INSERT,
            ' because SQL Server rejects an explicit value for an identity column otherwise. A
            ' duplicate LogId fails with a key violation if the column is unique.
            Const strSql As String = "SET IDENTITY_INSERT [xErrorLogging] ON; INSERT INTO [xErrorLogging] ([LogId], [LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogId, @LogDescription, @LogDate, @LogUser); SET IDENTITY_INSERT [xErrorLogging] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
                    scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                    scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                    scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the identity-returning Insert, but the three values come from drRow and the new
    ''' key is written back into drRow's LogId column instead of being returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogDescription, @LogDate, @LogUser)"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Values are taken from the row by the shared field-name constants and
                    ' assigned as objects; the row's value types must match the declared
                    ' SqlDbTypes when the command executes.
                    scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                    scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                    scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                    scCommand.ExecuteNonQuery()

                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30

                    ' The raw ExecuteScalar result is stored without CLng, so the row receives the
                    ' numeric type SQL Server returns for @@Identity.
                    drRow(FieldNameLogId) = scCommand.ExecuteScalar

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.InsertAutoKeys: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert: LogId is read from drRow and written as
    ''' given, with the same IDENTITY_INSERT wrapping on the private connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "SET IDENTITY_INSERT [xErrorLogging] ON; INSERT INTO [xErrorLogging] ([LogId], [LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogId, @LogDescription, @LogDate, @LogUser); SET IDENTITY_INSERT [xErrorLogging] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = drRow(FieldNameLogId)
                    scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                    scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                    scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Connection-sharing variant of the identity-returning Insert. The caller owns scConnection:
    ''' it must already be open, and this method neither opens nor closes it, so the connection
    ''' stays usable afterwards.
    ''' </summary>
    Friend Shared Function Insert(
      ByVal scConnection As SqlConnection,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String) As Long

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogDescription, @LogDate, @LogUser)"

            ' Without a transaction argument, this command fails if the caller has a local
            ' transaction pending on scConnection, because SqlClient requires such commands to
            ' carry that transaction.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                scCommand.ExecuteNonQuery()

            End Using

            ' Runs on the caller's connection right after the INSERT, so any identity generated on
            ' that session in between would change what is read here.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                ' Return inside the Using still disposes the command before control leaves the
                ' method.
                Return CLng(scCommand.ExecuteScalar)
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. Unlike the private-connection version, this
    ''' statement does not toggle IDENTITY_INSERT, so inserting into the identity column depends on
    ''' the caller having switched it on for xErrorLogging in that session.
    ''' </summary>
    Friend Shared Sub Insert(
      ByVal scConnection As SqlConnection,
      ByVal lngLogId As Long,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogId], [LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogId, @LogDescription, @LogDate, @LogUser)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based, identity-returning insert on the caller's open connection; drRow's LogId is
    ''' overwritten with the generated key once both commands succeed.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(
      ByVal scConnection As SqlConnection,
      ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogDescription, @LogDate, @LogUser)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                scCommand.ExecuteNonQuery()

            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                ' If the INSERT throws, this line is never reached and drRow's LogId keeps its
                ' previous value.
                drRow(FieldNameLogId) = scCommand.ExecuteScalar

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.InsertAutoKeys: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection, with the same dependency on
    ''' IDENTITY_INSERT already being on in that session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(
      ByVal scConnection As SqlConnection,
      ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogId], [LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogId, @LogDescription, @LogDate, @LogUser)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = drRow(FieldNameLogId)
                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional variant: both commands are enlisted in stTransaction, so the row becomes
    ''' permanent only if the caller commits. A rollback removes it, even though the LogId has
    ''' already been returned.
    ''' </summary>
    Friend Shared Function Insert(
      ByVal scConnection As SqlConnection,
      ByVal stTransaction As SqlTransaction,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String) As Long

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogDescription, @LogDate, @LogUser)"

            ' stTransaction must belong to scConnection; SqlClient rejects a command whose
            ' transaction was started on a different connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                scCommand.ExecuteNonQuery()

            End Using

            ' The SELECT is enlisted in the same transaction too, since an unenlisted command on a
            ' connection with a pending transaction is refused by SqlClient.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Return CLng(scCommand.ExecuteScalar)
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction; as with the other caller-connection
    ''' variants, IDENTITY_INSERT is left to the caller's session.
    ''' </summary>
    Friend Shared Sub Insert(
      ByVal scConnection As SqlConnection,
      ByVal stTransaction As SqlTransaction,
      ByVal lngLogId As Long,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogId], [LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogId, @LogDescription, @LogDate, @LogUser)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based, identity-returning insert inside the caller's transaction. drRow gets the new
    ''' LogId immediately, and it is not reset here if the caller later rolls back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(
      ByVal scConnection As SqlConnection,
      ByVal stTransaction As SqlTransaction,
      ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogDescription, @LogDate, @LogUser)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                scCommand.ExecuteNonQuery()

            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                drRow(FieldNameLogId) = scCommand.ExecuteScalar

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.InsertAutoKeys: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert inside the caller's transaction, following the same rules as
    ''' the transactional explicit-key Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(
      ByVal scConnection As SqlConnection,
      ByVal stTransaction As SqlTransaction,
      ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "INSERT INTO [xErrorLogging] ([LogId], [LogDescription], [LogDate], [LogUser]) " &
                                     "VALUES (@LogId, @LogDescription, @LogDate, @LogUser)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = drRow(FieldNameLogId)
                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Insert: Error inserting record to table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites all three data columns of the row whose LogId matches, on a private connection.
    ''' </summary>
    Friend Shared Sub Update(
      ByVal lngLogId As Long,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String)

        Try

            ' LogId appears only in the WHERE clause, so an update never changes a row's key.
            Const strSql As String = "UPDATE [xErrorLogging] SET [LogDescription] = @LogDescription, [LogDate] = @LogDate, [LogUser] = @LogUser " &
                                     "WHERE [LogId] = @LogId"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
                    scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                    scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                    scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                    ' The affected-row count is discarded, so a LogId that matches no row
                    ' completes silently without raising an error.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based full update: the key and all three values are read from drRow by the field-name
    ''' constants. A LogId that matches nothing is likewise not reported.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxErrorLogging)

        Try

            Const strSql As String = "UPDATE [xErrorLogging] SET [LogDescription] = @LogDescription, [LogDate] = @LogDate, [LogUser] = @LogUser " &
                                     "WHERE [LogId] = @LogId"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = drRow(FieldNameLogId)
                    scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
                    scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
                    scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update: only the columns named by aspParams are set, and each parameter's name
    ''' doubles as its column name.
    ''' </summary>
    Friend Shared Sub Update(
      ByVal lngLogId As Long,
      ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String

        ' Collects one "[Column] = @Column" fragment per parameter, in the order they were passed.
        Dim lstSqlSets As New System.Collections.Generic.List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a bad name fails without a
                ' database round trip. Because it is inside the Try, the ApplicationException
                ' raised here is itself wrapped once more by the general handler below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                                                   spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@'. For example, "@LogUser" yields "[LogUser] =
                ' @LogUser", so the parameter name must match a column name exactly apart from the
                ' prefix.
                lstSqlSets.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With "@LogUser" and "@LogDate" this builds "UPDATE [xErrorLogging] SET [LogUser] =
            ' @LogUser, [LogDate] = @LogDate WHERE [LogId] = @LogId". With no parameters the SET
            ' list is empty and the statement fails on the server.
            strSql = "UPDATE [xErrorLogging] " &
                     "SET " & String.Join(", ", lstSqlSets.ToArray) & " " &
                     "WHERE [LogId] = @LogId"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key parameter is added separately, so a caller parameter also named
                    ' "@LogId" would collide with it.
                    scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId

                    ' The caller's SqlParameter objects are added themselves; SqlClient refuses to
                    ' add a parameter that already belongs to another command's collection, so
                    ' they cannot be reused across calls while still attached.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full update on the caller's open connection without a transaction argument; the connection
    ''' is left open, and a pending transaction on it would make the command fail.
    ''' </summary>
    Friend Shared Sub Update(
      ByVal scConnection As SqlConnection,
      ByVal lngLogId As Long,
      ByVal strLogDescription As String,
      ByVal dtLogDate As Date,
      ByVal strLogUser As String)

        Try

            Const strSql As String = "UPDATE [xErrorLogging] SET [LogDescription] = @LogDescription, [LogDate] = @LogDate, [LogUser] = @LogUser " &
                                     "WHERE [LogId] = @LogId"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
                scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
                scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
                scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
        End Try

    End Sub

#End Region 'CRUD Methods

#Region " Other Methods "

#End Region 'Other Methods

End Class
