Partial Friend NotInheritable Class clsDbxCompanies

    ''' <summary>
    ''' Only these names can reach an ORDER BY clause. Keep them in step with the columns selected
    ''' below; a column left out here can still be returned but can never be sorted on.
    ''' </summary>
    Private Shared ReadOnly astrCompanySortColumns() As String = { _
        "CompanyID", "CompanyCode", "CompanyName", "CompanyABN", "CompanyDate", _
        "CompanyIsActive", "CompanyNote", "CompanyTypeID", "CompanyWebsite"}

    ''' <summary>
    ''' Rebuilds a comma-delimited sort order from known Companies columns, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildCompanyOrderBy(strOrderBy As String) As String
        ' Example: " companyname desc,[CompanyID]" becomes "[CompanyName] DESC, [CompanyID]". The
        ' result is rebuilt only from the names above and the words ASC and DESC, so none of the
        ' caller's text is copied into the SQL.
        Dim lstTerms As New Generic.List(Of String)

        ' Every comma-separated term must name a column. An empty string, a blank term or a
        ' trailing comma ("CompanyName,") is refused below instead of producing an empty ORDER BY.
        ' A Nothing argument fails here on Split; the calling methods wrap both cases in their own
        ' ApplicationException.
        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means a blank term. More than two parts means extra words after the
            ' direction, and these are refused rather than dropped.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Callers may quote names already, so "[CompanyName]" and "CompanyName" are treated
            ' alike; the brackets are added back below.
            Dim strColumn As String = astrParts(0).Trim("["c, "]"c)
            ' The match ignores case, but the name written out is the one from the list, so
            ' "companyname" is emitted as "[CompanyName]".
            Dim strMatch As String = Array.Find(astrCompanySortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))

            Dim strOut As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' Direction is compared and written in upper case, so "desc" becomes "DESC". A
                ' term with no direction falls back to SQL Server's default, ascending.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                strOut &= " " & strDirection
            End If
            lstTerms.Add(strOut)
        Next

        ' Terms keep the caller's order, and that order sets sort priority: the first term is the
        ' primary sort.
        Return Join(lstTerms.ToArray, ", ")
    End Function

#Region "Get Data"

