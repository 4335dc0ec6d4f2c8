Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqStage

#Region "clsDsqStage Methods"

    ''' <summary>
    ''' Retrieve data set of qStage, sorted as specified.
    ''' </summary>
    ''' <param name="strOrderBy">Complete (other than the table prefix) ORDER BY clause; must specify [StageID], [StageDescription], [StageIsActive].</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsqStage

        Try
            ' Fill targets the table named "qStage" in the typed data set. If that name differed
            ' from the typed table's name, Fill would add a separate untyped table instead of
            ' filling the typed one.
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' Checked before any SQL is built, because the same name is used both as the
                ' placeholder and, without its '@', as the column. This exception is thrown inside
                ' the Try, so the Catch below wraps it in a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name, with '@' trimmed from both ends, is used as the column name.
                ' For example, "@StageIsActive" gives "[StageIsActive] = @StageIsActive". The name
                ' must therefore equal a qStage column, or SQL Server rejects the statement and
                ' the error arrives wrapped in an ApplicationException.
                asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                    "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row of qStage is returned.
            If asParamFilters.Count > 0 Then
                ' Filters are joined with AND, so a row must satisfy every parameter passed.
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            ' ORDER BY has to come after the WHERE clause, so it is appended only once the filters
            ' are in place.
            strSelect &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' 30 seconds, the same as the SqlCommand default. Raise it here, and in each
                    ' method, if reading this table can take longer.
                    scCommand.CommandTimeout = 30

                    ' The caller's own SqlParameter objects are attached to this command. A
                    ' SqlParameter can belong to only one SqlParameterCollection, so passing the
                    ' same instance to another call while it is still attached here throws.
                    scCommand.Parameters.AddRange(aspParams)

                    'create new data adapter to fill dataset with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting 
                        'as a bridge between the command object 
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal

        Catch myException As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is never turned into an ApplicationException
            ' below.
            Throw
        Catch myException As Exception
            ' Wraps every other failure, including the '@' check and BuildOrderByClause errors,
            ' with the original kept as InnerException.
            Throw New ApplicationException(
            "clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " &
            myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve filtered data set of qStage for strings using the like operator.
    ''' </summary>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsqStage

        ' Same as the filtered GetDataSetSort but with LIKE for strings and no ORDER BY, so row
        ' order is whatever the server returns.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are compared with LIKE, so any wildcards come from the caller. For
                ' example, "%Quote%" matches descriptions containing "Quote". Without % or _ the
                ' value works as an exact match. A literal % or _ in the value is treated as a
                ' wildcard unless the caller escapes it, for example "[%]".
                If TypeOf spParam.Value Is String Then
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings use equality, for example a Boolean for
                    ' [StageIsActive]. A DBNull value also lands here, and "= @x" matches no NULL
                    ' column under the default ANSI_NULLS setting.
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] = " & spParam.ParameterName)
                End If
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    'create new data adapter to fill dataset with command objects results

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve filtered and sorted data set of qStage for strings using the like operator.
    ''' </summary>
    ''' <param name="strOrderBy">Complete (other than the table prefix) ORDER BY clause; must specify [StageID], [StageDescription], [StageIsActive].</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsqStage

        ' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY. The ORDER BY
        ' is appended after the WHERE clause.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings use LIKE and other values use equality, as in GetDataSetLike.
                If TypeOf spParam.Value Is String Then
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] LIKE " & spParam.ParameterName)
                Else
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] = " & spParam.ParameterName)
                End If
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            ' ORDER BY is appended only after the WHERE clause is complete.
            strSelect &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    'create new data adapter to fill dataset with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    '''  Retrieve data set of qStage for [StageID]
    ''' </summary>
    ''' <param name="lngStageID">Value of [StageID] to filter on.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataSet(ByVal lngStageID As Long) _
        As clsDsqStage

        ' The filter is fixed to [StageID]. If no row has that id, the data set comes back with an
        ' empty qStage table rather than Nothing.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------

            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID"

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Long, which gives bigint.
                    scCommand.Parameters.AddWithValue("@StageID", lngStageID)

                    'create new data adapter to fill dataset with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal
        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
                "clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " &
                myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    '''  Retrieve data set of qStage for [StageID]  and sort is as specified.
    ''' </summary>
    ''' <param name="strOrderBy">Complete (other than the table prefix) ORDER BY clause; must specify [StageID], [StageDescription], [StageIsActive].</param>
    ''' <param name="lngStageID">Value of [StageID] to filter on.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngStageID As Long) _
        As clsDsqStage

        ' Same query as GetDataSet(Long) with a validated ORDER BY. Unless several rows share a
        ' [StageID], the sort does not change the result.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------

            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID" &
            " ORDER BY " & BuildOrderByClause(strOrderBy)

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@StageID", lngStageID)

                    'create new data adapter to fill dataset with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal
        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
                "clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " &
                myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a single row of data from qStage
    ''' </summary>
    ''' <param name="lngStageID">Value of [StageID] to filter on.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetRecord(ByVal lngStageID As Long) _
        As clsDsqStage

        ' Runs the same query as GetDataSet(Long) and returns a data set, not a row. No row found
        ' gives an empty table.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------

            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID"

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@StageID", lngStageID)

                    'create new data adapter to fill qStage with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a single row of data from qStage
    ''' </summary>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsqStage

        ' Nothing here limits the result to one row. Every row that matches the filters is
        ' returned, and with no parameters that is the whole table.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            ' Equality only, even for strings; use GetRecordLike for pattern matching.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                    "] = " & spParam.ParameterName)
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    'create new data adapter to fill dataset with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a single row of data from qStage for strings using the like operator.
    ''' </summary>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDsqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsqStage

        ' Like GetRecord, but string values use LIKE. A pattern can match several rows, and all of
        ' them are returned.
        Try
            Dim dsqRetVal As clsDsqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings use LIKE and other values use equality, as in GetDataSetLike.
                If TypeOf spParam.Value Is String Then
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] LIKE " & spParam.ParameterName)
                Else
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] = " & spParam.ParameterName)
                End If
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            '------------------------------------------------------------
            'open new sql connection and command
            '------------------------------------------------------------
            Using scConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scConnection.Open()

                'create new command for selecting data
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    'create new data adapter to fill dataset with command objects results
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Open the data adapter, which is acting
                        'as a bridge between the command object
                        'and the data in the database table.
                        dsqRetVal = New clsDsqStage

                        'fill the clsDsqStage object with data from qStage
                        sdaAdapter.Fill(dsqRetVal, "qStage")
                    End Using
                End Using

                'close connection
                scConnection.Close()
            End Using

            'return new clsDsqStage object
            Return dsqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

