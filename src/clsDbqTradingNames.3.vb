Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbqTradingNames

#Region "Class Procedures"

#Region "Select Data - Table Adapter Method"

#Region "GetDataTable"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID".
    ''' </summary>
    ''' <param name="lngTradingNameID">Value for parameter "@TradingNameID".</param>
    ''' <returns>DataTable (clsDtqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal lngTradingNameID As Int64) As clsDtqTradingNames

        Dim dtTradingNames As clsDtqTradingNames

        Try
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & _
                                     " WHERE [TradingNameID] = @TradingNameID"

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    ' Value is in seconds. A query running longer fails with a timeout, which is
                    ' wrapped below like any other error.
                    cmSQL.CommandTimeout = 30
                    ' An Int64 value is sent as a bigint parameter.
                    cmSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ' A new table is created on every call, so callers never share an
                        ' instance.
                        dtTradingNames = New clsDtqTradingNames
                        daSQL.Fill(dtTradingNames)
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            ' Any failure, including connection and SQL errors, is rethrown as
            ' ApplicationException with the original as inner exception. Callers never see a
            ' SqlException directly.
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        ' Reached only after Fill succeeded, because every failure path above throws.
        Return dtTradingNames

    End Function

#End Region

#Region "GetDataTableSort"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID ORDER BY @OrderByFields".
    ''' </summary>
    ''' <param name="strOrderBy">Value for parameter "@OrderByFields".</param>
    ''' <param name="lngTradingNameID">Value for parameter "@TradingNameID".</param>
    ''' <returns>DataTable (clsDtqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngTradingNameID As Int64) As clsDtqTradingNames

        Dim dtTradingNames As clsDtqTradingNames

        Try
            ' ORDER BY cannot take a SQL parameter, so the validated sort text is concatenated
            ' into the query. Only @TradingNameID is bound.
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & _
                                     " WHERE [TradingNameID] = @TradingNameID ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dtTradingNames = New clsDtqTradingNames
                        daSQL.Fill(dtTradingNames)
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return dtTradingNames

    End Function

#End Region

#End Region

#Region "Select Data - Dataset Method"

#Region "GetDataSet"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]".
    ''' </summary>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet() As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            ' No filter and no row limit: every row of qTradingNames is loaded into memory.
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        ' Rows go into the data set's table named "qTradingNames". Fill adds a new
                        ' table under that name if the data set has none.
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] ORDER BY @OrderByFields".
    ''' </summary>
    ''' <param name="strOrderBy">Value for parameter "@OrderByFields".</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            ' The sort text is concatenated after validation. An empty sort order throws, so
            ' callers wanting no sort use GetDataSet().
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSet( ... )"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] = @Param)".
    ''' </summary>
    ''' <param name="aspParams">List of parameters that must be applied to the select query.</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                ' The parameter name doubles as the column name: "@CompanyID" produces
                ' "[CompanyID] = @CompanyID". A name without the leading "@" is rejected before
                ' any connection is opened. A name that is not a column of qTradingNames fails on
                ' the server and is wrapped below.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            ' Filters are joined with AND, so every parameter must match. An empty parameter list
            ' adds no WHERE and returns every row.
            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here. Passing the same
                    ' instances to a second call can fail because they stay in this command's
                    ' collection.
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSetSort( ... )"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] = @Param) ORDER BY @OrderByFields".
    ''' </summary>
    ''' <param name="strOrderBy">Value for parameter "@OrderByFields".</param>
    ''' <param name="aspParams">List of parameters that must be applied to the select query.</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same. Results are sorted in the order passed inside strOrderBy.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            ' Sorting is appended after the WHERE, so it orders only the filtered rows. An invalid
            ' sort order throws before the connection is opened.
            strQuery = strQuery & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSetLike( ... )"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] LIKE @Param)".
    ''' </summary>
    ''' <param name="aspParams">List of parameters that must be applied to the select query. If parameter value is a string then the used filter will be LIKE; it will be = otherwise.</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only String values get LIKE. Other types, and a Value left as Nothing, get "=".
                ' No wildcards are added: the value must carry its own, e.g. "Ab%" for names
                ' starting with "Ab". Without a wildcard, LIKE compares the whole value much as
                ' "=" does.
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSetLikeSort( ... )"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] LIKE @Param) ORDER BY @OrderByFields".
    ''' </summary>
    ''' <param name="strOrderBy">Value for parameter "@OrderByFields".</param>
    ''' <param name="aspParams">List of parameters that must be applied to the select query. If parameter value is a string then the used filter will be LIKE; it will be = otherwise.</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same. Results are sorted in the order passed inside strOrderBy.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                ' Same rule as GetDataSetLike: LIKE for String values, "=" otherwise, with
                ' wildcards supplied by the caller.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            ' Sorting applies to the LIKE-filtered rows. An invalid or empty sort order throws
            ' before the connection is opened.
            strQuery = strQuery & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID".
    ''' </summary>
    ''' <param name="lngTradingNameID">Value for parameter "@TradingNameID".</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal lngTradingNameID As Int64) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & _
                                     " WHERE [TradingNameID] = @TradingNameID"

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID ORDER BY @OrderByFields".
    ''' </summary>
    ''' <param name="strOrderBy">Value for parameter "@OrderByFields".</param>
    ''' <param name="lngTradingNameID">Value for parameter "@TradingNameID".</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngTradingNameID As Int64) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            ' As in GetDataTableSort, the sort text is concatenated after validation, and only
            ' @TradingNameID is bound.
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & _
                                     " WHERE [TradingNameID] = @TradingNameID ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#End Region

#Region "Select Data - Data Single Record Method"

#Region "GetRecord"

    ''' <summary>
    ''' Retrieve a record from the table "[qTradingNames]" using the query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID".
    ''' </summary>
    ''' <param name="lngTradingNameID">Value for parameter "@TradingNameID".</param>
    ''' <returns>Record (clsDsqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal lngTradingNameID As Int64) As clsDsqTradingNames

        ' Despite the name, this returns the whole data set. Zero matches give an empty table, not
        ' Nothing, and any matching rows are all included.
        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & _
                                     " WHERE [TradingNameID] = @TradingNameID"

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetRecord( ... )"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] = @Param)".
    ''' </summary>
    ''' <param name="aspParams">List of parameters that must be applied to the select query.</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

        ' Same as GetDataSet(...); the result may hold zero, one or many rows.
        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#Region "GetRecordLike( ... )"

    ''' <summary>
    ''' Fill dataset using query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] LIKE @Param)".
    ''' </summary>
    ''' <param name="aspParams">List of parameters that must be applied to the select query. If parameter value is a string then the used filter will be LIKE; it will be = otherwise.</param>
    ''' <returns>DataSet (clsDsqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

        Dim ds As clsDsqTradingNames

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Same rule as GetDataSetLike: LIKE for String values, "=" otherwise, with
                ' wildcards supplied by the caller.
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            Using cnSQL As New SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlCommand = New SqlCommand(strQuery, cnSQL)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New clsDsqTradingNames
                        daSQL.Fill(ds, "qTradingNames")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return ds

    End Function

#End Region

#End Region

#Region "Select Data - Data Row Method"

#Region "GetDataRow"

    ''' <summary>
    ''' Retrieve data row from the table "[qTradingNames]" using the query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>DataRow (clsDbqTradingNames.clsDrqTradingNames)</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqTradingNames

        Dim drqTradingNames As clsDrqTradingNames = Nothing

        Try
            Dim strQuery As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            ' Uses the caller's connection and neither opens nor closes it. Fill opens a closed
            ' connection for this call and closes it again, and leaves an already open connection
            ' open.
            Using cmSQL As SqlCommand = New SqlCommand(strQuery, scConnection)
                cmSQL.CommandTimeout = 30
                Using daSQL As New SqlDataAdapter(cmSQL)
                    Using dtqTradingNames As New clsDtqTradingNames
                        daSQL.Fill(dtqTradingNames)
                        ' Only the first row is kept and further matches are dropped. With no
                        ' ORDER BY, which row comes first is not defined. No rows leaves the
                        ' result as Nothing.
                        If dtqTradingNames.Rows.Count > 0 Then
                            drqTradingNames = CType(dtqTradingNames.Rows(0), clsDrqTradingNames)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return drqTradingNames

    End Function

#End Region

#Region "GetDataRow( ... )"

    ''' <summary>
    ''' Fill data row using the query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] = @Param)".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="aspParams">List of parameters that must be applied to the select query.</param>
    ''' <returns>DataRow (clsDbqTradingNames.clsDrqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqTradingNames

        Dim drqTradingNames As clsDrqTradingNames = Nothing

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            ' Same filter rule as GetDataSet(...): AND-joined, and no parameters means no WHERE.
            ' The row returned is then just the first of the whole view.
            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            Using cmSQL As SqlCommand = New SqlCommand(strQuery, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmSQL)
                    Using dtqTradingNames As New clsDtqTradingNames
                        daSQL.Fill(dtqTradingNames)
                        If dtqTradingNames.Rows.Count > 0 Then
                            drqTradingNames = CType(dtqTradingNames.Rows(0), clsDrqTradingNames)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return drqTradingNames

    End Function

#End Region

#Region "GetDataRowLike( ... )"

    ''' <summary>
    ''' Fill data row using the query: "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE ([Field] LIKE @Param)".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="aspParams">List of parameters that must be applied to the select query. If parameter value is a string then the used filter will be LIKE; it will be = otherwise.</param>
    ''' <returns>DataRow (clsDbqTradingNames.clsDrqTradingNames)</returns>
    ''' <remarks>Only filters records based on values passed in the aspParams parameters. Parameter name and column name must be the same.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqTradingNames

        Dim drqTradingNames As clsDrqTradingNames = Nothing

        Try
            Dim strQuery As String
            Dim lstFilters As New List(Of String)()

            strQuery = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    ' Same rule as GetDataSetLike: LIKE for String values, "=" otherwise, with
                    ' wildcards supplied by the caller.
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lstFilters.Count > 0 Then strQuery = strQuery & " WHERE " & Join(lstFilters.ToArray(), " AND ")

            Using cmSQL As SqlCommand = New SqlCommand(strQuery, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmSQL)
                    Using dtqTradingNames As New clsDtqTradingNames
                        daSQL.Fill(dtqTradingNames)
                        If dtqTradingNames.Rows.Count > 0 Then
                            drqTradingNames = CType(dtqTradingNames.Rows(0), clsDrqTradingNames)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Exception raised by Response.Redirect - do not handle this exception!
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, _
                                               ex)
        End Try

        Return drqTradingNames

    End Function