#Region "Get Table-Like"

    ''' <summary>
    ''' Returns a typed DataTable filled with Companies data that matches the search criteria.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">One or more SqlParameters detailing the search criteria.</param>
    ''' <returns>A DataTable filled with Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxCompanies

        ' Each SqlParameter both filters and names its column: "@CompanyName" filters
        ' [CompanyName]. With no parameters there is no WHERE and every row is returned. The
        ' parameter objects stay attached to this command's collection after the call, so they
        ' cannot be passed to a second call; create new ones each time.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        ' The ThreadAbortException handler comes first so an abort passes out unwrapped. Every
        ' other failure, including a rejected parameter name, becomes an ApplicationException that
        ' carries the original as InnerException.
        Try

            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is used twice, once as the column and once as the placeholder, so it
                ' must be "@" followed by a column of xCompanies. A name without the "@" is
                ' refused before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so the caller supplies any wildcards.
                    ' "A%" finds values starting with A, while "A" without a wildcard matches only
                    ' that exact value. The characters _ and [ in the value also act as patterns.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every non-string value takes this branch, including Nothing and
                    ' DBNull.Value. Comparing with a NULL parameter matches no rows under SQL
                    ' Server's default ANSI_NULLS setting.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                ' Conditions are joined with AND, so every parameter must match. Example:
                ' @CompanyName = "A%" and @CompanyIsActive = True give " WHERE [CompanyName] LIKE
                ' @CompanyName AND [CompanyIsActive] = @CompanyIsActive".
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return datatable
                    GetDataTableLike = New clsDtxCompanies
                    ' Fill opens scConnection if it is closed and closes it again afterwards; a
                    ' connection that is already open stays open. This command carries no
                    ' transaction, so SqlClient refuses to run it while the connection has a
                    ' pending one. Result columns are matched to the typed table by name.
                    sdaAdapater.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataTable filled with Companies data that matches the search criteria.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited string of table columns that detail the sorting order for the data</param>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">One or more SqlParameters detailing the search criteria.</param>
    ''' <returns>A DataTable filled with Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxCompanies

        ' Same filter rules as GetDataTableLike, with an ORDER BY added from strOrderBy.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        ' strOrderBy is checked while the SQL is assembled but before anything is sent. An unknown
        ' column or direction ends the call with an ApplicationException and no data is read.
        Try

            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Same rule as the unsorted version: the name must be "@" followed by a column
                ' name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any LIKE wildcards; a value without them matches
                    ' exactly.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing and DBNull.Value land here, and an equality test against NULL
                    ' matches no rows.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY appended next, or SQL Server
                ' rejects the statement.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'add sort order
            strSQL &= " ORDER BY " & BuildCompanyOrderBy(strOrderBy)

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return datatable
                    GetDataTableLikeSort = New clsDtxCompanies
                    ' An empty result gives an empty table, not Nothing.
                    sdaAdapater.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Get DataTable"

    ''' <summary>
    ''' Returns a typed DataTable filled with the one Companies record that matches the primary key.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <returns>A DataTable filled with the one Companies record.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, _
            lngCompanyID As Long) As clsDtxCompanies

        ' Looks up a single CompanyID. When no row matches, an empty table comes back rather than
        ' Nothing.
        Dim strSQL As String

        Try

            'create sql
            strSQL = _
              "SELECT " & _
                "[CompanyID], " & _
                "[CompanyCode], " & _
                "[CompanyName], " & _
                "[CompanyABN], " & _
                "[CompanyDate], " & _
                "[CompanyIsActive], " & _
                "[CompanyNote], " & _
                "[CompanyTypeID], " & _
                "[CompanyWebsite] " & _
            "FROM [xCompanies] " & _
            "WHERE [CompanyID] = @CompanyID"

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return datatable
                    GetDataTable = New clsDtxCompanies
                    ' AddWithValue infers the parameter type from the Long, so @CompanyID is sent
                    ' as bigint.
                    sdaAdapater.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataTable filled with the one Companies record that matches the primary key.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited string of table columns that detail the sorting order for the data</param>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <returns>A DataTable filled with the one Companies record.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
            scConnection As SqlClient.SqlConnection, _
            lngCompanyID As Long) As clsDtxCompanies

        ' The ORDER BY only affects the result when more than one row has this CompanyID.
        Dim strSQL As String

        ' BuildCompanyOrderBy runs inside Try while the SQL text is built, so a bad sort order is
        ' reported through this method's ApplicationException.
        Try

            'create sql
            strSQL = _
              "SELECT " & _
                "[CompanyID], " & _
                "[CompanyCode], " & _
                "[CompanyName], " & _
                "[CompanyABN], " & _
                "[CompanyDate], " & _
                "[CompanyIsActive], " & _
                "[CompanyNote], " & _
                "[CompanyTypeID], " & _
                "[CompanyWebsite] " & _
            "FROM [xCompanies] " & _
            "WHERE [CompanyID] = @CompanyID" & _
            " ORDER BY " & BuildCompanyOrderBy(strOrderBy)

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return datatable
                    GetDataTableSort = New clsDtxCompanies
                    sdaAdapater.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Get DataSet"

