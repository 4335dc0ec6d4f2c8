' Reads and writes rows of the qWarranty table through ADO.NET, and every SELECT lists WarrantyID,
' WarrantyDescription and WarrantyIsActive. The Update overloads run on a connection and
' transaction that the caller supplies. Every read opens and disposes its own connection from
' g_strConnectionString and fills a clsDtqWarranty table or a clsDsqWarranty set. Filtered reads
' turn each SqlParameter's name into a column comparison joined with AND, and sorted reads pass
' their ORDER BY text through CheckWarrantyOrderBy before appending it. Failures other than
' ThreadAbortException come back as an ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqWarranty

    ''' <summary>
    ''' Accepts the sort text only when every comma-separated part is one of the three qWarranty
    ''' column names, in any letter case. Each name may be bracketed and may be followed by ASC or
    ''' DESC; otherwise the method throws ApplicationException quoting the whole text. For example,
    ''' "WarrantyDescription desc, [WarrantyID]" passes, while "WarrantyID," fails because the empty
    ''' part after the comma does not match. Nothing and the empty string each become one empty part
    ''' and are rejected, so every sorted read needs a non-empty sort.
    ''' </summary>
    Private Shared Sub CheckWarrantyOrderBy(ByVal strOrderBy As String)

        For Each strPart As String In If(strOrderBy, String.Empty).Split(","c)
            ' The pattern is anchored at both ends, so spaces around a part are allowed. Any extra
            ' token, such as a second column in the same part or an expression, makes the part
            ' fail.
            If Not Regex.IsMatch(strPart, "^\s*\[?(WarrantyID|WarrantyDescription|WarrantyIsActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

    End Sub

#Region " UpdateRecord "

    ''' <summary>
    ''' Overwrites the description and active flag of the row whose WarrantyID matches, on the
    ''' caller's open connection. stTransaction must be the transaction pending on that connection,
    ''' if there is one, because SqlClient refuses to run a command outside the connection's active
    ''' local transaction. The connection is neither opened nor closed here, so commit, rollback and
    ''' disposal stay with the caller. The affected-row count is discarded, so an ID that matches no
    ''' row completes without error.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngWarrantyID As Long, _
            ByVal strWarrantyDescription As String, _
            ByVal blnWarrantyIsActive As Boolean)

        Try

            Const cstrSql As String = _
                "UPDATE [qWarranty] " & _
                "SET [WarrantyDescription] = @WarrantyDescription, " & _
                "[WarrantyIsActive] = @WarrantyIsActive " & _
                "WHERE [WarrantyID] = @WarrantyID"

            Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, scConnection, stTransaction)

                ' Every command in this class waits 30 seconds before SqlClient gives up and
                ' throws, and the timeout then surfaces as the wrapped ApplicationException.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                ' No size is given, so SqlClient sizes the VarChar parameter from the string it
                ' holds.
                cmdToExecute.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = strWarrantyDescription
                cmdToExecute.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = blnWarrantyIsActive

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged rather than wrapped by the general handler
            ' below; the runtime would re-raise it at the end of the catch block in any case.
            Throw

        Catch ex As Exception

            ' Any other failure, such as a lost connection or a constraint violation, is wrapped
            ' with the method and table name, so callers see one exception type with the original
            ' kept as InnerException.
            Throw New System.ApplicationException( _
                "clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same statement as the scalar overload, but reads the three values from the typed
    ''' row by column name. The row values pass through as objects, so a DBNull in the row reaches
    ''' the server as NULL. The row itself is not changed, so its RowState and any AcceptChanges are
    ''' left to the caller.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrqWarranty)

        Try

            Const cstrSql As String = _
                "UPDATE [qWarranty] " & _
                "SET [WarrantyDescription] = @WarrantyDescription, " & _
                "[WarrantyIsActive] = @WarrantyIsActive " & _
                "WHERE [WarrantyID] = @WarrantyID"

            Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' The row's own WarrantyID picks the record to change. Altering that value in the
                ' row therefore targets a different record rather than renaming the key.
                cmdToExecute.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(clsDbqWarranty.FieldNameWarrantyID)
                cmdToExecute.Parameters.Add("@WarrantyDescription", SqlDbType.VarChar).Value = drRow(clsDbqWarranty.FieldNameWarrantyDescription)
                cmdToExecute.Parameters.Add("@WarrantyIsActive", SqlDbType.Bit).Value = drRow(clsDbqWarranty.FieldNameWarrantyIsActive)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngWarrantyID As Long, _
        ByVal ParamArray aspParams() As SqlParameter)

        Dim cstrSql As String
        Dim alstrColumnNames As New List(Of String)

        Try

            ' Each name must start with '@' because the same text serves as both the column and
            ' the SQL variable. The first bad name stops the method before any SQL is built, and
            ' the general handler below rewraps that error.
            For Each splParam As SqlParameter In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters, unlike the Trim used by the read
                ' methods, which also strips trailing ones.
                alstrColumnNames.Add("[" & splParam.ParameterName.TrimStart("@"c) & "] = " & splParam.ParameterName)
            Next

            cstrSql = _
                "UPDATE [qWarranty] " & _
                "SET " & String.Join(", ", alstrColumnNames.ToArray) & _
                " WHERE [WarrantyID] = @WarrantyID"

            Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' The method adds @WarrantyID itself, so callers pass only the columns to change.
                cmdToExecute.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                ' AddRange attaches the caller's SqlParameter objects to this command. ADO.NET
                ' lets a parameter belong to one collection at a time, so callers should build new
                ' parameters for each call rather than reuse ones already added to another
                ' command.
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.Update: Error updating record in table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region 'UpdateRecord

