' Reads rows of the xLicenses table (LicenseKey, LicenseValue, LicenseDate) from SQL Server into
' typed ADO.NET containers: a whole data set, a lone table, or the first matching row. Each query
' method builds a SELECT of the same three columns. It may narrow that SELECT with a WHERE clause,
' either fixed on LicenseKey or built from caller parameters using equality or LIKE. It may also
' append an ORDER BY that must first pass ValidateOrderBy. A SqlCommand with a 30-second timeout
' and a SqlDataAdapter then run the text and fill the result, and any failure except a thread
' abort is rethrown as an ApplicationException carrying a method label, the table name and the
' original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxLicenses

    ''' <summary>
    ''' Checks a caller-supplied ORDER BY list before it is pasted into the SQL text, because sort
    ''' columns cannot be sent as parameters. Only a comma-separated list of column names, each
    ''' optionally followed by ASC or DESC, passes. For example, "[LicenseDate] DESC, LicenseKey"
    ''' is accepted, but anything containing quotes, semicolons, parentheses, hyphens or further
    ''' words is refused. Nothing or a blank list passes, and the callers leave out ORDER BY.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        'Only allow column names, brackets, dots, commas and sort keywords
        If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            ' This throw happens inside the callers' Try blocks, so it reaches their callers
            ' wrapped a second time with the caller's own label in front of this message.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        ' The list comes back unchanged, so the SQL receives exactly the caller's spacing, casing
        ' and bracket style.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' Returns every row of xLicenses with no filter and no ORDER BY, so the server decides the row
    ''' order.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxLicenses

        ' Everything that can fail sits inside this Try, so callers only ever see the wrapped
        ' ApplicationException, apart from thread aborts.
        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            ' The Using blocks dispose the command and the adapter even when Fill throws. The
            ' adapter opens a closed connection for the fill and closes it again, but leaves an
            ' already open connection open.
            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSet = New clsDsxLicenses
                    ' Rows go into the data set's table named xLicenses. If no table has that
                    ' name, Fill adds a plain one, so the name must match the typed set's table.
                    SqlAda.Fill(GetDataSet, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as it is instead of being wrapped, so the runtime still
            ' sees a ThreadAbortException.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException, and its message is copied into the
            ' new text so the cause shows without unwrapping.
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same query as GetDataSet, plus an optional sort. A blank or Nothing strOrderBy gives "FROM
    ''' [xLicenses] " with no ORDER BY. "LicenseDate DESC" gives "FROM [xLicenses] ORDER BY
    ''' LicenseDate DESC". ValidateOrderBy runs only for a non-blank list, inside the Try, so a
    ''' rejected list surfaces as this method's wrapped exception.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection) As clsDsxLicenses

        ' The failure label below reads GetDataSet, so errors from this overload carry that name.
        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " &
                      "[LicenseValue], " &
                      "[LicenseDate] " &
                 "FROM [xLicenses] " &
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidateOrderBy(strOrderBy))

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSetSort = New clsDsxLicenses
                    SqlAda.Fill(GetDataSetSort, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Filters on any columns by equality. Each parameter's name, minus its @, is used as the
    ''' column name, so callers must name parameters after xLicenses columns. All conditions are
    ''' combined with AND.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            ' With an empty ParamArray this loop adds nothing and the query returns the whole
            ' table.
            For Each sp As SqlParameter In aspParams
                ' A name without @ would put a bare word in the SQL that matches no parameter, so
                ' it is refused before any SQL is built. The throw is inside the Try, so it
                ' arrives wrapped.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' Trim strips @ from both ends of the name. For example, @LicenseKey becomes
                ' "[LicenseKey] = @LicenseKey".
                aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                ' Two parameters, @LicenseKey and @LicenseValue, give " WHERE [LicenseKey] =
                ' @LicenseKey AND [LicenseValue] = @LicenseValue".
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The placeholders in the text were built from these same parameter names, so
                ' every placeholder has a matching parameter and the values travel separately from
                ' the SQL text.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSet = New clsDsxLicenses
                    SqlAda.Fill(GetDataSet, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the parameter-based equality filter with the optional validated sort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            ' Same rules as the unsorted overload: every name must begin with @, and the rest of
            ' the name is the column.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY in the SQL text, so the sort is
                ' appended only after the filter.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' For example, @LicenseKey with "LicenseDate DESC" ends the text with " WHERE
            ' [LicenseKey] = @LicenseKey ORDER BY LicenseDate DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The parameters are attached after the text is complete. Their order here does
                ' not matter because SQL Server binds them by name.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSetSort = New clsDsxLicenses
                    SqlAda.Fill(GetDataSetSort, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Like the parameter-based GetDataSet, except that a String value is compared with LIKE, so
    ''' the caller puts any wildcards such as % or _ in the value itself.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' The choice depends on the parameter's runtime Value, not its SqlDbType. A
                ' Nothing or DBNull value is not a String, so it gets "=".
                If TypeOf sp.Value Is String Then
                    ' For example, @LicenseValue holding "AB%" gives "[LicenseValue] LIKE
                    ' @LicenseValue" and matches values starting with AB.
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Numbers, dates and other non-string values keep exact equality, because LIKE
                    ' only does pattern matching on text.
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                ' Mixed conditions are joined with AND: "[LicenseValue] LIKE @LicenseValue AND
                ' [LicenseDate] = @LicenseDate".
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The same parameter objects that chose LIKE or "=" above are the ones sent, so
                ' each value matches its operator.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSetLike = New clsDsxLicenses
                    SqlAda.Fill(GetDataSetLike, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' LIKE-or-equality filtering as in GetDataSetLike, followed by the optional validated ORDER
    ''' BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' As above, only a String Value gets LIKE. Everything else, including Nothing,
                ' gets "=".
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort is appended after the WHERE clause and is skipped for a blank list.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' Only the filter values are parameters. The sort list is already part of the
                ' command text.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSetLikeSort = New clsDsxLicenses
                    SqlAda.Fill(GetDataSetLikeSort, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Looks up a single key through a fixed, parameterised WHERE, so callers do not build their
    ''' own SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal strLicenseKey As String) As clsDsxLicenses

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey"

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET String, so the key is sent as
                ' Unicode text.
                SqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSet = New clsDsxLicenses
                    SqlAda.Fill(GetDataSet, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal strLicenseKey As String) As clsDsxLicenses

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey " & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidateOrderBy(strOrderBy))

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The @LicenseKey placeholder is fixed in the text above, so this name must stay
                ' identical to it.
                SqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataSetSort = New clsDsxLicenses
                    SqlAda.Fill(GetDataSetSort, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same key query as GetDataSet(connection, key) and returns the same data set shape.
    ''' Only the error label differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal strLicenseKey As String) As clsDsxLicenses

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey"

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' Whether the key matches zero, one or several rows, all matches are filled.
                ' Nothing here limits the result to one row.
                SqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetRecord = New clsDsxLicenses
                    SqlAda.Fill(GetRecord, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Parameter-based equality filter, with the same rules and SQL as the ParamArray GetDataSet.
    ''' Failures are labelled GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' For example, @LicenseDate becomes "[LicenseDate] = @LicenseDate".
                aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The names added here are the ones written into the WHERE text, which keeps text
                ' and parameters in step.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetRecord = New clsDsxLicenses
                    SqlAda.Fill(GetRecord, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' LIKE-for-strings filter, as in GetDataSetLike, returning a data set. Failures are labelled
    ''' GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' Nothing or DBNull values are not Strings, so they fall through to equality.
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using SqlCmd As New SqlCommand(strSQL, scConnection)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' Wildcards travel inside the String parameter values, not in the SQL text.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetRecordLike = New clsDsxLicenses
                    SqlAda.Fill(GetRecordLike, "xLicenses")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns only the first row of the unfiltered, unsorted table, so which row comes back is up
    ''' to the server. The result is Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDbxLicenses.clsDrxLicenses

        ' Nothing is set first so an empty result returns Nothing. Every failure throws instead of
        ' returning.
        GetDataRow = Nothing

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            ' Passing the caller's transaction lets this read run on a connection that has a
            ' pending local transaction, where SqlClient rejects commands without it. Nothing is
            ' allowed when no transaction is open.
            Using SqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                'Set command
                SqlCmd.CommandTimeout = 30

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    Using odtLicenses As New clsDtxLicenses
                        ' Fill into a bare DataTable needs no table name. The rows land in this
                        ' private typed table.
                        SqlAda.Fill(odtLicenses)
                        ' The cast relies on the typed table producing clsDrxLicenses rows. Any
                        ' rows after the first are dropped.
                        If odtLicenses.Rows.Count > 0 Then GetDataRow = CType(odtLicenses.Rows(0), clsDrxLicenses)
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter built from parameters, as in the ParamArray GetDataSet, run in the caller's
    ''' transaction. Returns the first match or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDbxLicenses.clsDrxLicenses

        ' This stays Nothing if no row matches the filter.
        GetDataRow = Nothing

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' A name without @ is refused before any SQL runs, and the refusal is wrapped by
                ' the Catch below.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                ' With no parameters there is no WHERE, and the method then behaves like the
                ' overload without parameters.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using SqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' These values are bound to the @-names that were written into the WHERE text.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    Using odtLicenses As New clsDtxLicenses
                        SqlAda.Fill(odtLicenses)
                        ' If several rows match, for example two rows with the same LicenseValue,
                        ' only the first one read is returned.
                        If odtLicenses.Rows.Count > 0 Then GetDataRow = CType(odtLicenses.Rows(0), clsDrxLicenses)
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same LIKE-or-equality rule as GetDataSetLike, returning just the first matching row, or
    ''' Nothing, inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDbxLicenses.clsDrxLicenses

        ' Nothing signals that no row matched the pattern.
        GetDataRowLike = Nothing

        Try

            'Build individual WHERE clauses
            Dim aList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' A String value such as "AB%" selects LIKE. Any other value type, or Nothing,
                ' selects "=".
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            'Add individual WHERE clauses
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using SqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The wildcard text stays in the parameter values and is never pasted into the
                ' SQL.
                SqlCmd.Parameters.AddRange(aspParams)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    Using odtLicenses As New clsDtxLicenses
                        SqlAda.Fill(odtLicenses)
                        ' Only the first row is returned even when a pattern matches many rows.
                        ' Failures carry the GetDataRow label.
                        If odtLicenses.Rows.Count > 0 Then GetDataRowLike = CType(odtLicenses.Rows(0), clsDrxLicenses)
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Single-key lookup inside the caller's transaction. Returns the row for strLicenseKey, or
    ''' Nothing when that key is absent.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal strLicenseKey As String) As clsDbxLicenses.clsDrxLicenses

        ' A key with no row leaves this as Nothing.
        GetDataRow = Nothing

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey"

            Using SqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                'Set command
                SqlCmd.CommandTimeout = 30
                ' The key is bound as a parameter, never spliced into the text.
                SqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    Using odtLicenses As New clsDtxLicenses
                        SqlAda.Fill(odtLicenses)
                        ' Only the first row is kept, so if a key ever matched more than one row,
                        ' the extra rows would be dropped.
                        If odtLicenses.Rows.Count > 0 Then GetDataRow = CType(odtLicenses.Rows(0), clsDrxLicenses)
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row as a standalone typed table rather than a data set, read inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDbxLicenses.clsDtxLicenses

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses]"

            Using SqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                'Set command
                SqlCmd.CommandTimeout = 30

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataTable = New clsDtxLicenses
                    ' Fill into a DataTable uses the table itself, so no source table name is
                    ' needed.
                    SqlAda.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Whole table with the optional validated sort, read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) As clsDbxLicenses.clsDtxLicenses

        Try

            'Format SQL query
            Dim strSQL As String = _
                "SELECT [LicenseKey], " & _
                      "[LicenseValue], " & _
                      "[LicenseDate] " & _
                 "FROM [xLicenses] " & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidateOrderBy(strOrderBy))

            ' The same rule as GetDataSetSort applies: a blank list leaves out ORDER BY.
            Using SqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                'Set command
                SqlCmd.CommandTimeout = 30

                Using SqlAda As New SqlDataAdapter(SqlCmd)

                    'Fill data set from data adapter
                    GetDataTableSort = New clsDtxLicenses
                    ' The rows keep the order given by the validated ORDER BY. Without one, the
                    ' server decides the order.
                    SqlAda.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Failures from this overload carry the GetDataTable label.
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table " & _
                """xLicenses"": " & ex.Message, ex)

        End Try

    End Function

End Class
