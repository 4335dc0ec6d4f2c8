Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxErrorLogging

#Region "GetRecord.xErrorLogging"

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using SqlParameter values for a SELECT WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The clsDsxErrorLogging DataSet.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        Try
            Dim saWhereClause As New List(Of String)
            ' The column list is explicit, so the result keeps the typed table's column set even
            ' if the table gains columns later.
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                ' A name without the leading '@' would give SQL like "[LogUser] = LogUser", which
                ' compares a column to itself or to an unknown name, so it is rejected before any
                ' SQL is built. An explicit Nothing in place of the ParamArray fails in the For
                ' Each above and surfaces as an ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with its '@' trimmed, so each parameter
                ' must be named after a real column. For example, "@LogUser" gives "[LogUser] =
                ' @LogUser".
                saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is omitted and every row in the table is
            ' returned.
            If saWhereClause.Count > 0 Then
                ' Conditions are joined with AND, so every parameter must match. For example,
                ' @LogUser and @LogDate give "WHERE [LogUser] = @LogUser AND [LogDate] =
                ' @LogDate".
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            ' No transaction is set on this command. SqlClient refuses to run a command without
            ' its Transaction set while the connection has a pending local transaction, so call
            ' the GetDataRow, GetDataTable or GetDataSet overloads in that case.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds. A query running longer raises an SqlException, which
                ' the catch below wraps.
                scCommand.CommandTimeout = 30
                ' The parameter objects passed in are added to this command's collection. An
                ' SqlParameter can belong to only one collection at a time, so the same instances
                ' cannot go into another command unless they are removed from this one first.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The data set is not disposed because it is returned. The caller owns it.
                    Dim dsData As New clsDsxErrorLogging
                    ' Naming the source table "xErrorLogging" sends the rows into the data set's
                    ' table of that name. If no table has that name, Fill adds a new untyped one.
                    ' Fill opens a closed connection and closes it again afterward, but it leaves
                    ' an already open connection open.
                    sdaAdapter.Fill(dsData, "xErrorLogging")
                    Return dsData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not turned into an
            ' ApplicationException by the handler below.
            Throw
        Catch exError As Exception
            ' Every other failure, including timeouts and SQL errors, is wrapped with the method
            ' name and the table. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using SqlParameter values for a SELECT WHERE Like clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The clsDsxErrorLogging DataSet.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        Try
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' LIKE is used only when the value is a .NET String. No wildcards are added, so
                ' callers supply % or _ themselves, and a string without them matches much like
                ' "=". Values of any other type, SqlString included, fall through to exact
                ' equality.
                If TypeOf spParam.Value Is String Then
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsxErrorLogging
                    sdaAdapter.Fill(dsData, "xErrorLogging")
                    Return dsData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

#End Region

