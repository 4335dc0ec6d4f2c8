Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPostcodes

#Region " Public Methods "

    ''' <summary>
    ''' Runs on the caller's open connection inside the caller's transaction, so committing or
    ''' rolling back is left to the caller. Each parameter in aspParams becomes one SET column, and
    ''' a fresh SqlParameter is needed on every call because one already held by another command's
    ''' collection cannot be added again. An ID that matches no row updates nothing and raises no
    ''' error, since the affected-row count is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal lngPostcodeID As Long, _
     ByVal ParamArray aspParams() As SqlParameter)

        Dim strUpdateStatement As String
        ' Holds one "[Column] = @Column" entry per parameter. With no parameters the statement
        ' ends as "SET  WHERE", which the server rejects, and that error comes back wrapped by the
        ' handler below.
        Dim lstUpdates As New List(Of String)

        Try
            ' Build the field/value list.
            For Each spParam As SqlParameter In aspParams
                ' The column name comes from the parameter name, so a missing '@' would give both
                ' a wrong column and an unbound value. This exception is raised inside the Try, so
                ' it reaches the caller wrapped with the method prefix.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters, so "@PostcodeNumber" becomes
                ' "[PostcodeNumber] = @PostcodeNumber". A caller parameter named "@PostcodeID"
                ' would clash with the key parameter added to the command, so the key column
                ' cannot be changed here.
                lstUpdates.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' Build the UPDATE statement.
            strUpdateStatement = "UPDATE [xPostcodes] " & _
             "SET " & String.Join(", ", lstUpdates.ToArray) & " " & _
             "WHERE [PostcodeID] = @PostcodeID"

            ' Create the command object, passing the Update statement, SqlConnection and SqlTransaction objects.
            Using cmdUpdate As New SqlCommand(strUpdateStatement, scConnection, stTransaction)

                ' Set the CommandTimeout (in seconds).
                cmdUpdate.CommandTimeout = 30

                ' Build the WHERE clause.
                cmdUpdate.Parameters.Add("@PostcodeID", SqlDbType.BigInt).Value = lngPostcodeID

                ' Assign the remaining parameters.
                cmdUpdate.Parameters.AddRange(aspParams)

                ' Execute the Update statement.
                cmdUpdate.ExecuteNonQuery()

            End Using
        Catch ex As Threading.ThreadAbortException
            ' Caught ahead of the general handler so a thread abort reaches the caller as itself
            ' and not inside an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Only its message is added to the
            ' text after the method and table names.
            Throw New ApplicationException("clsDbxPostcodes.Update: Error updating record in table ""xPostcodes"": " & ex.Message, ex)
        End Try

    End Sub

