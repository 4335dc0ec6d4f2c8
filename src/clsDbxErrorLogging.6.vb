Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxErrorLogging
    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied value for the primary key.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        ' Builds one equality condition per parameter on the caller's connection and returns a new
        ' dataset. An empty result is a dataset with no rows, not an error.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The text after the "@" becomes the column name, so each parameter must be named
                ' after a column of xErrorLogging; for example "@LogUser" gives "[LogUser] =
                ' @LogUser". Trim removes "@" from both ends of the name. The conditions are
                ' joined with AND, so a row must match every parameter.
                strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added and every row of xErrorLogging is
            ' returned.
            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            ' With stTransaction set to Nothing, the command fails if scConnection has a pending
            ' transaction, so an open transaction must be passed here. Fill opens scConnection if
            ' it is closed and closes it again afterwards. An already open connection is left open
            ' for the caller.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The query is cancelled with a SqlException after 30 seconds, the same as the
                ' SqlClient default.
                scmCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's parameter collection at a time.
                ' It stays attached after this command is disposed, so callers must pass new
                ' parameter objects on each call. Reusing them makes AddRange throw.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsxErrorLogging
                    ' Rows go into the table named xErrorLogging. Fill adds that table if the
                    ' dataset lacks it and maps result columns to dataset columns by name. A fresh
                    ' dataset is created on every call, so no rows carry over from earlier calls.
                    ' If Fill throws, the Catch rethrows and no dataset is returned.
                    sdaDataAdapter.Fill(GetDataSet, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged instead of being wrapped in the ApplicationException
            ' below.
            Throw
        Catch Ex As Exception
            ' Every other failure is wrapped here, including the ApplicationException thrown above
            ' for a name without "@". Callers therefore always see one ApplicationException with
            ' the original error as its InnerException.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied value for the primary key sorting by an sql order by clause.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                              ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction, _
                              ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        ' strOrderBy is required. An empty or Nothing value throws rather than leaving the rows
        ' unsorted.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended last. An invalid sort
            ' expression throws here, before any query is sent.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetDataSetSort, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied values for the primary key.
    ''' using the LIKE statement.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        ' Works like GetDataSet, except that String values are matched with LIKE.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                ' value uses LIKE, so the caller supplies any wildcards; for example "adm%"
                ' matches values that begin with "adm". Without a wildcard LIKE behaves much like
                ' an exact match. Any other value, including DBNull, uses "=", and "= NULL"
                ' matches no rows under SQL Server's default ANSI_NULLS setting.
                If TypeOf spParam.Value Is System.String Then
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetDataSetLike, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied values for the primary key
    ''' using the LIKE statement and order it by the provided sort parameter(s).
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        ' Combines the LIKE rules of GetDataSetLike with the sort rules of GetDataSetSort.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is System.String Then
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied value for the primary key.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="lngLogId">An Long value that represents the primary key of the record to retrieve.</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngLogId As Long) As clsDsxErrorLogging
        Try
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]" & _
                                    " WHERE [LogId] = @LogId"

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' AddWithValue with a Long sends a bigint parameter. When no row has this LogId
                ' the dataset comes back with no rows rather than raising an exception.
                scmCommand.Parameters.AddWithValue("@LogId", lngLogId)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetDataSet, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied value for the primary key.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="lngLogId">An Long value that represents the primary key of the record to retrieve.</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal lngLogId As Long) As clsDsxErrorLogging
        ' Runs the same query as the GetDataSet overload that takes a key. The two differ only in
        ' the method name in the error message.
        Try
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]" & _
                                    " WHERE [LogId] = @LogId"

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@LogId", lngLogId)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetRecord, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied value for the primary key.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetRecord, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get an instance of the Error Logging typed dataset using the supplied values for the primary key
    ''' using the LIKE statement.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The database transaction to use. Supply Nothing if no database transaction is being used.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    ''' <returns>clsDsxErrorLogging</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging
        ' Works like the GetRecord overload with parameters, except that String values are matched
        ' with LIKE.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is System.String Then
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsDsxErrorLogging
                    sdaDataAdapter.Fill(GetRecordLike, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from g_strConnectionString, so it never takes part in a
        ' caller's transaction. Fill adds to dsDataSet rather than replacing its rows. If its
        ' xErrorLogging table has a primary key, rows whose key is already present are updated
        ' instead of added twice.
        Try
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            Using scnConnection As New SqlConnection(g_strConnectionString)
                ' The connection is opened here, so Fill leaves it open. End Using closes it even
                ' when Fill throws, which means the Close below is only reached on success.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                              ByVal strOrderBy As String)
        Try
            ' BuildOrderBy runs while the SQL is built, so an invalid sort expression throws
            ' before a connection is opened.
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]" & _
                                    " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset using the supplied value for the primary key.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                           ByVal ParamArray aspParams() As SqlParameter)
        ' Uses the same condition rules as GetDataSet, but runs on a new connection and fills the
        ' caller's dataset.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset using the supplied value for the primary key order by the
    ''' requested sort parameter(s).
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal ParamArray aspParams() As SqlParameter)
        ' The WHERE clause is built from the parameters first, and the validated ORDER BY list is
        ' appended after it.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                     " [LogId]," & _
                                     " [LogDescription]," & _
                                     " [LogDate]," & _
                                     " [LogUser]" & _
                                     " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset using the supplied value for the primary key
    ''' using the LIKE Statement.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the caller's dataset on a new connection, with String values matched by LIKE and
        ' all other values by "=".
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is System.String Then
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset using the supplied value for the primary key
    ''' using LIKE statement order itt byy the requested sort parameter(s).
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    ''' <param name="aspParams">The collection of sql parameters used to compose an sql "WHERE" clause.  Parameter Names must begin with an "@".</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                              ByVal strOrderBy As String,
                               ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the LIKE rules of FillLike with the sort rules of FillSort.
        Try
            Dim strWhereCondition As New List(Of String)
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is System.String Then
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereCondition.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereCondition.Count > 0 Then
                strSql &= " WHERE " & Join(strWhereCondition.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset using the supplied value for the primary key.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    ''' <param name="lngLogId">An Long value that represents the primary key of the record to retrieve.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                          ByVal lngLogId As Long)
        ' An unmatched LogId adds no rows to dsDataSet and raises no error.
        Try
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]" & _
                                    " WHERE [LogId] = @LogId"

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@LogId", lngLogId)
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset using the supplied value for the primary key
    ''' sorting by the requested order by parameter(s).
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    ''' <param name="lngLogId">An Long value that represents the primary key of the record to retrieve.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                              ByVal strOrderBy As String, _
                              ByVal lngLogId As Long)

        ' The key condition and the validated ORDER BY list are both fixed in the SQL text, so
        ' only LogId is sent as a parameter.
        Try
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]" & _
                                    " WHERE [LogId] = @LogId" & _
                                    " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@LogId", lngLogId)
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills an instance of the Error Logging typed dataset.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the Error Logging typed dataset to be filled.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)
        ' No transaction is given to the command, so scConnection must not have a pending
        ' transaction. A closed connection is opened and closed again by Fill, while an open one
        ' stays open.
        Try
            Dim strSql As String = "SELECT" & _
                                    " [LogId]," & _
                                    " [LogDescription]," & _
                                    " [LogDate]," & _
                                    " [LogUser]" & _
                                    " FROM [xErrorLogging]"

            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xErrorLogging")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: Error retrieving data from table ""xErrorLogging"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an sql "ORDER BY" list from a comma separated list of column names of the xErrorLogging table,
    ''' each optionally enclosed in brackets and followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Only these four names are accepted, and the output uses the spelling from this array, so
        ' the caller's text never reaches the SQL. For example " logdate desc, [LogId]" becomes
        ' "[LogDate] DESC, [LogId]". A new column in xErrorLogging cannot be sorted on until it is
        ' added here.
        Dim astrColumns() As String = {"LogId", "LogDescription", "LogDate", "LogUser"}
        Dim lstItems As New List(Of String)
        ' An empty string or a trailing comma yields an item with no words, which throws "Invalid
        ' sort expression". strOrderBy must not be Nothing, because Split on Nothing throws a
        ' NullReferenceException, which the calling method wraps in its ApplicationException.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks with empty entries removed lets words be
            ' separated by any run of whitespace, so "LogDate   DESC" is two words. A bracketed
            ' name with a space inside splits in two and then fails the column check.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                ' Each item must be one column name, optionally followed by one direction word. An
                ' item with more words, such as "LogDate DESC x", is rejected.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' "[LogDate]" becomes "LogDate" before the lookup. Only one pair of outer brackets is
            ' removed.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length >= 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Matching ignores case, so "logid" is accepted and written as "[LogId]".
            Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If
            Dim strDirection As String = ""
            ' With no direction word nothing is appended, and SQL Server sorts that column
            ' ascending.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            lstItems.Add("[" & strMatch & "]" & strDirection)
        Next
        ' Items keep the order given, so the first column is the main sort key.
        Return Join(lstItems.ToArray, ", ")
    End Function
End Class
