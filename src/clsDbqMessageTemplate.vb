#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

#Region " Imports "

Imports System
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections.Generic

#End Region

Partial Friend NotInheritable Class clsDbqMessageTemplate

#Region " Public Constants "

    Public Const FieldNameMessageTemplateID As String = "MessageTemplateID"
    ''' <summary>
    ''' MessageTemplateID is bound as Int. Every UPDATE below matches on it, and the auto-key
    ''' inserts fill it from the identity read.
    ''' </summary>
    Public Const FieldTypeMessageTemplateID As SqlDbType = SqlDbType.Int

    Public Const FieldNameName As String = "Name"
    ''' <summary>
    ''' Name is bound as NVarChar, so Unicode text passes unchanged. No size is given, so SqlClient
    ''' sizes the parameter from each value it receives.
    ''' </summary>
    Public Const FieldTypeName As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameMessage As String = "Message"
    ''' <summary>
    ''' Message is bound as VarChar, which is non-Unicode, so its text is converted to the server's
    ''' code page for that column on the way in, unlike Name.
    ''' </summary>
    Public Const FieldTypeMessage As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameMessageTypeID As String = "MessageTypeID"
    ''' <summary>
    ''' MessageTypeID is written by every insert and update. None of these methods checks its range
    ''' or whether it refers to anything; that is left to the database.
    ''' </summary>
    Public Const FieldTypeMessageTypeID As SqlDbType = SqlDbType.Int

#End Region

