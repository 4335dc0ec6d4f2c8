' Reads rows of the qPayment source (PaymentID, PaymentDescription, PaymentIsActive) over a
' caller-supplied SqlConnection into a clsDtqPayment table, a clsDsqPayment dataset, or a single
' clsDrqPayment row. Each method writes a fixed SELECT. Some add a WHERE clause built from the
' names of the caller's SqlParameters, and some add an ORDER BY that ValidOrderBy has checked. The
' query then runs through SqlDataAdapter.Fill with a 30-second timeout. The methods share no
' state, so calls need no order. Failures come back as an ApplicationException wrapping the
' original error, except ThreadAbortException, which passes through unchanged.
Imports System.Reflection
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqPayment

#Region "Shared Methods"

    ''' <summary>
    ''' Accepts only a comma-separated list of column names and returns it unchanged, because the
    ''' text is pasted into the SQL rather than sent as a parameter. Each item may have one
    ''' dot-qualified prefix, optional square brackets and an optional ASC or DESC in any letter
    ''' case, with whitespace around items. For example, "[PaymentDescription] desc, PaymentID"
    ''' passes. "PaymentID," fails at the trailing comma, and an empty string fails because at least
    ''' one word character is required.
    ''' </summary>
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is tested before IsMatch, so a null sort expression ends in the same
        ' ApplicationException as a malformed one instead of reaching the regex engine.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#Region "Fill Methods"

    ''' <summary>
    ''' Returns the rows whose columns equal every supplied parameter, sorted by strOrderBy. Each
    ''' parameter name, minus its '@', is used as the column name, so callers must name parameters
    ''' after qPayment columns. With no parameters the whole source is returned in sorted order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        ' Collects one condition per parameter. It stays empty when the ParamArray is empty, and
        ' then no WHERE clause is written.
        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                ' The name check runs before the SQL is built. Without the leading '@', the
                ' right-hand side of the condition would be read as a column name, not as a
                ' reference to the bound parameter.
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' Trim("@"c) strips every leading and trailing '@', so "@PaymentID" produces
                ' "[PaymentID] = @PaymentID". The right side keeps the full name so it binds to
                ' the parameter object added to the command below.
                lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrFilters.Count > 0 Then
                ' Every condition must hold. For example, parameters @PaymentIsActive and
                ' @PaymentDescription give "WHERE [PaymentIsActive] = @PaymentIsActive AND
                ' [PaymentDescription] = @PaymentDescription".
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            ' ORDER BY goes after WHERE, as SQL grammar requires. If ValidOrderBy throws here, no
            ' command is created, and the catch below wraps the exception.
            lstrSql = lstrSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so their names match the
                ' placeholders written into lstrSql above one for one.
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataTableSort = New clsDtqPayment
                    ' Fill opens scConnection if it is closed and closes it again afterwards, but
                    ' leaves an already open connection open. The result is returned through the
                    ' function name.
                    ldaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException with the original as
            ' InnerException. This covers a bad parameter name, a rejected sort expression, an
            ' unknown column or a timeout.
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' The choice rests on the runtime type of Value, not on the parameter's SqlDbType.
                ' Numbers, Booleans, Nothing and DBNull all fall to the "=" branch.
                If TypeOf lspParam.Value Is String Then
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    ' Non-string values keep exact matching. For example, @PaymentIsActive = True
                    ' gives "[PaymentIsActive] = @PaymentIsActive" even in this LIKE variant.
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                ' String values are sent as parameter values, so wildcard characters reach LIKE as
                ' data, not as SQL text.
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataTableLike = New clsDtqPayment
                    ldaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort. The filters are built first and the sort is appended last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' The same runtime-type test as in GetDataTableLike decides between LIKE and "="
                ' for each parameter separately, so one call can mix both kinds of condition.
                If TypeOf lspParam.Value Is String Then
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            ' The sort is validated only after all filters are built. A bad sort expression
            ' therefore throws even when every parameter name was valid.
            lstrSql = lstrSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataTableLikeSort = New clsDtqPayment
                    ldaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose PaymentID equals the given key. The table is empty when none match,
    ''' and nothing limits the result to a single row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngPaymentID As Long) As clsDtqPayment

        Dim lstrSql As String
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so @PaymentID is sent
                ' as a 64-bit integer.
                lcmSql.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataTable = New clsDtqPayment
                    ldaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The same key lookup as GetDataTable, with ORDER BY appended. The sort only changes the
    ''' result when more than one row shares the PaymentID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngPaymentID As Long) As clsDtqPayment

        Dim lstrSql As String
        Try
            ' The sort expression is validated while the SQL string is built, before the command
            ' exists. A rejected expression skips the query entirely.
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataTableSort = New clsDtqPayment
                    ldaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of qPayment, unfiltered and unsorted, into a new clsDsqPayment.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsqPayment

        Dim lstrSql As String
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSet = New clsDsqPayment
                    ' Passing "qPayment" makes Fill write into the dataset table of that name,
                    ' creating it if the dataset has none.
                    ldaAdapter.Fill(GetDataSet, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of qPayment into a new dataset, ordered by the validated sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsqPayment

        Dim lstrSql As String
        Try
            ' With no WHERE clause, ORDER BY follows the FROM clause directly. ValidOrderBy still
            ' runs first and throws on any expression that is not a plain column list.
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSetSort = New clsDsqPayment
                    ldaAdapter.Fill(GetDataSetSort, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset form of the equality filter. It returns all rows matching every parameter, or
    ''' all rows when none are given.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' The condition text is built from the parameter name alone, and the value never
                ' enters the SQL string, so only names must match columns.
                lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                ' The parameters are attached after the SQL is complete. Their count and names
                ' match the conditions joined into the WHERE clause.
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSet = New clsDsqPayment
                    ldaAdapter.Fill(GetDataSet, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset form of the equality filter plus a validated sort. With an empty ParamArray it
    ''' behaves like GetDataSetSort(strOrderBy, scConnection).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            ' The ORDER BY clause is appended whether or not a WHERE clause was written, so the
            ' sort applies to filtered and unfiltered results alike.
            lstrSql = lstrSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSetSort = New clsDsqPayment
                    ldaAdapter.Fill(GetDataSetSort, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset form of the LIKE filter. String values match by pattern and all other values by
    ''' equality, with no sort.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' The test is against String only. A Char value or a value typed as SqlString
                ' would take the "=" branch.
                If TypeOf lspParam.Value Is String Then
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSetLike = New clsDsqPayment
                    ldaAdapter.Fill(GetDataSetLike, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset form of LIKE filtering combined with a validated sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' Each string parameter adds a LIKE condition. Without wildcards in its value, a
                ' LIKE condition matches the same rows "=" would, apart from trailing-space
                ' handling.
                If TypeOf lspParam.Value Is String Then
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            ' The sort is appended after the WHERE clause and is validated here. Its failure is
            ' wrapped by the catch below like any query error.
            lstrSql = lstrSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSetLikeSort = New clsDsqPayment
                    ldaAdapter.Fill(GetDataSetLikeSort, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset form of the key lookup. Matching rows go into the "qPayment" table of a new
    ''' clsDsqPayment.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngPaymentID As Long) As clsDsqPayment

        Dim lstrSql As String
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                ' The key is bound as a parameter, not concatenated, so the SQL text stays the
                ' same for every PaymentID.
                lcmSql.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSet = New clsDsqPayment
                    ldaAdapter.Fill(GetDataSet, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset form of the key lookup with a validated ORDER BY appended to the fixed WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngPaymentID As Long) As clsDsqPayment

        Dim lstrSql As String
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID ORDER BY " & ValidOrderBy(strOrderBy)
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetDataSetSort = New clsDsqPayment
                    ' The sorted rows are written to the dataset table named "qPayment", like
                    ' every other dataset method here.
                    ldaAdapter.Fill(GetDataSetSort, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

#End Region 'Fill Methods

#Region "Get Methods"

    ''' <summary>
    ''' Runs the same query as GetDataSet(scConnection, lngPaymentID). It differs only in the label
    ''' used in its error message, and it can still return several rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngPaymentID As Long) As clsDsqPayment

        Dim lstrSql As String
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                ' If no row has this PaymentID, the dataset is returned with an empty "qPayment"
                ' table rather than Nothing.
                lcmSql.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetRecord = New clsDsqPayment
                    ldaAdapter.Fill(GetRecord, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset is filled with every row equal on all supplied columns, not just the first.
    ''' Callers wanting a single record must pick one from the "qPayment" table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' Conditions are joined with AND below, so passing two parameters narrows the
                ' result rather than widening it.
                lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetRecord = New clsDsqPayment
                    ldaAdapter.Fill(GetRecord, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The record form of the LIKE filter, returning every matching row in the dataset's "qPayment"
    ''' table.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        Dim lstrFilters As New List(Of String)
        Dim lstrSql As String
        Dim lspParam As SqlClient.SqlParameter
        Try
            lstrSql = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' A string value with wildcards can match many rows, so the returned dataset may
                ' hold more than one record.
                If TypeOf lspParam.Value Is String Then
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrFilters.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrFilters.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & Join(lstrFilters.ToArray(), " AND ")
            End If
            Using lcmSql As New SqlClient.SqlCommand(lstrSql, scConnection)
                lcmSql.CommandTimeout = 30
                lcmSql.Parameters.AddRange(aspParams)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSql)
                    GetRecordLike = New clsDsqPayment
                    ldaAdapter.Fill(GetRecordLike, "qPayment")
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the first DataRow from the qPayment table, or Nothing when the table is empty
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbqPayment.clsDrqPayment

        ' Nothing is the default result, so an empty source returns Nothing instead of throwing.
        GetDataRow = Nothing
        Try
            ' The query has no WHERE or ORDER BY, so the "first" row is whichever row the server
            ' returns first.
            Dim strSqlSELECT As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            ' The transaction is passed to the command. SqlClient requires a command on a
            ' connection with a pending local transaction to carry that transaction, and otherwise
            ' throws when the command runs.
            Using lcmSqlSELECT As New SqlClient.SqlCommand(strSqlSELECT, scConnection, stTransaction)
                lcmSqlSELECT.CommandTimeout = 30
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmSqlSELECT)
                    ' The whole source is loaded into this local typed table, and only its first
                    ' row is kept.
                    Using ldt As New clsDtqPayment
                        ldaAdapter.Fill(ldt)
                        If ldt.Rows.Count > 0 Then
                            ' The cast to clsDrqPayment succeeds only if clsDtqPayment creates
                            ' rows of that type. If it does not, an InvalidCastException is
                            ' raised, and the catch below wraps it.
                            GetDataRow = CType(ldt.Rows(0), clsDbqPayment.clsDrqPayment)
                        End If
                    End Using
                End Using
            End Using
        Catch abex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps Fill, transaction and cast failures alike, keeping the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

#End Region 'Get Methods

#End Region 'Shared Methods

End Class
