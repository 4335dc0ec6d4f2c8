' Writes rows of the qWarranty table through SqlClient, either inserting them or updating them by
' WarrantyID. Inserts come in two kinds: one lets the server assign WarrantyID, the other sends an
' explicit WarrantyID. Each operation has three forms: one opens and closes its own connection
' from g_strConnectionString, one runs on a connection the caller has opened and still owns, and
' one also enlists in the caller's SqlTransaction. Values arrive either as separate arguments or
' in a clsDrqWarranty row, which is read and written through the FieldName constants. Auto-key
' inserts read the new key back with SELECT @@Identity on the same connection, then return it or
' store it in the row. Every failure other than a thread abort is rethrown as an
' ApplicationException that names the method and keeps the original as InnerException.
Imports System.Data.SqlClient

''' <summary>
''' <para>The Warranty database query class for table "qWarranty".</para>
''' </summary>

Partial Friend NotInheritable Class clsDbqWarranty

    ''' <summary>Database table field name constants for table "qWarranty".</summary>
    Public Const FieldNameWarrantyID As String = "WarrantyID"
    ''' <summary>
    ''' These names are the keys used to read and write clsDrqWarranty rows, and they match the
    ''' bracketed column names written into the SQL text below, so renaming a column means changing
    ''' both.
    ''' </summary>
    Public Const FieldNameWarrantyDescription As String = "WarrantyDescription"
    Public Const FieldNameWarrantyIsActive As String = "WarrantyIsActive"

    ''' <summary>Database table field data type constants for table "qWarranty".</summary>
    Public Const FieldTypeWarrantyID As System.Data.SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' The methods below write these types inline instead of using these constants, so a change of
    ''' column type has to be made in both places. VarChar parameters are added without a size,
    ''' which leaves SqlClient to size each one from its value.
    ''' </summary>
    Public Const FieldTypeWarrantyDescription As System.Data.SqlDbType = SqlDbType.VarChar
    Public Const FieldTypeWarrantyIsActive As System.Data.SqlDbType = SqlDbType.Bit

#Region " INSERT METHODS "

    ''' <summary>
    ''' <para>Insert new record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Function Insert(strWarrantyDescription As String, blnWarrantyIsActive As Boolean) As Long

        ' Returns the key the server assigned to the new row. Example: if the server gives the row
        ' WarrantyID 42, SELECT @@Identity yields 42 as a Decimal and CLng turns it into 42L for
        ' the caller.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            ' A fresh connection is opened for each call. The insert and the identity read must
            ' share it, because @@Identity is tracked per connection and another connection would
            ' not report this insert's value.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' A Nothing description leaves the parameter without a value, SqlClient omits
                    ' it, and the server rejects the statement. Storing NULL needs DBNull.Value,
                    ' which this String argument cannot carry.
                    scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                    scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                    ' The affected-row count returned by ExecuteNonQuery is discarded. Any failure
                    ' shows up only as an exception.
                    scCommand.ExecuteNonQuery()

                End Using

                ' @@Identity gives the last identity value created on this connection in any
                ' scope, so it is read straight after the insert, before any other statement runs
                ' on the connection.
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                    scCommand.CommandTimeout = 30

                    ' If no identity was generated, the scalar is DBNull. CLng then throws, and
                    ' the caller receives that as the wrapped ApplicationException below.
                    Insert = CLng(scCommand.ExecuteScalar())

                End Using

                ' Closing returns the connection to the pool. If an exception skips this line, End
                ' Using still closes it.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Catch clauses are tested top to bottom, so this one has to stay above the general
            ' handler. It lets a thread abort pass through as itself instead of being wrapped.
            Throw

        Catch ex As Exception

            ' The wrapper puts the method and table in front of the original message and keeps the
            ' original exception as InnerException for callers that need the SQL error details.
            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' <para>Insert new record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Insert(lngWarrantyID As Long, strWarrantyDescription As String, blnWarrantyIsActive As Boolean)

        Try

            ' The key is supplied by the caller. WarrantyID is an identity column, and a fresh
            ' connection like this one starts with IDENTITY_INSERT off, so the statement itself
            ' switches it on for the insert and off again.
            Dim strSQL As String = "SET IDENTITY_INSERT [qWarranty] ON; INSERT INTO [qWarranty] (" _
                    & "[WarrantyID], [WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyID, @WarrantyDescription, @WarrantyIsActive" _
                    & "); SET IDENTITY_INSERT [qWarranty] OFF"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The key is stored exactly as given and nothing is read back, because the
                    ' caller already knows the new row's key.
                    scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                    scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                    scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                    ' IDENTITY_INSERT is session state, so switching it on, inserting and
                    ' switching it off must all travel in this one command on this one connection.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert a record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub InsertAutoKeys(drRow As clsDrqWarranty)

        ' Takes the column values from drRow and writes the server-assigned key back into the same
        ' row, so the caller's object holds its WarrantyID when the call returns.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Row values are passed through as Object, so a DBNull held in the row is sent
                    ' as SQL NULL, which the String overload cannot do.
                    scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                    scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                    scCommand.ExecuteNonQuery()

                End Using

                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                    scCommand.CommandTimeout = 30

                    ' The scalar is assigned as returned, without the CLng used by Insert, so any
                    ' conversion to the row's WarrantyID type happens in clsDrqWarranty's default
                    ' property.
                    drRow(FieldNameWarrantyID) = scCommand.ExecuteScalar()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.InsertAutoKeys: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert a record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub InsertManualKeys(drRow As clsDrqWarranty)

        ' Same statement as the keyed Insert overload, but the key and values are read from drRow,
        ' and the row is left unchanged.
        Try

            Dim strSQL As String = "SET IDENTITY_INSERT [qWarranty] ON; INSERT INTO [qWarranty] (" _
                    & "[WarrantyID], [WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyID, @WarrantyDescription, @WarrantyIsActive" _
                    & "); SET IDENTITY_INSERT [qWarranty] OFF"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' drRow must already hold the intended WarrantyID. It is sent as BigInt just
                    ' as the row returns it.
                    scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                    scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                    scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert new record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Function Insert(scConnection As SqlConnection, strWarrantyDescription As String, blnWarrantyIsActive As Boolean) As Long

        ' The caller owns scConnection. It must already be open, and this method neither opens nor
        ' closes it, so several calls can share one connection.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                scCommand.ExecuteNonQuery()

            End Using

            ' The identity read directly follows the insert on the shared connection.
            ' Identity-generating work the caller does on this connection afterwards changes
            ' @@Identity, but not the value already returned here.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                scCommand.CommandTimeout = 30

                ' Same Decimal-to-Long conversion as the self-connecting overload, so a DBNull
                ' result again ends in the wrapped exception.
                Insert = CLng(scCommand.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' <para>Insert new record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Insert(scConnection As SqlConnection, lngWarrantyID As Long, strWarrantyDescription As String, blnWarrantyIsActive As Boolean)

        ' This SQL does not switch IDENTITY_INSERT, unlike the self-connecting keyed Insert. Where
        ' WarrantyID is an identity column, the caller must have run SET IDENTITY_INSERT
        ' [qWarranty] ON on this connection first and must switch it off afterwards.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyID], [WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyID, @WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert a record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDrqWarranty)

        ' Row form of the caller-connection auto-key insert. As in the self-connecting version,
        ' the new key is written into drRow.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                scCommand.ExecuteNonQuery()

            End Using

            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                scCommand.CommandTimeout = 30

                drRow(FieldNameWarrantyID) = scCommand.ExecuteScalar()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.InsertAutoKeys: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert a record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrqWarranty)

        ' Reads the explicit key from drRow and, like the other caller-connection keyed insert,
        ' relies on the caller for any IDENTITY_INSERT setting on scConnection.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyID], [WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyID, @WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert new record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strWarrantyDescription As String, blnWarrantyIsActive As Boolean) As Long

        ' Both commands carry stTransaction, because SqlClient refuses to run a command on a
        ' connection with a pending local transaction unless the command names that transaction.
        ' stTransaction must belong to scConnection.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                ' This method never commits or rolls back. After success or failure, deciding what
                ' to do with the transaction stays with the caller.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity read runs inside the same transaction, so it sees the uncommitted
            ' insert. If the caller later rolls back, the returned key no longer names any row.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Insert = CLng(scCommand.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' <para>Insert new record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngWarrantyID As Long, strWarrantyDescription As String, blnWarrantyIsActive As Boolean)

        ' Enlists in stTransaction like the other transaction overloads. Any IDENTITY_INSERT
        ' setting for the explicit key must already be in place on scConnection.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyID], [WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyID, @WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert a record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqWarranty)

        ' The new key is written into drRow as soon as the insert runs, so the row keeps that
        ' WarrantyID even if the caller later rolls the transaction back.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                scCommand.ExecuteNonQuery()

            End Using

            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                drRow(FieldNameWarrantyID) = scCommand.ExecuteScalar()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.InsertAutoKeys: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Insert a record into the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqWarranty)

        ' Row form of the transaction keyed insert. The key, the values and the IDENTITY_INSERT
        ' precondition are the same as for the argument form.
        Try

            Dim strSQL As String = "INSERT INTO [qWarranty] (" _
                    & "[WarrantyID], [WarrantyDescription], [WarrantyIsActive]" _
                    & ") VALUES (" _
                    & "@WarrantyID, @WarrantyDescription, @WarrantyIsActive" _
                    & ")"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Insert: Error inserting record to table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " UPDATE METHODS "

    ''' <summary>
    ''' <para>Update record in the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Update(lngWarrantyID As Long, strWarrantyDescription As String, blnWarrantyIsActive As Boolean)

        ' Overwrites both non-key columns of the row whose WarrantyID matches. A key with no match
        ' changes zero rows and raises no error, since the row count is not checked.
        Try

            Dim strSQL As String = "UPDATE [qWarranty] SET " _
                    & "[WarrantyDescription] = @WarrantyDescription, [WarrantyIsActive] = @WarrantyIsActive" _
                    & " WHERE [WarrantyID] = @WarrantyID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                    scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                    scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Update a record in the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Update(drRow As clsDrqWarranty)

        ' Row form: the WHERE key and both new values all come from drRow, so the row's WarrantyID
        ' decides which record is changed.
        Try

            Dim strSQL As String = "UPDATE [qWarranty] SET " _
                    & "[WarrantyDescription] = @WarrantyDescription, [WarrantyIsActive] = @WarrantyIsActive" _
                    & " WHERE [WarrantyID] = @WarrantyID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                    scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                    scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Update record in the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Update(lngWarrantyID As Long, ParamArray aspParams() As SqlParameter)

        ' Changes only the columns the caller passes in, taking each column name from its
        ' parameter's name. The other columns keep their stored values.
        Dim strSql As String
        Dim lstFields As New List(Of String)

        Try

            ' Example: one parameter @WarrantyIsActive with value False adds "[WarrantyIsActive] =
            ' @WarrantyIsActive". That gives UPDATE [qWarranty] SET [WarrantyIsActive] =
            ' @WarrantyIsActive WHERE [WarrantyID] = @WarrantyID.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped by the
                    ' general handler, with this text inside the outer message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading @, and the remaining name becomes the bracketed
                ' column name.
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray the SET list is empty, so the server rejects the statement,
            ' which the caller sees as the wrapped exception.
            strSql = "UPDATE [qWarranty] SET " & String.Join(", ", lstFields.ToArray) _
                    & " WHERE [WarrantyID] = @WarrantyID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                    ' @WarrantyID is added here, so callers pass only the columns to change. The
                    ' caller's own SqlParameter instances are attached, and SqlClient lets a
                    ' parameter belong to only one collection at a time.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Update record in the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Update(scConnection As SqlConnection, lngWarrantyID As Long, strWarrantyDescription As String, blnWarrantyIsActive As Boolean)

        ' Same statement as the self-connecting Update, run on the caller's open connection, which
        ' stays open afterwards.
        Try

            Dim strSQL As String = "UPDATE [qWarranty] SET " _
                    & "[WarrantyDescription] = @WarrantyDescription, [WarrantyIsActive] = @WarrantyIsActive" _
                    & " WHERE [WarrantyID] = @WarrantyID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Update a record in the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrqWarranty)

        ' Row form on the caller's connection. drRow supplies the key that selects the record as
        ' well as the new values.
        Try

            Dim strSQL As String = "UPDATE [qWarranty] SET " _
                    & "[WarrantyDescription] = @WarrantyDescription, [WarrantyIsActive] = @WarrantyIsActive" _
                    & " WHERE [WarrantyID] = @WarrantyID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                scCommand.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(FieldNameWarrantyDescription)
                scCommand.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(FieldNameWarrantyIsActive)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' <para>Update record in the table "qWarranty".</para>
    ''' </summary>

    Friend Shared Sub Update(scConnection As SqlConnection, lngWarrantyID As Long, ParamArray aspParams() As SqlParameter)

        ' Builds the SET list exactly as the self-connecting ParamArray overload does, with the
        ' same @ check and the same failure on an empty list. Only connection ownership differs.
        Dim strSql As String
        Dim lstFields As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [qWarranty] SET " & String.Join(", ", lstFields.ToArray) _
                    & " WHERE [WarrantyID] = @WarrantyID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                ' These parameter objects become attached to this command's collection, just as in
                ' the self-connecting version.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
