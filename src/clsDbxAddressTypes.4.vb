' Reads rows of the xAddressTypes table into typed data tables (clsDtxAddressTypes) or typed data
' sets (clsDsxAddressTypes) over a SqlConnection that the caller supplies and keeps. Every method
' selects the same three columns. Rows are narrowed either by a WHERE clause built from the names
' of caller-supplied SqlParameters or by the AddressTypeID key. Results may be ordered by a clause
' that has first been rebuilt by SafeOrderBy. Each call creates and disposes its own command and
' adapter, and the adapter's Fill both runs the query and loads the result. Any failure other than
' a thread abort reaches the caller as an ApplicationException that holds the original error as
' its InnerException.
Option Explicit On
Option Strict On

Imports System
Imports System.Data.Odbc
Imports System.Data.SqlTypes
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbxAddressTypes  '---------------------------------------------------------
    '---------------------------------------- BEG Table Base Class Read Methods ---------------------
    '------ Using a passed connection ------

    '---Overload 1
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxAddressTypes
        '------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with all records sorted by the passed order.
        '------------------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] ORDER BY " & SafeOrderBy(strOrderBy)

            ' The connection is only borrowed: the Using blocks dispose the command and the
            ' adapter, never scConnection. Fill opens a closed connection for the length of the
            ' call and closes it again, and it leaves an already open connection open, so the
            ' caller may pass either.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                ' Each command in this class gets a 30-second limit for its query.
                cmdSelect.CommandTimeout = 30

                ' The adapter takes cmdSelect as its SelectCommand, so the Fill below runs exactly
                ' the text built above.
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTableSort = New clsDtxAddressTypes
                    ' Fill runs the SELECT and loads the rows into the new typed table, and the
                    ' row count it returns is ignored. When nothing matches, the caller still gets
                    ' an empty table, not Nothing.
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped in the ApplicationException
            ' of the next Catch.
            Throw
        Catch ex As Exception
            ' Errors from SafeOrderBy land here too, because the select string is built inside the
            ' Try. The caller sees one ApplicationException whose message ends with the original
            ' message and whose InnerException is the original exception.
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 2
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsDtxAddressTypes
        '------------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with all records with the passed parameters.
        '------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            ' Holds one condition per parameter; the conditions are joined with AND below.
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' A call with no parameters passes an empty array, so the loop is skipped, lstWhere
            ' stays empty, and every row of the table is returned.
            For Each spParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so each name must be '@'
                ' followed by a column of xAddressTypes. Only the '@' is checked here; a wrong
                ' column name fails later, when the server runs the query.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This is thrown before any command exists. The Catch below wraps it, so the
                    ' caller gets an ApplicationException whose InnerException carries this
                    ' message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Example: a parameter named "@AddressTypeName" yields "[AddressTypeName] =
                    ' @AddressTypeName". Trim removes '@' from both ends of the name. The value
                    ' never enters the SQL text; it travels as the parameter's value.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no conditions the WHERE keyword is left out, so the text stays a plain
            ' unfiltered SELECT.
            If lstWhere.Count > 0 Then
                ' Example with @AddressTypeName and @AddressTypeShow: "SELECT ... FROM
                ' [xAddressTypes] WHERE [AddressTypeName] = @AddressTypeName AND [AddressTypeShow]
                ' = @AddressTypeShow".
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The SqlParameter objects that named the conditions also supply the values, so
                ' every name in the WHERE text has a parameter to match. A SqlParameter can belong
                ' to only one parameter collection, and AddRange rejects one that another command
                ' still holds, so callers should pass new parameter objects on each call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' The adapter is disposed with its Using block; the filled table it produced lives
                ' on as the function result.
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTable = New clsDtxAddressTypes
                    ' When no row satisfies every condition, the returned table is empty rather
                    ' than Nothing.
                    daSelect.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The InnerException keeps the server's detail, such as the error for a column name
            ' that does not exist.
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 3
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtxAddressTypes
        '------------------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with all records with the passed parameters.
        '------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' Equality only: every parameter becomes an "=" test, whatever the type of its value.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The same mapping as the unsorted overload: "@AddressTypeID" becomes
                    ' "[AddressTypeID] = @AddressTypeID".
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause, as SQL requires. Example: strOrderBy
            ' "addresstypename desc" with one @AddressTypeShow parameter ends the query with
            ' "WHERE [AddressTypeShow] = @AddressTypeShow ORDER BY [AddressTypeName] DESC".
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Parameters are added once the SQL text is final. Their order in the collection
                ' does not matter, because SQL Server binds them by name.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTableSort = New clsDtxAddressTypes
                    ' The rows are loaded in the order the server returned them, so the table
                    ' keeps the requested sort.
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 4
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtxAddressTypes
        '------------------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with all records with the passed parameters.
        '------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' As in the equality overloads, every name is checked for its leading '@' before any
            ' command is built.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value. A String gets LIKE;
                    ' anything else, such as a number, a Boolean or DBNull, gets "=". LIKE treats
                    ' % and _ in the value as wildcards, so the caller supplies them: "Ho%"
                    ' matches every name that starts with Ho, while "Home" has no wildcard to
                    ' expand.
                    If TypeOf spParam.Value Is String Then
                        ' Example: "@AddressTypeName" with value "Ho%" yields "[AddressTypeName]
                        ' LIKE @AddressTypeName".
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Non-string values, for example an Int64 for @AddressTypeID, fall back to
                        ' an exact match.
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The values, including any wildcard characters, are sent as parameters and are
                ' never spliced into the SQL text.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTableLike = New clsDtxAddressTypes
                    ' Each row must satisfy every condition, LIKE and "=" alike, because the
                    ' conditions were joined with AND.
                    daSelect.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 5
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtxAddressTypes
        '------------------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with all records with the passed parameters.
        '------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test reads Value, not SqlDbType, so a parameter declared as NVarChar but
                    ' holding DBNull gets "=", not LIKE.
                    If TypeOf spParam.Value Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Filtering and sorting combine: the WHERE text is complete before ORDER BY is added,
            ' giving for example "... WHERE [AddressTypeName] LIKE @AddressTypeName ORDER BY
            ' [AddressTypeID]".
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddRange comes only after the text is finished, because the parameter names are
                ' needed first to build the conditions.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTableLikeSort = New clsDtxAddressTypes
                    ' The result is a new typed table filled with the matching rows in the
                    ' requested order.
                    daSelect.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 6
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                       ByVal lngAddressTypeID As Int64) As clsDtxAddressTypes
        '------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with the record with the passed primary key value.
        '------------------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

            ' The WHERE text is fixed here, and the key always travels as a parameter, so no name
            ' checking is needed.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Int64 argument, so the key is
                ' sent as bigint.
                cmdSelect.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTable = New clsDtxAddressTypes
                    ' The table holds no rows when no record has this key.
                    daSelect.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 7
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                           ByVal lngAddressTypeID As Int64) As clsDtxAddressTypes
        '----------------------------------------------------------------------------------------------
        'Returns a single data table from table "xAddressTypes" with the record with the passed primary key value.
        '----------------------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Even a lookup by key needs a valid order. An empty or Nothing strOrderBy makes
            ' SafeOrderBy throw, so callers that want no sorting use the unsorted overload.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The key parameter has the same name as in the fixed WHERE text above; the two
                ' must stay identical.
                cmdSelect.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data table
                    GetDataTableSort = New clsDtxAddressTypes
                    ' Loads the same rows as the unsorted key overload, in the requested order.
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 8
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxAddressTypes
        '----------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with all records.
        '----------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' There is neither a WHERE nor an ORDER BY, so every row is loaded, in the order the
            ' server returns them.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSet = New clsDsxAddressTypes
                    ' The second argument names the DataTable inside the data set that receives
                    ' the rows. Fill uses the table of that name if the data set already has one
                    ' and otherwise creates it, so the name must match the typed data set's table
                    ' for its typed columns to be used.
                    daSelect.Fill(GetDataSet, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped the same way as the data-table methods; only the method name in the message
            ' differs.
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 9
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxAddressTypes
        '--------------------------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with all records sorted by the passed order.
        '--------------------------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] ORDER BY " & SafeOrderBy(strOrderBy)

            ' SafeOrderBy has already rebuilt strOrderBy into the final clause, so only known
            ' column names and keywords reach this text.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSetSort = New clsDsxAddressTypes
                    ' Rows go into the "xAddressTypes" table of the data set in the requested
                    ' order.
                    daSelect.Fill(GetDataSetSort, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 10
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes
        '------------------------------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with all records with the passed parameters.
        '------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' The name-to-column mapping is the same as in the data-table overloads; only the
            ' container filled below differs.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameters supply the values for the conditions built in the loop above.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSet = New clsDsxAddressTypes
                    ' The result is a data set whose "xAddressTypes" table holds only the rows
                    ' that satisfy every equality condition.
                    daSelect.Fill(GetDataSet, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 11
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes
        '----------------------------------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with all records with the passed parameters.
        '----------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' A missing '@' on any parameter stops the call before the query is sent, and the
            ' error arrives wrapped by the Catch below.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The WHERE clause, if any, is already in place, so ORDER BY is appended at the end.
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSetSort = New clsDsxAddressTypes
                    ' Filtered and sorted rows land in the data set's "xAddressTypes" table.
                    daSelect.Fill(GetDataSetSort, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 12
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes
        '----------------------------------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with all records with the passed parameters.
        '----------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values are matched with LIKE and all other values with "=", exactly
                    ' as in the data-table LIKE overloads.
                    If TypeOf spParam.Value Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Wildcards stay inside the parameter values, so a value such as "%" matches every
                ' non-null name without changing the SQL text.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSetLike = New clsDsxAddressTypes
                    ' The filled data set comes back even when no row matches; its "xAddressTypes"
                    ' table is then empty.
                    daSelect.Fill(GetDataSetLike, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 13
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes
        '-----------------------------------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with all records with the passed parameters.
        '-----------------------------------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The rule is the same as above: String values get LIKE, all others get "=".
                    If TypeOf spParam.Value Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' A sort term SafeOrderBy rejects aborts the call here, after the WHERE text has been
            ' built but before any query runs.
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSetLikeSort = New clsDsxAddressTypes
                    ' Loads the LIKE-filtered, sorted rows into the data set's "xAddressTypes"
                    ' table.
                    daSelect.Fill(GetDataSetLikeSort, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 14
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal lngAddressTypeID As Int64) As clsDsxAddressTypes
        '------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with the record with the passed primary key.
        '------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

            ' The WHERE text is fixed and keyed on AddressTypeID, like the data-table key
            ' overload.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSet = New clsDsxAddressTypes
                    ' The data set's "xAddressTypes" table ends up with no rows when the key is
                    ' absent.
                    daSelect.Fill(GetDataSet, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 15
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                         ByVal lngAddressTypeID As Int64) As clsDsxAddressTypes
        '------------------------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with the record with the passed primary key.
        '------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID ORDER BY " & SafeOrderBy(strOrderBy)

            ' The key filter and the validated order are combined in a single statement;
            ' SafeOrderBy must accept strOrderBy or the call fails.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetDataSetSort = New clsDsxAddressTypes
                    ' The matching rows arrive in the requested order.
                    daSelect.Fill(GetDataSetSort, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 16
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal lngAddressTypeID As Int64) As clsDsxAddressTypes
        '------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with the record with the passed primary key.
        '------------------------------------------------------------------------------
        Try
            'Create the select command
            Dim strSelect As String = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

            ' Builds the same query and returns the same result as the key overload of GetDataSet.
            ' When the key is absent, the data set holds zero rows, so callers must check the row
            ' count rather than test for Nothing.
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetRecord = New clsDsxAddressTypes
                    ' The record, if present, is the only row in the data set's "xAddressTypes"
                    ' table.
                    daSelect.Fill(GetRecord, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Overload 17
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes
        '------------------------------------------------------------------------------
        'Returns a single data set from table "xAddressTypes" with the records with the passed parameters.
        '------------------------------------------------------------------------------
        Try
            'Create the where clause and select command
            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

            ' Nothing limits this overload to one row: every row that satisfies all the equality
            ' conditions is loaded, and with no parameters the whole table is loaded.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

                    'Fill the data set
                    GetRecord = New clsDsxAddressTypes
                    ' Any number of matching rows may be loaded here, not just one.
                    daSelect.Fill(GetRecord, "xAddressTypes")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, and the InnerException holds the underlying error.
            Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data " & _
                "from table ""xAddressTypes"": " & ex.Message, ex)

        End Try
    End Function

    '---Sort order check
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        '------------------------------------------------------------------------------
        'Accepts only a list of the table's columns, each optionally followed by ASC or DESC.
        '------------------------------------------------------------------------------
        Dim astrColumns() As String = {"AddressTypeID", "AddressTypeName", "AddressTypeShow"}
        ' Rebuilt terms collect here. Only text taken from astrColumns and the two keywords ASC
        ' and DESC is ever returned for the SQL.
        Dim lstTerms As New List(Of String)

        ' Nothing becomes an empty string, which splits into one empty term that is then rejected,
        ' so a missing or empty order always throws. A trailing comma, as in "AddressTypeID,",
        ' likewise leaves an empty last term that throws.
        For Each strTerm As String In Split(If(strOrderBy, ""), ",")
            ' Only space characters separate words. A tab or line break stays inside a word, so
            ' the column or direction then fails to match and the call throws.
            Dim astrWords() As String = strTerm.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone or a column followed by one direction, such as
            ' "AddressTypeName" or "AddressTypeName DESC". "AddressTypeName DESC X" has three
            ' words and is rejected.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Brackets are removed from both ends, so "[AddressTypeID]" and "AddressTypeID" both
            ' match. A qualified name such as "xAddressTypes.AddressTypeID" does not.
            Dim strColumn As String = astrWords(0).Trim(New Char() {"["c, "]"c})
            ' The match ignores case, but the output uses the spelling stored in astrColumns, so
            ' "addresstypeid" comes out as "[AddressTypeID]".
            Dim strMatch As String = Array.Find(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            ' Array.Find returns Nothing when no listed column matches the word.
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strTermOut As String = "[" & strMatch & "]"
            ' The direction is optional. A column without one is written bare, and the server then
            ' sorts it ascending.
            If astrWords.Length = 2 Then
                ' The direction is upper-cased before the check, so "desc" is accepted and written
                ' as "DESC".
                Dim strDirection As String = astrWords(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
                strTermOut = strTermOut & " " & strDirection
            End If

            ' The terms keep the order the caller gave them, so the first term is the primary sort
            ' key.
            lstTerms.Add(strTermOut)
        Next

        ' Example: " addresstypename desc , [AddressTypeID] " splits into two terms and returns
        ' "[AddressTypeName] DESC, [AddressTypeID]".
        Return Join(lstTerms.ToArray, ", ")
    End Function

    '-------------------------------------------- END Table Base Class Read Methods --------------------

End Class