#Region " GetRecord "

    ''' <summary>
    ''' Reads the whole table and returns its first row, or Nothing when the table is empty. There
    ''' is no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqWarranty

        Dim drReturn As clsDrqWarranty = Nothing

        Try

            Const cstrSql As String = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            ' Each read builds a fresh connection from the shared connection string. The Using
            ' blocks dispose the command, adapter and connection even when Open or Fill throws.
            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtqWarranty

                            ' The DirectCast below relies on the typed table creating its rows as
                            ' clsDrqWarranty instances when Fill adds them.
                            daAdapter.Fill(dtData)

                            ' An empty result leaves drReturn as Nothing, so callers must test for
                            ' Nothing rather than expect an exception.
                            If dtData.Rows.Count > 0 Then
                                drReturn = DirectCast(dtData.Rows(0), clsDrqWarranty)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return drReturn

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqWarranty

        Dim drReturn As clsDrqWarranty = Nothing

        Try

            Dim cstrSql As String
            Dim splParam As SqlParameter
            Dim alstrColumnNames As New List(Of String)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. A parameter whose Value is DBNull
                ' is compared with = and, under standard SQL null rules, matches no row.
                alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
            Next

            ' The WHERE keyword is added only when at least one condition exists, so an empty
            ' ParamArray still yields valid SQL with no filter.
            If alstrColumnNames.Count > 0 Then
                cstrSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The caller's parameters supply the values for the variables named in the
                    ' WHERE text. As with Update, none of them may already belong to another
                    ' command's collection.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtqWarranty

                            daAdapter.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                drReturn = DirectCast(dtData.Rows(0), clsDrqWarranty)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string values are compared with LIKE, so
    ''' the caller supplies any wildcards. A value of "%Gold%" matches any description containing
    ''' Gold, while "Gold" without wildcards behaves like equality. Values of other types, and
    ''' Nothing, still use =. Failures are reported under the GetDataRow name.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqWarranty

        Dim drReturn As clsDrqWarranty = Nothing

        Try

            Dim cstrSql As String
            Dim splParam As SqlParameter
            Dim alstrColumnNames As New List(Of String)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                ' The choice is made per parameter from the runtime type of Value, not from its
                ' SqlDbType, so a VarChar parameter holding DBNull is compared with =.
                If TypeOf splParam.Value Is String Then
                    alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] LIKE " & splParam.ParameterName)
                Else
                    alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next

            If alstrColumnNames.Count > 0 Then
                cstrSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtqWarranty

                            daAdapter.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                drReturn = DirectCast(dtData.Rows(0), clsDrqWarranty)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Fetches the row with the given WarrantyID and returns the first match, or Nothing when there
    ''' is none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngWarrantyID As Long) As clsDrqWarranty

        Dim drReturn As clsDrqWarranty = Nothing

        Try

            Const cstrSql As String = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, the same type the Update
                    ' overloads set explicitly for this key.
                    cmdToExecute.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtqWarranty

                            daAdapter.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                drReturn = DirectCast(dtData.Rows(0), clsDrqWarranty)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns every row of qWarranty in a new typed table. An empty table comes back with zero
    ''' rows rather than as Nothing, so the result is never Nothing when the method returns
    ''' normally.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Const cstrSql As String = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        ' The table is created inside the adapter block but returned after all the
                        ' Using blocks end, so it outlives the connection and holds its rows in
                        ' memory.
                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy. The sort text has to be concatenated into the SQL
    ''' because a parameter can carry only a value, not a column name or direction. Errors are
    ''' reported under the GetDataTable name.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Dim cstrSql As String

            ' The check runs before the SQL is built, so a rejected sort throws before any
            ' connection opens. Its ApplicationException is then caught by the general handler and
            ' rewrapped, so the sort error appears as the InnerException.
            CheckWarrantyOrderBy(strOrderBy)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] ORDER BY " & strOrderBy

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows matching every column = value condition built from the parameters and
    ''' joined with AND, in a new typed table. With no parameters it returns the whole table, like
    ''' GetDataTable().
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Dim cstrSql As String
            Dim splParam As SqlParameter
            Dim alstrColumnNames As New List(Of String)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
            Next

            If alstrColumnNames.Count > 0 Then
                cstrSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Dim cstrSql As String
            Dim splParam As SqlParameter
            Dim alstrColumnNames As New List(Of String)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
            Next

            If alstrColumnNames.Count > 0 Then
                cstrSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            ' The sort is checked after the filter text is built but before the connection opens.
            ' A bad sort therefore costs no database round trip, but a bad parameter name is
            ' reported first.
            CheckWarrantyOrderBy(strOrderBy)

            cstrSql &= " ORDER BY " & strOrderBy

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, comparing string values with LIKE and all other
    ''' values with =. Callers can therefore mix a pattern such as "Ext%" with an exact active flag
    ''' in one call.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Dim cstrSql As String
            Dim splParam As SqlParameter
            Dim alstrColumnNames As New List(Of String)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                If TypeOf splParam.Value Is String Then
                    alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] LIKE " & splParam.ParameterName)
                Else
                    alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next

            If alstrColumnNames.Count > 0 Then
                cstrSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Applies the same LIKE-or-equality filter as GetDataTableLike, then the validated ORDER BY,
    ''' so the result is filtered and sorted in one query.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Dim cstrSql As String
            Dim splParam As SqlParameter
            Dim alstrColumnNames As New List(Of String)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                If TypeOf splParam.Value Is String Then
                    alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] LIKE " & splParam.ParameterName)
                Else
                    alstrColumnNames.Add("[" & splParam.ParameterName.Trim("@"c) & "] = " & splParam.ParameterName)
                End If
            Next

            If alstrColumnNames.Count > 0 Then
                cstrSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            CheckWarrantyOrderBy(strOrderBy)

            cstrSql &= " ORDER BY " & strOrderBy

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns a typed table holding the rows whose WarrantyID equals the argument, or an empty
    ''' table when none match. Unlike GetDataRow(Long), a miss gives the caller an empty table
    ''' rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngWarrantyID As Long) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Const cstrSql As String = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Filters by WarrantyID and appends the validated sort after the fixed WHERE clause. An
    ''' invalid sort throws before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngWarrantyID As Long) As clsDtqWarranty

        Dim dtReturn As clsDtqWarranty

        Try

            Dim cstrSql As String

            CheckWarrantyOrderBy(strOrderBy)

            cstrSql = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID" & _
                " ORDER BY " & strOrderBy

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dtReturn = New clsDtqWarranty

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Loads the whole table into a new typed dataset instead of a standalone table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsqWarranty

        Dim dsReturn As clsDsqWarranty

        Try

            Const cstrSql As String = _
               "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dsReturn = New clsDsqWarranty

                        ' Naming the source table "qWarranty" makes the adapter put the rows into
                        ' the dataset table of that name, creating it if the dataset has none, so
                        ' callers find them under Tables("qWarranty").
                        daAdapter.Fill(dsReturn, "qWarranty")

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Does the same as GetDataSet but orders the rows by strOrderBy, which is checked before the
    ''' SQL is built. An invalid sort surfaces as an ApplicationException wrapped by the general
    ''' handler, like any other failure.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqWarranty

        Dim dsReturn As clsDsqWarranty

        Try

            CheckWarrantyOrderBy(strOrderBy)

            Dim cstrSql As String = _
                "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]" & _
                " ORDER BY " & strOrderBy

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(cstrSql, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        dsReturn = New clsDsqWarranty

                        daAdapter.Fill(dsReturn, "qWarranty")

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch eEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                "clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & _
                ex.Message, ex)

        End Try

        Return dsReturn

    End Function

#End Region 'GetRecord

End Class 'clsDbqWarranty
