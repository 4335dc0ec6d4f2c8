' Reads rows of the xConfigurations table, always the same three columns, into a typed row, typed
' table or typed dataset. Each function builds its own SELECT text, opens a fresh connection from
' the global connection string, fills the result through a SqlDataAdapter and disposes everything
' before returning, so calls share no state beyond that string. The key-based variants bind the
' two key values as parameters. The ParamArray variants turn each parameter name into a column
' test joined with AND, the Like variants using LIKE for string values, and the Sort variants
' append caller text after ORDER BY. Every failure other than a thread abort is rewrapped as
' ApplicationException with the original kept as inner exception.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbxConfigurations


    ''' <summary>
    ''' Retrieves Drx parameters from table "xConfigurations".
    ''' </summary>
    ''' <returns>Drx parameters</returns>
    ''' <remarks>
    ''' Searches table "xConfigurations" using LIKE search in combination with the specified parameters.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrxConfigurations
        ' Stays Nothing unless the query returns at least one row, which is how callers learn
        ' there was no match.
        Dim objDrx As clsDrxConfigurations = Nothing

        Try
            ' Base query with no filter; the loop below adds a WHERE clause built from the
            ' parameters.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                ' Each parameter name doubles as the column name, so it must start with '@'; this
                ' exception is raised inside the Try and is therefore rewrapped by the general
                ' handler below, its text ending up in the outer message.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Only String values get LIKE, so % and _ in them act as wildcards, e.g. "Mail%"
                ' matches every key starting with Mail; numbers, DBNull and Nothing values fall to
                ' the equality branch.
                If TypeOf objParam.Value Is String Then
                    ' Trim strips every leading and trailing '@', so "@ConfigurationKey" yields
                    ' "[ConfigurationKey] LIKE @ConfigurationKey". A name that is not a real
                    ' column only fails when the server runs the query.
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE and every row qualifies; with two, the tests
            ' are joined as "... WHERE [ConfigurationKey] LIKE @ConfigurationKey AND
            ' [ConfigurationPC] = @ConfigurationPC".
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Opened per call and disposed at the end of the Using, so no connection outlives the
            ' function.
            Using cnn As New SqlConnection(g_strConnectionString)
                ' The adapter's Fill finds the connection already open and leaves it open, so it
                ' is closed explicitly below and again on disposal by the Using block.
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    ' Queries running longer than 30 seconds fail with a timeout, which surfaces
                    ' as the wrapped ApplicationException.
                    cmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are added to this command, so the
                    ' names in the WHERE text and the bound values agree; ADO.NET rejects a
                    ' parameter that already belongs to another command's collection, so each call
                    ' needs parameter objects not added to another command.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        ' Filling a typed table lets it build clsDrxConfigurations rows, which the
                        ' DirectCast below relies on; the returned row still points to this table
                        ' after the block disposes it.
                        Using dtx As New clsDtxConfigurations
                            adp.Fill(dtx)
                            ' Only the first row is kept. A LIKE pattern can match several rows,
                            ' and with no ORDER BY the server decides which one comes first.
                            If dtx.Rows.Count > 0 Then objDrx = DirectCast(dtx.Rows(0), clsDrxConfigurations)
                        End Using
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are so the general handler does not turn them
            ' into ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new text so a log of the message alone still shows the cause.
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
        ' Nothing when no row matched, otherwise a row whose values were read when the table was
        ' filled.
        Return objDrx
    End Function


    ''' <summary>
    ''' Retrieves a single Drx from table "xConfigurations".
    ''' </summary>
    ''' <remarks>
    ''' Since table "xConfigurations" has a unique index on column(s) [ConfigurationKey], [ConfigurationPC], there can only be one Drx.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDbxConfigurations.clsDrxConfigurations
        Dim objDrx As clsDrxConfigurations = Nothing

        Try
            ' Exact match on both key columns, with values bound as parameters rather than spliced
            ' into the text; the unique index on these two columns means at most one row comes
            ' back.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the .NET value, so both keys are
                    ' sent as strings.
                    cmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    cmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                    Using adp As New SqlDataAdapter(cmd)
                        Using dtx As New clsDtxConfigurations
                            adp.Fill(dtx)
                            ' A missing key pair leaves objDrx as Nothing rather than raising an
                            ' error.
                            If dtx.Rows.Count > 0 Then objDrx = DirectCast(dtx.Rows(0), clsDrxConfigurations)
                        End Using
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
        Return objDrx
    End Function


    ''' <summary>
    ''' Retrieves all data from table "xConfigurations".
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxConfigurations
        Try
            ' No WHERE or ORDER BY, so every row is read in whatever order the server returns it.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        ' Assigning to the function name sets the return value; an exception after
                        ' this point makes the function throw, so a partly filled table is never
                        ' returned.
                        GetDataTable = New clsDtxConfigurations
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors in connecting, running or filling are reported with this prefix and the
            ' original as inner exception.
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all data from table "xConfigurations" and sort it in the specified order
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause to be added to SQL</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxConfigurations
        Try
            ' strOrderBy is appended verbatim after "ORDER BY", so it must be a column list
            ' without the keyword, for example "[ConfigurationKey], [ConfigurationPC] DESC". An
            ' empty string leaves out ORDER BY.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        ' A new table per call, so each caller gets its own result object.
                        GetDataTableSort = New clsDtxConfigurations
                        ' Rows are added in the order the server returns them, so the ORDER BY
                        ' text decides the row order of the table.
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            ' Builds one equality test per parameter; unlike the Like variants, strings are
            ' compared with = as well, so wildcard characters in a value are matched literally.
            For Each objParam As SqlParameter In aspParams
                ' A name without the leading '@' would produce a column name and placeholder that
                ' do not match, so it is refused before any connection is opened.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' E.g. a parameter "@ConfigurationPC" with value "PC1" becomes "[ConfigurationPC]
                ' = @ConfigurationPC" and selects only that PC's rows.
                lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next
            ' An empty ParamArray gives no WHERE, so this returns the whole table like the
            ' parameterless overload.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    ' Parameters are bound after the text is complete; the command matches them by
                    ' name against the placeholders produced above.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataTable = New clsDtxConfigurations
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information and sort it in the specified order
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause to be added to SQL</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY has to come after WHERE in SQL, so it is appended only once the filter is
            ' in place; e.g. one parameter and "[ConfigurationKey]" give "... WHERE
            ' [ConfigurationPC] = @ConfigurationPC ORDER BY [ConfigurationKey]".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        ' The table is created only after the command text is built and run, so a
                        ' rejected parameter name above never yields a table.
                        GetDataTableSort = New clsDtxConfigurations
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information using the LIKE search clause.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Same rule as GetDataRowLike: String values use LIKE, all other values use =, so
                ' one call can mix a pattern on one column with an exact match on another.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next
            ' All tests are joined with AND, so every parameter narrows the result; no OR
            ' condition can be expressed through this function.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataTableLike = New clsDtxConfigurations
                        ' Returns all matching rows, unlike GetDataRowLike, which keeps only the
                        ' first.
                        adp.Fill(GetDataTableLike)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information using the LIKE search clause and sort it in the specified order.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause to be added to SQL</param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values use LIKE and others use =, as in GetDataTableLike.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Appended after the WHERE clause. An empty strOrderBy leaves out ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataTableLikeSort = New clsDtxConfigurations
                        ' The table receives rows in ORDER BY order when strOrderBy is given,
                        ' otherwise in server order.
                        adp.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a multi-row Dtx containing a single row from table "xConfigurations" by it's primary key(s) into a table.
    ''' </summary>
    ''' <remarks>
    ''' Since table "xConfigurations" has a unique index on column(s) [ConfigurationKey], [ConfigurationPC], there can only be one row.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDtxConfigurations
        Try
            ' Same key lookup as GetDataRow, but returned as a table, so callers get zero or one
            ' row instead of Nothing.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    cmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataTable = New clsDtxConfigurations
                        ' An absent key pair yields an empty table, not Nothing.
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a multi-row Dtx containing a single row from table "xConfigurations" by it's primary key(s) sort it in the specified order
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause to be added to SQL</param>
    ''' <remarks>
    ''' Since table "xConfigurations" has a unique index on column(s) [ConfigurationKey], [ConfigurationPC], there can only be one row.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDtxConfigurations
        Try
            ' The ORDER BY is appended after the key filter; with at most one row selected it does
            ' not change the result, but its text is still sent to and parsed by the server.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    cmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataTableSort = New clsDtxConfigurations
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieves all data from table "xConfigurations".
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxConfigurations
        Try
            ' Reads the whole table with no filter, like the parameterless GetDataTable, but into
            ' the typed dataset.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDsxConfigurations
                        ' The cast picks the Fill(DataSet, String) overload; rows go into the
                        ' dataset's table named "xConfigurations", and the adapter creates that
                        ' table if the dataset has none with that name.
                        adp.Fill(DirectCast(GetDataSet, DataSet), "xConfigurations")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all data from table "xConfigurations" and sort it in the specified order
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause to be added to SQL</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxConfigurations
        Try
            ' Empty or whitespace strOrderBy leaves the query unsorted; any other text goes in
            ' after ORDER BY as given.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDsxConfigurations
                        ' Same target table name as GetDataSet, so callers read the result from
                        ' the "xConfigurations" table either way.
                        adp.Fill(DirectCast(GetDataSetSort, DataSet), "xConfigurations")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Equality only, as in GetDataTable with parameters; wildcards in strings are
                ' matched literally.
                lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDsxConfigurations
                        ' Matching rows land in the "xConfigurations" table of the new dataset;
                        ' with no match the dataset holds no rows.
                        adp.Fill(DirectCast(GetDataSet, DataSet), "xConfigurations")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information and sort it in the specified order
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause to be added to SQL</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY follows the WHERE clause built above; whitespace-only text counts as empty
            ' and adds nothing.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDsxConfigurations
                        adp.Fill(DirectCast(GetDataSetSort, DataSet), "xConfigurations")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieves data from table "xConfigurations" matching the parameter information using the LIKE search clause.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Dim lstWhere As New List(Of String)
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' LIKE for String values and = for others, matching GetDataTableLike; only the
                ' result container differs.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next
            ' No parameters gives no WHERE, so the whole table is returned.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnn As New SqlConnection(g_strConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        ' A fresh dataset per call, so results of earlier calls are never merged
                        ' in.
                        GetDataSetLike = New clsDsxConfigurations
                        adp.Fill(DirectCast(GetDataSetLike, DataSet), "xConfigurations")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

End Class
