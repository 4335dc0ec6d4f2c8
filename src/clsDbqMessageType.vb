' Provides shared routines that insert, update and read single rows of the qMessageType table,
' which has an integer MessageTypeID key and a Name text column. Most operations come in three
' forms: one opens its own connection from g_strConnectionString and closes it afterwards, one
' runs on a connection the caller supplies, and one also enlists in the caller's transaction.
' Values come in as separate arguments, as a clsDrqMessageType row read through the FieldName
' constants, or as SqlParameter lists whose names become column names in generated SQL. Each
' routine rethrows ThreadAbortException untouched and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbqMessageType


    ''' <summary>
    ''' These names are the indexer keys used to read values out of a clsDrqMessageType row, and
    ''' they must match the bracketed column names in the SQL text of this class.
    ''' </summary>
    Public Const FieldNameMessageTypeID As String = "MessageTypeID"
    ''' <summary>
    ''' Each column name is paired with its SQL type here. The parameters built below use the same
    ''' types, Int for the key and NVarChar for Name, but they spell the types out instead of
    ''' reading these constants.
    ''' </summary>
    Public Const FieldTypeMessageTypeID As SqlDbType = SqlDbType.Int
    Public Const FieldNameName As String = "Name"
    Public Const FieldTypeName As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Inserts one row on a private connection that is opened here and disposed before returning,
    ''' so the insert runs outside any transaction the caller may hold.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intMessageTypeID As Integer, ByVal strName As String)
        Try
            Const conStrSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (@MessageTypeID, @Name)"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(conStrSQL, cn)
                    ' The timeout is in seconds. A statement that runs longer fails, and the
                    ' handler below wraps that failure.
                    cmd.CommandTimeout = 30
                    cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                    ' If a parameter's value is Nothing, ADO.NET treats the parameter as not
                    ' supplied and the statement fails. Nothing is therefore mapped to
                    ' DBNull.Value, which stores SQL NULL instead.
                    If strName Is Nothing Then
                        cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                    End If

                    cmd.ExecuteNonQuery()
                End Using
                ' This closes the connection on the success path. If anything above throws, the
                ' Using block still disposes the connection, which also closes it.
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception, for example a SqlException from a constraint violation, is
            ' kept as InnerException, and its message gets a prefix naming the routine and the
            ' table.
            Throw New ApplicationException("clsDbqMessageType.Insert: Error inserting record to table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the row-based insert. Both values, the key included, are read from the row by column
    ''' name and sent as they are. There is no Nothing check here, so whatever the row holds for
    ''' Name, such as DBNull, goes straight into the parameter.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqMessageType)
        Try
            Const conStrSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (@MessageTypeID, @Name)"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(conStrSQL, cn)
                    cmd.CommandTimeout = 30
                    ' The row indexer returns Object, so the value is sent without conversion
                    ' here. A value that cannot be taken as Int fails only when the command
                    ' executes.
                    cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow(FieldNameMessageTypeID)
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)

                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Insert: Error inserting record to table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the same insert on a connection the caller owns. The caller must open it first, and
    ''' it stays open afterwards because only the command is disposed here. If that connection has a
    ''' pending transaction, SqlCommand rejects a command without one, so use the overload that
    ''' takes stTransaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer, ByVal strName As String)
        Try
            Const conStrSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (@MessageTypeID, @Name)"

            Using cmd As New SqlCommand(conStrSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                If strName Is Nothing Then
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                End If

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Insert: Error inserting record to table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the row-based insert on the caller's connection. Opening and closing that connection
    ''' stay with the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqMessageType)
        Try
            Const conStrSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (@MessageTypeID, @Name)"

            Using cmd As New SqlCommand(conStrSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow(FieldNameMessageTypeID)
                cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Insert: Error inserting record to table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This insert runs inside the caller's transaction. The command is bound to stTransaction,
    ''' which must belong to scConnection, so the row becomes permanent only when the caller
    ''' commits.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTypeID As Integer, ByVal strName As String)
        Try
            Const conStrSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (@MessageTypeID, @Name)"

            Using cmd As New SqlCommand(conStrSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                If strName Is Nothing Then
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                End If

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Insert: Error inserting record to table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the row-based transactional insert. Nothing is committed or rolled back here; after
    ''' a failure the transaction is left for the caller to handle.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqMessageType)
        Try
            Const conStrSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (@MessageTypeID, @Name)"

            Using cmd As New SqlCommand(conStrSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow(FieldNameMessageTypeID)
                cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Insert: Error inserting record to table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Name for the row whose key is intMessageTypeID, on a private connection. The
    ''' affected-row count from ExecuteNonQuery is ignored, so an unknown key changes nothing and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal intMessageTypeID As Integer, ByVal strName As String)
        Try
            Const conStrSQL As String = "UPDATE [qMessageType] SET [Name] = @Name WHERE [MessageTypeID] = @MessageTypeID"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(conStrSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                    ' This uses the same Nothing-to-DBNull mapping as Insert, so passing Nothing
                    ' clears Name to NULL.
                    If strName Is Nothing Then
                        cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                    End If

                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both the key and the new Name come from the row. The WHERE clause uses the row's current
    ''' MessageTypeID value, so changing that column in the row first makes the update hit a
    ''' different record.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrqMessageType)
        Try
            Const conStrSQL As String = "UPDATE [qMessageType] SET [Name] = @Name WHERE [MessageTypeID] = @MessageTypeID"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(conStrSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow(FieldNameMessageTypeID)
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)

                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates any set of columns for one key. Each SqlParameter names its column through its
    ''' parameter name. The values travel as parameters, but the column names are copied into the
    ''' SQL text, so they must be real columns of qMessageType.
    ''' </summary>
    Friend Shared Sub Update(ByVal intMessageTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstUpdates As List(Of String) = New List(Of String)

        Try
            ' At least one parameter is needed. With none, the SET list is empty, the server
            ' rejects the statement, and that failure is wrapped like any other.
            For Each sp As SqlParameter In aspParams
                ' This exception is raised inside the Try, so the general handler below wraps it
                ' once more under the Update prefix.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' TrimStart removes only leading '@' characters, so '@Name' becomes the column
                ' text [Name].
                lstUpdates.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' Example: one parameter named '@Name' gives UPDATE [qMessageType] SET [Name] = @Name
            ' WHERE [MessageTypeID] = @MessageTypeID. With two parameters, the assignments are
            ' joined by a comma and a space.
            strSQL = "UPDATE [qMessageType] SET " & String.Join(", ", lstUpdates.ToArray) & " WHERE [MessageTypeID] = @MessageTypeID"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' The key parameter is added under a fixed name. A caller parameter also named
                    ' '@MessageTypeID' would collide with it, and that name would also end up in
                    ' the SET list.
                    cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID
                    ' AddRange attaches the caller's SqlParameter objects to this command. An
                    ' SqlParameter can belong to only one parameter collection, so pass new
                    ' instances on each call.
                    cmd.Parameters.AddRange(aspParams)

                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the Name update on a connection the caller has already opened, and the connection
    ''' stays open on return. If a transaction is pending on it, use the stTransaction overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer, ByVal strName As String)
        Try
            Const conStrSQL As String = "UPDATE [qMessageType] SET [Name] = @Name WHERE [MessageTypeID] = @MessageTypeID"

            Using cmd As New SqlCommand(conStrSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                If strName Is Nothing Then
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                End If

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the row-based update on the caller's connection. The key and Name come from the row,
    ''' as in the private-connection version.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqMessageType)
        Try
            Const conStrSQL As String = "UPDATE [qMessageType] SET [Name] = @Name WHERE [MessageTypeID] = @MessageTypeID"

            Using cmd As New SqlCommand(conStrSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow(FieldNameMessageTypeID)
                cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the column-list update on the caller's connection. The SET clause is built the same
    ''' way as in the private-connection version and still needs at least one parameter.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstUpdates As List(Of String) = New List(Of String)

        Try
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                lstUpdates.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            strSQL = "UPDATE [qMessageType] SET " & String.Join(", ", lstUpdates.ToArray) & " WHERE [MessageTypeID] = @MessageTypeID"

            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID
                cmd.Parameters.AddRange(aspParams)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This Name update runs inside the caller's transaction. The change becomes permanent only
    ''' when the caller commits stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTypeID As Integer, ByVal strName As String)
        Try
            Const conStrSQL As String = "UPDATE [qMessageType] SET [Name] = @Name WHERE [MessageTypeID] = @MessageTypeID"

            Using cmd As New SqlCommand(conStrSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                If strName Is Nothing Then
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                End If

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the row-based update inside the caller's transaction. Committing or rolling back
    ''' stays with the caller, whether or not this statement fails.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqMessageType)
        Try
            Const conStrSQL As String = "UPDATE [qMessageType] SET [Name] = @Name WHERE [MessageTypeID] = @MessageTypeID"

            Using cmd As New SqlCommand(conStrSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow(FieldNameMessageTypeID)
                cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This column-list update runs inside the caller's transaction, so several column changes can
    ''' commit or roll back together with the caller's other statements.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstUpdates As List(Of String) = New List(Of String)

        Try
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                lstUpdates.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            strSQL = "UPDATE [qMessageType] SET " & String.Join(", ", lstUpdates.ToArray) & " WHERE [MessageTypeID] = @MessageTypeID"

            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID
                cmd.Parameters.AddRange(aspParams)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.Update: Error updating record in table ""qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table and returns its first row, or Nothing when the table is empty. The
    ''' query has no WHERE and no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqMessageType
        Dim clsReturnValue As clsDrqMessageType = Nothing

        Try
            Const conStrSQL As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(conStrSQL, cn)
                    cmd.CommandTimeout = 30
                    ' Fill uses the connection that is already open, leaves it open, and loads
                    ' every returned row into dt.
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtqMessageType
                            da.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                ' The cast requires dt.Rows(0) to be a clsDrqMessageType. Only the
                                ' first row is kept; any other rows are loaded and then dropped.
                                clsReturnValue = CType(dt.Rows(0), clsDrqMessageType)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
        End Try

        Return clsReturnValue
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqMessageType
        Dim strSQL As String, sp As SqlParameter
        Dim lstWhere As List(Of String) = New List(Of String)
        Dim clsReturnValue As clsDrqMessageType = Nothing

        Try
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, unlike the TrimStart used in the
                ' Update methods.
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' Join here is the Visual Basic string function, which puts the separator between the
            ' elements just as String.Join does.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtqMessageType
                            da.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                clsReturnValue = CType(dt.Rows(0), clsDrqMessageType)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
        End Try

        Return clsReturnValue
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqMessageType
        Dim strSQL As String, sp As SqlParameter
        Dim lstWhere As List(Of String) = New List(Of String)
        Dim clsReturnValue As clsDrqMessageType = Nothing

        Try
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' The branch is chosen by the runtime type of sp.Value, not by its SqlDbType. A
                ' value of Nothing or DBNull takes the '=' branch, and comparing a column to NULL
                ' with '=' matches no rows under the usual ANSI_NULLS setting.
                If TypeOf (sp.Value) Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtqMessageType
                            da.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                clsReturnValue = CType(dt.Rows(0), clsDrqMessageType)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
        End Try

        Return clsReturnValue
    End Function

    ''' <summary>
    ''' Looks up a row by key. It returns the row with this MessageTypeID, or Nothing when none
    ''' exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intMessageTypeID As Integer) As clsDrqMessageType
        Dim clsReturnValue As clsDrqMessageType = Nothing

        Try
            Const conStrSQL As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(conStrSQL, cn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue takes the parameter type from the Integer argument, which maps
                    ' to SqlDbType.Int, the same type the other methods set explicitly.
                    cmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtqMessageType
                            da.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                clsReturnValue = CType(dt.Rows(0), clsDrqMessageType)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
        End Try

        Return clsReturnValue
    End Function

End Class
