' Reads the xConfigurations table, whose rows carry ConfigurationKey, ConfigurationPC and
' ConfigurationValue, into typed tables, typed datasets or a single typed row. Every method builds
' one SELECT over those three columns. It then leaves the query unfiltered, filters on the fixed
' key and PC pair, or filters with a WHERE list built from caller-supplied SqlParameters, and may
' append ORDER BY. Results are filled through a SqlDataAdapter with a 30-second command timeout.
' The transaction overloads run on the caller's connection and transaction and return only the
' first row or Nothing; all methods let thread aborts pass and rewrap every other failure as
' ApplicationException.
#Region "Namespaces"

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsDbxConfigurations

#Region "Public methods (read-only)"

#Region "GetDataTableLikeSort"

    ''' <summary>
    ''' Returns the rows matching every parameter, sorted by strOrderBy. strOrderBy is appended as
    ''' it stands, so it must be a valid ORDER BY list such as "[ConfigurationKey],
    ''' [ConfigurationPC] DESC". An empty string leaves out ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtxConfigurations
        ' Any failure below, including the ApplicationException raised by the '@' check, reaches
        ' the generic Catch at the end. It is therefore rethrown wrapped once more, with the
        ' original kept as InnerException.
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            ' Base query; an optional WHERE list and ORDER BY are appended to it in that order.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            ' Each parameter name doubles as a column name, so "@ConfigurationPC" filters
            ' [ConfigurationPC]. A name that is not a column of xConfigurations makes the SQL fail
            ' at execution, not here.
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the same name is written into the SQL text
                ' as the placeholder the parameter binds to.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' A String value such as "Main%" gets LIKE, so % and _ act as wildcards. Any other
                ' value, such as an Integer 5 or a Value of Nothing or DBNull, fails the TypeOf
                ' test and gets =.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes every leading and trailing '@', so "@ConfigurationKey" becomes
                    ' the bracketed column [ConfigurationKey].
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added and every row is read. With a String key and an
            ' Integer PC the result is " WHERE [ConfigurationKey] LIKE @ConfigurationKey AND
            ' [ConfigurationPC] = @ConfigurationPC".
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Add the ORDER By clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds; a query that exceeds it throws SqlException, which
                ' the Catch below wraps. The same SqlParameter objects are then attached to this
                ' command, and ADO.NET lets a parameter belong to only one collection, so callers
                ' should pass fresh instances per call.
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the data table
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' Fill opens scConnection if it is closed and closes it again afterwards; an
                    ' already open connection is left open.
                    GetDataTableLikeSort = New clsDtxConfigurations()
                    ' An empty result still returns a table, one with zero rows, never Nothing.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrowing here keeps thread aborts out of the generic handler so they are not
            ' wrapped as ApplicationException.
            Throw
        Catch ex As Exception
            ' The prefix text and the inner exception let callers see both the method context and
            ' the original SqlException or ArgumentException.
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Matches both columns with =, so wildcard characters in the arguments are compared literally.
    ''' Returns a typed table holding every matching row, or an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDtxConfigurations
        Try
            ' Both conditions must hold; a row that matches only the key or only the PC is not
            ' returned.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                ' AddWithValue takes its type from the String argument. Passing Nothing leaves the
                ' parameter without a value, so execution fails and surfaces as
                ' ApplicationException.
                sqlCmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                sqlCmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTable = New clsDtxConfigurations()
                    ' Fill handles the connection the same way as in GetDataTableLikeSort: it
                    ' opens a closed connection for the call and then closes it.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataTableSort"

    ''' <summary>
    ''' Same exact-pair query as GetDataTable, with strOrderBy appended verbatim when it is not
    ''' Nothing, empty or whitespace.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDtxConfigurations
        Try
            ' For strOrderBy "[ConfigurationValue] DESC" the text ends "... AND [ConfigurationPC]
            ' = @ConfigurationPC ORDER BY [ConfigurationValue] DESC"; for "   " nothing is
            ' appended.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                sqlCmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableSort = New clsDtxConfigurations()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here are reported with the same message prefix as GetDataTable.
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Reads the whole table, unfiltered and unordered, into a new typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsDsxConfigurations()
                    ' The rows go into the dataset table named "xConfigurations"; Fill creates a
                    ' table by that name if the dataset has none.
                    sdaAdapter.Fill(GetDataSet, "xConfigurations")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Whole-table read like GetDataSet, with an ORDER BY added only when strOrderBy has visible
    ''' text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxConfigurations
        Try
            ' strOrderBy must be a valid ORDER BY list such as "[ConfigurationKey],
            ' [ConfigurationPC]", because it becomes part of the SQL as written.
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetSort = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSetSort, "xConfigurations")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet with SqlParameters"

    ''' <summary>
    ''' Filters with = for every parameter, strings included, so "Main%" matches only the literal
    ''' text Main%. Use GetDataSetLike for wildcard matching.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxConfigurations
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Each clause takes the form "[Column] = @Column"; several clauses are joined with
                ' AND on the next line, so a row must satisfy all of them.
                sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray produces the same query as the unfiltered GetDataSet.
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the dataset
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSet, "xConfigurations")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSetSort with SqlParameters"

    ''' <summary>
    ''' Equality filter as in the parameter overload of GetDataSet, followed by an optional verbatim
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxConfigurations
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE list has to be appended before ORDER BY, because SQL requires that clause
            ' order.
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Add the order by clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the dataset
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetSort = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSetSort, "xConfigurations")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSetLike with SqlParameters"

    ''' <summary>
    ''' Wildcard variant of the parameter overload of GetDataSet, built with the same LIKE-or-= rule
    ''' as GetDataTableLikeSort, filling a dataset instead of a table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxConfigurations
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Only String values use LIKE; for example, an Integer PC value still produces
                ' "[ConfigurationPC] = @ConfigurationPC".
                If TypeOf spParam.Value Is String Then
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the dataset
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetLike = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSetLike, "xConfigurations")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSetLikeSort with SqlParameters"

    ''' <summary>
    ''' Combines the LIKE-or-= filter with an optional ORDER BY, matching GetDataTableLikeSort
    ''' except that the rows land in the dataset table "xConfigurations".
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxConfigurations
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Add the order by clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the dataset
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetLikeSort = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSetLikeSort, "xConfigurations")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Exact key and PC match, as in GetDataTable, but returning a typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                sqlCmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSet, "xConfigurations")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Exact key and PC match with an optional verbatim ORDER BY, filled into the dataset table
    ''' "xConfigurations".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                sqlCmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetSort = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetDataSetSort, "xConfigurations")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Runs the same exact-pair query as GetDataSet(scConnection, key, PC). The whole dataset is
    ''' returned, and the number of matching rows is not checked, so callers must test it for zero
    ''' rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDsxConfigurations
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                sqlCmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecord = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetRecord, "xConfigurations")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures carry the GetRecord prefix, unlike the otherwise identical GetDataSet
            ' overload.
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord with SqlParameters"

    ''' <summary>
    ''' Equality-only parameter filter as in GetDataSet; with no parameters every row is returned,
    ''' not a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsxConfigurations
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the dataset
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecord = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetRecord, "xConfigurations")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-= variant of GetRecord; a String value with % can match many rows, all of which are
    ''' returned in the dataset.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsxConfigurations
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' For example, "@ConfigurationKey" = "App%" yields "[ConfigurationKey] LIKE
                ' @ConfigurationKey", while a non-String value yields =.
                If TypeOf spParam.Value Is String Then
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the dataset
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecordLike = New clsDsxConfigurations()
                    sdaAdapter.Fill(GetRecordLike, "xConfigurations")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#Region "Public methods (read-only) with transaction"

#Region "GetDataRow with transaction"

    ''' <summary>
    ''' Reads the unfiltered table inside the caller's transaction and returns only its first row.
    ''' With no ORDER BY, SQL does not define which row that is.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrxConfigurations
        ' Presetting Nothing means an empty result returns Nothing instead of raising an error.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            ' The command joins stTransaction, which must have been begun on scConnection; that
            ' connection is therefore already open, so Fill neither opens nor closes it.
            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' A temporary typed table receives the rows; only the first one is handed
                    ' back.
                    Using dtData As New clsDtxConfigurations()
                        sdaAdapter.Fill(dtData)
                        ' The DirectCast requires the typed table to produce clsDrxConfigurations
                        ' rows; otherwise InvalidCastException is thrown and wrapped below. Rows
                        ' after the first are ignored.
                        If dtData.Rows.Count > 0 Then GetDataRow = DirectCast(dtData.Rows(0), clsDrxConfigurations)
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filtered form of GetDataRow: each parameter adds an = clause joined by AND, and the first
    ''' matching row, or Nothing, is returned within the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrxConfigurations
        GetDataRow = Nothing
        Try

            ' Build a list of WHERE clauses based on the provided SqlParameters
            Dim sstrWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Strings are compared with = here, so wildcards in a String value match only
                ' literally.
                sstrWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters this reduces to the unfiltered GetDataRow query.
            If sstrWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(sstrWhereClauses.ToArray(), " AND ")

            ' Open the command
            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Setup the data adapter and fill the data table
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Using dtData As New clsDtxConfigurations()
                        sdaAdapter.Fill(dtData)
                        ' When several rows match, only the first is returned, and without ORDER
                        ' BY which row that is remains undefined.
                        If dtData.Rows.Count > 0 Then GetDataRow = DirectCast(dtData.Rows(0), clsDrxConfigurations)
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

End Class
