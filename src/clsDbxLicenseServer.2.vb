' Reads rows of the xLicenseServer table from SQL Server into typed rows, tables and data sets,
' using the connection string in g_strConnectionString. Every method builds one SELECT of the
' three columns and opens and disposes its own connection, command and adapter. Variants that take
' SqlParameter arrays build the WHERE clause from the parameter names, and the Like variants use
' LIKE for string values. Sorted variants first pass strOrderBy through CheckOrderBy and only then
' append it to the SQL. Any failure reaches the caller as an ApplicationException that wraps the
' original error, while ThreadAbortException passes through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxLicenseServer

    ''' <summary>
    ''' Get DataRow(s) like the DataRow containing specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer
        ' Stays Nothing unless the query returns at least one row, so callers must test the result
        ' for Nothing.
        Dim drxLicenseServer As clsDrxLicenseServer = Nothing
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            ' Turns each parameter into one condition whose column name is the parameter name
            ' without '@'. For example, "@LicenseServerKey" becomes [LicenseServerKey], so each
            ' name must match a column of xLicenseServer exactly.
            For Each spmParam In aspParams
                ' This throw is inside the Try, so the caller receives it wrapped in the retrieval
                ' ApplicationException below rather than on its own. A parameter with a null name
                ' fails here with a NullReferenceException, which is wrapped the same way.
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so wildcards must already be in the
                ' value. For example, Value "AB%" gives "[LicenseServerKey] LIKE
                ' @LicenseServerKey" and matches keys that start with AB, while "AB" with no
                ' wildcard matches only that key.
                If (TypeOf spmParam.Value Is String) Then
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " LIKE " & spmParam.ParameterName)
                Else
                    ' Any non-String value is compared with "=", and so is a value of Nothing or
                    ' DBNull. In SQL "=" is never true against NULL, so such a parameter returns
                    ' no rows.
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " = " & spmParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is left out and the query reads the whole table.
            ' For two parameters the result is "[A] LIKE @A AND [B] = @B", where every condition
            ' must hold.
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            ' Each call opens its own connection and releases it at End Using, so no connection or
            ' transaction is shared between calls.
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The timeout is in seconds. A timed-out query raises a SqlException, which
                    ' the Catch below wraps.
                    sqlCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                    ' lets a parameter belong to only one command's collection, so each call needs
                    ' parameter objects that have not been passed to another command.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Fill adds rows to the typed table. Disposing the table at End Using does
                        ' not remove the row already taken from it, so the returned row keeps its
                        ' values.
                        Using dtxLicenseServer As New clsDtxLicenseServer
                            dadDataAdapter.Fill(dtxLicenseServer)
                            ' Only the first returned row is used and any further matches are
                            ' dropped. With no ORDER BY, SQL does not fix which matching row comes
                            ' first.
                            If (dtxLicenseServer.Rows.Count > 0) Then
                                drxLicenseServer = dtxLicenseServer.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' This line runs only when every step succeeds. If an exception is thrown, the
                ' enclosing Using still disposes and closes the connection.
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not reported as a data error.
            Throw
        Catch exError As Exception
            ' Keeps the original exception as InnerException and adds its message to the text, so
            ' the SqlException details stay available to the caller.
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataRow: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        ' Returns the first matching row, or Nothing when no row matches.
        Return drxLicenseServer
    End Function

    ''' <summary>
    ''' Return a clsDrxLicenseServer filled with values from the indicated DataRow. 
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal strLicenseServerKey As String) _
            As clsDrxLicenseServer
        ' Nothing is returned when no row has the given key.
        Dim drxLicenseServer As clsDrxLicenseServer = Nothing
        Try
            ' The key goes in as the parameter @LicenseServerKey and never as SQL text, so any
            ' characters in it are compared as data.
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]" & _
                " WHERE [LicenseServerKey] = " & _
                "@LicenseServerKey"
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the String value. If
                    ' strLicenseServerKey is Nothing, the parameter is sent with no value and SQL
                    ' Server rejects the query, which surfaces as the wrapped
                    ' ApplicationException.
                    sqlCommand.Parameters.AddWithValue( _
                        "@LicenseServerKey", _
                        strLicenseServerKey)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtxLicenseServer As New clsDtxLicenseServer
                            dadDataAdapter.Fill(dtxLicenseServer)
                            ' An equality match on the key normally finds at most one row, and the
                            ' first row returned is taken if there are more.
                            If (dtxLicenseServer.Rows.Count > 0) Then
                                drxLicenseServer = dtxLicenseServer.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The same wrapping as above, so callers handle a single exception type for every read
            ' in this class.
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataRow: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return drxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataTable containing all DataRows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxLicenseServer
        ' Assigned only inside the Try, and every failure path throws, so a returned table is
        ' never Nothing.
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' The table is created just before Fill and is not disposed here, because
                        ' ownership passes to the caller. An empty xLicenseServer gives a table
                        ' with zero rows.
                        dtxLicenseServer = New clsDtxLicenseServer
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        ' Returns every row with no order guaranteed. Use GetDataTableSort when row order matters.
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataTable containing all DataRows sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            ' The clause is checked before any SQL is built or any connection is opened. A
            ' rejected clause throws here and reaches the caller wrapped in the
            ' ApplicationException below.
            CheckOrderBy(strOrderBy)
            ' The clause is appended as raw text after the check. A whitespace-only value such as
            ' "  " passes CheckOrderBy, because the regex accepts an empty list, and is then left
            ' out here. A call with only strOrderBy binds to this overload rather than to the
            ' ParamArray one.
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataTable containing all DataRows having specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            ' Unlike the Like variants, every parameter here uses "=", including String values. So
            ' "AB%" is matched literally and is not treated as a pattern.
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' For example, "@LicenseServerDate" with a date value gives "[LicenseServerDate] =
                ' @LicenseServerDate". Its column name comes only from the parameter name.
                arlParamStrings.Add( _
                    "[" & spmParam.ParameterName.Trim("@") & "]" _
                    & " = " & spmParam.ParameterName)
            Next
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The same rule applies: these SqlParameter objects now belong to this
                    ' command, so they cannot be passed in again on a later call.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                ' On failure the Using still closes the connection. An empty result comes back as
                ' a table with zero rows, not Nothing.
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return sorted DataTable containing all DataRows having specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                arlParamStrings.Add( _
                    "[" & spmParam.ParameterName.Trim("@") & "]" _
                    & " = " & spmParam.ParameterName)
            Next
            ' Conditions are joined with AND before ORDER BY is appended, because SQL requires
            ' WHERE to come before ORDER BY.
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            ' Checked after the WHERE clause is built but still before a connection is opened. A
            ' failing clause throws and the caller gets it wrapped below.
            CheckOrderBy(strOrderBy)
            ' For example, strOrderBy "LicenseServerDate DESC" with one key parameter gives "...
            ' WHERE [LicenseServerKey] = @LicenseServerKey ORDER BY LicenseServerDate DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' ORDER BY holds no parameters, so only the WHERE values travel as
                    ' SqlParameters and the column list comes from the checked text.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataTable containing all DataRows having value(s) LIKE specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' The same LIKE rule as GetDataRowLike: String values use LIKE and other values
                ' use "=". Here every matching row is returned instead of only the first.
                If (TypeOf spmParam.Value Is String) Then
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " LIKE " & spmParam.ParameterName)
                Else
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " = " & spmParam.ParameterName)
                End If
            Next
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Attaching the parameters here means they cannot be attached to another
                    ' command later.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        ' Returns all matches, in no defined order, in a new table owned by the
                        ' caller.
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return sorted DataTable containing all DataRows having value(s) LIKE specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' String values use LIKE with the caller's wildcards and other values use "=",
                ' just as in GetDataTableLike.
                If (TypeOf spmParam.Value Is String) Then
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " LIKE " & spmParam.ParameterName)
                Else
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " = " & spmParam.ParameterName)
                End If
            Next
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            ' The clause is checked only after the WHERE parts are built, but before any
            ' connection is opened.
            CheckOrderBy(strOrderBy)
            ' ORDER BY goes after WHERE. A null, empty or whitespace-only strOrderBy leaves the
            ' rows unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataTable containing all DataRows having specified value(s).
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal strLicenseServerKey As String) _
            As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            ' Returns every row whose key equals strLicenseServerKey, possibly none, as a table
            ' rather than a single row. Calling GetDataTable with one String binds to this
            ' overload rather than to the ParamArray one.
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]" & _
                " WHERE [LicenseServerKey] = " & _
                "@LicenseServerKey"
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' A key of Nothing sends no value, which SQL Server rejects, and the caller
                    ' receives the wrapped error.
                    sqlCommand.Parameters.AddWithValue( _
                        "@LicenseServerKey", _
                        strLicenseServerKey)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        ' If no row matches, the result is an empty table rather than Nothing.
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return sorted DataTable containing all rows matching strLicenseServerKey.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal strLicenseServerKey As String) _
            As clsDtxLicenseServer
        Dim dtxLicenseServer As clsDtxLicenseServer
        Try
            ' Validates the clause before it is joined to the SQL text. Called with two Strings,
            ' this overload is chosen over the ParamArray one.
            CheckOrderBy(strOrderBy)
            ' For example, strOrderBy "LicenseServerDate" gives "... WHERE [LicenseServerKey] =
            ' @LicenseServerKey ORDER BY LicenseServerDate". Only the key is sent as a parameter.
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]" & _
                " WHERE [LicenseServerKey] = " & _
                "@LicenseServerKey" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue( _
                        "@LicenseServerKey", _
                        strLicenseServerKey)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxLicenseServer = New clsDtxLicenseServer
                        dadDataAdapter.Fill(dtxLicenseServer)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataTable: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dtxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataSet with all xLicenseServer DataRows.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxLicenseServer
        ' Assigned only inside the Try, so a successful call always returns a data set.
        Dim dsxLicenseServer As clsDsxLicenseServer
        Try
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxLicenseServer = New clsDsxLicenseServer
                        ' The name "xLicenseServer" tells Fill which DataTable in the data set
                        ' receives the rows. Fill creates a table with that name if the data set
                        ' does not already have one.
                        dadDataAdapter.Fill(dsxLicenseServer, "xLicenseServer")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataSet: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        ' Returns the data set. The rows are in the table named xLicenseServer, in no defined
        ' order.
        Return dsxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataSet with all xLicenseServer DataRows sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxLicenseServer
        Dim dsxLicenseServer As clsDsxLicenseServer
        Try
            ' The same check as GetDataTableSort, done before the SQL string is built.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxLicenseServer = New clsDsxLicenseServer
                        ' Sorted rows land in the data set's xLicenseServer table in the order
                        ' given by the ORDER BY clause.
                        dadDataAdapter.Fill(dsxLicenseServer, "xLicenseServer")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataSet: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dsxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataSet with xLicenseServer DataRows having specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxLicenseServer
        Dim dsxLicenseServer As clsDsxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' Only "=" is used here, so String values are matched literally. GetDataSetLike is
                ' the version that accepts wildcards.
                arlParamStrings.Add( _
                    "[" & spmParam.ParameterName.Trim("@") & "]" _
                    & " = " & spmParam.ParameterName)
            Next
            If (arlParamStrings.Count > 0) Then
                ' With no parameters this clause is skipped and the data set receives the whole
                ' table.
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command for good, so
                    ' pass new objects on each call.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxLicenseServer = New clsDsxLicenseServer
                        dadDataAdapter.Fill(dsxLicenseServer, "xLicenseServer")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataSet: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dsxLicenseServer
    End Function

    ''' <summary>
    ''' Return sorted DataSet with xLicenseServer DataRows having specified 
    ''' value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxLicenseServer
        Dim dsxLicenseServer As clsDsxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' The same condition building as GetDataSet: "[Name] = @Name" for each parameter,
                ' joined with AND.
                arlParamStrings.Add( _
                    "[" & spmParam.ParameterName.Trim("@") & "]" _
                    & " = " & spmParam.ParameterName)
            Next
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            ' Validation runs after the WHERE clause is built but before the connection opens. A
            ' rejected clause is wrapped like any other retrieval error.
            CheckOrderBy(strOrderBy)
            ' Appended after WHERE, as SQL requires. A whitespace-only strOrderBy passes the check
            ' and is then left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxLicenseServer = New clsDsxLicenseServer
                        dadDataAdapter.Fill(dsxLicenseServer, "xLicenseServer")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataSet: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dsxLicenseServer
    End Function

    ''' <summary>
    ''' Return DataSet with xLicenseServer DataRows having value(s) LIKE
    ''' specified value(s).
    ''' </summary>
    ''' <remarks>
    ''' A List(Of String) allows for efficient string Adds, and is converted
    ''' into an array for the final Join function.
    ''' </remarks>
    Friend Shared Function GetDataSetLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxLicenseServer
        Dim dsxLicenseServer As clsDsxLicenseServer
        Try
            Dim arlParamStrings As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim spmParam As SqlParameter
            For Each spmParam In aspParams
                If (Not spmParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spmParam.ParameterName)
                End If
                ' String values use LIKE, so they may hold wildcards such as "%" or "_". Other
                ' types use "=", which never matches NULL.
                If (TypeOf spmParam.Value Is String) Then
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " LIKE " & spmParam.ParameterName)
                Else
                    arlParamStrings.Add( _
                        "[" & spmParam.ParameterName.Trim("@") & "]" _
                        & " = " & spmParam.ParameterName)
                End If
            Next
            If (arlParamStrings.Count > 0) Then
                strSQL &= " WHERE " & Join(arlParamStrings.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using dadDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxLicenseServer = New clsDsxLicenseServer
                        ' Every matching row goes into the data set's xLicenseServer table, with
                        ' no defined order.
                        dadDataAdapter.Fill(dsxLicenseServer, "xLicenseServer")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbxLicenseServer.GetDataSet: Error retrieving data from table " _
                & """xLicenseServer"": " & exError.Message, exError)
        End Try
        Return dsxLicenseServer
    End Function

    ''' <summary>
    ''' Reject an ORDER BY clause holding anything but column names, ASC/DESC and commas.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' A null or empty strOrderBy passes this check, and the callers then leave out ORDER BY.
        ' Otherwise only a comma-separated list of column names, each optionally followed by ASC
        ' or DESC, is allowed. Example: "[LicenseServerDate] DESC, LicenseServerKey" passes.
        ' "LicenseServerKey;" fails on ';', and any quote, parenthesis, '-' or further word also
        ' fails. \w also matches non-ASCII letters and digits, and \s also matches line breaks.
        If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso _
                (Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then
            ' This throw happens inside each caller's Try block. The caller therefore sees an
            ' ApplicationException whose message contains this text and whose InnerException is
            ' this exception.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

End Class
