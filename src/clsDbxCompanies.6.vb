Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCompanies

    ''' <summary>
    ''' Returns the first row of xCompanies whose columns equal every supplied parameter, or Nothing
    ''' when none match. Each parameter's name, less its '@', is used as the column name, so the
    ''' caller picks the filter columns by how it names the parameters. With no parameters the query
    ''' has no WHERE clause, and the first row of the whole table comes back. Without an ORDER BY,
    ''' the server decides which row is first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbxCompanies.clsDrxCompanies

        ' Stays Nothing unless the fill yields at least one row, so Nothing means 'not found';
        ' errors throw instead of returning Nothing.
        Dim drxCompanies As clsDrxCompanies = Nothing

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            ' Fill maps result columns to the typed table's columns by name, and every method here
            ' selects this same column list.
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                ' A name without the leading '@' would not match its placeholder in the WHERE
                ' text. This exception is raised inside the Try, so the generic Catch below wraps
                ' it again, and callers see it as the InnerException of the 'Error retrieving
                ' data' message.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Builds one condition per parameter: for '@CompanyCode' the text is
                ' '[CompanyCode] = @CompanyCode'. Trim strips '@' from both ends of the name. The
                ' value itself never enters the SQL text; it travels as the parameter.
                colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
            Next

            If colspParamNames.Count > 0 Then
                ' Conditions are joined with AND, so every one must hold: @CompanyCode and
                ' @CompanyIsActive give 'WHERE [CompanyCode] = @CompanyCode AND [CompanyIsActive]
                ' = @CompanyIsActive'. With an empty list the WHERE keyword is left out, because
                ' 'WHERE' with nothing after it is invalid SQL.
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            ' When stTransaction is not Nothing it has to belong to scConnection, or SqlCommand
            ' refuses to run. Fill opens the connection if it is closed and closes it again
            ' afterwards; an already open connection is left open.
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                ' The timeout is in seconds; a query running longer raises a SqlException, which
                ' the Catch below wraps.
                cmdCommand.CommandTimeout = 30
                ' The same parameter objects named in the WHERE text are attached here, so each
                ' placeholder gets its value. An SqlParameter can sit in only one parameter
                ' collection at a time.
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    Using dtxCompanies As New clsDtxCompanies()

                        ' Fill appends the result rows to the fresh typed table, matching columns
                        ' by name.
                        sdaDataAdapter.Fill(dtxCompanies)

                        If dtxCompanies.Rows.Count > 0 Then
                            ' Only the first row is kept; any further matches are dropped.
                            drxCompanies = dtxCompanies.Rows(0)
                        End If

                    End Using 'dtxCompanies

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            ' Every other failure, including the '@' check above, is rethrown as
            ' ApplicationException, with the original kept as InnerException and its message
            ' appended to the text.
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return drxCompanies

    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbxCompanies.clsDrxCompanies

        ' Remains Nothing when the pattern or value matches no row.
        Dim drxCompanies As clsDrxCompanies = Nothing

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' The choice is made per parameter from the runtime type of Value: a String gives
                ' LIKE, and anything else gives '='. A Value of Nothing or DBNull is not a String,
                ' so it falls to '='. Characters such as '%' and '_' inside a String value act as
                ' patterns, not literals.
                If TypeOf pspParam.Value Is String Then
                    colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                Else
                    ' Example: @CompanyTypeID holding the Integer 3 gives '[CompanyTypeID] =
                    ' @CompanyTypeID'.
                    colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    Using dtxCompanies As New clsDtxCompanies()

                        sdaDataAdapter.Fill(dtxCompanies)

                        If dtxCompanies.Rows.Count > 0 Then
                            ' A LIKE pattern can match many rows, but only the first is returned;
                            ' with no ORDER BY, the server decides which one that is.
                            drxCompanies = dtxCompanies.Rows(0)
                        End If

                    End Using 'dtxCompanies

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            ' Failures are wrapped as in GetDataRow, with the original kept as InnerException.
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return drxCompanies

    End Function

    ''' <summary>
    ''' Fetches a row by CompanyID using a fixed single-parameter query. Passing a Long argument
    ''' selects this overload over the ParamArray one. Returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal lngCompanyID As Long) _
            As clsDbxCompanies.clsDrxCompanies

        Dim drxCompanies As clsDrxCompanies = Nothing

        Try

            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                            " FROM [xCompanies]" & _
                            " WHERE [CompanyID] = @CompanyID"

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long value, which maps to bigint.
                cmdCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    Using dtxCompanies As New clsDtxCompanies()

                        sdaDataAdapter.Fill(dtxCompanies)

                        If dtxCompanies.Rows.Count > 0 Then
                            drxCompanies = dtxCompanies.Rows(0)
                        End If

                    End Using 'dtxCompanies

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return drxCompanies

    End Function

    ''' <summary>
    ''' Returns every row of xCompanies in a new typed table, in whatever order the server produces.
    ''' A call with only a connection and a transaction picks this overload ahead of the ParamArray
    ''' overload, which would build the same unfiltered query.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction) _
            As clsDbxCompanies.clsDtxCompanies

        ' Assigned only inside the Using block. If anything fails first, the Catch throws, so the
        ' Return never sees this variable unassigned.
        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                " FROM [xCompanies]"

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    ' Unlike the GetDataRow methods, the table is not in a Using block here,
                    ' because it is handed back to the caller.
                    dtxCompanies = New clsDtxCompanies()
                    ' An empty result still returns an empty table, never Nothing.
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but strOrderBy is appended after ORDER BY exactly as
    ''' written when it is not Nothing, empty or whitespace. For example, 'CompanyName DESC'
    ''' produces '... FROM [xCompanies] ORDER BY CompanyName DESC'. The text therefore has to be a
    ''' valid SQL sort list over the selected columns, or the server rejects the query and the Catch
    ''' wraps the error.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlConnection, _
                                 ByVal stTransaction As SqlTransaction) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                " FROM [xCompanies]" & _
                                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every supplied parameter. The query is built the same
    ''' way as in GetDataRow's ParamArray overload, but every match is kept in the table instead of
    ''' just the first row. An empty ParamArray returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Example: a single parameter '@CompanyIsActive' set to True yields 'WHERE
                ' [CompanyIsActive] = @CompanyIsActive', and the table holds only rows where
                ' CompanyIsActive equals True.
                colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

    ''' <summary>
    ''' Combines the equality filter of the overload above with the optional ORDER BY of
    ''' GetDataTableSort, and returns every matching row in a new typed table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlConnection, _
                                 ByVal stTransaction As SqlTransaction, _
                                 ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            ' Appended only once the WHERE clause is complete, since SQL requires ORDER BY to come
            ' after WHERE. With '@CompanyTypeID' and 'CompanyCode', the text ends '... WHERE
            ' [CompanyTypeID] = @CompanyTypeID ORDER BY CompanyCode'.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect += " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

    ''' <summary>
    ''' Returns every row that matches all parameters, with String values used as LIKE patterns and
    ''' other values compared with '='. It is the table-returning counterpart of GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                 ByVal stTransaction As SqlTransaction, _
                                 ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' The choice is made per parameter, so one call can mix a pattern on a text column
                ' with an exact match on a numeric one. For example, '@CompanyName' set to '%Ltd'
                ' and '@CompanyTypeID' set to 2 gives '[CompanyName] LIKE @CompanyName AND
                ' [CompanyTypeID] = @CompanyTypeID'.
                If TypeOf pspParam.Value Is String Then
                    colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                Else
                    colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

    ''' <summary>
    ''' Adds the optional ORDER BY of the Sort methods to the LIKE filtering of GetDataTableLike.
    ''' WHERE is built first and ORDER BY is appended last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                If TypeOf pspParam.Value Is String Then
                    colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                Else
                    colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            ' Nothing, empty or whitespace in strOrderBy leaves the rows in server order.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect += " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

