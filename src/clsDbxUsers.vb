' Writes rows to the xUsers table of a SQL Server database through parameterized INSERT and UPDATE
' commands. Each insert variant comes in three forms. One opens and closes its own connection from
' g_strConnectionString. One runs on a connection the caller supplies. One also enlists in a
' transaction the caller supplies. Auto-key variants let the database assign UserID and then read
' it back with SELECT @@Identity on the same connection, either returning it or writing it into
' the passed row; manual-key variants send an explicit UserID. Updates match on UserID and set
' either all four other columns or only the columns the caller names through parameters. Every
' method rewraps any failure except a thread abort as an ApplicationException whose message names
' the method and table and whose inner exception is the original.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxUsers

#Region " Constants "

    ''' <summary>
    ''' Column names of xUsers. The row-based methods use these as keys into drRow.Item, so each
    ''' must match both the table column and the row's column name.
    ''' </summary>
    Public Const FieldNameUserID As String = "UserID"
    ''' <summary>
    ''' SQL types matching the columns. The Parameters.Add calls in this class pass SqlDbType values
    ''' literally rather than reading these constants, so changing a type here does not change any
    ''' command.
    ''' </summary>
    Public Const FieldTypeUserID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameUserName As String = "UserName"
    Public Const FieldTypeUserName As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameUserPassword As String = "UserPassword"
    Public Const FieldTypeUserPassword As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameUserIsActive As String = "UserIsActive"
    Public Const FieldTypeUserIsActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNamePrivilegeID As String = "PrivilegeID"
    Public Const FieldTypePrivilegeID As SqlDbType = SqlDbType.BigInt

#End Region

#Region " Insert commands "

    ''' <summary>
    '''  Inserts a record into the database using parameter value(s) provided.
    ''' </summary>
    ''' <returns>Newly inserted record's key value (if any).</returns>
    Friend Shared Function Insert(ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long) As Long

        ' Holds the identity read back after the insert. Any failure leaves the method by
        ' exception, so the default of 0 is never returned for a failed insert.
        Dim lngIdentity As Long

        Try

            ' UserID is left out of the column list so the database assigns it; the generated
            ' value is fetched by the second command below.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' The Using block disposes the connection even when a command throws; the explicit
            ' Close further down only runs on the success path.
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strInsert, cnConnection)

                    ' Each command may run for up to 30 seconds before SqlClient cancels it with a
                    ' timeout exception, which the general handler below wraps.
                    cmCommand.CommandTimeout = 30

                    ' Parameter names must match the placeholders in strInsert exactly. If a
                    ' string argument is Nothing, the parameter has no value and SqlClient rejects
                    ' the command as missing a parameter, which reaches the caller as the wrapped
                    ' ApplicationException.
                    cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                    cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                    cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                    cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                    ' The insert must finish before the identity query runs, because that query
                    ' reads the value this statement generated in the same session.
                    cmCommand.ExecuteNonQuery()

                End Using

                ' @@Identity is tracked per session, so this second command has to run on the same
                ' open connection as the insert; a fresh connection would not see the new key.
                Using cmCommand As New SqlCommand("SELECT @@Identity", cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' @@Identity comes back as a numeric value, which ExecuteScalar returns as a
                    ' Decimal, and CType narrows it to Long. If no identity was generated, the
                    ' result is NULL, the conversion throws, and the caller gets the wrapped
                    ' exception instead of a key.
                    lngIdentity = CType(cmCommand.ExecuteScalar(), Long)

                End Using

                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' Caught ahead of the general handler so that a thread abort propagates as itself
            ' rather than being wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException; the message prefix names the
            ' method and table so log lines can be traced back to this class.
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

        ' Reached only when both commands succeeded, so the value is the key the database assigned
        ' to the new row.
        Return lngIdentity

    End Function

    ''' <summary>
    '''  Inserts a record into the database using parameter value(s) provided.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngUserID As Long, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long)

        Try

            ' SET IDENTITY_INSERT ON lets this batch write an explicit value into UserID. SQL
            ' Server allows this for only one table per session at a time. The trailing OFF, which
            ' runs after a successful insert, returns the session to normal key generation.
            Dim strInsert As String = _
                   "SET IDENTITY_INSERT [xUsers] ON; INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserID], " & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserID, " & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   "); SET IDENTITY_INSERT [xUsers] OFF"
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strInsert, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' lngUserID is stored as the key exactly as given. No identity is read back
                    ' afterwards, because the caller already supplies the key.
                    cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                    cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                    cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                    cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                    cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                    cmCommand.ExecuteNonQuery()

                End Using

                ' The Using block still disposes the connection if the insert throws; this Close
                ' covers only the normal path.
                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts data record into the database using values from the class's current row. Updates Identity column in class's current row.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxUsers)

        Try

            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strInsert, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' Values are read from the row through the column-name constants and sent as
                    ' they are stored. If a row field holds DBNull.Value, the parameter sends SQL
                    ' NULL; the SqlDbType given here decides how SqlClient converts whatever
                    ' object the row holds.
                    cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                    cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                    cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                    cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                    cmCommand.ExecuteNonQuery()

                End Using

                ' The generated key is read on the same connection, immediately after the insert,
                ' so that it belongs to the row just written.
                Using cmCommand As New SqlCommand("SELECT @@Identity", cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' Writing the key back lets the caller's row carry the database-assigned
                    ' UserID without another query. The value is stored as ExecuteScalar returns
                    ' it, a Decimal from @@Identity, without the CType to Long that Insert
                    ' applies.
                    drRow.Item(FieldNameUserID) = cmCommand.ExecuteScalar()

                End Using

                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.InsertAutoKeys: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts data record into the database using values from the class's current row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxUsers)

        Try

            ' This is the same identity-insert batch as the explicit-key Insert, except that
            ' UserID comes from the row instead of an argument.
            Dim strInsert As String = _
                   "SET IDENTITY_INSERT [xUsers] ON; INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserID], " & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserID, " & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   "); SET IDENTITY_INSERT [xUsers] OFF"
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strInsert, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' The row must already hold the intended UserID; that value is written as the
                    ' key, and nothing is read back into the row.
                    cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                    cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                    cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                    cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                    cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                    cmCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts a record into the database using parameter value(s) provided.
    ''' </summary>
    ''' <returns>Newly inserted record's key value (if any).</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long) As Long

        ' As in the self-connecting overload, this stays 0 only if an exception leaves the method
        ' first.
        Dim lngIdentity As Long

        Try

            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' The caller owns scConnection. It must already be open, and it is left open
            ' afterwards, because only the command is disposed here; this lets several calls share
            ' one session.
            Using cmCommand As New SqlCommand(strInsert, scConnection)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                cmCommand.ExecuteNonQuery()

            End Using

            ' Reusing scConnection is required here, since @@Identity reports the last identity
            ' generated in this session and must follow the insert on the same session.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)

                cmCommand.CommandTimeout = 30

                ' The same Decimal-to-Long conversion as the self-connecting Insert; a NULL
                ' identity throws and is wrapped below.
                lngIdentity = CType(cmCommand.ExecuteScalar(), Long)

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

        Return lngIdentity

    End Function

    ''' <summary>
    '''  Inserts a record into the database using parameter value(s) provided.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngUserID As Long, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long)

        Try

            ' Unlike the self-connecting explicit-key Insert, this batch does not switch
            ' IDENTITY_INSERT. If UserID is an identity column, the session on scConnection must
            ' already permit explicit values for xUsers.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserID], " & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserID, " & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' Disposing the command at End Using releases only the command; scConnection stays
            ' open for the caller's next statement.
            Using cmCommand As New SqlCommand(strInsert, scConnection)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                cmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts data record into the database using values from the class's current row. Updates Identity column in class's current row.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxUsers)

        Try

            ' The same auto-key insert as the self-connecting version, but both statements run on
            ' the caller's connection, which is neither opened nor closed here.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' The row's fields supply the values; UserID is not sent, because the database assigns
            ' it.
            Using cmCommand As New SqlCommand(strInsert, scConnection)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                cmCommand.ExecuteNonQuery()

            End Using

            ' The key read must stay on scConnection so that @@Identity reflects the insert just
            ' executed in that session.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)

                cmCommand.CommandTimeout = 30

                ' Overwrites the row's UserID with the generated key, stored as the Decimal that
                ' ExecuteScalar returns.
                drRow.Item(FieldNameUserID) = cmCommand.ExecuteScalar()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.InsertAutoKeys: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts data record into the database using values from the class's current row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxUsers)

        Try

            ' No IDENTITY_INSERT switch appears here either, so the same session precondition as
            ' the connection-based explicit-key Insert applies to the row's UserID.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserID], " & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserID, " & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            Using cmCommand As New SqlCommand(strInsert, scConnection)

                cmCommand.CommandTimeout = 30

                ' The row's UserID is sent as the key; the row itself is not modified by this
                ' method.
                cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts a record into the database using parameter value(s) provided.
    ''' </summary>
    ''' <returns>Newly inserted record's key value (if any).</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long) As Long

        ' Transactional form of the auto-key Insert; apart from the transaction, both statements
        ' behave as in the connection-based overload.
        Dim lngIdentity As Long

        Try

            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' When a connection has a pending local SqlTransaction, SqlClient requires every
            ' command run on it to carry that transaction. Passing stTransaction here, and to the
            ' identity query, keeps both statements inside it.
            Using cmCommand As New SqlCommand(strInsert, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                cmCommand.ExecuteNonQuery()

            End Using

            ' Running in the same transaction and session, the identity query sees the new row's
            ' key even though the insert is not yet committed.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' Commit and rollback are left to the caller. After a rollback, the key returned
                ' here no longer refers to any stored row.
                lngIdentity = CType(cmCommand.ExecuteScalar(), Long)

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

        Return lngIdentity

    End Function

    ''' <summary>
    '''  Inserts a record into the database using parameter value(s) provided.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserID As Long, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long)

        Try

            ' The transaction does not change the IDENTITY_INSERT requirement. The caller's
            ' session must allow explicit UserID values, and stTransaction decides whether the row
            ' is kept.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserID], " & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserID, " & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' Both the connection and the transaction are only borrowed here; neither is
            ' committed, rolled back or closed.
            Using cmCommand As New SqlCommand(strInsert, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                cmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts data record into the database using values from the class's current row. Updates Identity column in class's current row.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxUsers)

        Try

            ' The same statement as the other auto-key inserts; the transaction only changes which
            ' commands it is grouped with.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' The command joins stTransaction so that it can run on a connection that has a
            ' pending transaction.
            Using cmCommand As New SqlCommand(strInsert, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                cmCommand.ExecuteNonQuery()

            End Using

            ' Must use the same connection and transaction as the insert, so that @@Identity
            ' returns the key generated by that insert.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' The row receives its key before the caller commits. If the transaction is rolled
                ' back, the row keeps a UserID that matches no stored record.
                drRow.Item(FieldNameUserID) = cmCommand.ExecuteScalar()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.InsertAutoKeys: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Inserts data record into the database using values from the class's current row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrxUsers)

        Try

            ' This is the explicit-key insert inside the caller's transaction, with the same
            ' IDENTITY_INSERT precondition on the session as the other connection-based forms.
            Dim strInsert As String = _
                   "INSERT" & _
                   " INTO [xUsers] (" & _
                       "[UserID], " & _
                       "[UserName], " & _
                       "[UserPassword], " & _
                       "[UserIsActive], " & _
                       "[PrivilegeID]" & _
                   ") VALUES (" & _
                       "@UserID, " & _
                       "@UserName, " & _
                       "@UserPassword, " & _
                       "@UserIsActive, " & _
                       "@PrivilegeID" & _
                   ")"
            ' Enlisting in stTransaction lets this insert be committed or rolled back together
            ' with the caller's other work.
            Using cmCommand As New SqlCommand(strInsert, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' The row's UserID is written as the key. The row is not updated afterwards, so
                ' its values stay exactly as passed in.
                cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Insert: " & _
                "Error inserting record to table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update commands "

    ''' <summary>
    '''  Updates given record's value(s) in database using parameter value(s) provided.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngUserID As Long, ByVal strUserName As String, ByVal strUserPassword As String, ByVal blnUserIsActive As Boolean, ByVal lngPrivilegeID As Long)

        Try

            ' Every non-key column is overwritten, so a caller wanting to change one field must
            ' still pass the current values of the others.
            Dim strUpdate As String = _
                   "UPDATE" & _
                   " [xUsers]" & _
                   " SET" & _
                       " [UserName] = @UserName," & _
                       " [UserPassword] = @UserPassword," & _
                       " [UserIsActive] = @UserIsActive," & _
                       " [PrivilegeID] = @PrivilegeID" & _
                   " WHERE" & _
                       " [UserID] = @UserID"
            ' Each call opens its own connection, so this update never joins a caller's
            ' transaction.
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strUpdate, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' @UserID appears only in the WHERE clause and selects the record; it is never
                    ' assigned.
                    cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                    cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
                    cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
                    cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
                    cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID

                    ' The affected-row count is not checked, so a UserID that matches no record
                    ' updates nothing and raises no error.
                    cmCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Update: " & _
                "Error updating record in table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Updates given record's value(s) in database using values from the class's current row.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrxUsers)

        Try

            ' The row-based form of the full update: the row's UserID picks the record, and its
            ' other four fields replace the stored values.
            Dim strUpdate As String = _
                   "UPDATE" & _
                   " [xUsers]" & _
                   " SET" & _
                       " [UserName] = @UserName," & _
                       " [UserPassword] = @UserPassword," & _
                       " [UserIsActive] = @UserIsActive," & _
                       " [PrivilegeID] = @PrivilegeID" & _
                   " WHERE" & _
                       " [UserID] = @UserID"
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strUpdate, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' The key is read from the same row as the new values. If the row's UserID was
                    ' changed, a different record is updated.
                    cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow.Item(FieldNameUserID)
                    cmCommand.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserName)
                    cmCommand.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow.Item(FieldNameUserPassword)
                    cmCommand.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameUserIsActive)
                    cmCommand.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePrivilegeID)

                    cmCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxUsers.Update: " & _
                "Error updating record in table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''  Updates given record's value(s) in database using parameter value(s) provided.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngUserID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strUpdate As String

        ' Because we have to skim through the parameters and check their validity anyway, store them for later.
        Dim clParts As New List(Of String)

        ' Validation and SQL building sit inside the Try, so a rejected parameter name also
        ' reaches the caller wrapped in the method's ApplicationException.
        Try

            ' For each param in the array...
            For Each spParam As SqlParameter In aspParams

                ' Require the parameter name be prefixed with symbol that begins variable names.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    ' Checked before the regex so that a missing '@' gets its own message,
                    ' although the regex below would reject it too.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The name goes into the command text as a column name, so allow only plain identifiers.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    ' \w accepts letters, digits and underscore. For example, "@UserIsActive"
                    ' passes, while "@User Name" or "@[UserName]" is rejected before any SQL text
                    ' is built.
                    Throw New ApplicationException("Parameter name is not a valid column name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the column assignment to the update command.
                clParts.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Example: parameters @UserName and @UserIsActive yield "UPDATE [xUsers] SET
            ' [UserName] = @UserName, [UserIsActive] = @UserIsActive WHERE [UserID] = @UserID".
            ' Each column name is the parameter name without its '@', so every parameter name must
            ' equal a column of xUsers.
            strUpdate = _
                   "UPDATE" & _
                   " [xUsers]" & _
                   " SET" & _
                       " " & String.Join(", ", clParts.ToArray()) & _
                   " WHERE" & _
                       " [UserID] = @UserID"
            ' Like the other Update overloads, this one opens a private connection, so the partial
            ' update cannot take part in a caller's transaction.
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strUpdate, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' This method adds @UserID itself, so the caller's parameters supply only the
                    ' SET columns and the match is always on lngUserID.
                    cmCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                    ' AddRange attaches the caller's own SqlParameter objects, with whatever types
                    ' and values the caller gave them. A SqlParameter can belong to only one
                    ' parameter collection at a time, so each call needs parameters that are not
                    ' already attached to another command.
                    cmCommand.Parameters.AddRange(aspParams)

                    cmCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Validation failures, SQL errors and timeouts all arrive here and are rethrown with
            ' this method's prefix, with the original exception as InnerException.
            Throw New ApplicationException( _
                "clsDbxUsers.Update: " & _
                "Error updating record in table ""xUsers"": " & _
                ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
