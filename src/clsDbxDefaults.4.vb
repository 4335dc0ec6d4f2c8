' Reads rows of the xDefaults table through SqlClient and returns them as typed containers: a
' clsDtxDefaults table, a clsDsxDefaults data set, or a single clsDrxDefaults row. Each method
' builds a SELECT over the same three columns. It may add a WHERE clause, built either from a
' DefaultID or from the names of caller-supplied SqlParameters (equality, or LIKE for string
' values in the Like variants). It may also add an ORDER BY whose text is first checked and
' rewritten by the private BuildOrderBy. The command then runs through a SqlDataAdapter on the
' caller's connection, which these methods use but never dispose. Any failure other than a thread
' abort is rethrown as an ApplicationException with the original as InnerException, so bad
' parameter names, bad sort text and database errors all reach the caller as one exception type.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxDefaults

#Region "Select Methods"

    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection,
                                     ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxDefaults
        Try
            ' The sort text is validated and rewritten before any SQL is built, so an invalid sort
            ' fails early. Its ArgumentException reaches the caller wrapped by the general catch
            ' below.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                ' The name serves both as the column name and as the placeholder in the SQL text,
                ' so it must already carry the '@' that SQL Server expects on a parameter
                ' reference.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' characters from both ends of the name, leaving the column
                    ' name inside the brackets. For example, "@DefaultValue" becomes
                    ' "[DefaultValue] = @DefaultValue".
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With @DefaultKey and @DefaultValue this appends " WHERE [DefaultKey] = @DefaultKey
            ' AND [DefaultValue] = @DefaultValue". With no parameters nothing is appended, and the
            ' query is unfiltered.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add order by clause
            strSQL &= " ORDER BY " & strOrderBy

            ' The connection belongs to the caller and is not disposed here. SqlDataAdapter.Fill
            ' opens it if it is closed and closes it again afterwards, but leaves an already open
            ' connection open.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' 30 seconds is the limit for this one query; the timeout raises an exception that
                ' the general catch wraps.
                cmdSelect.CommandTimeout = 30
                ' The caller's own parameter objects are attached to this command. Their names
                ' must match the placeholders written into the WHERE text above, or SQL Server
                ' reports an undeclared variable.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataTable as our return value
                    Dim dtxDefaults As New clsDtxDefaults
                    ' Fill loads every row returned. No matches gives an empty table, never
                    ' Nothing.
                    daAdapter.Fill(dtxDefaults)
                    Return dtxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not converted into the
            ' ApplicationException below.
            Throw

        Catch ex As Exception
            ' Every other failure is wrapped with the table name, and the original exception is
            ' kept as InnerException. This covers a missing '@', an invalid sort expression, and
            ' connection or SQL errors.
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Same filtering as the equality version, except that a parameter whose value is a String is
    ''' compared with LIKE. The value itself is therefore the pattern: '%' and '_' inside it act as
    ''' wildcards, and a value without them behaves like an equality test. No ORDER BY is added.
    ''' </summary>
    Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection,
                                         ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxDefaults
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test looks at the parameter's Value when the call is made. Nothing and
                    ' DBNull.Value are not String, so they take the '=' branch. For example,
                    ' @DefaultKey = "Mail%" gives "[DefaultKey] LIKE @DefaultKey", while
                    ' @DefaultID = 5L gives "[DefaultID] = @DefaultID".
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Use '=' for non-string parameters
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Mixed clauses are joined with AND, so a row must satisfy both the LIKE patterns and
            ' the equality tests.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameter values travel separately from the SQL text, so a pattern such as
                ' "%x%" is matched as data rather than spliced into the statement.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataTable as our return value
                    Dim dtxDefaults As New clsDtxDefaults
                    daAdapter.Fill(dtxDefaults)
                    Return dtxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE/equality filter of GetDataTableLike with the validated sort of
    ''' GetDataTableSort, returning a typed DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection,
                                         ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxDefaults
        Try
            ' Validation happens before the filter loop. An invalid sort is therefore reported
            ' even when the parameters are also faulty.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Use '=' for non-string parameters
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' The WHERE clause must be complete before ORDER BY is appended, because SQL requires
            ' WHERE to precede ORDER BY.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add order by clause
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataTable as our return value
                    Dim dtxDefaults As New clsDtxDefaults
                    daAdapter.Fill(dtxDefaults)
                    Return dtxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Fetches rows whose DefaultID equals lngDefaultID into a typed DataTable. An ID with no row
    ''' yields an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, lngDefaultID As Long) As clsDtxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] " &
                    "WHERE [DefaultID] = @DefaultID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                cmdSelect.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataTable as our return value
                    Dim dtxDefaults As New clsDtxDefaults
                    daAdapter.Fill(dtxDefaults)
                    Return dtxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Same lookup by DefaultID as GetDataTable, with the validated sort appended. BuildOrderBy
    ''' runs while the SQL string is being built, so an invalid sort throws before the command
    ''' exists.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, lngDefaultID As Long) As clsDtxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] " &
                    "WHERE [DefaultID] = @DefaultID ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataTable as our return value
                    Dim dtxDefaults As New clsDtxDefaults
                    daAdapter.Fill(dtxDefaults)
                    Return dtxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Loads the whole xDefaults table, unfiltered and unsorted, into a typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection) As clsDsxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    ' Passing "xDefaults" makes the adapter fill the data set's table of that name
                    ' instead of creating a default table named "Table".
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Whole-table load like GetDataSet, ordered by the sort expression that BuildOrderBy checks
    ''' and rewrites.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDsxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] " &
                    "ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    ' The rows arrive in the SQL Server order and keep that order in the data
                    ' set's xDefaults table.
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Equality filter built from the parameter names exactly as in GetDataTableSort, but with no
    ''' ORDER BY and with the rows returned inside a typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxDefaults
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty parameter array leaves the statement unfiltered, so the call then behaves
            ' like GetDataSet(scConnection).
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameters join this command's collection. Their names must match the
                ' "@Name" placeholders created in the loop above.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus validated ORDER BY, with the rows returned in a typed DataSet under the
    ''' table name xDefaults.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxDefaults
        Try
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add order by clause
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The ORDER BY text holds only bracketed column names and ASC/DESC produced by
                ' BuildOrderBy. The caller's values reach the server only as parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' LIKE for string-valued parameters and '=' for all others, as in GetDataTableLike, with the
    ''' result placed in a typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection,
                                      ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxDefaults
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string parameter holding "" is still compared with LIKE. An empty pattern
                    ' matches only empty values.
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Use '=' for non-string parameters
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Parameter names must match the placeholders produced above, including their case
                ' as written in the name.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' LIKE/equality filter plus validated ORDER BY, returned in a typed DataSet. It is the DataSet
    ''' counterpart of GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection,
                                       ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxDefaults
        Try
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values become LIKE patterns, so a caller wanting a prefix match
                    ' passes "abc%" rather than "abc".
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Use '=' for non-string parameters
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add order by clause
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The command's parameter collection receives exactly the objects passed in, in
                ' the same order.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Fetches rows with the given DefaultID into a typed DataSet. The data set's xDefaults table
    ''' is empty when the ID has no row.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, lngDefaultID As Long) As clsDsxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] " &
                    "WHERE [DefaultID] = @DefaultID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The ID is sent as a parameter value, never concatenated into the SQL text.
                cmdSelect.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Lookup by DefaultID with a validated ORDER BY, returning a typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, lngDefaultID As Long) As clsDsxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] " &
                    "WHERE [DefaultID] = @DefaultID ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameter is added after the SQL text is final, and its name matches the
                ' "@DefaultID" placeholder in that text.
                cmdSelect.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(scConnection, lngDefaultID) and returns the typed
    ''' DataSet. The caller reads the record, if any, from its xDefaults table.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, lngDefaultID As Long) As clsDsxDefaults
        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] " &
                    "WHERE [DefaultID] = @DefaultID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The Long argument is bound as the single "@DefaultID" parameter.
                cmdSelect.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    ' Zero rows leave the data set's xDefaults table empty rather than returning
                    ' Nothing.
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Equality filter from parameter names, returned in a typed DataSet. Several rows can come
    ''' back if several match.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxDefaults
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each name "@X" produces "[X] = @X", so the name must match an xDefaults
                    ' column for the query to run.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' LIKE for string values and '=' for others, as in GetDataSetLike, with this method's own name
    ''' in the error message.
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection,
                                         ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxDefaults
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Add parameters to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The branch depends on the runtime type of Value, not on the parameter's
                    ' declared SqlDbType.
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Use '=' for non-string parameters
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The caller's parameters are bound here, after the WHERE text that refers to them
                ' by name is complete.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a default, typed DataSet as our return value
                    Dim dsxDefaults As New clsDsxDefaults
                    daAdapter.Fill(dsxDefaults, "xDefaults")
                    ' The returned data set holds every matching row, which may be zero or more.
                    Return dsxDefaults
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Runs the unfiltered select inside the caller's transaction and returns the first row as a
    ''' typed row, or Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction) As clsDrxDefaults
        ' Starts as Nothing so the method returns Nothing when Fill yields no rows.
        Dim drxDefaults As clsDrxDefaults = Nothing

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' The command is given the transaction because SqlClient rejects a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtxDefaults As New clsDtxDefaults
                        daAdapter.Fill(dtxDefaults)
                        ' There is no ORDER BY, so the first row is whichever row the server
                        ' returns first. The cast works because the typed table creates
                        ' clsDrxDefaults rows.
                        If dtxDefaults.Rows.Count > 0 Then drxDefaults = CType(dtxDefaults.Rows(0), clsDrxDefaults)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with this method's name, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)

        End Try

        ' Returns Nothing when the table had no rows, otherwise the first row read.
        Return drxDefaults
    End Function

    ''' <summary>
    ''' Turns a caller's sort text into a safe ORDER BY list: terms are split on commas, each column
    ''' is checked against the known columns, and a direction may follow. For example,
    ''' "xDefaults.defaultkey desc, [DefaultID]" becomes "[DefaultKey] DESC, [DefaultID]". Any
    ''' invalid term throws ArgumentException.
    ''' </summary>
    Private Shared Function BuildOrderBy(strOrderBy As String) As String
        ' These are the only column names accepted. Output uses the spelling stored here, whatever
        ' casing the caller used.
        Dim astrColumns As String() = {"DefaultID", "DefaultKey", "DefaultValue"}
        Dim lstTerms As New List(Of String)

        ' A Nothing argument fails here with NullReferenceException. An empty string or a trailing
        ' comma produces an empty term, which is rejected below.
        For Each strTerm In strOrderBy.Split(","c)
            ' Splits the term on spaces, tabs and line breaks and drops empty pieces, so "
            ' DefaultKey   desc " becomes ["DefaultKey", "desc"].
            Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' An empty term has 0 parts, and "DefaultKey DESC x" has 3 parts; both are rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim strColumn As String = astrParts(0)
            ' An optional table qualifier is removed, with or without brackets and in any case.
            ' For example, "[xDefaults].[DefaultValue]" becomes "[DefaultValue]".
            If strColumn.StartsWith("[xDefaults].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("[xDefaults].".Length)
            ElseIf strColumn.StartsWith("xDefaults.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("xDefaults.".Length)
            End If
            ' All leading and trailing brackets are removed, so "[DefaultValue]" becomes
            ' "DefaultValue" before the lookup.
            strColumn = strColumn.Trim("["c, "]"c)

            ' The lookup ignores case and returns the list's own spelling. It returns Nothing when
            ' the name is not one of the three columns.
            Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ArgumentException("Invalid sort column: " & astrParts(0))

            ' The output term is built from the list entry, never from the caller's text, and is
            ' wrapped in brackets.
            Dim strTermSql As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is upper-cased, so "desc" becomes "DESC". A term without a
                ' direction is left to SQL Server's default ascending order.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                strTermSql &= " " & strDirection
            End If
            lstTerms.Add(strTermSql)
        Next

        ' Terms keep the caller's order and are joined with ", ". Duplicate columns are passed
        ' through as given.
        Return Join(lstTerms.ToArray, ", ")
    End Function

#End Region

End Class
