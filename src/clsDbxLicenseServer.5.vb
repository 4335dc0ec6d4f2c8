' Reads rows of the xLicenseServer table (its key, value and date columns) into the typed
' clsDtxLicenseServer DataTable or clsDsxLicenseServer DataSet. Each Shared function builds one
' SELECT: the whole table, an equality filter taken from caller-supplied SqlParameters, a LIKE
' filter for string-valued parameters, or a lookup by key. Sort variants add an ORDER BY that
' ValidOrderBy must accept first. Every query runs on the caller's connection and transaction with
' a 30-second timeout. Any failure reaches the caller as an ApplicationException that keeps the
' original as its inner exception, except ThreadAbortException, which passes through unchanged.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxLicenseServer

    #Region "Get Methods"

    #Region "GetDataTable Methods"

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' raises an exception on error. No WHERE clause.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtxLicenseServer
        ' Returns every row with no filter and no ORDER BY, so row order is whatever SQL Server
        ' produces; callers that need a fixed order use GetDataTableSort.
        Try
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            ' The command uses the caller's connection and, when stTransaction is not Nothing,
            ' runs inside that transaction, so rows the caller wrote earlier in the same
            ' transaction are visible. The Using blocks dispose only the command and adapter; the
            ' connection and transaction stay with the caller.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                ' A query that runs longer than this raises a SqlException, which the Catch below
                ' wraps like any other error.
                scCommand.CommandTimeout = 30 'seconds
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTable = New clsDtxLicenseServer
                    ' Fill loads the result rows into the new typed table; no rows leaves it empty
                    ' rather than Nothing. If Fill throws, control leaves through the Catch, so a
                    ' partly filled table is never returned.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler so it reaches the caller
            ' as itself and not as an ApplicationException; the bare Throw keeps its original
            ' stack trace.
            Throw
        Catch exError As Exception
            ' All other errors, including SqlException for timeouts or bad SQL, are rethrown with
            ' a prefix naming the method and table. The original exception is kept as
            ' InnerException, so details such as the SQL error number can still be read.
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTable

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' raises an exception on error. No WHERE clause.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtxLicenseServer
        ' Same as the unfiltered GetDataTable, plus an optional sort.
        Try
            Dim strSelect As String
            ' With strOrderBy "LicenseServerDate DESC" the text ends "FROM [xLicenseServer] ORDER
            ' BY LicenseServerDate DESC". With Nothing, empty or blank text, only the trailing
            ' space after the table name remains, which SQL Server ignores. ValidOrderBy is
            ' reached only for non-blank text, and any exception it throws arises inside this Try,
            ' so the caller receives it wrapped by the Catch below.
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer] " & _
                     If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidOrderBy(strOrderBy))
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTableSort = New clsDtxLicenseServer
                    ' The rows arrive in the order produced by the ORDER BY, and Fill adds them to
                    ' the table in that order.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTableSort

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxLicenseServer
        ' Builds an equality filter from the supplied parameters, one condition per parameter, all
        ' joined with AND.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            ' A parameter's name also serves as the column name, so each name must be "@" followed
            ' by one of the table's column names or SQL Server rejects the query.
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try, so the caller receives an ApplicationException
                ' from the Catch below, with this one as its InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim("@"c) removes "@" from both ends, so "@LicenseServerValue" yields the
                ' condition "[LicenseServerValue] = @LicenseServerValue"; the brackets quote the
                ' column name.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray adds no WHERE, so all rows are returned, just as from the
            ' unfiltered overload.
            If astrWhere.Count > 0 Then
                ' Example: parameters @LicenseServerKey and @LicenseServerDate give "WHERE
                ' [LicenseServerKey] = @LicenseServerKey AND [LicenseServerDate] =
                ' @LicenseServerDate", so a row must match both values.
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                ' The caller's own SqlParameter objects are attached, keeping the SqlDbType, size
                ' and value the caller set. ADO.NET refuses to add a parameter that another
                ' collection already holds, so callers build fresh parameters for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTable = New clsDtxLicenseServer
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTable

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxLicenseServer
        ' Combines the parameter filter of the GetDataTable overload with the optional sort of
        ' GetDataTableSort.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            ' The same name check and column mapping as in GetDataTable: "@X" must name column X.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                ' The WHERE is added before the ORDER BY, the order SQL syntax requires.
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' Example: parameter @LicenseServerKey with strOrderBy "LicenseServerDate" gives "...
            ' WHERE [LicenseServerKey] = @LicenseServerKey ORDER BY LicenseServerDate". A blank
            ' strOrderBy skips ValidOrderBy and leaves the text unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & ValidOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                ' The parameters are added only after the SQL text is complete; their names must
                ' match the placeholders written above.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTableSort = New clsDtxLicenseServer
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTableSort

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters, using LIKE for strings.
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxLicenseServer
        ' Like the parameter overload of GetDataTable, but string values are matched as patterns.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A Value of
                ' "ABC%" on @LicenseServerKey becomes "[LicenseServerKey] LIKE @LicenseServerKey"
                ' and matches keys that begin with ABC, since "%" and "_" in the value act as
                ' wildcards. Nothing and DBNull are not String, so they take the equality branch.
                If TypeOf spParam.Value Is String Then 'allow wildcards in select
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else ' cannot use LIKE on values without a text representation
                    ' Dates and other non-string values get exact equality, as in the plain
                    ' parameter overload.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                ' The parameter values are sent unchanged, so the wildcards live in the value
                ' itself and not in the SQL text.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTableLike = New clsDtxLicenseServer
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTableLike

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters, using LIKE for strings.
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxLicenseServer
        ' Combines the LIKE filter of GetDataTableLike with the optional sort used by the other
        ' Sort variants.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: @LicenseServerValue = "a%" with @LicenseServerDate holding a DateTime
                ' gives "[LicenseServerValue] LIKE @LicenseServerValue AND [LicenseServerDate] =
                ' @LicenseServerDate".
                If TypeOf spParam.Value Is String Then 'allow wildcards in select
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else ' cannot use LIKE on values without a text representation
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort text is checked by ValidOrderBy only when it is not blank, and is placed
            ' after the WHERE.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & ValidOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTableLikeSort = New clsDtxLicenseServer
                    ' The result is a typed DataTable, filled in the ORDER BY sequence when one
                    ' was given.
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTableLikeSort

    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' returns an empty typed DataTable when no record exists.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strLicenseServerKey As System.String) As clsDtxLicenseServer
        ' Looks rows up by a single key value. It returns every row whose LicenseServerKey equals
        ' strLicenseServerKey, and an empty table when none does.
        Try
            Dim strSelect As String
            ' The key is bound as a parameter, not placed in the SQL text, so its content cannot
            ' change the statement.
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer] " & _
                     "WHERE [LicenseServerKey] = @LicenseServerKey"
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                ' AddWithValue infers the SQL type from the .NET value, so a String is sent as
                ' NVarChar.
                scCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTable = New clsDtxLicenseServer
                    ' The caller tells "not found" apart from "found" by the table's row count.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTable


    ' Queries the 'xLicenseServer' table and fills a clsDtxLicenseServer object with the result or 
    ' returns an empty typed DataTable when no record exists.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strLicenseServerKey As System.String) As clsDtxLicenseServer
        ' The key lookup of the GetDataTable overload, with an optional sort appended.
        Try
            Dim strSelect As String
            ' Example: strOrderBy "LicenseServerDate DESC" appends "ORDER BY LicenseServerDate
            ' DESC" after the key condition. A blank strOrderBy leaves only the trailing space,
            ' and ValidOrderBy is then not called.
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer] " & _
                     "WHERE [LicenseServerKey] = @LicenseServerKey " & _
                     If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidOrderBy(strOrderBy))
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                scCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DtxLicenseServer typed DataTable
                    GetDataTableSort = New clsDtxLicenseServer
                    ' The rows arrive in the sorted order when a sort was given.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataTable: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataTableSort

    #End Region ' GetDataTable Methods

    #Region "GetDataSet Methods"

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' raises an exception on error. No WHERE clause.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDsxLicenseServer
        ' Runs the same unfiltered query as GetDataTable, but returns the typed DataSet, whose
        ' table the caller then reads by name.
        Try
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSet = New clsDsxLicenseServer
                    ' Passing "xLicenseServer" as the source table name makes Fill put the rows
                    ' into the DataSet table of that name. The name must match the typed DataSet's
                    ' table, or Fill adds a separate untyped table instead.
                    daAdapter.Fill(GetDataSet, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSet

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' raises an exception on error. No WHERE clause.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDsxLicenseServer
        ' The DataSet counterpart of GetDataTableSort; the sort text is checked by ValidOrderBy
        ' only when it is not blank.
        Try
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer] " & _
                     If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidOrderBy(strOrderBy))
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSetSort = New clsDsxLicenseServer
                    ' The rows land in the DataSet's xLicenseServer table in the sorted order.
                    daAdapter.Fill(GetDataSetSort, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSetSort

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxLicenseServer
        ' The DataSet counterpart of the parameter overload of GetDataTable, using the same
        ' "@Column" naming rule and AND-joined equality conditions.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            For Each spParam As SqlParameter In aspParams
                ' A name without "@" stops the call before any SQL runs; the caller receives it
                ' wrapped by the Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                ' With no parameters no WHERE is added, and every row is returned.
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                ' The caller's parameter objects are attached directly, so each call needs
                ' parameters that no other command holds.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSet = New clsDsxLicenseServer
                    daAdapter.Fill(GetDataSet, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSet

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxLicenseServer
        ' Combines the equality filter with the optional sort, returning a DataSet.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@LicenseServerKey" gives "[LicenseServerKey] = @LicenseServerKey".
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' ORDER BY goes after the WHERE and only when strOrderBy is not blank.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & ValidOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSetSort = New clsDsxLicenseServer
                    daAdapter.Fill(GetDataSetSort, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSetSort

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters, using LIKE for strings.
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxLicenseServer
        ' The DataSet counterpart of GetDataTableLike: LIKE for String values, equality for all
        ' others.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String Value makes "%" and "_" in it work as wildcards; a DateTime, DBNull or
                ' Nothing value takes the equality branch.
                If TypeOf spParam.Value Is String Then 'allow wildcards in select
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else ' cannot use LIKE on values without a text representation
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSetLike = New clsDsxLicenseServer
                    ' The filtered rows go into the xLicenseServer table of the new DataSet.
                    daAdapter.Fill(GetDataSetLike, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSetLike

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' raises an exception on error. The WHERE clause is built from the parameters, using LIKE for strings.
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxLicenseServer
        ' The DataSet counterpart of GetDataTableLikeSort: pattern filter first, then the optional
        ' checked sort.
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, the branch follows the runtime type of Value, not
                ' SqlDbType.
                If TypeOf spParam.Value Is String Then 'allow wildcards in select
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else ' cannot use LIKE on values without a text representation
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' Example: strOrderBy "LicenseServerKey ASC, LicenseServerDate DESC" passes
            ' ValidOrderBy and is appended after the WHERE.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & ValidOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSetLikeSort = New clsDsxLicenseServer
                    daAdapter.Fill(GetDataSetLikeSort, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSetLikeSort

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' returns an empty typed DataSet when no record exists.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strLicenseServerKey As System.String) As clsDsxLicenseServer
        ' The DataSet counterpart of the GetDataTable key lookup; no matching row leaves the
        ' DataSet's table empty.
        Try
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer] " & _
                     "WHERE [LicenseServerKey] = @LicenseServerKey"
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                ' The key is sent as an NVarChar parameter inferred from the String value.
                scCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetDataSet = New clsDsxLicenseServer
                    daAdapter.Fill(GetDataSet, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxLicenseServer.GetDataSet: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetDataSet

    #End Region ' GetDataSet Methods

    #Region "GetRecord Methods"

    ' Queries the 'xLicenseServer' table and fills a clsDsxLicenseServer object with the result or 
    ' returns an empty typed DataSet when no record exists.
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strLicenseServerKey As System.String) As clsDsxLicenseServer
        ' Runs the same key query and returns the same typed DataSet as the key overload of
        ' GetDataSet; the two differ in the method name in the error prefix.
        Try
            Dim strSelect As String
            strSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
                     "FROM [xLicenseServer] " & _
                     "WHERE [LicenseServerKey] = @LicenseServerKey"
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'seconds
                scCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'use the DsxLicenseServer typed DataSet
                    GetRecord = New clsDsxLicenseServer
                    ' Fill may add more than one row if several rows share the key, and none when
                    ' the key is absent, so callers check the row count.
                    daAdapter.Fill(GetRecord, "xLicenseServer")
                End Using
            End Using
        Catch thExcept As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' This prefix names GetRecord, so its errors can be told apart from those of
            ' GetDataSet.
            Throw New ApplicationException("clsDbxLicenseServer.GetRecord: " & _
                                           "Error retrieving data from table ""xLicenseServer"": " & _
                                            exError.Message, exError)
        End Try
    End Function ' GetRecord

    #End Region ' GetRecord Methods

    #End Region ' Get Methods

    ' Accepts only column names, each optionally followed by ASC or DESC, separated by commas.
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows one or more comma-separated items. Each item is an optional
        ' "qualifier." part, then a column name made of word characters with optional brackets,
        ' then optional ASC or DESC in any case. Whitespace is allowed around the commas and at
        ' either end. "LicenseServerDate desc, [LicenseServerKey]" passes. "LicenseServerDate; x",
        ' "LEN(LicenseServerValue)" and "Key ASC DESC" fail. Nothing or empty text is returned
        ' unchanged, though the callers never pass blank text.
        If String.IsNullOrEmpty(strOrderBy) OrElse _
                Regex.IsMatch(strOrderBy, _
                    "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
                    RegexOptions.IgnoreCase) Then
            ' The text is returned exactly as given, not normalized, so it is spliced into the SQL
            ' in that form.
            Return strOrderBy
        End If
        ' The calling query method catches this and rethrows it as its own ApplicationException,
        ' so the caller sees it as the InnerException.
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End Function ' ValidOrderBy

End Class 'clsDbxLicenseServer