#Region "Sub-table GetDataTable Overloads"

    ''' <summary>
    ''' Returns the rows whose CompanyID equals lngCompanyID as a typed table rather than a single
    ''' row. When the ID is absent, the caller gets an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngCompanyID As Long) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                " FROM [xCompanies]" & _
                                " WHERE [CompanyID] = @CompanyID"

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                ' The placeholder name here must match '@CompanyID' in the WHERE text exactly, or
                ' the server reports an undeclared variable.
                cmdCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

    ''' <summary>
    ''' Same ID filter as the overload above, with an optional ORDER BY placed after the fixed WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlConnection, _
                                 ByVal stTransaction As SqlTransaction, _
                                 ByVal lngCompanyID As Long) _
            As clsDbxCompanies.clsDtxCompanies

        Dim dtxCompanies As clsDtxCompanies

        Try

            ' The If operator adds ' ORDER BY ' plus strOrderBy only when strOrderBy has visible
            ' characters and adds an empty string otherwise, so the WHERE clause is always present
            ' and always comes first.
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                " FROM [xCompanies]" & _
                                " WHERE [CompanyID] = @CompanyID" & _
                                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dtxCompanies = New clsDtxCompanies()
                    sdaDataAdapter.Fill(dtxCompanies)

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dtxCompanies

    End Function

#End Region


    ''' <summary>
    ''' Returns all rows of xCompanies loaded into a new typed data set rather than a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction) _
        As clsDsxCompanies

        Dim dsxCompanies As clsDsxCompanies

        Try

            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                              " FROM [xCompanies]"

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dsxCompanies = New clsDsxCompanies()
                    ' The source table name 'xCompanies' tells Fill which DataTable in the set
                    ' receives the rows. Fill uses an existing table of that name and creates one
                    ' only if none exists.
                    sdaDataAdapter.Fill(dsxCompanies, "xCompanies")

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dsxCompanies

    End Function

    ''' <summary>
    ''' Data-set version of GetDataTableSort: the optional ORDER BY is appended, and the rows land
    ''' in the data set's 'xCompanies' table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction) _
        As clsDsxCompanies

        Dim dsxCompanies As clsDsxCompanies

        Try

            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                              " FROM [xCompanies]" & _
                              If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dsxCompanies = New clsDsxCompanies()
                    sdaDataAdapter.Fill(dsxCompanies, "xCompanies")

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dsxCompanies

    End Function

    ''' <summary>
    ''' Data-set version of the equality-filtered GetDataTable: parameter names choose the columns,
    ''' all conditions are joined with AND, and no parameters means no WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxCompanies

        Dim dsxCompanies As clsDsxCompanies

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                ' As in the other filtered methods, this check throws inside the Try, so the
                ' caller receives it wrapped in the GetDataSet error.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dsxCompanies = New clsDsxCompanies()
                    sdaDataAdapter.Fill(dsxCompanies, "xCompanies")

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dsxCompanies

    End Function

    ''' <summary>
    ''' Combines the equality filter with an optional ORDER BY, and fills the data set's
    ''' 'xCompanies' table with every matching row.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxCompanies

        Dim dsxCompanies As clsDsxCompanies

        Try

            Dim pspParam As SqlParameter
            Dim colspParamNames As New List(Of String)()
            Dim strSelect As String = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]" & _
                                 " FROM [xCompanies]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                colspParamNames.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
            Next

            If colspParamNames.Count > 0 Then
                strSelect += " WHERE " & Join(colspParamNames.ToArray(), " AND ")
            End If

            ' Added after WHERE so the clauses appear in the order SQL expects.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect += " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdCommand)

                    dsxCompanies = New clsDsxCompanies()
                    ' Fill adds rows as they are read, so the table keeps the ORDER BY sequence
                    ' when one was given.
                    sdaDataAdapter.Fill(dsxCompanies, "xCompanies")

                End Using 'sdaDataAdapter

            End Using 'cmdCommand

        Catch theException As System.Threading.ThreadAbortException
            'Dont worry about these ... just .net being .net.
            Throw
        Catch theException As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & theException.Message, theException)
        End Try

        Return dsxCompanies

    End Function

End Class
