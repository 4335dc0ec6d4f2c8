Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCompanies

#Region " Get Data Methods "

    ''' <summary>
    ''' Retrieves a data row from table "xCompanies" by a specific set of parameters
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter parameters to be used to fetch the data</param>
    ''' <remarks>Parameter name cannot be null, and must contain a leading '@'</remarks>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDbxCompanies.clsDrxCompanies

        Dim strSelectQuery As String
        Dim lisParamCriteria As New List(Of String)
        Dim drxDataRow As clsDbxCompanies.clsDrxCompanies

        Try
            'Build select query using specified parameters
            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"
            For Each sprParam As SqlParameter In aspParams
                ' The name is checked before anything is added to the query because it also
                ' supplies the column name.
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                ' The name without its '@' becomes the column, e.g. "@CompanyCode" gives
                ' "[CompanyCode] = @CompanyCode". The name must therefore match a column of
                ' xCompanies, or the server rejects the query.
                lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next
            ' With no parameters no WHERE is added and every row is read. Several parameters are
            ' joined with AND, so a row must match all of them.
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    ' Seconds. A query running longer raises a SqlException, which the general
                    ' catch wraps.
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    ' AddRange has put the caller's SqlParameter objects into this command's
                    ' collection. A SqlParameter can belong to only one collection, so the same
                    ' objects cannot be passed to a later call.
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using xCompanies = New clsDbxCompanies.clsDtxCompanies()
                            sqlDataAdapter.Fill(xCompanies)

                            ' With no match, drxDataRow is never set and Nothing is returned. With
                            ' several matches only the first is kept, and without an ORDER BY the
                            ' server decides which row comes first. The returned row still belongs
                            ' to this table after the Using block ends.
                            If xCompanies.Rows.Count > 0 Then drxDataRow = xCompanies.Rows(0)
                        End Using
                    End Using
                End Using

                ' Leaving the Using block also closes the connection, so it is closed even when an
                ' earlier step throws.
                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            ' The ThreadAbortException clause must stay ahead of this one, or this clause would
            ' wrap it like any other error. Every other failure, including the '@' check, leaves
            ' as an ApplicationException with the original error as InnerException.
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return drxDataRow

    End Function

    ''' <summary>
    ''' Retrieves a data row from table "xCompanies" by a specific set of parameters
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter parameters to be used to fetch the data</param>
    ''' <remarks>Parameter name cannot be null, and must contain a leading '@'</remarks>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDbxCompanies.clsDrxCompanies

        Dim strSelectQuery As String
        Dim lisParamCriteria As New List(Of String)
        Dim drxDataRow As clsDbxCompanies.clsDrxCompanies

        Try
            'Build select query using specified parameters
            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)

                ' Only String values are compared with LIKE, so the caller supplies any wildcards.
                ' "%Smith%" matches anywhere, while "Smith" with no wildcards works as an equality
                ' test. % and _ inside a value also act as wildcards.
                If TypeOf sprParam.Value Is String Then
                    lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    ' Numbers, dates, booleans and DBNull use '='. A DBNull value gives "= @Name",
                    ' which matches no row while ANSI_NULLS is on, as SqlClient sets it by
                    ' default.
                    lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using xCompanies = New clsDbxCompanies.clsDtxCompanies()
                            sqlDataAdapter.Fill(xCompanies)

                            ' As in GetDataRow, no match returns Nothing and only the first of
                            ' several matches is kept.
                            If xCompanies.Rows.Count > 0 Then drxDataRow = xCompanies.Rows(0)
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return drxDataRow

    End Function

    ''' <summary>
    ''' Retrieves a data row from table "xCompanies" by a specific set of parameters
    ''' </summary>
    ''' <param name="lngCompanyID">lngCompanyID Parameter</param>
    Friend Shared Function GetDataRow(ByVal lngCompanyID As Long) As clsDbxCompanies.clsDrxCompanies

        Dim drxDataRow As clsDbxCompanies.clsDrxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30


                    ' AddWithValue infers a bigint parameter from the Long.
                    sqlCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtxCompanies = New clsDbxCompanies.clsDtxCompanies()
                            sqlDataAdapter.Fill(dtxCompanies)
                            ' An ID with no row returns Nothing rather than throwing.
                            If dtxCompanies.Rows.Count > 0 Then drxDataRow = dtxCompanies.Rows(0)
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return drxDataRow

    End Function

    ''' <summary>
    ''' Retrieves all data from table "xCompanies" in a datatable
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            ' No WHERE here, so the whole table is loaded into memory.
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Retrieves all data from table "xCompanies" in a datatable
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            ' CheckCompaniesOrderBy runs while the query string is built, so an invalid sort
            ' throws before any connection is opened.
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] ORDER BY " & CheckCompaniesOrderBy(strOrderBy)

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Retrieves a array of values from table "xCompanies" in a datatable based on a defined filter
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter parameters to be used to fetch the data</param>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery As String
            Dim lisParamCriteria As New List(Of String)

            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"
            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Retrieves a array of values from table "xCompanies" in a datatable based on a defined filter
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter parameters to be used to fetch the data</param>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery As String
            Dim lisParamCriteria As New List(Of String)

            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"
            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")
            ' ORDER BY must follow WHERE, so it is appended after the criteria.
            strSelectQuery &= " ORDER BY " & CheckCompaniesOrderBy(strOrderBy)

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Same as GetDataTable with parameters, except that String values are matched with LIKE and
    ''' all other values with '='. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery As String
            Dim lisParamCriteria As New List(Of String)

            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)

                If TypeOf sprParam.Value Is String Then
                    lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' GetDataTableLike with a checked ORDER BY appended. An empty strOrderBy fails the check, so a
    ''' sort order is required.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery As String
            Dim lisParamCriteria As New List(Of String)

            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)

                If TypeOf sprParam.Value Is String Then
                    lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")
            strSelectQuery &= " ORDER BY " & CheckCompaniesOrderBy(strOrderBy)

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Retrieves all data from table "xCompanies" in a datatable based on a defined filter
    ''' </summary>
    ''' <param name="lngCompanyID">Company ID</param>
    Friend Shared Function GetDataTable(ByVal lngCompanyID As Long) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            ' An ID with no row gives an empty table, not Nothing.
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Retrieves all data from table "xCompanies" in a datatable based on a defined filter
    ''' </summary>
    ''' <param name="lngCompanyID">Company ID</param>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal lngCompanyID As Long) As clsDbxCompanies.clsDtxCompanies

        Dim dtxDataTable As clsDbxCompanies.clsDtxCompanies

        Try
            ' Every row returned shares one CompanyID, so only the other sort columns can change
            ' the order.
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID ORDER BY " & CheckCompaniesOrderBy(strOrderBy)
            'Get data and put into datatable
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtxDataTable = New clsDbxCompanies.clsDtxCompanies()
                        sqlDataAdapter.Fill(dtxDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dtxDataTable

    End Function

    ''' <summary>
    ''' Retrieves all data from table "xCompanies" in a dataset
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxCompanies

        Dim dsxDataSet As clsDsxCompanies

        Try
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            'Get data and put into dataset
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxDataSet = New clsDsxCompanies()
                        ' Fill with a table name loads the rows into the dataset table called
                        ' "xCompanies" and creates that table if the dataset has none by that
                        ' name.
                        sqlDataAdapter.Fill(dsxDataSet, "xCompanies")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dsxDataSet

    End Function

    ''' <summary>
    ''' Retrieves all data from table "xCompanies" in a dataset
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsxCompanies

        Dim dsxDataSet As clsDsxCompanies

        Try
            Dim strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] ORDER BY " & CheckCompaniesOrderBy(strOrderBy)

            'Get data and put into dataset
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxDataSet = New clsDsxCompanies()
                        sqlDataAdapter.Fill(dsxDataSet, "xCompanies")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dsxDataSet

    End Function

    ''' <summary>
    ''' Retrieves a array of values from table "xCompanies" in a dataset based on a defined filter
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter parameters to be used to fetch the data</param>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsxCompanies

        Dim dsxDataSet As clsDsxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery As String
            Dim lisParamCriteria As New List(Of String)

            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"
            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next
            ' The criteria are built the same way as in GetDataTable with parameters. Only the
            ' target object differs.
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")

            'Get data and put into Dataset
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxDataSet = New clsDsxCompanies()
                        sqlDataAdapter.Fill(dsxDataSet, "xCompanies")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dsxDataSet

    End Function

    ''' <summary>
    ''' Retrieves a array of values from table "xCompanies" in a dataset based on a defined filter
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter parameters to be used to fetch the data</param>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxCompanies

        Dim dsxDataSet As clsDsxCompanies

        Try
            'Build select query using specified parameters
            Dim strSelectQuery As String
            Dim lisParamCriteria As New List(Of String)

            strSelectQuery = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"
            For Each sprParam As SqlParameter In aspParams
                If sprParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                lisParamCriteria.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next
            If lisParamCriteria.Count > 0 Then strSelectQuery &= " WHERE " & Join(lisParamCriteria.ToArray(), " AND ")
            strSelectQuery &= " ORDER BY " & CheckCompaniesOrderBy(strOrderBy)

            'Get data and put into Dataset
            Using sqlConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelectQuery, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    'Add parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsxDataSet = New clsDsxCompanies()
                        sqlDataAdapter.Fill(dsxDataSet, "xCompanies")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch thrd As Threading.ThreadAbortException
            'This always crops up instantly during navigations and can be ignored
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

        Return dsxDataSet

    End Function

    ''' <summary>
    ''' Accepts only a list of the table's columns, each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function CheckCompaniesOrderBy(strOrderBy As String) As String

        ' Only these names may appear in ORDER BY. The sort text is added to the SQL as it stands,
        ' because a column name cannot be passed as a parameter.
        Dim astrColumns() As String = {"CompanyID", "CompanyCode", "CompanyName", "CompanyABN", "CompanyDate", "CompanyIsActive", "CompanyNote", "CompanyTypeID", "CompanyWebsite"}

        ' Example: "CompanyName DESC, [CompanyID]" passes. "CompanyName DESC NULLS" and an empty
        ' string are rejected, since each comma part must hold one column name and at most one
        ' direction. A null strOrderBy fails here with a NullReferenceException.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Only spaces separate words, so a tab between a name and its direction leaves a
            ' single word that matches no column.
            Dim astrWords() As String = strPart.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Square brackets are stripped only for this check. The caller's text, with its
            ' brackets and letter case, goes into the query unchanged.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2 AndAlso astrColumns.Contains(astrWords(0).TrimStart("["c).TrimEnd("]"c), StringComparer.OrdinalIgnoreCase)
            ' A second word other than ASC or DESC, in any letter case, fails the whole part.
            If blnValid AndAlso astrWords.Length = 2 Then blnValid = astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)
            ' Every caller runs this inside its own Try, so this message reaches the caller
            ' wrapped in a second ApplicationException.
            If Not blnValid Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next

        Return strOrderBy

    End Function

#End Region

End Class