#Region " Get Data Row Methods "

    ''' <summary>
    ''' Retrieves a data row from the table.
    ''' </summary>
    ''' <returns>clsDrxPostcodes</returns>
    Friend Shared Function GetDataRow() As clsDrxPostcodes

        ' Stays Nothing when the query returns no rows, so callers must test for Nothing before
        ' reading columns.
        Dim drxPostcodes As clsDrxPostcodes = Nothing

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        Using dtxPostcodes As New clsDtxPostcodes

                            ' Populate the datatable.
                            adpPostcodes.Fill(dtxPostcodes)
                            ' The SELECT has no WHERE or ORDER BY, so whenever the table holds
                            ' rows this is simply the first row the server returns, and SQL does
                            ' not fix which one that is.
                            If dtxPostcodes.Rows.Count > 0 Then
                                drxPostcodes = CType(dtxPostcodes.Rows(0), clsDrxPostcodes)
                            End If

                        End Using
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        ' Reached only on success, because every failure path throws.
        Return drxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered data row from the table.
    ''' </summary>
    ''' <returns>clsDrxPostcodes</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxPostcodes

        ' Stays Nothing when no row matches the filter.
        Dim drxPostcodes As clsDrxPostcodes = Nothing

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            ' One "[Column] = @Column" condition per parameter, joined with AND.
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                ' Parameter names double as column names, so the leading '@' is required for the
                ' SQL to refer to the bound value.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@PostcodeNumber" gives "[PostcodeNumber] =
                ' @PostcodeNumber".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the WHERE clause is left out, so this behaves like the unfiltered
            ' overload and returns the first row of the whole table. With parameters
            ' @PostcodeNumber and @PostcodeID the text becomes "WHERE [PostcodeNumber] =
            ' @PostcodeNumber AND [PostcodeID] = @PostcodeID".
            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' aspParams were attached to cmdSelect above. A SqlParameter can belong to
                    ' only one command's collection, so the same objects cannot be passed into a
                    ' later call.
                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        Using dtxPostcodes As New clsDtxPostcodes

                            ' Populate the datatable.
                            adpPostcodes.Fill(dtxPostcodes)
                            If dtxPostcodes.Rows.Count > 0 Then
                                ' When more than one row matches, only the first is returned and
                                ' the rest are dropped without notice.
                                drxPostcodes = CType(dtxPostcodes.Rows(0), clsDrxPostcodes)
                            End If

                        End Using
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return drxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered and sorted data row from the table.
    ''' </summary>
    ''' <param name="aspParams">Optional List of SqlParameters.</param>
    ''' <returns>clsDrxPostcodes</returns>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrxPostcodes

        ' Stays Nothing when no row matches the pattern.
        Dim drxPostcodes As clsDrxPostcodes = Nothing

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are matched with LIKE, so the caller puts any '%' or '_'
                ' wildcards into the value itself. For example, "20%" matches every value starting
                ' with "20". A string with no wildcards matches like an equality test.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values of every other type, including DBNull, are compared with "=". Under
                    ' the default ANSI_NULLS setting, "= NULL" matches no rows.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' With no parameters the WHERE clause is left out and the first row of the whole table
            ' is returned.
            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        Using dtxPostcodes As New clsDtxPostcodes

                            ' Populate the datatable.
                            adpPostcodes.Fill(dtxPostcodes)
                            If dtxPostcodes.Rows.Count > 0 Then
                                drxPostcodes = CType(dtxPostcodes.Rows(0), clsDrxPostcodes)
                            End If

                        End Using
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return drxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a data row from the table.
    ''' </summary>
    ''' <returns>clsDrxPostcodes</returns>
    Friend Shared Function GetDataRow(ByVal lngPostcodeID As Long) As clsDrxPostcodes

        ' Looks up a single row by key and returns Nothing when the ID is not present.
        Dim drxPostcodes As clsDrxPostcodes = Nothing

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes] " & _
             "WHERE [PostcodeID] = @PostcodeID"

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Populate the Where parameter(s).
                    cmdSelect.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        Using dtxPostcodes As New clsDtxPostcodes

                            ' Populate the datatable.
                            adpPostcodes.Fill(dtxPostcodes)
                            ' If several rows share the ID, only the first is returned.
                            If dtxPostcodes.Rows.Count > 0 Then
                                drxPostcodes = CType(dtxPostcodes.Rows(0), clsDrxPostcodes)
                            End If

                        End Using
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return drxPostcodes

    End Function

#End Region

#Region " Get Data Methods "

    ''' <summary>
    ''' Retrieves all rows and columns from the table.
    ''' </summary>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTable() As clsDtxPostcodes

        ' Assigned only inside the Try. Every failure path throws, so the Return below never sees
        ' it unset.
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' The adapter fills the typed table directly, so the rows come back as typed
                    ' postcode rows.
                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        ' When the table holds no rows, the result is an empty table, not Nothing.
        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves all rows and columns from the table.
    ''' </summary>
    ''' <param name="strOrderBy">Must be a valid SQL ORDER BY clause.</param>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxPostcodes

        ' strOrderBy is added to the SQL text exactly as written and is not a bound parameter. It
        ' must be a column list without the ORDER BY keyword, for example "[PostcodeNumber] DESC".
        ' An empty string leaves out ORDER BY.
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes] " & _
             If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered list of rows and columns from the table.
    ''' </summary>
    ''' <param name="aspParams">Optional List of parameters.</param>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes

        ' Returns an empty table, not Nothing, when no row matches.
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Exact matches only, even for string values. GetDataTableLike is the variant that
                ' uses LIKE.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the WHERE clause is left out and every row in the table is
            ' returned.
            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered and sorted list of rows and columns from the table.
    ''' </summary>
    ''' <param name="strOrderBy">Must be a valid SQL ORDER BY clause.</param>
    ''' <param name="aspParams">Optional List of parameters.</param>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes

        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            ' The WHERE clause must come before ORDER BY in the text, which is why the sort is
            ' appended only after the conditions.
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters this returns every row, sorted by strOrderBy.
            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSqlStatement &= " ORDER BY " & strOrderBy

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered and sorted list of rows and columns from the table.
    ''' </summary>
    ''' <param name="aspParams">Optional List of parameters.</param>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes

        ' Returns an empty table, not Nothing, when nothing matches. Callers can pass a single
        ' parameter such as @PostcodeNumber = "30%" to get every postcode starting with "30".
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Whether a condition uses LIKE or "=" depends on the runtime type of Value, not
                ' on the SqlDbType, so a numeric column given a String value is still matched with
                ' LIKE.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered list of rows and columns from the table.
    ''' </summary>
    ''' <param name="aspParams">Optional List of parameters.</param>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes

        ' strOrderBy is added as written after the conditions and must be a valid column list
        ' without the ORDER BY keyword. An empty value leaves out ORDER BY.
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' The conditions are joined with AND, so every parameter must match for a row to be
            ' returned.
            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSqlStatement &= " ORDER BY " & strOrderBy

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves all rows and columns from the table.
    ''' </summary>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTable(ByVal lngPostcodeID As Long) As clsDtxPostcodes

        ' Returns a table holding the rows for this ID, or an empty table when none exist.
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes] " & _
             "WHERE [PostcodeID] = @PostcodeID"

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Populate the Where parameter(s).
                    cmdSelect.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves all rows and columns from the table.
    ''' </summary>
    ''' <param name="strOrderBy">Must be a valid SQL ORDER BY clause.</param>
    ''' <param name="lngPostcodeID">Represents the PostcodeID field.</param>
    ''' <returns>clsDtxPostcodes</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngPostcodeID As Long) As clsDtxPostcodes

        ' The sort applies only to the rows that share this ID. strOrderBy is added as written; an
        ' empty one leaves out ORDER BY.
        Dim dtxPostcodes As clsDtxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes] " & _
             "WHERE [PostcodeID] = @PostcodeID " & _
             If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Populate the Where parameter(s).
                    cmdSelect.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed datatable.
                        dtxPostcodes = New clsDtxPostcodes
                        adpPostcodes.Fill(dtxPostcodes)
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dtxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves all rows and columns from the table.
    ''' </summary>
    ''' <returns>clsDsxPostcodes</returns>
    Friend Shared Function GetDataSet() As clsDsxPostcodes

        ' Assigned only inside the Try, and every failure throws, so the returned dataset is
        ' always populated.
        Dim dsxPostcodes As clsDsxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed dataset.
                        dsxPostcodes = New clsDsxPostcodes
                        ' Rows go into the dataset table named "xPostcodes". If that name did not
                        ' match the typed table, Fill would add a new, untyped table, and the
                        ' typed table would stay empty.
                        adpPostcodes.Fill(dsxPostcodes, "xPostcodes")
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dsxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves all rows and columns from the table.
    ''' </summary>
    ''' <param name="strOrderBy">Must be a valid SQL ORDER BY clause.</param>
    ''' <returns>clsDsxPostcodes</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxPostcodes

        Dim dsxPostcodes As clsDsxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes] " & _
             If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed dataset.
                        dsxPostcodes = New clsDsxPostcodes
                        ' The same "xPostcodes" table name must be kept here so the sorted rows
                        ' land in the typed table.
                        adpPostcodes.Fill(dsxPostcodes, "xPostcodes")
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dsxPostcodes

    End Function

    ''' <summary>
    ''' Retrieves a filtered list of rows and columns from the table.
    ''' </summary>
    ''' <param name="aspParams">Optional List of parameters.</param>
    ''' <returns>clsDsxPostcodes</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes

        ' Returns a dataset whose table has no rows when nothing matches.
        Dim dsxPostcodes As clsDsxPostcodes

        Try
            ' Define the SQL statement.
            Dim strSqlStatement As String
            Dim lstWhere As New List(Of String)

            ' Define the SELECT portion of the query.
            strSqlStatement = "SELECT [PostcodeID], " & _
             "[PostcodeNumber] " & _
             "FROM [xPostcodes]"

            ' Build the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Exact matches only. There is no LIKE variant of the dataset methods.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the WHERE clause is left out and the dataset holds every row.
            If lstWhere.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Open the connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Define the command.
                Using cmdSelect As New SqlCommand(strSqlStatement, scConnection)

                    ' Set the timeout (in seconds).
                    cmdSelect.CommandTimeout = 30

                    ' Assign the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adpPostcodes As New SqlDataAdapter(cmdSelect)
                        ' Populate the typed dataset.
                        dsxPostcodes = New clsDsxPostcodes
                        adpPostcodes.Fill(dsxPostcodes, "xPostcodes")
                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try

        Return dsxPostcodes

    End Function

#End Region

#End Region

End Class
