Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxErrorLogging

#Region "Fill By Methods - NO Transaction"
#Region "No WHERE - NO Transaction"
    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            Dim strSQL As String
            ' BuildErrorLoggingOrderBy throws ArgumentException for a bad sort string before any
            ' command exists; the Catch below hands it on wrapped in an ApplicationException, not
            ' as an ArgumentException.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] ORDER BY " & _
                BuildErrorLoggingOrderBy(strOrderBy)

            ' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again
            ' afterwards; an open connection is left open. Rows are added to the "xErrorLogging"
            ' table of dsDataSet, so repeated calls append duplicates unless that DataTable has a
            ' primary key.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort reaches callers as itself and is not turned
            ' into an ApplicationException by the general Catch below.
            Throw
        Catch ex As Exception
            ' Every other failure, including a bad sort string, reaches callers as an
            ' ApplicationException with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "WHERE (Any, All or None) - NO Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                ' Names are checked before any command is built; one name without a leading '@'
                ' stops the whole call and nothing is read.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' The column name is the parameter name with its '@' removed, so every
                    ' parameter must be named after a column. For example, a parameter "@LogUser"
                    ' adds "[LogUser] = @LogUser".
                    aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE clause is added and every row is returned.
            If aCriteria.Count > 0 Then
                ' Criteria are joined with AND, so a row must match every parameter. A parameter
                ' whose value is DBNull gives "= @Name", which matches no row under SQL Server's
                ' default ANSI_NULLS setting.
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' A SqlParameter can belong to only one parameter collection at a time, and these stay
            ' in this command's collection. Callers must pass new SqlParameter objects on every
            ' call; passing the same instances to a later call makes AddRange throw.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A missing '@' on a parameter name and every database error reach callers as an
            ' ApplicationException with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' Each parameter must be named after a column; for example "@LogDate" adds
                    ' "[LogDate] = @LogDate".
                    aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            ' With no parameters the query returns every row, still sorted.
            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the criteria; a
            ' bad sort string throws here, after the parameter names were checked.
            strSQL &= " ORDER BY " & BuildErrorLoggingOrderBy(strOrderBy)

            ' The parameters here must be new SqlParameter objects; ones already added to another
            ' command make AddRange throw.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Using the ""LIKE"" statement - NO Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved. Use standard wildcards.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' String values are compared with LIKE, so '%' and '_' inside them act as
                    ' wildcards, and a string with no wildcard behaves as an equality test. Values
                    ' of any other type, DBNull included, use '='.
                    If TypeOf spParam.Value Is String Then
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next

            ' With no parameters there is no WHERE clause and every row is returned.
            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' The parameters here must be new SqlParameter objects; ones already added to another
            ' command make AddRange throw.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved. Use standard wildcards.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' String values use LIKE with its wildcards; every other value, DBNull
                    ' included, uses '='.
                    If TypeOf spParam.Value Is String Then
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next

            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause; a bad sort string throws here, wrapped
            ' as ApplicationException.
            strSQL &= " ORDER BY " & BuildErrorLoggingOrderBy(strOrderBy)

            ' The parameters here must be new SqlParameter objects; ones already added to another
            ' command make AddRange throw.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill using the Primary Key - NO Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to add the record to.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="lngLogId">Primary Key column.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal lngLogId As Long)

        Try

            Dim strSQL As String
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" & _
                " WHERE [LogId] = @LogId"

            ' @LogId is sent with the type inferred from lngLogId, a Long, so as bigint. A key
            ' that does not exist adds no rows to dsDataSet.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Create the parameters and add them to the command.
                cmdCommand.Parameters.AddWithValue("@LogId", lngLogId)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to add the record to.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="lngLogId">Primary Key column.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal lngLogId As Long)

        Try

            Dim strSQL As String
            ' A bad sort string throws here, before the command is created, and reaches callers
            ' wrapped as ApplicationException.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" & _
                " WHERE [LogId] = @LogId" & _
                " ORDER BY " & BuildErrorLoggingOrderBy(strOrderBy)

            ' @LogId is sent as bigint; at most the rows with that LogId are returned before
            ' sorting.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Create the parameters and add them to the command.
                cmdCommand.Parameters.AddWithValue("@LogId", lngLogId)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#Region "Fill By Methods - WITH Transaction"

