' Reads rows of the xUsers table into new clsDtxUsers or clsDsxUsers objects through a SqlCommand
' and a SqlDataAdapter on a connection the caller supplies. The overloads differ only in how they
' build the SELECT text: all rows, a single UserID, or a WHERE clause built from the names of the
' caller's SqlParameters. String parameters can be matched with LIKE instead of equality, and an
' optional sort expression can be added. Any sort text is first passed through ValidateOrderBy4,
' which rebuilds it from a fixed list of column names. Every public path wraps failures in an
' ApplicationException, except a thread abort, which passes through unchanged.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Partial Friend NotInheritable Class clsDbxUsers
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxUsers
        ' Unfiltered read: the SELECT has no WHERE clause, so every row of xUsers is loaded into a
        ' new clsDtxUsers.
        Try
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            Using scmd As New SqlCommand(sql, scConnection)
                ' Thirty seconds is the limit for running the query. A timeout surfaces as a
                ' SqlException, which the general Catch below wraps like any other error.
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTable = New clsDtxUsers
                    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                    ' afterwards. If the caller passes a connection that is already open, Fill
                    ' leaves it open. The result object is created before Fill, so it remains
                    ' valid after the adapter and command are disposed.
                    sda.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not hidden inside the
            ' ApplicationException produced by the next handler.
            Throw
        Catch ex As Exception
            ' The original exception becomes InnerException, so the SQL error details and stack
            ' trace are kept. The message only adds the method name and the table.
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxUsers
        Try
            ' The caller's sort text is never inserted directly. ValidateOrderBy4 returns a
            ' rebuilt expression or throws. Because that call is inside the Try, a bad sort
            ' expression also reaches the caller as a wrapped ApplicationException.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTableSort = New clsDtxUsers
                    sda.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            ' Each parameter adds exactly one condition, and its column comes from the parameter
            ' name. The parameter values themselves are sent separately through the parameter
            ' collection and never appear in the SQL text.
            For Each spParam As SqlParameter In aspParams
                ' Precondition: each name must start with '@'. The name has to work both as a
                ' T-SQL variable and, once stripped, as a column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a parameter named "@UserName" becomes the clause "[UserName] =
                ' @UserName". Trim removes '@' from both ends of the name, and the brackets quote
                ' the column.
                asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the list stays empty and no WHERE is added. An empty ParamArray
            ' therefore returns every row, just like the unfiltered overload.
            If asbWhere.Count > 0 Then
                ' Conditions are ANDed together, so a row must match all of them. For example,
                ' "@UserName" and "@UserIsActive" give "WHERE [UserName] = @UserName AND
                ' [UserIsActive] = @UserIsActive".
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                ' The same parameter objects whose names produced the WHERE text are attached
                ' here, so names and placeholders line up. A SqlParameter can belong to only one
                ' parameter collection at a time, so each call needs its own parameter instances.
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTable = New clsDtxUsers
                    sda.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            ' ORDER BY has to come after WHERE in T-SQL, which is why it is added only after the
            ' filter loop has finished.
            sql &= " ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTableSort = New clsDtxUsers
                    sda.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value. Strings are used as LIKE patterns
                ' exactly as supplied, and no wildcards are added. For example, a value of "Ad%"
                ' matches names starting with "Ad", while "Ad" with no wildcard matches only equal
                ' text under the column's collation.
                If TypeOf spParam.Value Is String Then
                    ' Use LIKE for string paramters
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, including Nothing and DBNull, fall through to
                    ' plain equality, because TypeOf ... Is String is False for them.
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTableLike = New clsDtxUsers
                    sda.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same LIKE-or-equality choice as GetDataTableLike. The only difference is that
                ' the sort expression is appended after the loop.
                If TypeOf spParam.Value Is String Then
                    ' Use LIKE for string paramters
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            ' The ORDER BY is added after the WHERE clause has been fully assembled. Callers that
            ' need a stable row order must use one of the Sort variants.
            sql &= " ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTableLikeSort = New clsDtxUsers
                    sda.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a specific record matching the specified primary key value(s)
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngUserID As Long) As clsDtxUsers
        Try
            ' Key lookup: only rows whose UserID equals the argument are returned. If no row
            ' matches, the result is an empty clsDtxUsers, not Nothing.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type of the value. Here that type
                ' is Long, which maps to bigint.
                scmd.Parameters.AddWithValue("@UserID", lngUserID)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTable = New clsDtxUsers
                    sda.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a specific record matching the specified primary key value(s)
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngUserID As Long) As clsDtxUsers
        Try
            ' Ordering is applied after the UserID filter. The sort expression is still validated,
            ' even though it only orders the rows this key selects.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddWithValue("@UserID", lngUserID)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataTableSort = New clsDtxUsers
                    sda.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxUsers
        ' Same query as the unfiltered GetDataTable, but the result is a clsDsxUsers data set
        ' instead of a clsDtxUsers.
        Try
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSet = New clsDsxUsers
                    ' Fill(DataSet, String) puts the rows into the table named "xUsers" inside the
                    ' data set, creating it if it is absent. Callers must read the result through
                    ' that table name.
                    sda.Fill(GetDataSet, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxUsers
        Try
            ' Sorted version of the data-set read. An invalid sort expression throws before any
            ' command is created.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSetSort = New clsDsxUsers
                    sda.Fill(GetDataSetSort, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asbWhere.Count > 0 Then
                ' Builds the same AND-joined equality filter as the data-table overload. Only the
                ' container the rows are loaded into is different.
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSet = New clsDsxUsers
                    sda.Fill(GetDataSet, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            ' Filtering and sorting combine as "... WHERE ... ORDER BY ...". The sort is validated
            ' after the parameter names have been checked.
            sql &= " ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSetSort = New clsDsxUsers
                    sda.Fill(GetDataSetSort, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For string values a wildcard pattern is honoured, for example "%min" matching
                ' names that end in "min". All other values are compared exactly.
                If TypeOf spParam.Value Is String Then
                    ' Use LIKE for string paramters
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSetLike = New clsDsxUsers
                    sda.Fill(GetDataSetLike, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Use LIKE for string paramters
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            ' The sort is appended only after every parameter has been turned into a LIKE or
            ' equality condition.
            sql &= " ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSetLikeSort = New clsDsxUsers
                    sda.Fill(GetDataSetLikeSort, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a specific record matching the specified primary key value(s)
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngUserID As Long) As clsDsxUsers
        Try
            ' Fills the "xUsers" table of a new data set with the rows whose UserID equals the
            ' argument. If nothing matches, the table exists but is empty.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddWithValue("@UserID", lngUserID)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSet = New clsDsxUsers
                    sda.Fill(GetDataSet, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a specific record matching the specified primary key value(s)
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngUserID As Long) As clsDsxUsers
        Try
            ' The key filter comes first and ORDER BY follows, both in one statement, with the key
            ' passed as the bigint parameter @UserID.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID ORDER BY " & ValidateOrderBy4(strOrderBy)
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddWithValue("@UserID", lngUserID)
                Using sda As New SqlDataAdapter(scmd)
                    GetDataSetSort = New clsDsxUsers
                    sda.Fill(GetDataSetSort, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a specific record matching the specified primary key value(s)
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngUserID As Long) As clsDsxUsers
        Try
            ' Performs the same key lookup as GetDataSet(scConnection, lngUserID). The result is a
            ' data set with an "xUsers" table, not a single row object.
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddWithValue("@UserID", lngUserID)
                Using sda As New SqlDataAdapter(scmd)
                    GetRecord = New clsDsxUsers
                    sda.Fill(GetRecord, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The error message names GetRecord, so failures from this path can be told apart from
            ' those of GetDataSet.
            Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves all records matching the specified criteria
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
        ' Despite the name, this overload applies only equality filters built from the parameter
        ' names. It returns every row that matches, and with no parameters it returns the whole
        ' table.
        Try
            Dim asbWhere As New List(Of String)
            Dim sql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asbWhere.Count > 0 Then
                sql &= " WHERE " & Join(asbWhere.ToArray, " AND ")
            End If
            Using scmd As New SqlCommand(sql, scConnection)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    GetRecord = New clsDsxUsers
                    ' The rows go into the "xUsers" table of the new data set, the same as in
                    ' every other GetDataSet overload.
                    sda.Fill(GetRecord, "xUsers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Checks a sort expression against the columns of the table and returns it in bracketed form
    ''' </summary>
    Private Shared Function ValidateOrderBy4(ByVal strOrderBy As String) As String
        ' These five names are the only columns allowed in a sort. Their spelling here, not the
        ' caller's, is what reaches the SQL text.
        Dim astrColumns() As String = {"UserID", "UserName", "UserPassword", "UserIsActive", "PrivilegeID"}
        Dim asbParts As New List(Of String)
        ' Each comma-separated part is one sort key. A Nothing argument becomes "", which splits
        ' into one empty part. That part has no words, so the check below throws, and an empty or
        ' missing sort expression is rejected.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Spaces and tabs separate the column from an optional direction. Runs of them are
            ' collapsed by RemoveEmptyEntries, so "UserName    DESC" yields two words.
            Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Only "column" or "column direction" is accepted. An empty part, for example from a
            ' trailing comma in "UserID,", or three or more words, throws.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Square brackets are stripped only from the ends of the word, so "[UserID]" becomes
            ' "UserID". A bracketed name that contains a space would already have been split into
            ' two words above.
            Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                ' The comparison ignores case, so "username" matches "UserName", and the canonical
                ' spelling is kept in strMatch.
                If String.Compare(strName, strColumn, StringComparison.OrdinalIgnoreCase) = 0 Then
                    strMatch = strName
                End If
            Next
            ' No case-insensitive match means the word is not a column of xUsers, and it is
            ' rejected instead of being sent to the server.
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & strColumn)
            End If
            Dim strDirection As String = ""
            If astrWords.Length = 2 Then
                ' The direction is upper-cased and only ASC or DESC are accepted. If it is
                ' omitted, the key gets no direction and the server uses its default ascending
                ' order.
                Select Case astrWords(1).ToUpperInvariant
                    Case "ASC", "DESC"
                        strDirection = " " & astrWords(1).ToUpperInvariant
                    Case Else
                        Throw New ApplicationException("Invalid sort direction: " & astrWords(1))
                End Select
            End If
            ' The key is rebuilt from the canonical column name in brackets plus the checked
            ' direction. Nothing the caller typed is copied through unchanged.
            asbParts.Add("[" & strMatch & "]" & strDirection)
        Next
        ' Example: "username desc, [userid]" gives the parts "[UserName] DESC" and "[UserID]",
        ' which are joined into "[UserName] DESC, [UserID]".
        Return Join(asbParts.ToArray, ", ")
    End Function
End Class
