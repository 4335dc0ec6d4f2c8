Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxStatus

    ''' <summary>Returns a clsDrxStatus object containing the first row of table xStatus.</summary>
    ''' <returns>If no row is returned by the query, the function returns <b>Nothing</b>.</returns>
    Friend Shared Function GetDataRow() As clsDrxStatus
        ' Returns the first row the server sends, or Nothing for an empty table. Every failure
        ' reaches the caller as an ApplicationException.
        Dim drx As clsDrxStatus = Nothing

        Try
            Dim strSQL As String

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' which the Catch below wraps.
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        Using dtx As New clsDtxStatus
                            da.Fill(dtx)
                            If dtx.Rows.Count > 0 Then
                                ' The query has no ORDER BY, so which row comes back first is up
                                ' to the server and may change between calls. The cast relies on
                                ' clsDtxStatus producing clsDrxStatus rows, and an
                                ' InvalidCastException would be wrapped by the Catch below.
                                drx = DirectCast(dtx.Rows(0), clsDrxStatus)
                            End If
                        End Using
                    End Using
                End Using
                ' This line runs only on success. On an exception it is skipped, and the Using
                ' block still closes the connection.
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' The thread abort is rethrown unwrapped so callers still see its own type. This Catch
            ' must stay before the general one, because the first matching Catch wins.
            Throw

        Catch ex As Exception
            ' Every other failure, including a timeout, a bad column name or an invalid sort
            ' string, becomes an ApplicationException. The original is kept as InnerException, so
            ' callers that catch SqlException directly will not see it.
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return drx
    End Function

    ''' <summary>Returns a clsDrxStatus object containing the first row of table xStatus restricted by the given parameter values.</summary>
    ''' <returns>If no row is returned by the query, the function returns <b>Nothing</b>.</returns>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.</param>
    Friend Shared Function GetDataRow( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrxStatus
        ' Equality lookup on any columns named by the parameters. Returns the first matching row
        ' in no defined order, or Nothing when none match.
        Dim drx As clsDrxStatus = Nothing

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            ' A Nothing entry in the array, or a Nothing array passed explicitly, throws here, and
            ' the Catch below wraps it. Duplicate names give two identical restrictors and two
            ' parameters of one name, which the server rejects when the command runs.
            For Each param In aspParams
                ' Without a leading '@', the text on the right of the restrictor would be read as
                ' a column name rather than as this parameter.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' The parameter name is both the column and the placeholder. "@StatusName" gives
                ' "[StatusName] = @StatusName", so each name must match a column of xStatus once
                ' the '@' is removed. Trim strips '@' from both ends of the name.
                alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            ' Restrictors are joined with AND, so every one must hold. Two parameters give "WHERE
            ' [StatusID] = @StatusID AND [StatusName] = @StatusName". An empty array leaves the
            ' query unrestricted.
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' The caller's own parameter objects are attached to this command, so their
                    ' names and values must be final before the call. A SqlParameter that already
                    ' belongs to another command's collection is rejected here.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using dtx As New clsDtxStatus
                            da.Fill(dtx)
                            If dtx.Rows.Count > 0 Then
                                drx = DirectCast(dtx.Rows(0), clsDrxStatus)
                            End If
                        End Using
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return drx
    End Function

    ''' <summary>Returns a clsDrxStatus object containing the first row of table xStatus restricted by the given parameter values or no restrictions.</summary>
    ''' <returns>If no row is returned by the query, the function returns <b>Nothing</b>.</returns>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.  If no restrictors are given, the function returns the first row of the table.</param>
    ''' <remarks>For each parameter object in the given list, a string data value type results in a LIKE restrictor, a non-string data value type results in an equality restrictor.</remarks>
    Friend Shared Function GetDataRowLike( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrxStatus
        ' Like the equality overload, except that String values are matched with LIKE. Returns the
        ' first matching row in no defined order, or Nothing.
        Dim drx As clsDrxStatus = Nothing

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one LIKE/equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' The branch depends on the runtime type of Value, not on SqlDbType. A Nothing or
                ' DBNull value takes the equality branch, and under SQL Server's default
                ' ANSI_NULLS setting a comparison with NULL matches no row.
                If TypeOf param.Value Is String Then
                    ' The caller supplies any wildcards. "Open%" matches names that start with
                    ' "Open", while a string without % or _ behaves like an equality test.
                    alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using dtx As New clsDtxStatus
                            da.Fill(dtx)
                            If dtx.Rows.Count > 0 Then
                                drx = DirectCast(dtx.Rows(0), clsDrxStatus)
                            End If
                        End Using
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return drx
    End Function

    ''' <summary>Returns a clsDrxStatus object containing the specified row of table xStatus.</summary>
    ''' <returns>If no row is returned by the query, the function returns <b>Nothing</b>.</returns>
    ''' <param name="lngStatusID">Long variable with which to search for a value in the StatusID column.</param>
    Friend Shared Function GetDataRow( _
        ByVal lngStatusID As Long _
    ) As clsDrxStatus
        ' Lookup by StatusID. Returns Nothing when no row has that ID.
        Dim drx As clsDrxStatus = Nothing

        Try
            Dim strSQL As String

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus] " & _
                "WHERE [StatusID] = @StatusID"

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' A Long value makes AddWithValue send the parameter as bigint.
                    cmd.Parameters.AddWithValue("@StatusID", lngStatusID)
                    Using da As New SqlDataAdapter(cmd)
                        Using dtx As New clsDtxStatus
                            da.Fill(dtx)
                            If dtx.Rows.Count > 0 Then
                                drx = DirectCast(dtx.Rows(0), clsDrxStatus)
                            End If
                        End Using
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return drx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing all rows of table xStatus.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty, the object will contain no rows.</returns>
    Friend Shared Function GetDataTable() As clsDtxStatus
        ' Always returns a table, possibly with no rows. It never returns Nothing, because any
        ' failure throws instead.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ' The variable is assigned only here. If anything earlier throws, the
                        ' Catch throws too, so the Return never sees it unassigned.
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing rows of table xStatus in a desired sort order.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty, the object will contain no rows.</returns>
    ''' <param name="strOrderBy">String specifying the columns to sort by and the direction of the sort.  Ommitting the sort direction results in an ascending sort.  For a descending sort, follow the column with a space and the word "DESC".  Separate each column name by a comma and a space.  String should not contain the words "ORDER BY".  Example: "Name, Number DESC".</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String _
    ) As clsDtxStatus
        ' All rows, sorted by a caller-supplied clause checked by IsSafeOrderBy.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String

            ' The sort string is checked before it is concatenated into the SQL. The check is
            ' inside the Try, so a rejected string reaches the caller wrapped as "Error retrieving
            ' data" with the "Invalid sort order" message as the inner exception.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus] " & _
                "ORDER BY " & strOrderBy

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing rows of table xStatus restricted by the given parameter values.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.</param>
    Friend Shared Function GetDataTable( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtxStatus
        ' Rows matching every parameter by equality. An empty array returns the whole table.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing rows of table xStatus restricted by the given parameter values, in a desired sort order.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="strOrderBy">String specifying the columns to sort by and the direction of the sort.  Ommitting the sort direction results in an ascending sort.  For a descending sort, follow the column with a space and the word "DESC".  Separate each column name by a comma and a space.  String should not contain the words "ORDER BY".  Example: "Name, Number DESC".</param>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtxStatus
        ' Equality filter plus a checked sort. The WHERE clause must come before ORDER BY in the
        ' SQL, which is why the sort is appended last.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Add the sort clause
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing rows of table xStatus restricted by the given parameter values or no restrictions.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.  If no restrictors are given, the function returns the entire table.</param>
    ''' <remarks>For each parameter object in the given list, a string data value type results in a LIKE restrictor, a non-string data value type results in an equality restrictor.</remarks>
    Friend Shared Function GetDataTableLike( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtxStatus
        ' String values match with LIKE and all others with equality. An empty array returns the
        ' whole table.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one LIKE/equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' As in GetDataRowLike, only a String value produces LIKE. The caller adds % or _,
                ' and a Nothing or DBNull value falls through to an equality that matches no row.
                If TypeOf param.Value Is String Then
                    alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing rows of table xStatus restricted by the given parameter values or no restrictions, in a desired sort order.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="strOrderBy">String specifying the columns to sort by and the direction of the sort.  Ommitting the sort direction results in an ascending sort.  For a descending sort, follow the column with a space and the word "DESC".  Separate each column name by a comma and a space.  String should not contain the words "ORDER BY".  Example: "Name, Number DESC".</param>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.  If no restrictors are given, the function returns the entire table.</param>
    ''' <remarks>For each parameter object in the given list, a string data value type results in a LIKE restrictor, a non-string data value type results in an equality restrictor.</remarks>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtxStatus
        ' LIKE or equality filter plus a checked sort, with ORDER BY appended after WHERE.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one LIKE/equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Add the sort clause
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing the specified rows of table xStatus.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="lngStatusID">Long variable with which to search for a value in the StatusID column.</param>
    Friend Shared Function GetDataTable( _
        ByVal lngStatusID As Long _
    ) As clsDtxStatus
        ' Returns the rows whose StatusID equals the given value, or an empty table.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus] " & _
                "WHERE [StatusID] = @StatusID"

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@StatusID", lngStatusID)
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDtxStatus object containing the specified rows of table xStatus in a desired sort order.</summary>
    ''' <returns>This function always returns a valid clsDtxStatus object for the table.  If the table is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="strOrderBy">String specifying the columns to sort by and the direction of the sort.  Ommitting the sort direction results in an ascending sort.  For a descending sort, follow the column with a space and the word "DESC".  Separate each column name by a comma and a space.  String should not contain the words "ORDER BY".  Example: "Name, Number DESC".</param>
    ''' <param name="lngStatusID">Long variable with which to search for a value in the StatusID column.</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal lngStatusID As Long _
    ) As clsDtxStatus
        ' StatusID filter plus a checked sort. With one ID, the sort matters only if StatusID is
        ' not unique.
        Dim dtx As clsDtxStatus

        Try
            Dim strSQL As String

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus] " & _
                "WHERE [StatusID] = @StatusID " & _
                "ORDER BY " & strOrderBy

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@StatusID", lngStatusID)
                    Using da As New SqlDataAdapter(cmd)
                        dtx = New clsDtxStatus
                        da.Fill(dtx)
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>Returns a clsDsxStatus object containing all rows of table xStatus.</summary>
    ''' <returns>This function always returns a valid clsDsxStatus object for data set xStatus.  If table xStatus is empty, the object will contain no rows.</returns>
    Friend Shared Function GetDataSet() As clsDsxStatus
        ' Fills the typed data set rather than a bare table. It never returns Nothing.
        Dim dsx As clsDsxStatus

        Try
            Dim strSQL As String

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dsx = New clsDsxStatus
                        ' Rows go into the data set's table named "xStatus". If the data set held
                        ' no table of that name, Fill would add a new, untyped one.
                        da.Fill(dsx, "xStatus")
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dsx
    End Function

    ''' <summary>Returns a clsDsxStatus object containing all rows of table xStatus in a desired sort order.</summary>
    ''' <returns>This function always returns a valid clsDsxStatus object for data set xStatus.  If table xStatus is empty, the object will contain no rows.</returns>
    ''' <param name="strOrderBy">String specifying the columns to sort by and the direction of the sort.  Ommitting the sort direction results in an ascending sort.  For a descending sort, follow the column with a space and the word "DESC".  Separate each column name by a comma and a space.  String should not contain the words "ORDER BY".  Example: "Name, Number DESC".</param>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String _
    ) As clsDsxStatus
        ' All rows into the data set, sorted by a clause checked by IsSafeOrderBy.
        Dim dsx As clsDsxStatus

        Try
            Dim strSQL As String

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Set up the SQL statement
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus] " & _
                "ORDER BY " & strOrderBy

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dsx = New clsDsxStatus
                        da.Fill(dsx, "xStatus")
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dsx
    End Function

    ''' <summary>Returns a clsDsxStatus object containing rows of table xStatus restricted by the given parameter values.</summary>
    ''' <returns>This function always returns a valid clsDsxStatus object for data set xStatus.  If table xStatus is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.</param>
    Friend Shared Function GetDataSet( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsxStatus
        ' Equality filter into the data set's xStatus table. An empty array returns all rows.
        Dim dsx As clsDsxStatus

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dsx = New clsDsxStatus
                        da.Fill(dsx, "xStatus")
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dsx
    End Function

    ''' <summary>Returns a clsDsxStatus object containing rows of table xStatus restricted by the given parameter values, in a desired sort order.</summary>
    ''' <returns>This function always returns a valid clsDsxStatus object for data set xStatus.  If table xStatus is empty or no rows match the query, the object will contain no rows.</returns>
    ''' <param name="strOrderBy">String specifying the columns to sort by and the direction of the sort.  Ommitting the sort direction results in an ascending sort.  For a descending sort, follow the column with a space and the word "DESC".  Separate each column name by a comma and a space.  String should not contain the words "ORDER BY".  Example: "Name, Number DESC".</param>
    ''' <param name="aspParams">Variable-length array of SqlParameter object variables used to restrict the rows returned.</param>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsxStatus
        ' Equality filter plus a checked sort into the data set. ORDER BY is appended after WHERE.
        Dim dsx As clsDsxStatus

        Try
            Dim strSQL As String
            Dim param As SqlParameter
            Dim alstSQLRestrictors As New List(Of String)

            ' Add a WHERE clause to the SQL statement with one equality for each parameter provided
            strSQL = _
                "SELECT [StatusID], [StatusName] " & _
                "FROM [xStatus]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                alstSQLRestrictors.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If alstSQLRestrictors.Count > 0 Then strSQL &= " WHERE " & Join(alstSQLRestrictors.ToArray, " AND ")

            ' Add the sort clause
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            ' Run the query
            Using cnx As New SqlConnection(g_strConnectionString)
                cnx.Open()
                Using cmd As New SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dsx = New clsDsxStatus
                        da.Fill(dsx, "xStatus")
                    End Using
                End Using
                cnx.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & _
                ex.Message, ex)
        End Try

        Return dsx
    End Function

    ''' <summary>Checks that a sort clause consists only of column names, each optionally followed by ASC or DESC, separated by commas.</summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' A missing sort string counts as invalid. The caller then throws, and its Catch wraps
        ' that exception like any other error.
        If strOrderBy Is Nothing Then Return False
        ' A column is either a bracketed name with no brackets inside it or a run of word
        ' characters, optionally dotted, with an optional ASC or DESC after whitespace. For
        ' example, "StatusName, [StatusID] DESC" matches, but "StatusName;x" fails on the
        ' semicolon.
        Const strColumn As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The pattern is anchored at both ends, so the whole string must match. At least one
        ' column is required, so an empty or all-blank string returns False. IgnoreCase accepts
        ' "desc" as well as "DESC".
        Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase)
    End Function

End Class
