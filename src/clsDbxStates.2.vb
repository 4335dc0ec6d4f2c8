Partial Friend NotInheritable Class clsDbxStates

#Region " Methods "
#Region " GetDataRow "
    ''' <summary>
    ''' Retrieves a data row.
    ''' </summary>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDrxStates object.</returns>
    ''' <remarks>The search parameters are built from the array. Only the first row is returned. WHERE [ParameterName] = ParameterName.</remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxStates
        ' Stays Nothing when no row matches. When several rows match, only the first is kept, and
        ' with no ORDER BY that is whichever row SQL Server returns first.
        Dim drx As clsDrxStates = Nothing
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                ' This check runs inside the Try, so the catch below wraps its
                ' ApplicationException again with the method prefix, and callers find it as the
                ' InnerException. It fires before any connection is opened.
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                ' The parameter name doubles as the column name. "@StateName" becomes "[StateName]
                ' = @StateName", so every name must match a column of xStates exactly once its
                ' leading '@' is removed. A name that matches no column fails only when the query
                ' runs.
                lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. An empty
            ' array adds no WHERE, and the query then reads the whole table.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    ' Each query gets 30 seconds. The caller's SqlParameter objects are added to
                    ' this command's collection below. A parameter object can belong to only one
                    ' command's collection at a time, so the collection is cleared after the query
                    ' and the same objects can be passed to a later call; one object must still not
                    ' be shared between concurrent calls.
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    Try
                        ' Open adapter.
                        Using adp As New SqlClient.SqlDataAdapter(cmd)
                            ' Create table.
                            Using dtx As New clsDtxStates
                                ' Fill table.
                                adp.Fill(dtx)
                                ' Retrieve data.
                                If dtx.Rows.Count > 0 Then drx = DirectCast(dtx.Rows(0), clsDrxStates)
                            End Using
                        End Using
                    Finally
                        cmd.Parameters.Clear()
                    End Try
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is so it does not get wrapped in an
            ' ApplicationException with the other failures. Throw without an argument keeps the
            ' original stack trace.
            Throw
        Catch ex As Exception
            ' Every other failure surfaces as an ApplicationException whose message names the
            ' table and whose InnerException is the original error. This covers the name check
            ' above, connection errors and SQL errors.
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return drx
    End Function

    ''' <summary>
    ''' Retrieves a data row, using the LIKE operator for character fields.
    ''' </summary>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDrxStates object.</returns>
    ''' <remarks>If the select command returns no rows, then 'Nothing' is returned.</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxStates
        ' Returns Nothing when no row matches. Otherwise it returns the first row SQL Server sends
        ' back, with no ORDER BY applied.
        Dim drx As clsDrxStates = Nothing
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                ' Only a String value switches the condition to LIKE. The caller supplies any
                ' wildcards: "N%" matches every name starting with N, and a value with no '%' or
                ' '_' behaves like "=". A literal '%' or '_' in the value still acts as a
                ' wildcard. Values of other types, and Nothing or DBNull.Value, get "=".
                If TypeOf spmCurrent.Value Is String Then
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmCurrent.ParameterName)
                Else
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        Using dtx As New clsDtxStates
                            ' Fill table.
                            adp.Fill(dtx)
                            ' Retrieve data.
                            If dtx.Rows.Count > 0 Then drx = DirectCast(dtx.Rows(0), clsDrxStates)
                        End Using
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return drx
    End Function

    ''' <summary>
    ''' Retrieves a data row given the primary key.
    ''' </summary>
    ''' <returns>A clsDrxStates object.</returns>
    ''' <remarks>If the select command returns no rows, then 'Nothing' is returned.</remarks>
    Friend Shared Function GetDataRow(ByVal lngStateID As Long) As clsDrxStates
        ' lngStateID is a Long, so StateID is compared against a bigint parameter. Nothing is
        ' returned for an ID that has no row.
        Dim drx As clsDrxStates = Nothing
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddWithValue("@StateID", lngStateID)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        Using dtx As New clsDtxStates
                            ' Fill table.
                            adp.Fill(dtx)
                            ' Retrieve data.
                            If dtx.Rows.Count > 0 Then drx = DirectCast(dtx.Rows(0), clsDrxStates)
                        End Using
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return drx
    End Function

#End Region
#Region " GetDataTable "

    ''' <summary>
    ''' Retrieves a result set without table schema or a WHERE clause.
    ''' </summary>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema, sort order, or WHERE are applied.</remarks>
    Friend Shared Function GetDataTable() As clsDtxStates
        ' dtx is assigned only inside the Try. Every failure path throws, so the Return below
        ' never hands back an unassigned table. An empty xStates yields an empty table, not
        ' Nothing.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without table schema or a WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to to apply to the query.</param>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema or WHERE are applied. ORDER BY [strOrderBy] is appended.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxStates
        ' ValidateOrderBy runs while the query string is built, before any connection opens. A
        ' rejected sort order is therefore wrapped by the catch below like any other error.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy(strOrderBy))
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without schema, but with a WHERE clause built with the supplied parameters.
    ''' </summary>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema or order are applied. WHERE [ParameterName] = ParameterName is appended.</remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxStates
        ' With an empty array the whole table is returned. Each supplied parameter narrows the
        ' result through an AND condition on the column of the same name.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without schema, but with a WHERE clause built with the supplied parameters.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to to apply to the query.</param>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema is applied. WHERE [ParameterName] = ParameterName. ORDER BY strOrderBy.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxStates
        ' The same name-to-column rule applies here. The sort text is checked by ValidateOrderBy,
        ' but the parameter names are checked only for their leading '@'.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the conditions
            ' are in place.
            strSQL &= If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy(strOrderBy)) ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without schema, but with a WHERE clause built with the supplied parameters, using  the LIKE operator for character fields.
    ''' </summary>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema or order are applied. WHERE [ParameterName] LIKE ParameterName or [ParameterName] = ParameterName is appended.</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxStates
        ' String values use LIKE and all others use "=". A mix of both is allowed, and every
        ' condition is joined with AND.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                If TypeOf spmCurrent.Value Is String Then
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmCurrent.ParameterName)
                Else
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without schema, but with a WHERE clause built with the supplied parameters, using  the LIKE operator for character fields.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to to apply to the query.</param>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema is applied. WHERE [ParameterName] LIKE ParameterName or [ParameterName] = ParameterName. ORDER BY strOrderBy.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxStates
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                If TypeOf spmCurrent.Value Is String Then
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmCurrent.ParameterName)
                Else
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' As in GetDataTableSort, ORDER BY is appended after the WHERE clause. The LIKE or "="
            ' choice per parameter does not affect sorting.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without schema, but with a WHERE clause built with the supplied primary key.
    ''' </summary>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema or order are applied. WHERE [PrimaryKey] = PrimaryKey is appended.</remarks>
    Friend Shared Function GetDataTable(ByVal lngStateID As Long) As clsDtxStates
        ' Unlike GetDataRow, this returns a table rather than Nothing: it holds zero rows when no
        ' state has this ID.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddWithValue("@StateID", lngStateID)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

    ''' <summary>
    ''' Retrieves a result set without schema, but with a WHERE clause built with the supplied primary key.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to to apply to the query.</param>
    ''' <returns>A clsDtxStates object.</returns>
    ''' <remarks>No schema is applied. WHERE [PrimaryKey] = PrimaryKey. ORDER BY strOrderBy.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngStateID As Long) As clsDtxStates
        ' The sort applies only to the rows that match this one StateID.
        Dim dtx As clsDtxStates
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy(strOrderBy))
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddWithValue("@StateID", lngStateID)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create table.
                        dtx = New clsDtxStates
                        ' Fill table.
                        adp.Fill(dtx)
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dtx
    End Function

#End Region
#Region " GetDataSet "
    ''' <summary>
    ''' Retrieves a dataset with a default schema and no WHERE clause.
    ''' </summary>
    ''' <returns>A clsDsxStates object.</returns>
    ''' <remarks>The default table schema is applied. No sort order. No WHERE is applied.</remarks>
    Friend Shared Function GetDataSet() As clsDsxStates
        ' Fill targets the table named "xStates". That name must match the typed table in
        ' clsDsxStates for the rows to land there; any other name makes Fill add a separate
        ' untyped table to the dataset.
        Dim dsx As clsDsxStates
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create dataset.
                        dsx = New clsDsxStates
                        ' Fill dataset.
                        adp.Fill(dsx, "xStates")
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dsx
    End Function
    ''' <summary>
    ''' Retrieves a dataset with a default schema and no WHERE clause.
    ''' </summary>
    ''' <returns>A clsDsxStates object.</returns>
    ''' <remarks>The default table schema is applied. Supplied sort order. No WHERE is applied.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxStates
        Dim dsx As clsDsxStates
        Try
            ' Build query.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy(strOrderBy))
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create dataset.
                        dsx = New clsDsxStates
                        ' Fill dataset.
                        adp.Fill(dsx, "xStates")
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dsx
    End Function
    ''' <summary>
    ''' Retrieves a dataset with a default schema and a dynamic WHERE clause.
    ''' </summary>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDsxStates object.</returns>
    ''' <remarks>The default table schema is applied. No sort order. WHERE [ParameterName] = ParameterName is appended.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxStates
        ' Same rules as the table methods: parameter names become column names, and conditions are
        ' joined with AND. The result is a dataset whose "xStates" table holds the rows.
        Dim dsx As clsDsxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create dataset.
                        dsx = New clsDsxStates
                        ' Fill dataset.
                        adp.Fill(dsx, "xStates")
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dsx
    End Function
    ''' <summary>
    ''' Retrieves a dataset with a default schema and a dynamic WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to to apply to the query.</param>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDsxStates object.</returns>
    ''' <remarks>The default table schema is applied. WHERE [ParameterName] = ParameterName. ORDER BY strOrderBy.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxStates
        Dim dsx As clsDsxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create dataset.
                        dsx = New clsDsxStates
                        ' Fill dataset.
                        adp.Fill(dsx, "xStates")
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dsx
    End Function
    ''' <summary>
    ''' Retrieves a dataset with a default schema and a dynamic WHERE clause built with the supplied parameters using the LIKE operator for character fields.
    ''' </summary>
    ''' <param name="aspParams">A parameter array of SqlParameter objects.</param>
    ''' <returns>A clsDsxStates object.</returns>
    ''' <remarks>The default table schema is applied. WHERE [ParameterName] LIKE ParameterName or [ParameterName] = ParameterName is appended.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxStates
        ' String parameters match with LIKE and the caller supplies the wildcards. Other values,
        ' including Nothing, use "=".
        Dim dsx As clsDsxStates
        Try
            ' Build query.
            Dim strSQL As String
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim spmCurrent As SqlClient.SqlParameter
            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Parse array.
            For Each spmCurrent In aspParams
                If Not spmCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmCurrent.ParameterName)
                If TypeOf spmCurrent.Value Is String Then
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmCurrent.ParameterName)
                Else
                    lstWhere.Add("[" & spmCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmCurrent.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Open connection.
            Using cnx As New SqlClient.SqlConnection(g_strConnectionString)
                cnx.Open()
                ' Create command.
                Using cmd As New SqlClient.SqlCommand(strSQL, cnx)
                    cmd.CommandTimeout = 30
                    ' Add parameters.
                    cmd.Parameters.AddRange(aspParams)
                    ' Open adapter.
                    Using adp As New SqlClient.SqlDataAdapter(cmd)
                        ' Create dataset.
                        dsx = New clsDsxStates
                        ' Fill dataset.
                        adp.Fill(dsx, "xStates")
                    End Using
                End Using
                ' Should be closed, but let's be sure.
                cnx.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return dsx
    End Function
#End Region

    ''' <summary>
    ''' Checks that a sort order holds only column names, brackets, commas, periods and spaces.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to check.</param>
    ''' <returns>The unchanged sort order.</returns>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is treated as an empty string, and both pass the loop. The callers leave out
        ' ORDER BY for either one.
        For Each chrCurrent As Char In If(strOrderBy, String.Empty)
            ' Only letters, digits, '_', '[', ']', ',', ' ' and '.' are allowed. Quotes,
            ' semicolons, hyphens and parentheses are refused, which limits the text to
            ' identifiers and keywords separated by spaces, commas and periods. For example,
            ' "[StateName] DESC, StateID" passes and "StateName;" throws. Char.IsLetterOrDigit
            ' accepts any Unicode letter or digit, not only ASCII.
            If Not (Char.IsLetterOrDigit(chrCurrent) OrElse "_[], .".IndexOf(chrCurrent) >= 0) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next
        ' Each comma-separated item must be one column name, optionally qualified with periods,
        ' followed at most by ASC or DESC.
        For Each strItem As String In If(strOrderBy, String.Empty).Split(","c)
            If strItem.Trim().Length > 0 AndAlso Not Text.RegularExpressions.Regex.IsMatch(strItem.Trim(), "^(\[[\w .]+\]|\w+)(\.(\[[\w .]+\]|\w+))*( +(ASC|DESC))?$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next
        ' The input is returned unchanged so callers can check and append it in one expression.
        Return strOrderBy
    End Function

#End Region

End Class
