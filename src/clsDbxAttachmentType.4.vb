Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxAttachmentType

    ''' <summary>
    ''' Returns a strongly-typed list of records in the table sorted by the given column.
    ''' </summary>
    ''' <param name="strOrderBy">SQL expression to order by.</param>
    ''' <returns>Strongly-typed table of records.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType

        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                ' The column name comes from the parameter name with '@' stripped, so
                ' "@AttachmentTypeDescription" becomes "[AttachmentTypeDescription] =
                ' @AttachmentTypeDescription". A name without the leading '@' is refused before
                ' any SQL is sent. Trim removes '@' from both ends, so what remains must be the
                ' exact column name.
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
            Next

            ' Empty aspParams produce no WHERE clause, and every row is returned. Several
            ' parameters are joined with AND, so a row must match all of them.
            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)
            ' strOrderBy goes into the query as SQL text, not as a parameter. It can list several
            ' columns and directions, such as "[AttachmentTypeDescription] DESC,
            ' [AttachmentTypeID]". An empty value leaves out ORDER BY. An invalid value makes SQL
            ' Server reject the query, and the caller then receives the wrapped ApplicationException.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strQuery &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strQuery, scConnection)
                ' A query still running after 30 seconds is cancelled with a SqlException, which
                ' the handler below wraps.
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection at a time, and
                ' disposing the command does not release it. Each call therefore needs newly
                ' created parameter objects. Passing one that is already attached to another
                ' command makes AddRange throw, and that error is wrapped below.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataTableSort = New clsDtxAttachmentType
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open. Columns are matched to the typed table
                    ' by name, so the SELECT list must keep these two column names.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As ThreadAbortException
            ' This is rethrown on its own so the general handler below does not turn a thread
            ' abort into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including a command timeout or a rejected query, reaches the
            ' caller as an ApplicationException. The original exception is kept as InnerException,
            ' and its message is appended.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed list of records in the table with the WHERE parameters using LIKE for strings.
    ''' </summary>
    ''' <returns>Strongly-typed table of records.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType

        ' Filters are built the same way as in GetDataTableSort, except that string values use
        ' LIKE. There is no ORDER BY, so row order is not guaranteed.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            ' If handed a string, use LIKE operator

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                ' String values are compared with LIKE, so the caller supplies any wildcards. For
                ' example, a Value of "Draw%" matches every description starting with "Draw",
                ' while "Draw" on its own matches only that text. Every other type, including
                ' DBNull.Value, gets "=", and "= NULL" matches no row under the default ANSI_NULLS
                ' setting.
                If TypeOf spThisParam.Value Is String Then
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
                Else
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
                End If
            Next

            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataTableLike = New clsDtxAttachmentType
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed list of records in the table with the WHERE parameters and order by using like for strings.
    ''' </summary>
    ''' <returns>Strongly-typed table of records.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType

        ' This combines the LIKE filtering of GetDataTableLike with the ORDER BY text of
        ' GetDataTableSort. The same rules apply to parameter names and to strOrderBy.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            ' If handed a string, use LIKE operator

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                If TypeOf spThisParam.Value Is String Then
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
                Else
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
                End If
            Next

            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strQuery &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataTableLikeSort = New clsDtxAttachmentType
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed record in the table.
    ''' </summary>
    ''' <returns>Strongly-typed table of records.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngAttachmentTypeID As Int64) As clsDtxAttachmentType

        ' When no row has this key, the result is an empty table, not Nothing.
        Try

            ' Query database for records
            Dim strQuery As String

            ' A key that exists in no row gives an empty typed table.
            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the key is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataTable = New clsDtxAttachmentType
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed record in the table sorted by the given column.
    ''' </summary>
    ''' <param name="strOrderBy">SQL expression to order by.</param>
    ''' <returns>Strongly-typed table of records.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngAttachmentTypeID As Int64) As clsDtxAttachmentType

        Try

            ' Query database for records
            Dim strQuery As String

            ' strOrderBy only orders the rows that share this single key. It is still inserted as
            ' SQL text; an empty value leaves out ORDER BY.
            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataTableSort = New clsDtxAttachmentType
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxAttachmentType

        ' There is no filter and no sort, so every row is returned in whatever order SQL Server
        ' produces.
        Try

            ' Query database for records
            Dim strQuery As String

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSet = New clsDsxAttachmentType
                    ' Rows go into the dataset table named "xAttachmentType". If the dataset has
                    ' no table with that name, Fill adds a new one.
                    daAdapter.Fill(GetDataSet, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table sorted by the given column.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxAttachmentType

        Try

            ' Query database for records
            Dim strQuery As String

            ' strOrderBy follows the same rules as in GetDataTableSort, and an empty value leaves
            ' out ORDER BY.
            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSetSort = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSetSort, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table with the WHERE parameters.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' This uses exact-match filtering as in GetDataTableSort but without ORDER BY. It fills
        ' the dataset's "xAttachmentType" table instead of returning a bare table.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
            Next

            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSet = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSet, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table with the WHERE parameters sorted by the given column.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Exact-match filters and the ORDER BY text follow the same rules as in GetDataTableSort.
        ' The result is a dataset instead of a table.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
            Next

            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strQuery &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSetSort = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSetSort, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table with the WHERE parameters using like.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' String values use LIKE and other values use "=", as in GetDataTableLike. There is no
        ' ORDER BY.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                If TypeOf spThisParam.Value Is String Then
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
                Else
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
                End If
            Next

            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSetLike = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSetLike, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed dataset in the table with the WHERE parameters using like and sort.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' String values use LIKE and other values use "=". strOrderBy is appended after the WHERE
        ' clause as SQL text.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                If TypeOf spThisParam.Value Is String Then
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
                Else
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
                End If
            Next

            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strQuery &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSetLikeSort = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSetLikeSort, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed dataset in the table for the given item.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngAttachmentTypeID As Int64) As clsDsxAttachmentType

        ' When the key is absent, the dataset's table is empty; the dataset itself is still
        ' returned.
        Try

            ' Query database for records
            Dim strQuery As String

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSet = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSet, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table for the given item and sorted by the column.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngAttachmentTypeID As Int64) As clsDsxAttachmentType

        ' The ORDER BY applies only within the rows that carry this key.
        Try

            ' Query database for records
            Dim strQuery As String

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetDataSetSort = New clsDsxAttachmentType
                    daAdapter.Fill(GetDataSetSort, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed dataset in the table for the given item.
    ''' As a Dataset in the style of the others
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngAttachmentTypeID As Int64) As clsDsxAttachmentType

        ' This runs the same query as GetDataSet with a key, and the result is empty when no row
        ' has the key.
        Try

            ' Query database for records
            Dim strQuery As String

            ' The key is sent as a parameter, and only the two listed columns are read.
            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetRecord = New clsDsxAttachmentType
                    daAdapter.Fill(GetRecord, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetRecord: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table for the given parameters.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Every row matching all the parameters is returned, not only one. Empty aspParams return
        ' the whole table.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause, and all rows are returned.
            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetRecord = New clsDsxAttachmentType
                    daAdapter.Fill(GetRecord, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetRecord: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed dataset in the table for the given parameters using like for strings.
    ''' </summary>
    ''' <returns>Strongly-typed dataset.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' String values use LIKE, so a pattern can match several rows, and all of them are
        ' returned.
        Try

            ' Query database for records
            Dim lstWhereElements As New List(Of String)
            Dim strQuery As String
            Dim spThisParam As SqlParameter

            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            For Each spThisParam In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                If TypeOf spThisParam.Value Is String Then
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
                Else
                    lstWhereElements.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, and all rows are returned.
            If lstWhereElements.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhereElements.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill schema and data
                    GetRecordLike = New clsDsxAttachmentType
                    daAdapter.Fill(GetRecordLike, "xAttachmentType")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetRecord: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first strongly-typed datarow in the table.
    ''' </summary>
    ''' <returns>Strongly-typed datarow.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrxAttachmentType

        ' This stays Nothing when the table is empty, so callers must test for Nothing before
        ' using the row.
        GetDataRow = Nothing

        Try

            ' Query database for records
            Dim strQuery As String

            ' There is no WHERE or ORDER BY, so the "first" row is whichever one SQL Server
            ' happens to return first. That order is not guaranteed to be the same between calls.
            strQuery = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

            ' Passing stTransaction lets this read run inside the caller's transaction. SqlClient
            ' refuses to execute a command on a connection that has a pending local transaction
            ' unless that transaction is set on the command. Nothing is accepted when no
            ' transaction is open.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is filled only to pick out its first row, and the row is handed
                    ' back after this block ends.
                    Using dtTable As New clsDtxAttachmentType
                        ' Fill schema and data
                        daAdapter.Fill(dtTable)
                        ' Only the first row is kept, and any further rows are discarded.
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDrxAttachmentType)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

End Class
