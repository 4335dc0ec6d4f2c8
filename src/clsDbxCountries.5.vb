Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCountries

    ''' <summary>
    ''' Column names cannot be sent as SQL parameters, so sort clauses go into the statement as text
    ''' and every Sort method calls this first. Accepted: "CountryName DESC, [CountryCode]".
    ''' Rejected: "LEN(CountryName)", because of the parentheses; quotes, semicolons, hyphens and
    ''' other punctuation are rejected the same way. Char.IsLetterOrDigit also accepts non-ASCII
    ''' letters and digits. Each comma-separated item must be one name, optionally followed by ASC or
    ''' DESC. Column names are not checked, so a misspelled column passes here and fails later in
    ''' SQL Server.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean

        '*************************************************************************
        'Function:      IsSafeOrderBy
        'Description:   Checks that an ORDER BY clause holds only column names,
        '               brackets, dots, commas, spaces and sort keywords.
        '*************************************************************************
        If strOrderBy Is Nothing Then Return True
        ' The first character outside the allowed set ends the check with False, wherever it sits
        ' in the string.
        For Each chOrderBy As Char In strOrderBy
            If Not (Char.IsLetterOrDigit(chOrderBy) OrElse " ,._[]".IndexOf(chOrderBy) >= 0) Then
                Return False
            End If
        Next
        ' Each comma-separated item must be one name, optionally dotted and followed by ASC or DESC.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return False
        ' An empty string also ends up here, because the loop has no characters to test and the
        ' pattern allows an empty list.
        Return True

    End Function

    ''' <summary>
    ''' All members here are Shared and use the connection and transaction handed in. They never
    ''' close, commit or dispose either object, so the caller owns both. This one returns at most
    ''' one typed row: String values are matched with LIKE, all other values with "=", and all
    ''' filters are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxCountries.clsDrxCountries

        '*************************************************************************
        'Function:      GetDataRowLike
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataRow
        'Parameters:
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of a class that inherits from the DataRow class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataRow"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATAROW As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim drxCountries As clsDbxCountries.clsDrxCountries = Nothing

        ' Statement building sits inside the Try together with the query, so validation failures
        ' and SQL failures reach the caller the same way.
        Try

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                ' Every name is checked before the command is created, so one bad name stops the
                ' whole query. The throw is inside the Try, so the caller receives it wrapped by
                ' the general Catch, with the function prefix in front of this text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Only a String value is matched with LIKE, so %, _ and [ ] inside it act as
                    ' pattern characters. Numbers, DBNull, Nothing and every other type take the
                    ' "=" branch below. Trim strips "@" from both ends of the name, so
                    ' "@CountryName" with the value "Ger%" gives "[CountryName] LIKE
                    ' @CountryName". The remaining name goes between brackets as a column of
                    ' xCountries and must be spelled as in the table, or SQL Server rejects the
                    ' statement.
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If arsWhereClauses.Count > 0 Then
                ' Example with two filters: "SELECT ... FROM [xCountries] WHERE [CountryName] LIKE
                ' @CountryName AND [CountryID] = @CountryID". With no parameters, no WHERE is
                ' added and every row of the table is read.
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If

            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                ' Thirty seconds for the query. A timeout arrives as a SqlException and is wrapped
                ' by the general Catch like any other failure.
                scmSelect.CommandTimeout = 30
                ' SqlClient lets a SqlParameter sit in only one command's collection at a time,
                ' and nothing here takes these out again. Callers must therefore build new
                ' SqlParameter objects for every call. Passing objects used in an earlier call
                ' makes AddRange throw, and the caller sees that failure wrapped in the
                ' ApplicationException below.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    Using dtxCountries As New clsDbxCountries.clsDtxCountries
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards; an open connection is left open. When the connection has a
                        ' pending transaction, stTransaction has to be that transaction, or
                        ' SqlClient refuses to run the command.
                        sdaSelect.Fill(dtxCountries)
                        If dtxCountries.Rows.Count > 0 Then
                            ' Only the first row is kept. When several rows match, the rest are
                            ' dropped, and with no ORDER BY, SQL Server decides which row comes
                            ' first. When none match, drxCountries stays Nothing.
                            drxCountries = dtxCountries.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Caught on its own so it leaves as a ThreadAbortException rather than being wrapped
            ' into an ApplicationException by the Catch below. The runtime raises it again at the
            ' end of any Catch block in any case.
            Throw

        Catch ex As Exception

            ' csFUNCTION and the table message come first, then the original message. The original
            ' exception stays available as InnerException.
            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATAROW & ex.Message, ex)

        End Try

        ' Nothing when no row matched, so callers test for it before reading columns.
        Return drxCountries

    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal lngCountryID As Long) As clsDbxCountries.clsDrxCountries

        '*************************************************************************
        'Function:      GetDataRow(lngCountryID)
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataRow, filtered
        '               by the expected unique key column values
        'Parameters:
        '               CountryID - Expected unique key column value
        'Returns:       An instance of a class that inherits from the DataRow class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataRow"
        Const csERR_SELECT_DATAROW As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim drxCountries As clsDbxCountries.clsDrxCountries = Nothing

        Try

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] " & _
                "WHERE [CountryID] = @CountryID"


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Long, so the key always travels as
                ' a 64-bit integer.
                scmSelect.Parameters.AddWithValue("@CountryID", lngCountryID)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    Using dtxCountries As New clsDbxCountries.clsDtxCountries
                        sdaSelect.Fill(dtxCountries)
                        If dtxCountries.Rows.Count > 0 Then
                            ' CountryID is expected to be unique; if several rows carried it, only
                            ' the first returned would be used. Nothing comes back for a key that
                            ' is not in the table.
                            drxCountries = dtxCountries.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATAROW & ex.Message, ex)

        End Try

        Return drxCountries

    End Function

    ''' <summary>
    ''' Unfiltered and unsorted: all rows, in whatever order SQL Server returns them. The result is
    ''' an empty table, not Nothing, when xCountries holds no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTable
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable.
        'Parameters:    None. For specific data retrieval calls, see overloads of this method.
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csPARAMS As String = "{none}"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries


        Try


            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    ' A new table on every call, so no rows are shared between calls. The adapter
                    ' is disposed, but the filled table is returned to the caller.
                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dtxCountries

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns every row sorted by strOrderBy. The clause must pass IsSafeOrderBy or nothing is
    ''' read.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTableSort
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable.
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries


        Try

            ' Checked before any SQL is built. Because the throw is inside the Try, the caller
            ' receives it wrapped, with "Invalid ORDER BY clause" inside the message.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] "


            ' The base statement ends with a space, so none is needed before ORDER BY;
            ' "CountryName DESC" gives "... FROM [xCountries] ORDER BY CountryName DESC". A
            ' Nothing or empty strOrderBy passes the check and leaves out ORDER BY, so the rows
            ' come back unsorted.
            ssSQL &= _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dtxCountries

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter: every parameter, String or not, is compared with "=". An empty table,
    ''' never Nothing, comes back when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTable
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable, filtered
        '               by the given parameters if any are given.
        'Parameters:
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '**     Declare Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries

        Try

            '**     Create the Select SQL statement
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Always "=" here, unlike the Like variants, so "@CountryCode" gives
                ' "[CountryCode] = @CountryCode" and wildcards in a string are matched literally.
                arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If arsWhereClauses.Count > 0 Then
                ' Filters are joined with AND, so each extra parameter narrows the result; no
                ' parameters read the whole table.
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' Same rule as in GetDataRowLike: each SqlParameter can be added to only one
                ' command, so pass fresh objects per call.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dtxCountries

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Exact-match filter plus sort. The sort clause is checked before the filter parameters.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTableSort
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable, filtered
        '               by the given parameters if any are given, and sorted by strOrderBy values.
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '**     Declare Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries

        Try

            ' Runs before the parameter names are checked, so a bad sort clause is reported even
            ' when a parameter name is also wrong.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statement
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If

            ' The leading space is needed because the base statement and each WHERE clause end
            ' without one, and ORDER BY must follow WHERE. Example: "... WHERE [CountryCode] =
            ' @CountryCode ORDER BY CountryName".
            ssSQL &= _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dtxCountries

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Pattern filter returning a table: String values use LIKE, other values "=". The result may
    ''' hold any number of rows, including none.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTableLike
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable, filtered
        '               by the given parameters if any are given.
        'Parameters:
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '**     Declare Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries

        Try

            '**     Create the Select SQL statement
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Nothing is added around the value, so callers supply the wildcards
                    ' themselves; "Ger" without % does not match "Germany".
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If

            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dtxCountries

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Pattern filter plus sort: the same clause check, the LIKE and "=" split of GetDataTableLike,
    ''' then ORDER BY after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTableLikeSort
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable, filtered
        '               by the given parameters if any are given, and sorted by strOrderBy values.
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '**     Declare Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries

        Try

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statement
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If

            ' ORDER BY goes last, after any WHERE. With no parameters the statement reads "...
            ' FROM [xCountries] ORDER BY " plus the clause.
            ssSQL &= _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dtxCountries

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table form of the key lookup: zero rows when the key is absent, otherwise the matching rows.
    ''' The caller gets a table even for a single record.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngCountryID As Long) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTable(lngCountryID)
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable, filtered
        '               by the expected unique key column values
        'Parameters:    CountryID - Expected unique key column value
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries


        Try


            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] " & _
                "WHERE [CountryID] = @CountryID"


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddWithValue("@CountryID", lngCountryID)
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using


            '**************************  RETURN  *************************************
            Return dtxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Key lookup with a sort. The ORDER BY only changes anything if more than one row carries this
    ''' CountryID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngCountryID As Long) As clsDbxCountries.clsDtxCountries

        '*************************************************************************
        'Function:      GetDataTableSort(lngCountryID)
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of a class that inherits from DataTable, filtered
        '               by the expected unique key column values, and sorted by strOrderBy
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        '       CountryID - Expected unique key column value
        'Returns:       An instance of a class that inherits from the DataTable class based on the
        '               xCountries table schema with the fetched record values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataTable"
        Const csERR_SELECT_DATATABLE As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dtxCountries As clsDbxCountries.clsDtxCountries


        Try

            ' Validated before the statement is built, since strOrderBy is appended as text after
            ' the fixed WHERE.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] " & _
                "WHERE [CountryID] = @CountryID " & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddWithValue("@CountryID", lngCountryID)
                Using sdaSelect As New SqlDataAdapter(scmSelect)

                    dtxCountries = New clsDbxCountries.clsDtxCountries
                    sdaSelect.Fill(dtxCountries)

                End Using
            End Using


            '**************************  RETURN  *************************************
            Return dtxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATATABLE & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' All rows of xCountries loaded into a new typed dataset on each call.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSet
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet.
        'Parameters:
        'Returns:       An instance of the clsDsxCountries class with all rows from
        '               table "xCountries".
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csPARAMS As String = "{none}"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    dsxCountries = New clsDsxCountries
                    ' With a table name given, Fill puts the rows into the dataset table called
                    ' "xCountries" and creates one of that name if the dataset has none. This name
                    ' has to match the typed dataset's table for the rows to land in its typed
                    ' table.
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' All rows loaded into a new typed dataset, sorted by the checked clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSetSort
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet.
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        'Returns:       An instance of the clsDsxCountries class with all rows from
        '               table "xCountries".
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csPARAMS As String = "{none}"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] "

            ' The base statement ends with a space, so the clause is appended without one.
            ssSQL &= _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    dsxCountries = New clsDsxCountries
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter into a dataset. Every value is compared with "=", strings included.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSet
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet.
        'Parameters:
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of the clsDsxCountries class with all rows from
        '               table "xCountries".
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] " & _
                    "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    ' A new dataset per call; the filled "xCountries" table inside it holds zero
                    ' or more rows.
                    dsxCountries = New clsDsxCountries
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Exact-match filter into a dataset, then sorted. The sort clause is checked first.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSetSort
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet.
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of the clsDsxCountries class with all rows from
        '               table "xCountries".
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] " & _
                    "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If

            ' Implicit line continuation after &= builds the same statement as the underscore form
            ' elsewhere. The leading space separates ORDER BY from the last clause.
            ssSQL &=
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    dsxCountries = New clsDsxCountries
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Pattern filter into a dataset: String values use LIKE, other values "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSetLike
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet, filtered by the given parameters
        '               if any are given.
        'Parameters:
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of the clsDsxCountries class with all rows from
        '               table "xCountries".
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' As elsewhere, fresh SqlParameter objects are needed on every call, because each
                ' can be added to only one command.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    dsxCountries = New clsDsxCountries
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Pattern filter into a dataset, then sorted: clause check, LIKE and "=" split, and ORDER BY
    ''' after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSetLikeSort
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet, filtered by the given parameters
        '               if any are given, and sorted by strOrderBy values.
        'Parameters:
        '   strOrderBy - String that is concatenated to the end of the generated SQL
        '       SELECT statement as the ORDER BY clause.  The string should not include the SQL
        '       "ORDER BY" phrase itself but rather, begin with the first field name to
        '       be used for ordering and continue with any additional fields and the DESC
        '       keyword where appropriate.  For example:  "LastName, FirstName DESC"
        '   SqlParameter Array - Parameter array containing any number of sqlparameter objects.
        '       The name of the parameter must contain the name of the column in the database table
        '       that you want to filter the query by (with "@" at the start of the name). The value
        '       of the parameter is the value you wish to filter that column by in the select.
        '       Giving multiple parameters adds additional tiers of filtering to the SQL select
        '       statement. Giving no parameters returns the entire xCountries table in the db.
        'Returns:       An instance of the clsDsxCountries class with all rows from
        '               table "xCountries".
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csPARAMS As String = "{params}"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries]"
            Dim arsWhereClauses As New List(Of String)
            Dim spParam As SqlParameter 'as each parameter is validated, it gets its own where clause to be tacked on to the base ssSQL when all is checks out
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If arsWhereClauses.Count > 0 Then
                ssSQL = ssSQL & " WHERE " & Join(arsWhereClauses.ToArray, " AND ")
            End If

            ssSQL &= _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    dsxCountries = New clsDsxCountries
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using

            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Key lookup into a dataset. Its "xCountries" table is empty when the key is absent.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal lngCountryID As Long) As clsDsxCountries

        '*************************************************************************
        'Function:      GetDataSet(lngCountryID)
        'Description:   Calls a parameterizable SQL SELECT statement on table "xCountries" and
        '               returns an instance of DataSet, filtered by the expected unique key
        '               column values
        'Parameters:    CountryID - Expected unique key column value
        'Returns:       An instance of the clsDsxCountries class with selected rows from
        '               table "xCountries",  filtered by the expected unique key
        '               column values.
        '*************************************************************************

        '**     Declare Function Constants
        '*************************************************************************
        Const csFUNCTION As String = "clsDbxCountries.GetDataSet"
        Const csERR_SELECT_DATASET As String = _
            "Error retrieving data from table ""xCountries"": "

        '     Dim Statements
        '*************************************************************************
        Dim dsxCountries As clsDsxCountries


        Try

            '**     Create the Select SQL statment
            '*************************************************************************
            Dim ssSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] " & _
                "WHERE [CountryID] = @CountryID"


            '**     Execute the SQL and obtain a DataTable of xCountries table
            '*************************************************************************
            Using scmSelect As New SqlCommand(ssSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' Sent as BigInt, which AddWithValue infers from the Long.
                scmSelect.Parameters.AddWithValue("@CountryID", lngCountryID)
                Using sdaSelect As New SqlDataAdapter(scmSelect)
                    dsxCountries = New clsDsxCountries
                    sdaSelect.Fill(dsxCountries, "xCountries")
                End Using
            End Using


            '**************************  RETURN  *************************************
            Return dsxCountries


        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                csFUNCTION & ": " & _
                csERR_SELECT_DATASET & ex.Message, ex)

        End Try

    End Function

End Class
