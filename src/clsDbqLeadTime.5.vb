#Region " Data Classes "


#Region " QLeadTime "


Partial Friend NotInheritable Class clsDbqLeadTime


    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the qLeadTime table. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   All records from the qLeadTime table matching the search criteria. </returns>
    ''' 
    ''' <remarks>
    ''' For parameters with string values, you 
    ''' should place a wild card ('%') in the value assigned to the parameter and the LIKE operator will
    ''' be used instead of the '=' operator.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter name is placed in the SQL text as the placeholder, so it must
                ' start with '@' to be read as a variable. The check runs before the name is
                ' looked up.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a String value switches to LIKE. A string without '%' still has to match
                ' the whole column value, but '_' and '[' inside it are read as LIKE patterns.
                ' DBNull and other types use '=', and under the default ANSI_NULLS setting '=
                ' NULL' matches no row.
                If TypeOf (spParam.Value) Is String Then
                    ' Trim("@"c) strips every leading and trailing '@', so "@@LeadTimeID" also
                    ' resolves to LeadTimeID. The column comes from GetColumnName, but the text
                    ' after the operator is the parameter name as given, and it must match the
                    ' name of the parameter added to the command below.
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, the WHERE clause is omitted and every row is returned. Several
            ' parameters are joined with AND, so a row must satisfy all of them.
            If lstSearch.Count > 0 Then
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If

            ' No transaction is set on this command. If scConnection has a pending local
            ' transaction, SqlClient refuses to run a command that is not enlisted in it.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds. A query that runs longer fails with a timeout error, which the
                ' handler below wraps.
                cmdCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, so the
                ' objects passed in must not already be attached to another command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetRecordLike = New clsDsqLeadTime
                    ' Passing the name "qLeadTime" makes Fill load the data set's table of that
                    ' name rather than add a new table called "Table". Fill opens a closed
                    ' connection and closes it again afterwards, and it leaves an already open
                    ' connection open.
                    sdaAdapter.Fill(GetRecordLike, "qLeadTime")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that an abort is not turned into an ApplicationException by
            ' the handler below.
            Throw
        Catch Ex As Exception
            ' Errors thrown inside the Try above, such as a missing '@' or an unknown column, also
            ' reach this handler. Their text appears after this prefix, and the original is kept
            ' as the inner exception.
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets a single data row. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' 
    ''' <returns>   The first row returned. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) As clsDrqLeadTime

        ' Stays Nothing when the query returns no rows, so callers must test for Nothing before
        ' using the result.
        GetDataRow = Nothing

        Try
            Dim strSelect As String

            ' With no WHERE or ORDER BY, the returned row is whichever one SQL Server sends first,
            ' and that is not guaranteed to be the same row on every call.
            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtDataTable As New clsDtqLeadTime

                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first row is kept when several rows are returned.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets a data row using the specified parameters. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The first row returned by the SELECT command. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal stTransaction As SqlClient.SqlTransaction, _
                                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqLeadTime

        ' Stays Nothing when no row matches the parameters.
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every parameter becomes an '=' test whatever its type, so a '%' in a string
                ' value is compared literally, not as a wildcard.
                lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
            Next
            If lstSearch.Count > 0 Then
                ' With no parameters, this returns the first row of the whole table, and without
                ' ORDER BY which row comes first is not defined.
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Using dtDataTable As New clsDtqLeadTime

                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' When several rows match, only the first is returned, and its choice
                            ' is not defined without ORDER BY.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets a data row using the specified parameters. Parameters with string values will use
    '''     the LIKE operator instead of the '=' operator. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The first row returned by the SELECT command. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqLeadTime

        ' Stays Nothing when no row matches the filters.
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE and other values use '=', following the same rule as
                ' GetRecordLike.
                If TypeOf (spParam.Value) Is String Then
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstSearch.Count > 0 Then
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Using dtDataTable As New clsDtqLeadTime

                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned, and its choice is not
                            ' defined without ORDER BY.
                            GetDataRowLike = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets a single data row. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="lngLeadTimeID">  The LeadTimeID. </param>
    ''' 
    ''' <returns>   The first row returned. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal lngLeadTimeID As Long) As clsDrqLeadTime

        ' Stays Nothing when no row has this ID.
        GetDataRow = Nothing

        Try
            Dim strSelect As String

            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
                        " WHERE [LeadTimeID] = @LeadTimeID"

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the ID is sent as bigint.
                cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Using dtDataTable As New clsDtqLeadTime

                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the entire table. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' 
    ''' <returns>   All records from the qLeadTime table. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqLeadTime

        Try
            Dim strSelect As String

            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTable = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the entire table. </summary>
    ''' 
    ''' <param name="strOrderBy">  The order by clause. </param>
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' 
    ''' <returns>   All records from the qLeadTime table. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                     ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqLeadTime

        Try
            Dim strSelect As String

            ' GetOrderBy runs while the SQL text is being built, so an invalid sort clause throws
            ' before the command touches the connection.
            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
                        " ORDER BY " & GetOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the qLeadTime table based on the given parameters. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The records from the qLeadTime table matching the search criteria. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every parameter is an exact '=' match; GetDataTableLike is the variant that
                ' applies LIKE to string values.
                lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
            Next
            If lstSearch.Count > 0 Then
                ' Without parameters this returns the whole table, the same result as the
                ' two-argument overload.
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' The table is created only after the command and adapter are built. If an
                    ' error occurs, the function throws and the caller receives no table.
                    GetDataTable = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the qLeadTime table based on the given parameters. </summary>
    ''' 
    ''' <param name="strOrderBy"> The order by clause. </param>
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The records from the qLeadTime table matching the search criteria. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each condition is an exact '=' match, as in GetDataTable.
                lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
            Next
            If lstSearch.Count > 0 Then
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If
            ' ORDER BY must follow the WHERE clause. Appending it before the filters would produce
            ' invalid SQL.
            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the qLeadTime table based on the given parameters. Parameters with string
    '''     values will use the LIKE operator instead of the '=' operator. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The records from the qLeadTime table matching the search criteria. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE and other values use '=', as in GetRecordLike.
                If TypeOf (spParam.Value) Is String Then
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstSearch.Count > 0 Then
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableLike = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the qLeadTime table based on the given parameters. Parameters with string
    '''     values will use the LIKE operator instead of the '=' operator. </summary>
    ''' 
    ''' <param name="strOrderBy"> The order by clause. </param>
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The records from the qLeadTime table matching the search criteria. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                          ByVal scConnection As SqlClient.SqlConnection, _
                                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE and other values use '=', as in GetDataTableLike.
                If TypeOf (spParam.Value) Is String Then
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstSearch.Count > 0 Then
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If
            ' The sort clause is appended last, after any WHERE clause. An empty or invalid
            ' strOrderBy throws here even when the filters are valid.
            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableLikeSort = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the records of the qLeadTime table with the given LeadTimeID. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="lngLeadTimeID">  The LeadTimeID. </param>
    ''' 
    ''' <returns>   The matching records. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal lngLeadTimeID As Long) As clsDtqLeadTime

        Try
            Dim strSelect As String

            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
                        " WHERE [LeadTimeID] = @LeadTimeID"

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' AddWithValue infers bigint from the Long argument.
                cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTable = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the records of the qLeadTime table with the given LeadTimeID, sorted. </summary>
    ''' 
    ''' <param name="strOrderBy"> The order by clause. </param>
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="lngLeadTimeID">  The LeadTimeID. </param>
    ''' 
    ''' <returns>   The matching records. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal lngLeadTimeID As Long) As clsDtqLeadTime

        Try
            Dim strSelect As String

            ' Filtering on one ID and then sorting only changes the order when several rows share
            ' that ID.
            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
                        " WHERE [LeadTimeID] = @LeadTimeID" &
                        " ORDER BY " & GetOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsDtqLeadTime

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the entire table. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' 
    ''' <returns>   All records from the qLeadTime table. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqLeadTime

        Try
            Dim strSelect As String

            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsDsqLeadTime

                    ' Fills the data set's "qLeadTime" table rather than creating a default
                    ' "Table".
                    sdaAdapter.Fill(GetDataSet, "qLeadTime")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets the entire table. </summary>
    ''' 
    '''<param name="strOrderBy"> The order by clause. </param>
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' 
    ''' <returns>   All records from the qLeadTime table. </returns>
    ''' 
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqLeadTime

        Try
            Dim strSelect As String

            ' The sort text is validated by GetOrderBy, so only known columns with ASC or DESC can
            ' reach the SQL.
            strSelect = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
                        " ORDER BY " & GetOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetSort = New clsDsqLeadTime

                    ' Fills the data set's existing "qLeadTime" table, so typed access through
                    ' clsDsqLeadTime sees the rows.
                    sdaAdapter.Fill(GetDataSetSort, "qLeadTime")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    '''-------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the qLeadTime table based on the given parameters. </summary>
    ''' 
    ''' <param name="scConnection">  The connection to use. </param>
    ''' <param name="stTransaction">  The transaction to use. </param>
    ''' <param name="aspParams">      A list of SqlParameter objects specifying what records to get. </param>
    ''' 
    ''' <returns>   The records from the qLeadTime table matching the search criteria. </returns>
    ''' 
    ''' <remarks>
    ''' The parameter names are formed by adding '@' to the beginning
    ''' of the column name. For example: @LeadTimeDescription.
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime

        Try
            Dim strSQL As String
            Dim lstSearch As New List(Of String)

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each condition is an exact '=' match, so a '%' in a string value is compared
                ' literally.
                lstSearch.Add("[" & GetColumnName(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
            Next
            If lstSearch.Count > 0 Then
                strSQL &= " WHERE " & System.String.Join(" AND ", lstSearch.ToArray)
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsDsqLeadTime

                    ' Passing the name "qLeadTime" keeps the rows in the data set's typed table
                    ' rather than in a new default table.
                    sdaAdapter.Fill(GetDataSet, "qLeadTime")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Must list the same columns as the SELECT lists in this class. A selected column missing from
    ''' this list cannot be filtered or sorted on.
    ''' </summary>
    Private Shared ReadOnly astrColumns() As String = {"LeadTimeID", "LeadTimeDescription", "LeadTimeIsActive"}

    ''' <summary>
    ''' Maps a name to its spelling in astrColumns, ignoring case; for example,
    ''' "leadtimedescription" returns "LeadTimeDescription". A name not in the list throws, which
    ''' keeps unknown column names out of every generated WHERE and ORDER BY clause.
    ''' </summary>
    Private Shared Function GetColumnName(ByVal strName As String) As String
        For Each strColumn As String In astrColumns
            If System.String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then
                Return strColumn
            End If
        Next
        Throw New ApplicationException("Unknown column name: " & strName)
    End Function

    ''' <summary>
    ''' Rebuilds the caller's sort text from the whitelisted column names and the two direction
    ''' keywords, so no part of strOrderBy reaches the SQL verbatim. A Nothing value fails on Split,
    ''' and the calling method's handler wraps that error in an ApplicationException.
    ''' </summary>
    Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
        Dim lstItems As New List(Of String)

        ' Each comma-separated item must be a column name, optionally followed by ASC or DESC. For
        ' example, "qLeadTime.LeadTimeDescription desc, [LeadTimeID]" becomes
        ' "[LeadTimeDescription] DESC, [LeadTimeID]". An empty string, or a doubled or trailing
        ' comma, yields an item with no parts and throws.
        For Each strItem As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Spaces and tabs both separate tokens. An item with three or more tokens is rejected
            ' here, before any name lookup.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Brackets are removed wherever they appear in the token, so
            ' "[qLeadTime].[LeadTimeID]" reduces to "qLeadTime.LeadTimeID" before the prefix
            ' check.
            Dim strName As String = astrParts(0).Replace("[", "").Replace("]", "")
            ' Only this table's own prefix is stripped. Any other qualifier stays on the name, and
            ' GetColumnName then rejects it.
            If strName.StartsWith("qLeadTime.", StringComparison.OrdinalIgnoreCase) Then
                strName = strName.Substring("qLeadTime.".Length)
            End If

            Dim strEntry As String = "[" & GetColumnName(strName) & "]"
            If astrParts.Length = 2 Then
                ' The direction is matched ignoring case and written back in upper case. Any other
                ' word in second position throws.
                If System.String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strEntry &= " ASC"
                ElseIf System.String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strEntry &= " DESC"
                Else
                    Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
                End If
            End If

            lstItems.Add(strEntry)
        Next

        ' Items keep the caller's order, so the first item is the primary sort key.
        Return System.String.Join(", ", lstItems.ToArray)
    End Function

End Class

#End Region


#End Region