#End Region

#End Region

#Region "ValidateOrderBy"

    ''' <summary>
    ''' Checks that a sort order only names columns of "[qTradingNames]", each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order to check.</param>
    ''' <returns>The sort order when it is valid.</returns>
    ''' <remarks></remarks>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        Dim astrColumns() As String = {"TradingNameID", "TradingNameDescription", "CompanyID", "TradingNameCode"}

        ' A null or empty sort order becomes one empty part with no tokens, so it always throws.
        ' Callers that want no sort must use the overloads without strOrderBy.
        For Each strPart As String In If(strOrderBy, String.Empty).Split(","c)
            ' Example: "CompanyID DESC, [TradingNameCode]" splits into the parts "CompanyID DESC"
            ' and " [TradingNameCode]". These give the tokens ("CompanyID", "DESC") and
            ' ("[TradingNameCode]").
            Dim astrTokens() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Each part allows one column name and at most one direction. A trailing comma,
            ' "CompanyID ASC DESC" and an expression such as "LEN(TradingNameCode)" all fail here.
            ' Column and direction are matched without regard to case.
            If astrTokens.Length < 1 OrElse astrTokens.Length > 2 _
               OrElse Not Array.Exists(astrColumns, Function(strColumn) String.Equals(strColumn, astrTokens(0).Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase)) _
               OrElse (astrTokens.Length = 2 AndAlso Array.IndexOf(New String() {"ASC", "DESC"}, astrTokens(1).ToUpperInvariant()) < 0) Then
                ' Every caller runs this inside its own Try. The exception therefore surfaces
                ' wrapped in a second ApplicationException, and the message carries both prefixes.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The input is returned exactly as written, not rebuilt. Callers append it to the SQL text
        ' rather than binding it as a parameter, so whatever passes the loop above reaches the
        ' server verbatim.
        Return strOrderBy

    End Function

#End Region

#End Region

End Class