#Region " Sub New "

    ''' <summary>
    ''' Instantiates this instance.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Public Insert Methods "

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    ''' <returns>The auto number key of the inserted record.  Field is MessageTemplateID.</returns>
    ''' <remarks>For the insert to work, the table needs to be set up to push back the primary keys as defaults.</remarks>
    Friend Shared Function Insert( _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    ) As Integer

        ' Inserts the three data columns and lets the table generate MessageTemplateID, then reads
        ' that key back on the same connection. Every failure except a thread abort reaches the
        ' caller as an ApplicationException whose InnerException is the original error.
        Try

            Dim strSql As String

            ' The key column is left out of the column list so the server assigns it. The three
            ' placeholders must stay in the same order as the three columns they fill.
            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            ' A fresh connection is opened from g_strConnectionString and disposed at End Using.
            ' The caller needs no open connection, and the insert commits on its own, outside any
            ' transaction the caller may hold elsewhere.
            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    ' The limit is thirty seconds per command, so the INSERT and the identity read
                    ' each get their own limit.
                    cmDb.CommandTimeout = 30

                    ' If strName or strMessage is Nothing, the parameter's value is left unset,
                    ' and SqlClient treats it as not supplied. This overload therefore cannot
                    ' write a NULL into these columns.
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                    ' The affected-row count is discarded. A server-side error throws here, and
                    ' the identity read below never runs.
                    cmDb.ExecuteNonQuery()

                End Using
                ' @@Identity is scoped to the session, so it is read on the same open connection
                ' immediately after the insert; a separate connection would not see this insert's
                ' identity. It returns the last identity generated in the session.
                Using cmDb As New SqlCommand("SELECT @@Identity", cnDb)
                    cmDb.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as a Decimal, which CInt narrows to
                    ' Integer; for example, 42D becomes 42. If no identity was generated, the
                    ' scalar is DBNull, CInt throws, and the caller gets the wrapped exception.
                    Insert = CInt(cmDb.ExecuteScalar)
                End Using
                ' Disposal at End Using closes the connection on every exit, including exceptions.
                ' This explicit Close runs only on the success path.
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Listed before the general handler so that a thread abort propagates as itself
            ' instead of being wrapped as an ApplicationException.
            Throw

        Catch ex As Exception

            ' The message names the method and the table, and ex is kept as InnerException, so the
            ' underlying SqlException, with its number and server message, stays reachable by
            ' callers.
            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="intMessageTemplateID">MessageTemplateID.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    Friend Shared Sub Insert( _
        ByVal intMessageTemplateID As Integer, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    )

        ' Writes a row with a caller-chosen MessageTemplateID. One batch turns IDENTITY_INSERT on
        ' for the table, inserts, and turns it off, all as a single command on one connection.
        Try

            Dim strSql As String

            ' IDENTITY_INSERT is a per-session setting that SQL Server allows on for only one
            ' table per session, so it is switched on and off inside the same batch. Switching it
            ' requires the login to own the table or hold ALTER permission on it.
            strSql = _
                "SET IDENTITY_INSERT [qMessageTemplate] ON; INSERT INTO [qMessageTemplate] (" & _
                    "[MessageTemplateID], " & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@MessageTemplateID, " & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                "); SET IDENTITY_INSERT [qMessageTemplate] OFF"

            ' A private connection keeps both SET statements confined to this method's own
            ' session.
            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    cmDb.CommandTimeout = 30

                    ' The explicit key is bound first. SqlClient matches parameters by name, not
                    ' by position, so only the names have to agree with the placeholders.
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = intMessageTemplateID
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' Updates the primary key(s) field(s) in the table row according to their current value in the database.
    ''' </summary>
    ''' <param name="drRow">The record to insert.</param>
    ''' <remarks>For the insert to work after changing it, the table needs to be set up to push back the primary keys as defaults.</remarks>
    Friend Shared Sub InsertAutoKeys( _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' Same insert as the key-returning Insert, but the values come from the fields of drRow.
        ' The generated key is written back into the row's MessageTemplateID field instead of
        ' being returned.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    cmDb.CommandTimeout = 30

                    ' Values are read by column name through drRow.Item, so a field holding DBNull
                    ' is sent as SQL NULL. Whatever the row holds for MessageTemplateID is not
                    ' sent.
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                    cmDb.ExecuteNonQuery()

                End Using
                ' Must follow the INSERT on the same open connection, because @@Identity belongs
                ' to that session.
                Using cmDb As New SqlCommand("SELECT @@Identity", cnDb)
                    cmDb.CommandTimeout = 30
                    ' The scalar is stored as returned, without the CInt that Insert applies;
                    ' conversion to the field's type is left to drRow.Item. The row is changed
                    ' only after the database insert has succeeded.
                    drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID) = cmDb.ExecuteScalar()
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.InsertAutoKeys: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="drRow">The record to insert.</param>
    Friend Shared Sub InsertManualKeys( _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' Row-based counterpart of the explicit-key Insert. Every field, including
        ' MessageTemplateID, is taken from drRow, and nothing is read back because the key is
        ' already known.
        Try

            Dim strSql As String

            ' Uses the same ON/INSERT/OFF batch as the explicit-key Insert. A DBNull key in the
            ' row is rejected by the server, because an identity column cannot hold NULL.
            strSql = _
                "SET IDENTITY_INSERT [qMessageTemplate] ON; INSERT INTO [qMessageTemplate] (" & _
                    "[MessageTemplateID], " & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@MessageTemplateID, " & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                "); SET IDENTITY_INSERT [qMessageTemplate] OFF"

            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    cmDb.CommandTimeout = 30

                    ' The key is read from the row before the insert and sent as it stands. The
                    ' row itself is not modified by this method.
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    ''' <returns>The auto number key of the inserted record.  Field is MessageTemplateID.</returns>
    ''' <remarks>For the insert to work, the table needs to be set up to push back the primary keys as defaults.</remarks>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    ) As Integer

        ' The caller supplies the connection, which must already be open. This method neither
        ' opens nor closes it, so the caller keeps ownership and can run several calls on one
        ' session.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            ' No transaction is attached. If the caller has begun a local SqlTransaction on
            ' scConnection, SqlClient refuses to execute a command without that transaction; the
            ' overloads taking stTransaction cover that case.
            Using cmDb As New SqlCommand(strSql, scConnection)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                cmDb.ExecuteNonQuery()

            End Using
            ' The identity read shares the session with the INSERT just above, and the two
            ' commands run back to back, so the value read is the one this insert generated on
            ' this connection.
            Using cmDb As New SqlCommand("SELECT @@Identity", scConnection)
                cmDb.CommandTimeout = 30
                ' Return inside Using still disposes the command before control leaves. CInt
                ' applies here exactly as in the own-connection overload, including its failure on
                ' DBNull.
                Return CInt(cmDb.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="intMessageTemplateID">MessageTemplateID.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal intMessageTemplateID As Integer, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    )

        ' Inserts with a caller-chosen key on the caller's connection. Unlike the own-connection
        ' overload, this SQL does not switch IDENTITY_INSERT, so the server accepts an explicit
        ' MessageTemplateID only if IDENTITY_INSERT is already ON for this table in scConnection's
        ' session.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[MessageTemplateID], " & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@MessageTemplateID, " & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            ' The command is bound to scConnection as given, with no transaction, so it runs under
            ' whatever session settings the caller has established there.
            Using cmDb As New SqlCommand(strSql, scConnection)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = intMessageTemplateID
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' Updates the primary key(s) field(s) in the table row according to their current value in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="drRow">The record to insert.</param>
    ''' <remarks>For the insert to work after changing it, the table needs to be set up to push back the primary keys as defaults.</remarks>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' Uses the caller's open connection. On success, the MessageTemplateID field of drRow
        ' holds the generated key. If the identity read fails after the INSERT succeeded, the row
        ' already exists in the table but the field is left unchanged.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            Using cmDb As New SqlCommand(strSql, scConnection)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                cmDb.ExecuteNonQuery()

            End Using
            Using cmDb As New SqlCommand("SELECT @@Identity", scConnection)
                cmDb.CommandTimeout = 30
                ' The key is written into the row in memory only; nothing here marks the row as
                ' saved or accepts its changes.
                drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID) = cmDb.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.InsertAutoKeys: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="drRow">The record to insert.</param>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' Like the connection-taking explicit-key Insert, this sends the key without switching
        ' IDENTITY_INSERT. The caller's session must already have it ON for qMessageTemplate for
        ' the insert to be accepted.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[MessageTemplateID], " & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@MessageTemplateID, " & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            Using cmDb As New SqlCommand(strSql, scConnection)

                cmDb.CommandTimeout = 30

                ' Every value, including the key, comes from drRow, so the row must already hold
                ' the intended MessageTemplateID before this call.
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="stTransaction">Transaction to use.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    ''' <returns>The auto number key of the inserted record.  Field is MessageTemplateID.</returns>
    ''' <remarks>For the insert to work, the table needs to be set up to push back the primary keys as defaults.</remarks>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    ) As Integer

        ' Both the INSERT and the identity read are enlisted in stTransaction, so the new row
        ' stays uncommitted until the caller commits. A rollback removes the row, but SQL Server
        ' does not return consumed identity values, so the returned key then belongs to no row.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            ' SqlClient requires stTransaction to belong to scConnection. If it does not, the
            ' command throws before anything is sent, and that error is wrapped like any other.
            Using cmDb As New SqlCommand(strSql, scConnection, stTransaction)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                cmDb.ExecuteNonQuery()

            End Using
            ' The identity read also carries the transaction, because SqlClient rejects a command
            ' without it while a local transaction is pending on the connection.
            Using cmDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmDb.CommandTimeout = 30
                Return CInt(cmDb.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="stTransaction">Transaction to use.</param>
    ''' <param name="intMessageTemplateID">MessageTemplateID.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intMessageTemplateID As Integer, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    )

        ' Explicit-key insert inside the caller's transaction. As with the other connection-taking
        ' overloads, IDENTITY_INSERT must already be ON for this table in the session; the insert
        ' becomes permanent only when stTransaction commits.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[MessageTemplateID], " & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@MessageTemplateID, " & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            Using cmDb As New SqlCommand(strSql, scConnection, stTransaction)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = intMessageTemplateID
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' Updates the primary key(s) field(s) in the table row according to their current value in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="stTransaction">Transaction to use.</param>
    ''' <param name="drRow">The record to insert.</param>
    ''' <remarks>For the insert to work after changing it, the table needs to be set up to push back the primary keys as defaults.</remarks>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' The key written back into drRow is valid only while stTransaction lives. If the caller
        ' rolls back, the in-memory row keeps a key that no database row has.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            Using cmDb As New SqlCommand(strSql, scConnection, stTransaction)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                cmDb.ExecuteNonQuery()

            End Using
            Using cmDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmDb.CommandTimeout = 30
                ' Runs after the INSERT within the same transaction and session, so it reports the
                ' identity this insert generated.
                drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID) = cmDb.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.InsertAutoKeys: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the specified record into the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="stTransaction">Transaction to use.</param>
    ''' <param name="drRow">The record to insert.</param>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' Transactional form of InsertManualKeys. The key comes from drRow, and IDENTITY_INSERT
        ' must already be ON for the table in the session, since this SQL does not switch it.
        Try

            Dim strSql As String

            strSql = _
                "INSERT INTO [qMessageTemplate] (" & _
                    "[MessageTemplateID], " & _
                    "[Name], " & _
                    "[Message], " & _
                    "[MessageTypeID]" & _
                ") VALUES (" & _
                    "@MessageTemplateID, " & _
                    "@Name, " & _
                    "@Message, " & _
                    "@MessageTypeID" & _
                ")"

            Using cmDb As New SqlCommand(strSql, scConnection, stTransaction)

                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Insert: Error inserting record to table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Public Update Methods "

    ''' <summary>
    ''' Updates the specified record in the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="intMessageTemplateID">MessageTemplateID.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    Friend Shared Sub Update( _
        ByVal intMessageTemplateID As Integer, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    )

        ' Overwrites all three data columns of the row whose MessageTemplateID equals
        ' intMessageTemplateID. The key column itself is never changed.
        Try

            Dim strSql As String

            ' The WHERE clause is the only filter. An ID that matches no row updates nothing and
            ' raises no error, because the count from ExecuteNonQuery is discarded.
            strSql = _
                "UPDATE [qMessageTemplate] SET " & _
                    "[Name] = @Name, " & _
                    "[Message] = @Message, " & _
                    "[MessageTypeID] = @MessageTypeID " & _
                "WHERE " & _
                    "[MessageTemplateID] = @MessageTemplateID"

            ' Each call opens and disposes its own connection, so consecutive updates are
            ' independent and cannot be rolled back together.
            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    cmDb.CommandTimeout = 30

                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = intMessageTemplateID
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates the specified record in the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="drRow">The record to update.</param>
    Friend Shared Sub Update( _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate _
    )

        ' Row-based form in which the WHERE key and the new values all come from the current
        ' fields of drRow. Changing MessageTemplateID in the row redirects the update to a
        ' different record rather than renaming the key.
        Try

            Dim strSql As String

            strSql = _
                "UPDATE [qMessageTemplate] SET " & _
                    "[Name] = @Name, " & _
                    "[Message] = @Message, " & _
                    "[MessageTypeID] = @MessageTypeID " & _
                "WHERE " & _
                    "[MessageTemplateID] = @MessageTemplateID"

            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    cmDb.CommandTimeout = 30

                    ' If the row's key field is DBNull, the WHERE comparison with NULL matches no
                    ' row, so nothing is updated and no error is raised.
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTemplateID)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = drRow.Item(clsDbqMessageTemplate.FieldNameName)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessage)
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = drRow.Item(clsDbqMessageTemplate.FieldNameMessageTypeID)
                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates the specified record in the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="intMessageTemplateID">MessageTemplateID.</param>
    ''' <param name="aspParams">Collection of SqlParameter objects to use in query.</param>
    Friend Shared Sub Update(ByVal intMessageTemplateID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String

        ' Verify parameters array has complete name strings.

        Dim alFieldNames As New List(Of String)
        ' Partial update that sets only the columns named by the passed parameters. Each parameter
        ' name, minus its leading @, is taken as the column name.
        Try
            ' For example, parameters @Name and @MessageTypeID produce: UPDATE [qMessageTemplate]
            ' SET [Name] = @Name, [MessageTypeID] = @MessageTypeID WHERE [MessageTemplateID] =
            ' @MessageTemplateID.
            For Each spSqlParam As SqlParameter In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    ' This exception is thrown inside the Try, so the caller receives it wrapped
                    ' in the Update ApplicationException below, with this one as its
                    ' InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If
                ' TrimStart removes every leading @, so a parameter named @@Name gives the column
                ' [Name] while @@Name stays as the placeholder. A parameter named
                ' @MessageTemplateID would also become a SET entry for the key column.
                alFieldNames.Add("[" & spSqlParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spSqlParam.ParameterName)
            Next spSqlParam

            ' If no parameters are passed, the SET list is empty and the statement is not valid
            ' SQL. The server rejects it on execution, and the failure comes back wrapped.
            strSql = _
                 "UPDATE [qMessageTemplate] SET " & _
                     String.Join(", ", alFieldNames.ToArray()) & " " & _
                 "WHERE " & _
                     "[MessageTemplateID] = @MessageTemplateID"

            Using cnDb As New SqlConnection(g_strConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)

                    cmDb.CommandTimeout = 30

                    ' The key parameter is built here from intMessageTemplateID rather than taken
                    ' from aspParams, so the WHERE placeholder is always bound.
                    cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = intMessageTemplateID
                    ' AddRange adds the caller's own SqlParameter objects, so each keeps its type,
                    ' size and value. SqlClient rejects a SqlParameter that already belongs to
                    ' another command's collection, so the objects cannot be reused across
                    ' commands while still attached.
                    cmDb.Parameters.AddRange(aspParams)
                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates the specified record in the table "qMessageTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to use.</param>
    ''' <param name="intMessageTemplateID">MessageTemplateID.</param>
    ''' <param name="strName">Name.</param>
    ''' <param name="strMessage">Message.</param>
    ''' <param name="intMessageTypeID">MessageTypeID.</param>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal intMessageTemplateID As Integer, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Integer _
    )

        ' Same full update as the first Update, but run on the caller's open connection with no
        ' transaction. The connection is left open for the caller.
        Try

            Dim strSql As String

            strSql = _
                "UPDATE [qMessageTemplate] SET " & _
                    "[Name] = @Name, " & _
                    "[Message] = @Message, " & _
                    "[MessageTypeID] = @MessageTypeID " & _
                "WHERE " & _
                    "[MessageTemplateID] = @MessageTemplateID"

            Using cmDb As New SqlCommand(strSql, scConnection)

                cmDb.CommandTimeout = 30

                ' If the caller has a pending local transaction on scConnection, this command,
                ' created without it, is refused by SqlClient and surfaces as the wrapped Update
                ' error.
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTemplateID, clsDbqMessageTemplate.FieldTypeMessageTemplateID).Value = intMessageTemplateID
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameName, clsDbqMessageTemplate.FieldTypeName).Value = strName
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessage, clsDbqMessageTemplate.FieldTypeMessage).Value = strMessage
                cmDb.Parameters.Add("@" & clsDbqMessageTemplate.FieldNameMessageTypeID, clsDbqMessageTemplate.FieldTypeMessageTypeID).Value = intMessageTypeID
                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