#Region "No WHERE - WITH Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            ' The transaction must be active and belong to scConnection, or SqlClient rejects the
            ' command. A connection carrying a transaction must be open, so the adapter does not
            ' open or close it here.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String
            ' A bad sort string throws here, before the command is created, and reaches callers
            ' wrapped as ApplicationException.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" & _
                " ORDER BY " & BuildErrorLoggingOrderBy(strOrderBy)

            ' The transaction must be active and belong to scConnection.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "WHERE (Any, All or None) - WITH Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' Each parameter must be named after a column; criteria are joined with AND,
                    ' and no parameters returns every row.
                    aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' The transaction must be active and belong to scConnection; the parameters must be
            ' new SqlParameter objects on each call.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause; a bad sort string throws here, wrapped
            ' as ApplicationException.
            strSQL &= " ORDER BY " & BuildErrorLoggingOrderBy(strOrderBy)

            ' The transaction must be active and belong to scConnection; the parameters must be
            ' new SqlParameter objects on each call.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Using the ""LIKE"" statement - WITH Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved. Use standard wildcards.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' String values use LIKE with its wildcards; every other value, DBNull
                    ' included, uses '='.
                    If TypeOf spParam.Value Is String Then
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next

            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' The transaction must be active and belong to scConnection; the parameters must be
            ' new SqlParameter objects on each call.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to receive the data.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be retrieved. Use standard wildcards.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic SELECT statement.
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' String values use LIKE with its wildcards; every other value, DBNull
                    ' included, uses '='.
                    If TypeOf spParam.Value Is String Then
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next

            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause; a bad sort string throws here, wrapped
            ' as ApplicationException.
            strSQL &= " ORDER BY " & BuildErrorLoggingOrderBy(strOrderBy)

            ' The transaction must be active and belong to scConnection; the parameters must be
            ' new SqlParameter objects on each call.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Add the parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill using the Primary Key - WITH Transaction"

    ''' <summary>
    ''' Fills a DataSet with records from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to add the record to.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <param name="lngLogId">Primary Key column.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngLogId As Long)

        Try

            Dim strSQL As String
            strSQL = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" & _
                " WHERE [LogId] = @LogId"

            ' @LogId is sent as bigint; a key that does not exist adds no rows to dsDataSet.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdCommand.CommandTimeout = 30

                '*** Create the parameters and add them to the command.
                cmdCommand.Parameters.AddWithValue("@LogId", lngLogId)

                '*** Create the data adapter using the DataCommand object.
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)

                    '*** Fill the DataSet.
                    daDataAdapter.Fill(dsDataSet, "xErrorLogging")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Fill: " & _
                "Error retrieving data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#Region "Delete Methods - NO Transaction"

    ''' <summary>
    ''' Deletes a row from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="lngLogId">Primary Key column.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub Delete(ByVal lngLogId As Long)

        Try

            Dim strSQL As String
            ' Deleting a LogId that does not exist affects no rows and raises no error; the
            ' affected-row count is not returned to the caller.
            strSQL = "DELETE FROM [xErrorLogging] WHERE [LogId] = @LogId"

            ' This overload opens and owns its own connection from g_strConnectionString, so it
            ' never takes part in a caller's transaction.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdDelete As New SqlCommand(strSQL, scConnection)

                    '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                    cmdDelete.CommandTimeout = 30

                    '*** Define and add the parameters.
                    cmdDelete.Parameters.AddWithValue("@LogId", lngLogId)

                    '*** Execute the query.
                    cmdDelete.ExecuteNonQuery()

                End Using

                ' The Using block disposes the connection even when an exception skips this line.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Delete: " & _
                "Error deleting data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a row from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be deleted!</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic DELETE statement.
            strSQL = "DELETE FROM [xErrorLogging]"

            Using scConnection As New SqlConnection(g_strConnectionString)

                ' The connection is opened before the parameter names are checked, so a bad name
                ' throws with it open; the Using block still closes it.
                scConnection.Open()

                '*** Then create the WHERE clause from the specified parameters.
                For Each spParam In aspParams
                    ' One name without a leading '@' stops the call before the delete runs, so
                    ' nothing is deleted.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                    Else
                        ' Each parameter must be named after a column; for example "@LogUser" adds
                        ' "[LogUser] = @LogUser".
                        aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next

                ' With no parameters no WHERE clause is added and every row in the table is
                ' deleted. Several parameters are joined with AND, so a row is deleted only when
                ' it matches them all.
                If aCriteria.Count > 0 Then
                    strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
                End If

                ' The parameters must be new SqlParameter objects on each call; ones already added
                ' to another command make AddRange throw.
                Using cmdDelete As New SqlCommand(strSQL, scConnection)

                    '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                    cmdDelete.CommandTimeout = 30

                    '*** Add the parameters.
                    cmdDelete.Parameters.AddRange(aspParams)

                    '*** Execute the query.
                    cmdDelete.ExecuteNonQuery()

                End Using

                ' The Using block disposes the connection even when an exception skips this line.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Delete: " & _
                "Error deleting data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a row from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="lngLogId">Primary Key column.</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngLogId As Long)

        Try

            Dim strSQL As String
            ' A LogId that does not exist affects no rows and raises no error.
            strSQL = "DELETE FROM [xErrorLogging] WHERE [LogId] = @LogId"

            ' ExecuteNonQuery does not open the connection itself, so scConnection must already be
            ' open. If it has a pending local transaction, SqlClient refuses this command because
            ' it carries no transaction; use the overload taking a SqlTransaction then.
            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdDelete.CommandTimeout = 30

                '*** Define and add the parameters.
                cmdDelete.Parameters.AddWithValue("@LogId", lngLogId)

                '*** Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Delete: " & _
                "Error deleting data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a row from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">Parameter array to be added to the "WHERE" clause. If left blank all records will 
    '''   be deleted!</param>
    ''' <remarks>Does not use Transaction.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSQL As String
            Dim aCriteria As New List(Of String)
            Dim spParam As SqlParameter

            '*** Start by creating the basic DELETE statement.
            strSQL = "DELETE FROM [xErrorLogging]"

            '*** Then create the WHERE clause from the specified parameters.
            For Each spParam In aspParams
                ' Names are checked before the command is built; one bad name stops the call and
                ' nothing is deleted.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' Each parameter must be named after a column; for example "@LogUser" adds
                    ' "[LogUser] = @LogUser".
                    aCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE clause is added and every row in the table is deleted;
            ' several parameters are joined with AND.
            If aCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aCriteria.ToArray(), " AND ")
            End If

            ' scConnection must already be open, and it must not have a pending local transaction,
            ' since this command carries none.
            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdDelete.CommandTimeout = 30

                '*** Add the parameters.
                cmdDelete.Parameters.AddRange(aspParams)

                '*** Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Delete: " & _
                "Error deleting data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Delete Methods - WITH Transaction"

    ''' <summary>
    ''' Deletes a row from the "xErrorLogging" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">The SqlTransaction to use to execute the command.</param>
    ''' <param name="lngLogId">Primary Key column.</param>
    ''' <remarks>WITH Transaction.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngLogId As Long)

        Try

            Dim strSQL As String
            ' A LogId that does not exist affects no rows and raises no error.
            strSQL = "DELETE FROM [xErrorLogging] WHERE [LogId] = @LogId"

            ' The transaction must be active and belong to scConnection; the delete is undone if
            ' the caller rolls it back.
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

                '*** Set the time that the command will time out (if 0 it waits forever) in seconds.
                cmdDelete.CommandTimeout = 30

                '*** Define and add the parameters.
                cmdDelete.Parameters.AddWithValue("@LogId", lngLogId)

                '*** Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Delete: " & _
                "Error deleting data from table ""xErrorLogging"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds an ORDER BY list from column names of the "xErrorLogging" table, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildErrorLoggingOrderBy(ByVal strOrderBy As String) As String

        ' These names mirror the SELECT lists in this class. A column added to those queries
        ' cannot be sorted on until it is listed here too.
        Dim astrColumns As String() = {"LogId", "LogDescription", "LogDate", "LogUser"}
        Dim aTerms As New List(Of String)

        ' Every comma-separated term must hold a column name and an optional direction. An empty
        ' strOrderBy, a trailing comma or two commas in a row give an empty term that throws
        ' below, and a Nothing strOrderBy fails on Split, so an empty ORDER BY list is never
        ' returned.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Any run of spaces, tabs or line breaks separates the name from the direction, so
            ' sort strings spread over several lines are accepted.
            Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)
            ' A term with more than two words, such as "LogDate DESC X", is rejected as a whole
            ' rather than partly used.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ArgumentException("Invalid sort expression: " & strTerm)
            End If

            Dim strColumn As String = astrParts(0)
            ' Removes one pair of square brackets, so "[LogDate]" and "LogDate" name the same
            ' column. A bare "[]" or a bracket on one side only is left as it is and fails the
            ' lookup below.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' Ordinal, case-insensitive match against the fixed list; the spelling from the list
            ' is the one written to the SQL.
            Dim intIndex As Integer = Array.FindIndex(astrColumns, _
                Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            ' The message shows the term as the caller wrote it, brackets included, so the bad
            ' input can be recognised.
            If intIndex < 0 Then
                Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            End If

            ' Only a name from astrColumns and an ASC or DESC keyword are ever written into the
            ' SQL text, so the caller's own spelling and spacing of a term never reach the query.
            ' For example, " logdate   desc" becomes "[LogDate] DESC".
            Dim strSortTerm As String = "[" & astrColumns(intIndex) & "]"
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                    String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' The direction is written in upper case; a term without one gets SQL Server's
                    ' default ascending order.
                    strSortTerm &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            aTerms.Add(strSortTerm)
        Next

        ' Terms keep the caller's order. For example, "LogUser, [logdate] DESC" returns
        ' "[LogUser], [LogDate] DESC".
        Return Join(aTerms.ToArray(), ", ")

    End Function

End Class