#Region "GetDataRow.xErrorLogging"

    ''' <summary>
    ''' Retrieve the first record from table "xErrorLogging" with no WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <returns>The first clsDbxErrorLogging.clsDrxErrorLogging, or Nothing if no records found.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbxErrorLogging.clsDrxErrorLogging
        ' This stays Nothing when no row matches, which is how callers detect "not found".
        Dim drData As clsDbxErrorLogging.clsDrxErrorLogging = Nothing
        Try
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            ' The command is enlisted in the caller's transaction, which SqlClient requires while
            ' that transaction is pending on the connection. Pass Nothing when no transaction is
            ' open.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is disposed when the block ends, but the returned row still
                    ' belongs to it and keeps its reference.
                    Using dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                        sdaAdapter.Fill(dtData)
                        ' Only the first row is kept and any others are dropped. There is no ORDER
                        ' BY, so which row comes first is not defined when several rows match.
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Retrieve the first record from table "xErrorLogging" using SqlParameter values for a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The first clsDbxErrorLogging.clsDrxErrorLogging, or Nothing if no records found.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxErrorLogging.clsDrxErrorLogging
        ' This stays Nothing when no row matches the parameters.
        Dim drData As clsDbxErrorLogging.clsDrxErrorLogging = Nothing
        Try
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                        sdaAdapter.Fill(dtData)
                        ' Only the first matching row is returned, and the order is undefined
                        ' without an ORDER BY.
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Retrieve the first record from table "xErrorLogging" using SqlParameter values for a WHERE Like clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The first clsDbxErrorLogging.clsDrxErrorLogging, or Nothing if no records found.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxErrorLogging.clsDrxErrorLogging
        Dim drData As clsDbxErrorLogging.clsDrxErrorLogging = Nothing
        Try
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same rule applies here: LIKE is used for String values and "=" for
                ' everything else.
                If TypeOf spParam.Value Is String Then
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                        sdaAdapter.Fill(dtData)
                        ' Returns the first row that matches the LIKE conditions, or Nothing when
                        ' none does.
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Retrieve the first record from table "xErrorLogging" using Primary Key values for a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="lngLogId">SQL type BigInt NOT NULL.</param>
    ''' <returns>The clsDbxErrorLogging.clsDrxErrorLogging, or Nothing if no records found.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngLogId As Long) As clsDbxErrorLogging.clsDrxErrorLogging
        ' This stays Nothing when no row has this id.
        Dim drData As clsDbxErrorLogging.clsDrxErrorLogging = Nothing
        Try
            ' The lookup is by LogId alone, so at most one row is expected.
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)   ' (Long/Int64) BigInt NOT NULL
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
        Return drData
    End Function

#End Region

#Region "GetDataTable.xErrorLogging"

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" with no WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is not disposed here because ownership passes to the caller.
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" with no WHERE clause and setting the ORDER BY clause from a parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            ' Validation runs before the SQL text is built, so invalid sort text never reaches the
            ' server.
            ValidateOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using SqlParameter values for a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using SqlParameter values for a WHERE clause and setting the ORDER BY clause from a parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            ' Validation comes first so that a bad ORDER BY fails before any parameter is moved
            ' into the command's collection.
            ValidateOrderBy(strOrderBy)
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are joined.
            strSql = strSql & " ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using SqlParameter values for a WHERE Like clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values become LIKE patterns, with caller-supplied wildcards.
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using SqlParameter values for a WHERE Like clause and setting the ORDER BY clause from a parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="aspParams">The SqlParameter list for the WHERE clause.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            ' The sort text is checked before it is appended after the LIKE conditions.
            ValidateOrderBy(strOrderBy)
            Dim saWhereClause As New List(Of String)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    saWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If saWhereClause.Count > 0 Then
                strSql = strSql & " WHERE " & Join(saWhereClause.ToArray, " AND ")
            End If
            ' This is appended after WHERE, as SQL requires.
            strSql = strSql & " ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using Primary Key values for a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="lngLogId">SQL type BigInt NOT NULL.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngLogId As Long) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)   ' (Long/Int64) BigInt NOT NULL
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" using Primary Key values for a WHERE clause and setting the ORDER BY clause from a parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <param name="lngLogId">SQL type BigInt NOT NULL.</param>
    ''' <returns>The clsDbxErrorLogging.clsDtxErrorLogging DataTable.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngLogId As Long) As clsDbxErrorLogging.clsDtxErrorLogging
        Try
            ValidateOrderBy(strOrderBy)
            ' The parameter filters by LogId while the ORDER BY text is concatenated into the SQL,
            ' which is why it was validated above.
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)   ' (Long/Int64) BigInt NOT NULL
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDbxErrorLogging.clsDtxErrorLogging
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

#End Region

#Region "GetDataSet.xErrorLogging"

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" with no WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <returns>The clsDsxErrorLogging DataSet.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxErrorLogging
        Try
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsxErrorLogging
                    ' The rows are filled into the typed data set's "xErrorLogging" table, and the
                    ' caller owns the returned set.
                    sdaAdapter.Fill(dsData, "xErrorLogging")
                    Return dsData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from table "xErrorLogging" with no WHERE clause and setting the ORDER BY clause from a parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection instance of the database connection.</param>
    ''' <param name="stTransaction">The SqlTransaction instance of the database transaction.</param>
    ''' <returns>The clsDsxErrorLogging DataSet.</returns>
    ''' <remarks>Misc.|Database|Create Class Module</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxErrorLogging
        Try
            ' The sort text is validated before concatenation, as in the other Sort methods.
            ValidateOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsxErrorLogging
                    sdaAdapter.Fill(dsData, "xErrorLogging")
                    Return dsData
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & exError.Message, exError)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Whitelist check for the ORDER BY text. Every Sort method concatenates that text into the SQL
    ''' unparameterised, so it must pass here before it is appended. Only a comma list of known
    ''' column names, each optionally in brackets and optionally followed by ASC or DESC, is
    ''' accepted; anything else throws.
    ''' </summary>
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' These names must match the columns in the SELECT lists above. A column added to the
        ' queries cannot be sorted on until it is added here too.
        Dim astrColumns() As String = {"LogId", "LogDescription", "LogDate", "LogUser"}
        ' A null or blank value is rejected here, since appending it would leave a bare "ORDER BY"
        ' in the SQL.
        If String.IsNullOrWhiteSpace(strOrderBy) Then Throw New ApplicationException("ORDER BY clause is empty.")
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on space, tab, CR and LF with empty entries removed means "LogDate   DESC"
            ' gives two parts. A trailing comma, as in "LogId,", leaves an empty item with zero
            ' parts, which the next check rejects.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a column alone and two parts are column plus direction. A third token,
            ' as in "LogDate DESC NULLS", is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Brackets are stripped only when something lies between them, so "[LogId]" becomes
            ' "LogId", while "[]" stays as it is and fails the column check.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Names are compared case-insensitively, so "logdate" passes. The message shows the
            ' token as given, brackets included.
            If Not Array.Exists(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid ORDER BY column: " & astrParts(0))
            ' With a single part the direction is left to SQL Server's default, which is
            ' ascending. Example: "[LogDate] desc, LogId" passes, while "LogDate DOWN" throws.
            If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid ORDER BY direction: " & astrParts(1))
        Next
    End Sub

End Class
