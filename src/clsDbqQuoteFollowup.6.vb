Partial Friend NotInheritable Class clsDbqQuoteFollowup

    ' The following methods return a data row from the table.
    ' GetDataRow(scConnection, stTransaction, ByVal lngQuoteFollowupID As Long) As clsDrqQuoteFollowup

    ' The following methods return a data table from the table.
    ' GetDataTable(scConnection, stTransaction) As clsDtqQuoteFollowup
    ' GetDataTable(scConnection, stTransaction, <params>) As clsDtqQuoteFollowup
    ' GetDataTable(scConnection, stTransaction, ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup

    ' The following methods return a data set from the table.
    ' GetDataSet(scConnection, stTransaction) As clsDsqQuoteFollowup
    ' GetDataSet(scConnection, stTransaction, <params>) As clsDsqQuoteFollowup

    ''' <summary>
    ''' Checks that a sort clause holds only column names and sort directions.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' One sort column: a bracketed name with no brackets inside, or a run of letters, digits
        ' and underscores. It may be joined by dots to further parts of the same kind and followed
        ' by ASC or DESC. "[QuoteFollowupDate] DESC", "q.QuoteID" and a bare position such as "2"
        ' all match. Parentheses, quotes, semicolons, operators and comment markers do not.
        Const strColumn As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?"

        ' The anchors make the whole string match, not just its start, so "QuoteID,
        ' [QuoteFollowupDate] desc" passes while "QuoteID desc; x" fails. Nothing, an empty string
        ' and a blank string also fail, because at least one column is required. IgnoreCase lets
        ' "asc" and "Desc" through as well.
        If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
                "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", _
                Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its own Try. So this exception reaches the caller
            ' wrapped in that method's ApplicationException, with this message appended to the
            ' table error text and kept as the InnerException.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The accepted text is returned unchanged and spliced into the SQL verbatim. A name that
        ' fits the pattern but is not a column of qQuoteFollowup passes here and fails only when
        ' SQL Server runs the query.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' This method uses the supplied primary key to return a single row 
    ''' populated with the record data.
    ''' </summary>
    ''' <returns>The row with record data if primary key matches a record, 
    ''' otherwise Nothing</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal lngQuoteFollowupID As Long) As clsDrqQuoteFollowup

        ' Stays Nothing when no record has the key. That is the only way this method returns
        ' Nothing, since every error is rethrown.
        Dim drqQuoteFollowup As clsDrqQuoteFollowup = Nothing

        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup] " & _
                "WHERE [QuoteFollowupID] = @QuoteFollowupID"

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add primary key parameter
                sqlQuery.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Query and fill data table
                    Using dtqQuoteFollowup As New clsDtqQuoteFollowup

                        ' Query and fill data table(s)
                        sqlAdapter.Fill(dtqQuoteFollowup)

                        ' If the data matched a record, return the row
                        If dtqQuoteFollowup.Rows.Count > 0 Then
                            ' QuoteFollowupID is the primary key, so at most one row is expected
                            ' and only the first is taken. The row still refers to its table after
                            ' the Using block ends, so callers can read its columns from the
                            ' returned object.
                            drqQuoteFollowup = CType(dtqQuoteFollowup.Rows(0), clsDrqQuoteFollowup)
                        End If

                    End Using ' dtqQuoteFollowup

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            ' The thread abort is passed on unchanged, so the general Catch below never wraps it
            ' and reports it as a data error.
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return drqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all records as a single table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqQuoteFollowup

        ' Assigned only inside the Try. Both Catch blocks throw, so the Return below is reached
        ' only after a successful fill.
        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        ' When qQuoteFollowup has no records, a table with no rows is returned, not Nothing.
        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all records as a single table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqQuoteFollowup

        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        ' The sort text is checked while the SQL string is built, before the command is created. A
        ' rejected sort therefore throws without any call to the database.
        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all provided parameters as a single table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqQuoteFollowup

        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        ' The caller's SqlParameter objects are added to this command further down. A SqlParameter
        ' can belong to only one command's collection, so each call needs fresh parameter objects.
        Try

            ' Define SQL statement
            Dim strSql As String
            ' Each parameter becomes one equality test, using the parameter name with its "@"
            ' removed as the column name, and the tests are joined with AND. For example, @QuoteID
            ' and @QuoteFollowupPerson give "WHERE [QuoteID] = @QuoteID AND [QuoteFollowupPerson]
            ' = @QuoteFollowupPerson". With no parameters no WHERE is added and every record is
            ' returned. A DBNull value yields "= NULL", which matches no row under SQL Server's
            ' default ANSI_NULLS setting.
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add new clause
                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        ' When no record matches every parameter, an empty table is returned.
        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all provided parameters as a single table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqQuoteFollowup

        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            ' Filtering works as in the unsorted overload with parameters; the only difference is
            ' the ORDER BY added after the WHERE clause.
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add new clause
                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            ' ORDER BY must follow WHERE in SQL, so it is appended only after the optional WHERE
            ' text. Unlike the WHERE clause it is always present, so a missing or rejected sort
            ' text throws even when no parameters are given.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves any provided parameters as a single table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqQuoteFollowup

        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            ' A String value is matched with LIKE and any other value with "=", so the caller
            ' supplies the wildcards. For example, "%call%" finds the text anywhere and "Q1%"
            ' matches it as a prefix. Percent, underscore and square brackets inside a string
            ' value are read as pattern characters. A value of Nothing or DBNull is not a String,
            ' so it gets the equality test.
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If this SqlParam is a string use LIKE in WHERE clause
                If TypeOf spParam.Value Is String Then

                    ' Add new Like clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    ' Add new equality clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves any provided parameters as a single table.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqQuoteFollowup

        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            ' Builds the same mixed LIKE and equality filter as GetDataTableLike, then adds the
            ' checked sort.
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If this SqlParam is a string use LIKE in WHERE clause
                If TypeOf spParam.Value Is String Then

                    ' Add new Like clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    ' Add new equality clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            ' Appended after the WHERE text and before the command is created. A rejected sort
            ' throws before anything is sent to the database.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method uses the supplied primary key to return a single row
    ''' populated with the record data.
    ''' </summary>
    ''' <returns>Not more than a single row DataTable with record data if 
    ''' primary key matches a record, otherwise an row-less DataTable</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup

        ' Returns a table with zero or one row, never Nothing. GetDataRow, by contrast, returns
        ' Nothing when the key has no match.
        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup] " & _
                "WHERE [QuoteFollowupID] = @QuoteFollowupID"

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add primary key parameter
                sqlQuery.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method uses the supplied primary key to return a single row
    ''' populated with the record data.
    ''' </summary>
    ''' <returns>Not more than a single row DataTable with record data if 
    ''' primary key matches a record, otherwise an row-less DataTable</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup

        Dim dtqQuoteFollowup As clsDtqQuoteFollowup

        ' At most one row can match the key, yet the sort text is still required and checked, and
        ' a rejected one throws.
        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup] " & _
                "WHERE [QuoteFollowupID] = @QuoteFollowupID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add primary key parameter
                sqlQuery.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataTable
                    dtqQuoteFollowup = New clsDtqQuoteFollowup

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dtqQuoteFollowup)

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dtqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all records as a data set
    ''' containing a single table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqQuoteFollowup

        ' Fill puts the rows into the data set's table named "qQuoteFollowup". If the data set has
        ' no table by that name, the adapter adds one, so a different name here would send the
        ' rows to a separate table.
        Dim dsqQuoteFollowup As clsDsqQuoteFollowup

        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataSet
                    dsqQuoteFollowup = New clsDsqQuoteFollowup()

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dsqQuoteFollowup, "qQuoteFollowup")

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        ' When qQuoteFollowup has no records, the data set is still returned, with an empty table.
        Return dsqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all records as a data set
    ''' containing a single table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqQuoteFollowup

        ' Same fill as GetDataSet; the sort text is checked before the command is created.
        Dim dsqQuoteFollowup As clsDsqQuoteFollowup

        Try

            ' Build SQL statement
            Dim strSql As String = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataSet
                    dsqQuoteFollowup = New clsDsqQuoteFollowup()

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dsqQuoteFollowup, "qQuoteFollowup")

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dsqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all provided parameters as a data set
    ''' containing a single table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqQuoteFollowup

        ' The filter is built as in the GetDataTable overload with parameters: one "[Column] =
        ' @Column" test per parameter, joined with AND, and no WHERE at all when none are given.
        ' The parameter objects become owned by this command, so they cannot be passed to a second
        ' call.
        Dim dsqQuoteFollowup As clsDsqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add new clause
                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataSet
                    dsqQuoteFollowup = New clsDsqQuoteFollowup()

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dsqQuoteFollowup, "qQuoteFollowup")

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dsqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves all provided parameters as a data set
    ''' containing a single table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqQuoteFollowup

        ' Same equality filter as the GetDataSet overload with parameters, with the checked sort
        ' added after it.
        Dim dsqQuoteFollowup As clsDsqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add new clause
                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            ' Must stay after the WHERE text. The sort is required here even when no parameters
            ' are passed.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataSet
                    dsqQuoteFollowup = New clsDsqQuoteFollowup()

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dsqQuoteFollowup, "qQuoteFollowup")

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dsqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves any parameters provided as a data set
    ''' containing a single table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqQuoteFollowup

        ' Filter rules match GetDataTableLike: String values use LIKE with caller-supplied
        ' wildcards, and all other values, including Nothing and DBNull, use "=".
        Dim dsqQuoteFollowup As clsDsqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If this SqlParam is a string use LIKE in WHERE clause
                If TypeOf spParam.Value Is String Then

                    ' Add new Like clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    ' Add new equality clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataSet
                    dsqQuoteFollowup = New clsDsqQuoteFollowup()

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dsqQuoteFollowup, "qQuoteFollowup")

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dsqQuoteFollowup

    End Function

    ''' <summary>
    ''' This method retrieves any parameters provided as a data set
    ''' containing a single table.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqQuoteFollowup

        ' Same mixed LIKE and equality filter as GetDataSetLike, followed by the checked sort.
        Dim dsqQuoteFollowup As clsDsqQuoteFollowup

        Try

            ' Define SQL statement
            Dim strSql As String
            Dim lstWheres As New List(Of String)

            ' Build SQL statement
            strSql = _
                "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
                "FROM [qQuoteFollowup]"

            ' Attach clauses to SQL statement
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for expected "@" parameter prefix
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Parameter prefix is missing
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If this SqlParam is a string use LIKE in WHERE clause
                If TypeOf spParam.Value Is String Then

                    ' Add new Like clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    ' Add new equality clause
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Create WHERE clause
            If lstWheres.Count > 0 Then strSql &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            ' Appended only after the optional WHERE. A missing or rejected sort text throws
            ' before the command is built.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create query objects
            Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set timeout
                sqlQuery.CommandTimeout = 30

                ' Add parameters
                sqlQuery.Parameters.AddRange(aspParams)

                ' Create adapter (and fill datatable)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlQuery)

                    ' Create result DataSet
                    dsqQuoteFollowup = New clsDsqQuoteFollowup()

                    ' Query and fill data table(s)
                    sqlAdapter.Fill(dsqQuoteFollowup, "qQuoteFollowup")

                End Using ' sqlAdapter

            End Using ' sqlQuery

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Unexpected Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)

        End Try

        Return dsqQuoteFollowup

    End Function

End Class