#End Region

#Region "clsDrqStage Methods"

    ''' <summary>
    ''' Retrieve a single clsDrqStage row object containing data from qStage
    ''' Returns null reference if no record meets selection criteria.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <returns>clsDrqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) _
        As clsDrqStage

        ' Stays Nothing when the query returns no rows, and that is what the caller receives.
        Dim drqRetVal As clsDrqStage = Nothing

        ' The connection belongs to the caller and is never opened, closed or disposed here.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and leaves
        ' an already open one open.
        Try

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"


            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' No Transaction is set on the command. If the caller's connection has a pending
                ' local transaction, SqlClient refuses to run the command.
                scCommand.CommandTimeout = 30

                'create new data adapter to fill qStage with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    Using dtqStage As New clsDtqStage
                        ' The whole table is read because there is no WHERE clause, even though
                        ' only one row is returned.
                        sdaAdapter.Fill(dtqStage)

                        ' Takes only the first row. With no ORDER BY, which row comes first is not
                        ' fixed. The DirectCast relies on clsDtqStage creating its rows as
                        ' clsDrqStage.
                        If dtqStage.Rows.Count > 0 Then _
                                drqRetVal = DirectCast(dtqStage.Rows(0), clsDbqStage.clsDrqStage)

                    End Using
                End Using
            End Using
            'return new clsDrqStage object
            Return drqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a single clsDrqStage row object containing data from qStage
    ''' Returns null reference if no record meets selection criteria.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDrqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDrqStage

        ' Returns Nothing when no row matches the filters.
        Dim drqRetVal As clsDrqStage = Nothing

        Try
            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            ' Same '@' rule and name-to-column mapping as in GetDataSetSort; equality only.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                    "] = " & spParam.ParameterName)
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' The SqlParameter objects stay attached to this command, so the same instances
                ' cannot be added to another command while attached.
                scCommand.Parameters.AddRange(aspParams)

                'create new data adapter to fill qStage with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    Using dtqStage As New clsDtqStage
                        sdaAdapter.Fill(dtqStage)

                        ' Only the first matching row is returned, and any others are dropped.
                        ' With no ORDER BY, which row that is is not fixed.
                        If dtqStage.Rows.Count > 0 Then _
                            drqRetVal = DirectCast(dtqStage.Rows(0), clsDbqStage.clsDrqStage)

                    End Using
                End Using
            End Using

            'return new clsDrqStage object
            Return drqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a single clsDrqStage row object containing data from qStage
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDrqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDrqStage

        ' Returns Nothing when no row matches. When a LIKE pattern matches several rows, only the
        ' first is returned.
        Dim drqRetVal As clsDrqStage = Nothing

        Try
            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings use LIKE with caller-supplied wildcards; other values use equality.
                If TypeOf spParam.Value Is String Then
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] LIKE " & spParam.ParameterName)
                Else
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] = " & spParam.ParameterName)
                End If
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'create new data adapter to fill qStage with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    Using dtqStage As New clsDtqStage
                        sdaAdapter.Fill(dtqStage)

                        ' First row only; the other rows that match the pattern are dropped.
                        If dtqStage.Rows.Count > 0 Then _
                            drqRetVal = DirectCast(dtqStage.Rows(0), clsDbqStage.clsDrqStage)

                    End Using
                End Using
            End Using

            'return new clsDrqStage object
            Return drqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a single clsDrqStage row object containing data from qStage
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="lngStageID">Value of [StageID] to filter on.</param>
    ''' <returns>clsDrqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngStageID As Long) _
        As clsDrqStage

        ' Looks up a row by [StageID] on the caller's connection and returns Nothing if the id
        ' does not exist.
        Dim drqRetVal As clsDrqStage = Nothing

        Try

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID"

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' The parameter type is inferred from the Long, which gives bigint.
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)

                'create new data adapter to fill qStage with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    Using dtqStage As New clsDtqStage
                        sdaAdapter.Fill(dtqStage)

                        ' A missing id leaves drqRetVal as Nothing, so no exception is raised for
                        ' that case.
                        If dtqStage.Rows.Count > 0 Then _
                            drqRetVal = DirectCast(dtqStage.Rows(0), clsDbqStage.clsDrqStage)

                    End Using
                End Using
            End Using
            'return new clsDrqStage object
            Return drqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

#End Region

#Region "clsDtqStage Methods"

    ''' <summary>
    ''' Retrieve a clsDtqStage object containing all rows and columns selected from qStage
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <returns>clsDtqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
        As clsDtqStage

        ' Returns every row of qStage in server order; the table is empty, not Nothing, when
        ' qStage has no rows.
        Try
            Dim dtqRetVal As clsDtqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' The caller's connection is used as given, and its open or closed state is the
                ' same after Fill.
                scCommand.CommandTimeout = 30

                'create new data adapter to fill dataset with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    dtqRetVal = New clsDtqStage

                    'fill the clsDtqStage object with data from qStage
                    sdaAdapter.Fill(dtqRetVal)
                End Using
            End Using

            'return new clsDtqStage object
            Return dtqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a clsDtqStage object containing all rows and columns sorted as specified
    ''' </summary>
    ''' <param name="strOrderBy">Complete (other than the table prefix) ORDER BY clause; must specify [StageID], [StageDescription], [StageIsActive].</param>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <returns>clsDtqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection) _
        As clsDtqStage

        ' Every row, sorted by the validated ORDER BY. An invalid or blank strOrderBy throws
        ' before the command is created.
        Try
            Dim dtqRetVal As clsDtqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] ORDER BY " & BuildOrderByClause(strOrderBy)

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'create new data adapter to fill dataset with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    dtqRetVal = New clsDtqStage

                    'fill the clsDtqStage object with data from qStage
                    sdaAdapter.Fill(dtqRetVal)
                End Using
            End Using

            'return new clsDtqStage object
            Return dtqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a clsDtqStage object containing all rows and columns in qStage filtered by passed parameter objects
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDtqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtqStage

        ' Equality filters only; with no parameters every row is returned.
        Try
            Dim dtqRetVal As clsDtqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name after '@' must be a qStage column, as in GetDataSetSort.
                asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                    "] = " & spParam.ParameterName)
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'create new data adapter to fill dataset with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    dtqRetVal = New clsDtqStage

                    'fill the clsDtqStage object with data from qStage
                    sdaAdapter.Fill(dtqRetVal)
                End Using
            End Using

            'return new clsDtqStage object
            Return dtqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a clsDtqStage object containing all rows and columns in qStage filtered by passed parameter objects as specified.
    ''' </summary>
    ''' <param name="strOrderBy">Complete (other than the table prefix) ORDER BY clause; must specify [StageID], [StageDescription], [StageIsActive].</param>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDtqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtqStage

        ' Filters and sort combined. The WHERE clause is built first, then the ORDER BY is
        ' appended.
        Try
            Dim dtqRetVal As clsDtqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                    "] = " & spParam.ParameterName)
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            ' Validated ORDER BY goes after the WHERE clause.
            strSelect &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'create new data adapter to fill dataset with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    dtqRetVal = New clsDtqStage

                    'fill the clsDtqStage object with data from qStage
                    sdaAdapter.Fill(dtqRetVal)
                End Using
            End Using

            'return new clsDtqStage object
            Return dtqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a clsDtqStage object containing all rows and columns in qStage filtered by passed parameter objects, the filter is treated as a like the operator.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects used for filtering of the dataset.</param>
    ''' <returns>clsDtqStage object containing data retrieved from table qStage.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtqStage

        ' String values use LIKE and others use equality, with no sort.
        Try
            Dim dtqRetVal As clsDtqStage

            '------------------------------------------------------------
            'assemble the sql select statement
            '------------------------------------------------------------
            Dim asParamFilters As New List(Of String)
            Dim strSelect As String =
            "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

            'assemble the where clause based on what parameters were passed in
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Wildcards come from the caller. A string with no % or _ works as an exact match.
                If TypeOf spParam.Value Is String Then
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] LIKE " & spParam.ParameterName)
                Else
                    asParamFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
                        "] = " & spParam.ParameterName)
                End If
            Next
            If asParamFilters.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", asParamFilters.ToArray)
            End If

            'create new command for selecting data
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'create new data adapter to fill dataset with command objects results
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Open the data adapter, which is acting
                    'as a bridge between the command object
                    'and the data in the database table.
                    dtqRetVal = New clsDtqStage

                    'fill the clsDtqStage object with data from qStage
                    sdaAdapter.Fill(dtqRetVal)
                End Using
            End Using

            'return new clsDtqStage object
            Return dtqRetVal

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch myException As Exception
            Throw New ApplicationException(
               "clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " &
               myException.Message, myException)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Every ORDER BY text from callers passes through here, and only the rebuilt terms reach the
    ''' SQL. Each comma-separated term must name one of the three qStage columns, with an optional
    ''' ASC or DESC. For example, "qStage.StageDescription desc, [StageID]" becomes
    ''' "[StageDescription] DESC, [StageID]".
    ''' </summary>
    Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
        ' Null, empty or blank text is refused, so the Sort methods always emit an ORDER BY.
        ' Callers that want no sort use the overloads without strOrderBy. The callers' Catch
        ' blocks wrap this ArgumentException, so it reaches them as an ApplicationException with
        ' this one as InnerException.
        If String.IsNullOrWhiteSpace(strOrderBy) Then _
            Throw New ArgumentException("ORDER BY clause is empty.", "strOrderBy")
        Dim asTerms As New List(Of String)
        ' Splits on every comma. A trailing or doubled comma leaves an empty term, which fails the
        ' match, so "StageID," is rejected rather than ignored.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Matches one term on its own. Surrounding spaces, an optional "qStage." or
            ' "[qStage]." prefix, and brackets around the column name are allowed, and case is
            ' ignored. Anything else in the term, such as a function, a second column or a
            ' COLLATE, makes the match fail.
            Dim mTerm As Match = Regex.Match(strTerm,
                "^\s*(?:\[?qStage\]?\s*\.\s*)?\[?(StageID|StageDescription|StageIsActive)\]?(?:\s+(ASC|DESC))?\s*$",
                RegexOptions.IgnoreCase)
            ' One bad term rejects the whole clause; no partial ORDER BY is built.
            If Not mTerm.Success Then _
                Throw New ArgumentException("Invalid ORDER BY term: " & strTerm, "strOrderBy")
            ' Built only from the captured groups. The column name keeps the caller's casing
            ' ("stageid" gives "[stageid]"), and the direction is upper-cased. With no direction,
            ' SQL Server sorts ascending.
            asTerms.Add("[" & mTerm.Groups(1).Value & "]" &
                If(mTerm.Groups(2).Success, " " & mTerm.Groups(2).Value.ToUpperInvariant(), ""))
        Next
        ' Terms keep the caller's order, which is the sort priority. "StageIsActive DESC,
        ' StageDescription" sorts first by the active flag and then by description within each
        ' flag value.
        Return String.Join(", ", asTerms.ToArray)
    End Function

End Class
