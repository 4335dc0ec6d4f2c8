' Reads rows of the xStates table (columns StateID and StateName) into typed DataTable or DataSet
' objects through SqlDataAdapter. Each reader builds a SELECT statement as text. Filtered readers
' add a WHERE clause whose column names come from the caller's SqlParameter names, key readers
' filter on @StateID, and Sort variants append an ORDER BY that IsSafeOrderBy must accept first.
' The query then runs on the caller's connection and transaction, except Fill, which opens its own
' connection from g_strConnectionString. Failures other than ThreadAbortException surface as
' ApplicationException with a method prefix and the original as InnerException.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbxStates

#Region " Public Methods "

#Region " Public GetDataTable Methods "

    ''' <summary>
    ''' Gets table records using search parameters and returns them in a callable DataTable.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <returns>Returns a typed DataTable of the table="xStates".</returns>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxStates
        ' Builds one equality test per parameter and joins them with AND. With no parameters the
        ' query returns every row. The caller's connection and transaction are used as given, so
        ' stTransaction may be Nothing when no transaction is pending on that connection.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                ' Names must start with '@' because the same name is both the placeholder and,
                ' once stripped, the column name. This throw happens inside the Try, so the caller
                ' receives it wrapped again by the general Catch, with the method prefix added in
                ' front of this message.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a parameter named "@StateName" yields "[StateName] = @StateName". Trim
                ' removes '@' from both ends of the name. Only the name enters the SQL text; the
                ' value travels only as the parameter.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Example: parameters @StateID and @StateName give "SELECT [StateID], [StateName] FROM
            ' [xStates] WHERE [StateID] = @StateID AND [StateName] = @StateName". Join here is the
            ' Visual Basic string join.
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same as SqlCommand's default; every query in this class uses
                ' this value.
                cmdNew.CommandTimeout = 30
                ' The caller's parameter objects are attached as they are, so their names must
                ' match the placeholders written into the WHERE text above.
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    ' The result is assigned through the function's own name, which acts as the
                    ' return value. SqlDataAdapter.Fill opens a closed connection and closes it
                    ' again afterwards, but leaves an already open connection open.
                    GetDataTable = New clsDtxStates()
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not wrapped like other
            ' errors.
            Throw
        Catch ex As Exception
            ' Any other failure, including the parameter-name check above, becomes an
            ' ApplicationException whose message starts with the method prefix and keeps the
            ' original as InnerException, so the caller never receives a partly filled table.
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as the parameter overload of GetDataTable, plus a caller-supplied ORDER BY list
    ''' checked by IsSafeOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxStates
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            ' The sort text is spliced into the SQL rather than sent as a parameter, so it is
            ' checked first. When the check fails, the WHERE text already built is discarded and
            ' no command is created.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Example: strOrderBy "StateName DESC" with no parameters gives "SELECT [StateID],
            ' [StateName] FROM [xStates] ORDER BY StateName DESC".
            strSQL += " ORDER BY " & strOrderBy
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataTableSort = New clsDtxStates()
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Rethrown as is, matching the other readers.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetDataTable, but any parameter whose Value is a String
    ''' is compared with LIKE. Wildcards such as % and _ placed in the value by the caller therefore
    ''' take effect.
    ''' </summary>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxStates
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test looks at the runtime type of Value. Nothing, DBNull or a number falls
                ' to the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' Example: @StateName with value "New%" yields "[StateName] LIKE @StateName"
                    ' and matches names beginning with "New". A value with no wildcards matches
                    ' only that text.
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, such as an Int64 for @StateID, keeps the plain equality
                    ' test.
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' When every parameter is a string, the whole WHERE clause is a chain of LIKE tests
            ' joined by AND.
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataTableLike = New clsDtxStates()
                    daNew.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE rules of GetDataTableLike with the checked ORDER BY of GetDataTableSort.
    ''' WHERE is appended before ORDER BY, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxStates
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            ' The sort is checked only after the filters are built, so a bad parameter name is
            ' reported before a bad sort expression.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL += " ORDER BY " & strOrderBy
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataTableLikeSort = New clsDtxStates()
                    daNew.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a table record using primary key parameters and returns it in a callable DataTable.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <param name="lngStateID">Primary Key Parameter</param>
    ''' <returns>Returns a typed DataTable of the table="xStates".</returns>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction,
                                        ByVal lngStateID As Int64) As clsDtxStates
        ' Reads by StateID with a fixed statement. If no row matches, the table comes back with
        ' zero rows and no error is raised.
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, which maps to bigint.
                cmdNew.Parameters.AddWithValue("@StateID", lngStateID)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataTable = New clsDtxStates
                    daNew.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction,
                                        ByVal lngStateID As Int64) As clsDtxStates
        ' There are no caller parameters to validate here, so the sort check is the first step.
        ' Ordering only matters if more than one row carries the given StateID.
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Example: StateID 5 with "StateName" ends in "WHERE [StateID] = @StateID ORDER BY
            ' StateName", and @StateID is bound to 5 below.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID ORDER BY " & strOrderBy
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddWithValue("@StateID", lngStateID)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataTableSort = New clsDtxStates
                    daNew.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public GetDataSet Methods "

    ''' <summary>
    ''' Gets all table records and returns them in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsxStates
        ' Fills a new typed data set with every row. The name "xStates" passed to Fill selects
        ' which table of the data set receives them.
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSet = New clsDsxStates
                    ' If the data set already defines a table named xStates, the rows go into it;
                    ' otherwise Fill creates a table with that name.
                    daNew.Fill(GetDataSet, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsxStates
        Try
            ' Validated before the statement text is assembled, so a rejected sort never reaches
            ' the server.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Example: "StateID ASC, StateName" produces "... FROM [xStates] ORDER BY StateID ASC,
            ' StateName".
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] ORDER BY " & strOrderBy
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSetSort = New clsDsxStates
                    daNew.Fill(GetDataSetSort, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets table records using search parameters and returns them in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates
        ' Same WHERE building as the parameter overload of GetDataTable, but the rows land in the
        ' xStates table of a new typed data set.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSet = New clsDsxStates
                    daNew.Fill(GetDataSet, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filters plus a checked ORDER BY, with the result delivered as a data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            ' As in the other Sort readers, a failing sort check throws before any command object
            ' exists.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL += " ORDER BY " & strOrderBy
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSetSort = New clsDsxStates
                    daNew.Fill(GetDataSetSort, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets table records using search parameters and returns them in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates
        ' LIKE for string values and equality otherwise, as in GetDataTableLike, returning a data
        ' set.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch choice depends only on the type of Value, not on the column, so a
                ' number stored in a text column is still compared with '='.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSetLike = New clsDsxStates
                    daNew.Fill(GetDataSetLike, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filters and a checked ORDER BY together, returning a data set.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            ' Checked after the filter text, so parameter-name errors are raised first.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL += " ORDER BY " & strOrderBy
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSetLikeSort = New clsDsxStates
                    daNew.Fill(GetDataSetLikeSort, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a table record using primary key parameters and returns it in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <param name="lngStateID">Primary Key Parameter</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction,
                                      ByVal lngStateID As Int64) As clsDsxStates
        ' Key lookup that returns a data set. An unknown StateID leaves its xStates table empty.
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddWithValue("@StateID", lngStateID)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetDataSet = New clsDsxStates
                    daNew.Fill(GetDataSet, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public GetRecord Methods "

    ''' <summary>
    ''' Gets a single table record using primary key parameters and returns it in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <param name="lngStateID">Primary Key Parameter</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction,
                                     ByVal lngStateID As Int64) As clsDsxStates
        ' Runs the same statement as the key overload of GetDataSet and returns the same kind of
        ' data set. A non-matching StateID gives an empty xStates table rather than an error.
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddWithValue("@StateID", lngStateID)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetRecord = New clsDsxStates
                    ' Fill targets the table named "xStates", so callers read the record from that
                    ' table in the returned data set.
                    daNew.Fill(GetRecord, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a single table record using search parameters and returns them in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates
        ' Nothing here limits the result to one row: every row that passes all equality tests is
        ' returned, and with no parameters the whole table is.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray skips WHERE entirely and fetches the full table.
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetRecord = New clsDsxStates
                    daNew.Fill(GetRecord, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a single table record using search parameters and returns them in a callable DataSet.
    ''' </summary>
    ''' <param name="scConnection">The current connection with the database.</param>
    ''' <param name="stTransaction">The current transaction, if any.</param>
    ''' <returns>Returns a typed DataSet containing table="xStates".</returns>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates
        ' Same LIKE rules as GetDataTableLike. A wildcard value can match many rows, and all of
        ' them are returned.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value switches the test to LIKE, so pass numbers as numeric values
                ' to keep exact matching.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")
            Using cmdNew As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)
                Using daNew As New SqlDataAdapter(cmdNew)
                    GetRecordLike = New clsDsxStates
                    daNew.Fill(GetRecordLike, "xStates")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Fill Methods "

    ''' <summary>
    ''' Gets all table records and places them into a previously declared DataSet variable.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Instantiated DataSet variable to take the data and insert into the
    ''' local DataSet variable. If data already exists within the DataSet
    ''' it will be cleared.
    ''' </param>
    Friend Shared Sub Fill(dsDataSet As DataSet)
        ' Unlike the other readers, this method opens and owns its own connection built from
        ' g_strConnectionString, so it takes no transaction and runs apart from any transaction
        ' the caller holds.
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Using disposes the connection even when Open or Fill throws.
            Using cnNew As New SqlConnection(g_strConnectionString)
                ' The connection is opened explicitly, so Fill finds it open and leaves its
                ' closing to this method.
                cnNew.Open()
                Using cmdNew As New SqlCommand(strSQL, cnNew)
                    cmdNew.CommandTimeout = 30
                    Using daNew As New SqlDataAdapter(cmdNew)
                        ' Rows are added to the xStates table of dsDataSet, which is created if
                        ' absent. When that table has a primary key, rows with a matching key are
                        ' refreshed in place; without a key, each call adds the rows again.
                        daNew.Fill(dsDataSet, "xStates")
                    End Using
                End Using
                ' Dispose at End Using would close the connection too; this call only makes the
                ' close explicit on the normal path.
                cnNew.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message uses the Fill prefix and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Checks that a sort expression holds only column names, brackets, commas, dots and spaces.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Accepts a comma-separated list of plain or bracketed column names, optionally
        ' dot-qualified and each optionally followed by ASC or DESC. "StateName
        ' DESC" and "[StateName], [StateID]" pass, while quotes, semicolons, parentheses and
        ' hyphens fail. Nothing or an empty string returns False, because the pattern needs at
        ' least one name. Column names are not checked against the table, so an unknown name passes
        ' here and fails only when the command runs.
        Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, "^\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
    End Function

#End Region

End Class
