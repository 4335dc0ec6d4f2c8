Partial Friend NotInheritable Class clsDbqStage
#Region "Methods"

    ''' <summary>
    ''' Returns a DataTable object. 
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtqStage
        ' Builds a filtered, sorted query from the parameters. String values are pattern-matched
        ' and all other values are compared for equality. Each parameter name must be a column
        ' name of qStage with a leading '@'.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                ' The name does double duty: without its '@' it becomes the column name, and with
                ' it, the placeholder. A name lacking '@' would put a bare column name on the
                ' right side of the comparison, so it is rejected before any SQL is built. The
                ' Catch below then wraps this exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE, so the caller supplies any wildcards, e.g. "%Won%" to
                ' match anywhere in the text. Any other value, DBNull included, gets "=".
                If TypeOf (spParam.Value) Is String Then
                    ' For example, "@StageDescription" with the value "Open%" yields
                    ' "[StageDescription] LIKE @StageDescription".
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhereClauses.Count > 0 Then
                ' Clauses are joined with AND, so a row must match every filter. With no
                ' parameters the WHERE is left out and all rows come back. Passing Nothing for the
                ' array fails in the loop above and surfaces as the wrapped exception.
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE. The sort is required here, so a Nothing or empty
            ' sort throws instead of returning unsorted rows.
            strSELECT &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                ' The timeout is in seconds. A longer query raises a SqlException, which reaches
                ' the caller wrapped in an ApplicationException.
                scCommand.CommandTimeout = 30
                ' Once added here, the caller's parameter objects stay attached to this command's
                ' collection, and SqlClient throws if the same objects are later added to another
                ' command. Build fresh parameters for each call. Two parameters with the same name
                ' would be declared twice, which SQL Server rejects.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtqStage
                    ' Fill opens the connection if it is closed and closes it afterwards; an
                    ' already open connection is left open. The table is new, so it holds only
                    ' this query's rows.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including the ApplicationException raised above for a bad name
            ' or sort, is wrapped here. The original exception stays in InnerException.
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a primary key value.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="lngStageID">A System.Int64 value.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngStageID As Long) As clsDtqStage
        ' An unknown id gives an empty table, not an error and not Nothing.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " WHERE [StageID] = @StageID"
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                ' A Long passed to AddWithValue is sent as bigint.
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtqStage
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a primary key value.
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="lngStageID">A System.Int64 value.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngStageID As Long) As clsDtqStage
        ' The filter is the same as GetDataTable by id. The sort is still checked, so an invalid
        ' sort throws even when only one id is asked for.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " WHERE [StageID] = @StageID" & _
                " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtqStage
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns multiple rows from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved. Data is returned in a Dataset object.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsqStage
        ' Returns every row, with no filter and no ORDER BY, so the server decides the row order.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsqStage
                    ' Rows go into the data set table named "qStage"; if the data set has no table
                    ' by that name, Fill creates one.
                    sdaAdapter.Fill(GetDataSet, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns multiple rows from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved. Data is returned in a Dataset object.
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    ''' <param name="scConnection">A Connection object.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsqStage
        ' Returns all rows in the checked sort order. A Nothing or empty sort throws rather than
        ' falling back to unsorted rows.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsqStage
                    sdaAdapter.Fill(GetDataSetSort, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns multiple rows from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved. Data is returned in a Dataset object.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqStage
        ' Equality only: unlike GetDataSetLike, string values are also compared with "=", so any %
        ' or _ in them is not treated as a wildcard.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@StageIsActive" becomes "[StageIsActive] = @StageIsActive".
                aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command, so a caller must not
                ' reuse them on another command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsqStage
                    sdaAdapter.Fill(GetDataSet, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns multiple rows from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved. Data is returned in a Dataset object.
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqStage
        ' Equality filters as in GetDataSet, plus the checked sort, which goes after the WHERE.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            strSELECT &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsqStage
                    sdaAdapter.Fill(GetDataSetSort, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns multiple rows from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved. Data is returned in a Dataset object.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqStage
        ' String values are matched with LIKE and all other values with "="; results are unsorted.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsqStage
                    sdaAdapter.Fill(GetDataSetLike, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns multiple rows from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved. Data is returned in a Dataset object.
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqStage
        ' Same filters as GetDataSetLike, plus the checked sort. With no parameters, all rows come
        ' back sorted.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            strSELECT &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsqStage
                    sdaAdapter.Fill(GetDataSetLikeSort, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a primary key value.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="lngStageID">A System.Int64 value.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngStageID As Long) As clsDsqStage
        ' An unknown id yields a data set whose "qStage" table has no rows.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " WHERE [StageID] = @StageID"
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsqStage
                    sdaAdapter.Fill(GetDataSet, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a primary key value. Data is 
    ''' returned in a Dataset object.
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="lngStageID">A System.Int64 value.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngStageID As Long) As clsDsqStage
        ' The sort is checked before the command is built, so a bad sort fails without querying.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " WHERE [StageID] = @StageID" & _
                " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsqStage
                    sdaAdapter.Fill(GetDataSetSort, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a primary key value.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="lngStageID">A System.Int64 value.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngStageID As Long) As clsDsqStage
        ' Same query as GetDataSet by id; it returns a data set, not a single row object.
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " WHERE [StageID] = @StageID"
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsqStage
                    sdaAdapter.Fill(GetRecord, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a unique value.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqStage
        ' Nothing here limits the result to one row: every row matching all the filters is
        ' returned, and no parameters means the whole table.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsqStage
                    sdaAdapter.Fill(GetRecord, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a unique value.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqStage
        ' Strings use LIKE, so a pattern can match several rows, and all of them are returned.
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsqStage
                    sdaAdapter.Fill(GetRecordLike, "qStage")
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single row from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved; however, because only a single Data Row is returned, 
    ''' the row returned will be the first row as ordered by the physical structure of the 
    ''' table. Data is returned in a Data Row object.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="stTransaction">A Transaction object.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrqStage
        ' Starts as Nothing, so an empty result returns Nothing rather than a row; callers must
        ' check for it.
        GetDataRow = Nothing
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            ' The command runs inside the caller's transaction. If the connection has a pending
            ' local transaction, that transaction must be passed, or SqlClient refuses to run the
            ' command.
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtData As New clsDtqStage
                        sdaAdapter.Fill(dtData)
                        ' Only the first row is kept. With no ORDER BY, the query does not fix
                        ' which row comes first.
                        If dtData.Rows.Count > 0 Then
                            ' The cast requires the table's rows to be of type clsDrqStage;
                            ' otherwise an InvalidCastException is raised and wrapped by the
                            ' Catch.
                            GetDataRow = CType(dtData.Rows(0), clsDrqStage)
                        End If
                    End Using
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns row(s) from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved; however, because only a single Data Row is returned, 
    ''' the row returned will be the first row as ordered by the physical structure of the 
    ''' table. Data is returned in a Data Row object.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="stTransaction">A Transaction object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrqStage
        ' Starts as Nothing, so no matching row returns Nothing.
        GetDataRow = Nothing
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each name minus its '@' must be a column; all clauses are joined with AND.
                aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            ' The command joins the caller's transaction, so it can see uncommitted rows written
            ' in that transaction.
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtData As New clsDtqStage
                        sdaAdapter.Fill(dtData)
                        ' When several rows match, only the first one the server returns is kept.
                        If dtData.Rows.Count > 0 Then
                            GetDataRow = CType(dtData.Rows(0), clsDrqStage)
                        End If
                    End Using
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns row(s) from the qStage table. If no Where clause is supplied, then 
    ''' all rows will be retrieved; however, because only a single Data Row is returned, 
    ''' the row returned will be the first row as ordered by the physical structure of the 
    ''' table. Data is returned in a Data Row object.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="stTransaction">A Transaction object.</param>
    ''' <param name="aspParams">Parameter data inputs extracted from the WHERE clause.</param>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrqStage
        ' Starts as Nothing, so no match returns Nothing.
        GetDataRowLike = Nothing
        Try
            Dim strSELECT As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereClauses As New List(Of String)
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string value becomes a LIKE pattern, so several rows may match, and only the
                ' first one returned is kept.
                If TypeOf (spParam.Value) Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhereClauses.Count > 0 Then
                strSELECT &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            End If
            ' Runs inside the caller's transaction; the transaction must belong to this
            ' connection.
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtData As New clsDtqStage
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtData.Rows(0), clsDrqStage)
                        End If
                    End Using
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a row from the qStage table based on a primary key value.
    ''' </summary>
    ''' <param name="scConnection">A Connection object.</param>
    ''' <param name="stTransaction">A Transaction object.</param>
    ''' <param name="lngStageID">A System.Int64 value.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStageID As Long) As clsDrqStage
        ' Starts as Nothing, so an unknown id returns Nothing, not an error.
        GetDataRow = Nothing
        Try
            Dim strSELECT As String
            strSELECT = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]" & _
                " WHERE [StageID] = @StageID"
            ' Runs inside the caller's transaction, so a row inserted earlier in that transaction
            ' can be found here.
            Using scCommand As New SqlClient.SqlCommand(strSELECT, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The id is sent as a bigint parameter.
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtData As New clsDtqStage
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRow = CType(dtData.Rows(0), clsDrqStage)
                        End If
                    End Using
                End Using
            End Using
        Catch tax As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Accepts only a list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">One or more id names, separated by a comma.</param>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Each item is a column name, bare or in brackets, optionally qualified with dots and
        ' optionally followed by ASC or DESC. For example, "StageDescription DESC, [StageID]" and
        ' "qStage.StageID asc" pass, while "StageID;" and "StageID --" fail.
        Dim strItem As String = "\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*"
        ' The sort text is joined into the SQL as plain text, because ORDER BY cannot take it as a
        ' parameter, so this pattern limits it to column names. The match ignores case and must
        ' cover the whole string. Nothing and the empty string both fail, since each item needs at
        ' least one word character or a bracketed name.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' The input is returned unchanged, spacing and case included; the check only accepts or
        ' rejects it.
        Return strOrderBy
    End Function

#End Region

End Class