#Region "Get Set"

    ''' <summary>
    ''' Returns a typed DataSet containing all Companies data
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <returns>A DataSet containg all Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection) As clsDsxCompanies

        ' No filter: every row of xCompanies is read.
        Dim strSQL As String

        Try

            'build sql
            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSet = New clsDsxCompanies
                    ' Rows go into the DataSet table named "xCompanies". If the typed set names
                    ' its table differently, Fill adds a separate untyped table and the typed one
                    ' stays empty.
                    sdaAdapater.Fill(GetDataSet, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing all Companies data
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited string of table columns that detail the sorting order for the data</param>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <returns>A DataSet containg all Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDsxCompanies

        ' Same full read as GetDataSet, ordered by strOrderBy.
        Dim strSQL As String

        ' A bad sort order throws before the query runs.
        Try

            'build sql
            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies] " & _
            "ORDER BY " & BuildCompanyOrderBy(strOrderBy)

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSetSort = New clsDsxCompanies
                    ' The rows go into the table named "xCompanies", as in GetDataSet.
                    sdaAdapater.Fill(GetDataSetSort, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with all matching Companies data.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">Array of one or more SqlParameters to search on.</param>
    ''' <returns>A typed DataSet containing matching Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies

        ' Exact-match version: string values also use =, so "%" and "_" count as ordinary
        ' characters here.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        Try

            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name must be "@" followed by a column of xCompanies, because it also becomes
                ' the column in the WHERE clause.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                ' All conditions are joined with AND. With no parameters the whole table is
                ' returned. The same parameter objects cannot be reused in a later call.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSet = New clsDsxCompanies
                    sdaAdapater.Fill(GetDataSet, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with all matching Companies data.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited string of table columns that detail the sorting order for the data</param>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">Array of one or more SqlParameters to search on.</param>
    ''' <returns>A typed DataSet containing matching Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies

        ' Exact-match filter with an ORDER BY. Strings use = here as well, not LIKE.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        Try

            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                ' The WHERE clause is placed ahead of the ORDER BY, as SQL Server requires.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'add sort order
            strSQL &= " ORDER BY " & BuildCompanyOrderBy(strOrderBy)

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSetSort = New clsDsxCompanies
                    sdaAdapater.Fill(GetDataSetSort, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with all matching Companies data. String values are matched with LIKE.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">Array of one or more SqlParameters to search on.</param>
    ''' <returns>A typed DataSet containing matching Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies

        ' DataSet counterpart of GetDataTableLike: strings use LIKE and every other value uses =.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        Try

            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                If TypeOf spParam.Value Is String Then
                    ' Wildcards come from the caller; a value without them matches only itself.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSetLike = New clsDsxCompanies
                    ' The rows go into the table named "xCompanies".
                    sdaAdapater.Fill(GetDataSetLike, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with all matching Companies data. String values are matched with LIKE.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited string of table columns that detail the sorting order for the data</param>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">Array of one or more SqlParameters to search on.</param>
    ''' <returns>A typed DataSet containing matching Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies

        ' LIKE filter with an ORDER BY. A bad sort order throws before the query is sent.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        Try

            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                If TypeOf spParam.Value Is String Then
                    ' Strings use LIKE, so the caller supplies the wildcards.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'add sort order
            strSQL &= " ORDER BY " & BuildCompanyOrderBy(strOrderBy)

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSetLikeSort = New clsDsxCompanies
                    sdaAdapater.Fill(GetDataSetLikeSort, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Get Record"

    ''' <summary>
    ''' Returns a typed DataSet filled with the one Companies record that matches the primary key.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <returns>A typed DataSet filled with the one Companies record.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, _
            lngCompanyID As Long) As clsDsxCompanies

        ' Keyed lookup. No match gives a DataSet whose xCompanies table is empty.
        Dim strSQL As String

        Try

            'create sql
            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies] " & _
            "WHERE [CompanyID] = @CompanyID"

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSet = New clsDsxCompanies
                    ' @CompanyID is sent as bigint, inferred from the Long.
                    sdaAdapater.Fill(GetDataSet, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with the one Companies record that matches the primary key.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited string of table columns that detail the sorting order for the data</param>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <returns>A typed DataSet filled with the one Companies record.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
            lngCompanyID As Long) As clsDsxCompanies

        ' The ORDER BY only matters if more than one row shares this CompanyID.
        Dim strSQL As String

        ' A bad sort order is raised inside Try and wrapped like any other error.
        Try

            'create sql
            strSQL = _
              "SELECT " & _
              "[CompanyID], " & _
              "[CompanyCode], " & _
              "[CompanyName], " & _
              "[CompanyABN], " & _
              "[CompanyDate], " & _
              "[CompanyIsActive], " & _
              "[CompanyNote], " & _
              "[CompanyTypeID], " & _
              "[CompanyWebsite] " & _
            "FROM [xCompanies] " & _
            "WHERE [CompanyID] = @CompanyID" & _
            " ORDER BY " & BuildCompanyOrderBy(strOrderBy)

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetDataSetSort = New clsDsxCompanies
                    sdaAdapater.Fill(GetDataSetSort, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with the one Companies record that matches the primary key.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="lngCompanyID">The primary key of the Companies record.</param>
    ''' <returns>A typed DataSet containing the matching Companies record.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection,
            lngCompanyID As Long) As clsDsxCompanies

        ' Same query and result as GetDataSet with a CompanyID; only the label in the error
        ' message differs.
        Dim strSQL As String

        Try

            'create sql
            strSQL = _
              "SELECT " & _
                "[CompanyID], " & _
                "[CompanyCode], " & _
                "[CompanyName], " & _
                "[CompanyABN], " & _
                "[CompanyDate], " & _
                "[CompanyIsActive], " & _
                "[CompanyNote], " & _
                "[CompanyTypeID], " & _
                "[CompanyWebsite] " & _
            "FROM [xCompanies] " & _
            "WHERE [CompanyID] = @CompanyID"

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetRecord = New clsDsxCompanies
                    ' An empty result leaves the xCompanies table empty rather than returning
                    ' Nothing.
                    sdaAdapater.Fill(GetRecord, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet filled with all matching Companies data.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">Array of one or more SqlParameters to search on.</param>
    ''' <returns>A typed DataSet containing matching Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies

        ' Despite the name, this can return many rows, because every parameter is an exact-match
        ' filter and none is required.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        Try

            strSQL = _
              "SELECT " & _
                "[CompanyID], " & _
                "[CompanyCode], " & _
                "[CompanyName], " & _
                "[CompanyABN], " & _
                "[CompanyDate], " & _
                "[CompanyIsActive], " & _
                "[CompanyNote], " & _
                "[CompanyTypeID], " & _
                "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name must be "@" followed by a column of xCompanies.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetRecord = New clsDsxCompanies
                    sdaAdapater.Fill(GetRecord, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a typed DataSet filled with all matching Companies data. String values are matched with LIKE.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="aspParams">Array of one or more SqlParameters to search on.</param>
    ''' <returns>A typed DataSet containing matching Companies data.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies

        ' Can return many rows: strings are LIKE patterns and every other value is matched with =.
        Dim strSQL As String
        Dim strWhere As New Generic.List(Of String)

        Try

            strSQL = _
              "SELECT " & _
                "[CompanyID], " & _
                "[CompanyCode], " & _
                "[CompanyName], " & _
                "[CompanyABN], " & _
                "[CompanyDate], " & _
                "[CompanyIsActive], " & _
                "[CompanyNote], " & _
                "[CompanyTypeID], " & _
                "[CompanyWebsite] " & _
            "FROM [xCompanies]"

            'add parameters where passed 
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'build where clause
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'add where clause to the sql
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'add search paramaters
                scmCommand.Parameters.AddRange(aspParams)

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'return dataset
                    GetRecordLike = New clsDsxCompanies
                    sdaAdapater.Fill(GetRecordLike, "xCompanies")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function


#End Region

#End Region

#Region "Get DataRow"

    ''' <summary>
    ''' Returns a typed DataRow filled with the first Companies record.
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to use to retrieve the data.</param>
    ''' <param name="stTransaction">The active SqlTransaction to run the command in.</param>
    ''' <returns>A DataRow filled with the first Companies record, or Nothing when there is none.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction) As clsDrxCompanies

        ' This runs inside stTransaction, which is needed when scConnection has a pending
        ' transaction. The query has no WHERE or ORDER BY, so which row comes first is left to the
        ' server.
        Dim strSQL As String

        'set default return data
        GetDataRow = Nothing

        ' GetDataRow stays Nothing when no row is found, but errors still throw rather than
        ' returning Nothing.
        Try

            'create sql
            strSQL = _
          "SELECT " & _
            "[CompanyID], " & _
            "[CompanyCode], " & _
            "[CompanyName], " & _
            "[CompanyABN], " & _
            "[CompanyDate], " & _
            "[CompanyIsActive], " & _
            "[CompanyNote], " & _
            "[CompanyTypeID], " & _
            "[CompanyWebsite] " & _
        "FROM [xCompanies]"

            'create sql objects
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'set command timeout
                scmCommand.CommandTimeout = 30

                'execute command
                Using sdaAdapater As New SqlClient.SqlDataAdapter(scmCommand)
                    'fill datatable
                    Using dtbData As New clsDtxCompanies
                        ' All rows are loaded into the table; only row 0 is returned.
                        sdaAdapater.Fill(dtbData)

                        'extract row
                        If dtbData.Rows.Count > 0 Then GetDataRow = dtbData.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'ignore thread aborts

            Throw
        Catch ex As Exception
            'got wrong
            'throw new exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class
