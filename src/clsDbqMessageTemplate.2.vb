' Reads and updates rows of the qMessageTemplate table through parameterised SqlClient commands.
' The Update overloads run on a connection, and optionally a transaction, that the caller owns and
' has already opened. Every GetDataRow and GetDataTable variant instead opens and closes its own
' connection from g_strConnectionString. The ParamArray variants turn each SqlParameter name into
' a SET entry or a column filter, so a parameter named @Name targets column [Name]; the Like
' variants switch string values to LIKE, and the Sort variants append an ORDER BY only after
' IsValidOrderBy has accepted it. Failures inside these methods, other than thread aborts, come
' back wrapped in ApplicationException, with the method name and table in the message.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqMessageTemplate

    ''' <summary>
    ''' Writes the row's Name, Message and MessageTypeID back to the record whose MessageTemplateID
    ''' matches the row's own ID. scConnection must already be open. No transaction is attached, so
    ''' ADO.NET rejects this command on a connection that has a pending local transaction; use the
    ''' stTransaction overloads there.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate)
        Try
            Dim strCommand As String

            ' The columns are named explicitly, so the key column is only matched in the WHERE
            ' clause and never changed.
            strCommand = "UPDATE [qMessageTemplate] SET " & _
                    "[Name] = @Name, " & _
                    "[Message] = @Message, " & _
                    "[MessageTypeID] = @MessageTypeID" & _
                    " WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmCmd As New SqlClient.SqlCommand(strCommand, scConnection)
                cmCmd.CommandTimeout = 30
                ' Values come straight from the typed row, so a DBNull in the row is sent as SQL
                ' NULL. Name goes as NVarChar (Unicode) while Message goes as VarChar, and no Size
                ' is set, so the length is inferred from each value.
                cmCmd.Parameters.Add("@MessageTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameMessageTemplateID)
                cmCmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow.Item(FieldNameName)
                cmCmd.Parameters.Add("@Message", SqlDbType.VarChar).Value = drRow.Item(FieldNameMessage)
                cmCmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow.Item(FieldNameMessageTypeID)

                ' The affected-row count is discarded: an ID with no matching record updates
                ' nothing and raises no error.
                cmCmd.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort as its own exception type instead of wrapping it in
            ' the ApplicationException below.
            Throw
        Catch ex As Exception
            ' Keeps the original exception as InnerException, so callers catch one
            ' ApplicationException type for connection, SQL and conversion errors alike.
            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intMessageTemplateID As Int32, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                ' The check runs before any SQL is sent, so a bad name fails without touching the
                ' database. The ApplicationException thrown here is caught below and wrapped in a
                ' second one.
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name is placed into the SQL text itself, so it must spell an
                ' actual qMessageTemplate column.
                asColParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters the SET list is empty, so the server rejects the statement and
            ' the error surfaces as ApplicationException.
            strCommand = "UPDATE [qMessageTemplate] SET " & String.Join(", ", asColParams.ToArray()) _
                    & " WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmCmd As New SqlClient.SqlCommand(strCommand, scConnection)
                cmCmd.CommandTimeout = 30
                ' The key parameter is added first, then the caller's parameters, whose names must
                ' match the placeholders built above.
                cmCmd.Parameters.Add("@MessageTemplateID", SqlDbType.Int).Value = intMessageTemplateID
                cmCmd.Parameters.AddRange(aspParams)
                cmCmd.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same full-row statement as the row-based overload, but takes the column values as
    ''' arguments. The command is enlisted in stTransaction, so the write commits or rolls back with
    ''' the caller's other work; scConnection must be the connection that owns stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intMessageTemplateID As Int32, _
        ByVal strName As String, _
        ByVal strMessage As String, _
        ByVal intMessageTypeID As Int32)
        Try
            Dim strCommand As String

            strCommand = "UPDATE [qMessageTemplate] SET " & _
                    "[Name] = @Name, " & _
                    "[Message] = @Message, " & _
                    "[MessageTypeID] = @MessageTypeID" & _
                    " WHERE [MessageTemplateID] = @MessageTemplateID"
            ' Passing the transaction here is what allows the command to run while that
            ' transaction is open on the connection.
            Using cmCmd As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.Add("@MessageTemplateID", SqlDbType.Int).Value = intMessageTemplateID
                cmCmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                cmCmd.Parameters.Add("@Message", SqlDbType.VarChar).Value = strMessage
                cmCmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = intMessageTypeID

                cmCmd.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional version of the row-based update. The key and values are read from drRow
    ''' exactly as in the first overload, and the command joins stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal drRow As clsDbqMessageTemplate.clsDrqMessageTemplate)
        Try
            Dim strCommand As String

            strCommand = "UPDATE [qMessageTemplate] SET " & _
                    "[Name] = @Name, " & _
                    "[Message] = @Message, " & _
                    "[MessageTypeID] = @MessageTypeID" & _
                    " WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmCmd As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.Add("@MessageTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameMessageTemplateID)
                cmCmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow.Item(FieldNameName)
                cmCmd.Parameters.Add("@Message", SqlDbType.VarChar).Value = drRow.Item(FieldNameMessage)
                cmCmd.Parameters.Add("@MessageTypeID", SqlDbType.Int).Value = drRow.Item(FieldNameMessageTypeID)

                cmCmd.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional version of the partial update. The SET list is built from the parameter names
    ''' in the same way, so the same column-name and non-empty rules apply.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intMessageTemplateID As Int32, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                asColParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            strCommand = "UPDATE [qMessageTemplate] SET " & String.Join(", ", asColParams.ToArray()) _
                    & " WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmCmd As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.Add("@MessageTemplateID", SqlDbType.Int).Value = intMessageTemplateID
                cmCmd.Parameters.AddRange(aspParams)
                cmCmd.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Update: Error updating record in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered, unordered SELECT, or Nothing when the table is
    ''' empty. Without ORDER BY the server decides which row comes first, so callers cannot rely on
    ''' getting any particular record.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim drData As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim strCommand As String

        Try
            ' Starting as Nothing is what makes an empty result return Nothing.
            drData = Nothing

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            ' Each read opens its own connection, so these methods need no caller state beyond
            ' g_strConnectionString and do not use a caller's SqlTransaction.
            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        ' The whole result set is loaded into this typed table, and only row 0 is
                        ' kept; any other rows fetched are discarded.
                        Using dtRows As New clsDbqMessageTemplate.clsDtqMessageTemplate
                            daData.Fill(dtRows)
                            If dtRows.Rows.Count > 0 Then
                                drData = dtRows.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' If an exception skips this line, the Using block still closes the connection.
                cnData.Close()
            End Using

            Return drData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim drData As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try
            drData = Nothing

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name. A DBNull value still produces "=
                ' @Column", which under the default ANSI_NULLS setting matches no NULL column
                ' values.
                asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If asColParams.Count > 0 Then
                strCommand &= " WHERE " & Join(asColParams.ToArray(), " AND ")
            End If

            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    cmCmd.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        Using dtRows As New clsDbqMessageTemplate.clsDtqMessageTemplate
                            daData.Fill(dtRows)
                            ' As in the other overloads, only the first matching row is returned,
                            ' and Nothing when none match.
                            If dtRows.Rows.Count > 0 Then
                                drData = dtRows.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnData.Close()
            End Using

            Return drData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim drData As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try
            drData = Nothing

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' The choice is made per parameter from the runtime type of Value. An Int32 for
                ' MessageTypeID produces "=", but the same number passed as the string "3" would
                ' be compared with LIKE.
                If TypeOf sp.Value Is String Then
                    asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If asColParams.Count > 0 Then
                strCommand &= " WHERE " & Join(asColParams.ToArray(), " AND ")
            End If

            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    cmCmd.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        Using dtRows As New clsDbqMessageTemplate.clsDtqMessageTemplate
                            daData.Fill(dtRows)
                            If dtRows.Rows.Count > 0 Then
                                drData = dtRows.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnData.Close()
            End Using

            Return drData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Lookup by primary key; returns the matching row, or Nothing when no record has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intMessageTemplateID As Int32) As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim drData As clsDbqMessageTemplate.clsDrqMessageTemplate
        Dim strCommand As String

        Try
            drData = Nothing

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]" _
                    & " WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    ' AddWithValue infers an int SQL type from the Int32 argument, the same type
                    ' the Update overloads declare for this key.
                    cmCmd.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        Using dtRows As New clsDbqMessageTemplate.clsDtqMessageTemplate
                            daData.Fill(dtRows)
                            If dtRows.Rows.Count > 0 Then
                                drData = dtRows.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnData.Close()
            End Using

            Return drData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns every record in a new typed table. On success it is never Nothing; an empty table
    ''' means qMessageTemplate has no rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim dtData As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim strCommand As String

        Try

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        ' The table is created outside a Using block because ownership passes to
                        ' the caller.
                        dtData = New clsDbqMessageTemplate.clsDtqMessageTemplate
                        daData.Fill(dtData)
                    End Using
                End Using
                cnData.Close()
            End Using

            Return dtData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataTable, but sorted. strOrderBy is concatenated into the SQL text, so it is
    ''' checked by IsValidOrderBy first, and a rejected value throws before any connection is
    ''' opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim dtData As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim strCommand As String

        Try
            If IsValidOrderBy(strOrderBy) = False Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' For example, "Name DESC, MessageTemplateID" yields "... FROM [qMessageTemplate]
            ' ORDER BY Name DESC, MessageTemplateID".
            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] ORDER BY " & strOrderBy
            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        dtData = New clsDbqMessageTemplate.clsDtqMessageTemplate
                        daData.Fill(dtData)
                    End Using
                End Using
                cnData.Close()
            End Using

            Return dtData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal the given parameters, combined with AND. With no
    ''' parameters it returns the whole table, like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim dtData As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If asColParams.Count > 0 Then
                strCommand &= " WHERE " & Join(asColParams.ToArray(), " AND ")
            End If

            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    cmCmd.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        dtData = New clsDbqMessageTemplate.clsDtqMessageTemplate
                        daData.Fill(dtData)
                    End Using
                End Using
                cnData.Close()
            End Using

            Return dtData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds the WHERE clause first and the ORDER BY after it, because SQL requires ORDER BY to
    ''' follow WHERE. The order text is validated before it is appended and before a connection
    ''' opens.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim dtData As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If asColParams.Count > 0 Then
                strCommand &= " WHERE " & Join(asColParams.ToArray(), " AND ")
            End If

            If IsValidOrderBy(strOrderBy) = False Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strCommand &= " ORDER BY " & strOrderBy
            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    cmCmd.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        dtData = New clsDbqMessageTemplate.clsDtqMessageTemplate
                        daData.Fill(dtData)
                    End Using
                End Using
                cnData.Close()
            End Using

            Return dtData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim dtData As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If asColParams.Count > 0 Then
                strCommand &= " WHERE " & Join(asColParams.ToArray(), " AND ")
            End If

            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    cmCmd.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        dtData = New clsDbqMessageTemplate.clsDtqMessageTemplate
                        daData.Fill(dtData)
                    End Using
                End Using
                cnData.Close()
            End Using

            Return dtData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort; the WHERE text is assembled before the ORDER BY is appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim dtData As clsDbqMessageTemplate.clsDtqMessageTemplate
        Dim strCommand As String
        Dim asColParams As New System.Collections.Generic.List(Of String)

        Try

            strCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    asColParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If asColParams.Count > 0 Then
                strCommand &= " WHERE " & Join(asColParams.ToArray(), " AND ")
            End If

            If IsValidOrderBy(strOrderBy) = False Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strCommand &= " ORDER BY " & strOrderBy
            Using cnData As New SqlClient.SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmCmd As New SqlClient.SqlCommand(strCommand, cnData)
                    cmCmd.CommandTimeout = 30
                    cmCmd.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmCmd)
                        dtData = New clsDbqMessageTemplate.clsDtqMessageTemplate
                        daData.Fill(dtData)
                    End Using
                End Using
                cnData.Close()
            End Using

            Return dtData

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    ' Accepts only a comma separated list of the table's columns, each optionally followed by ASC or DESC.
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' A missing, empty or whitespace-only order is rejected, so the Sort methods never emit a
        ' bare "ORDER BY".
        If strOrderBy Is Nothing OrElse strOrderBy.Trim() = "" Then
            Return False
        End If

        ' Each comma-separated part is checked on its own, and one bad part rejects the whole
        ' string. For example, "Name DESC, [MessageTemplateID]" splits into "Name DESC" and
        ' "[MessageTemplateID]"; both match, so it is accepted. "Name,,Message" has an empty
        ' middle part and is rejected.
        For Each strPart As String In strOrderBy.Split(","c)
            ' The pattern accepts only the four column names, optionally in brackets, optionally
            ' followed by whitespace and ASC or DESC. IgnoreCase means "name desc" is accepted
            ' too, while an expression or any other keyword fails the anchored match.
            If Regex.IsMatch(strPart.Trim(), "^\[?(MessageTemplateID|Name|Message|MessageTypeID)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) = False Then
                Return False
            End If
        Next

        ' Reached only when every part matched.
        Return True
    End Function
End Class
