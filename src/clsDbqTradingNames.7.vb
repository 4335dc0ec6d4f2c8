' Reads and deletes rows of qTradingNames through ADO.NET, always working with the same four
' columns: TradingNameID, TradingNameDescription, CompanyID and TradingNameCode. The select
' overloads load rows into a DataSet table named "qTradingNames". They can load every row, one
' TradingNameID, or rows matched by SqlParameters whose names double as column names. The Like
' variants compare string values with LIKE, and the Sort variants append an ORDER BY only after
' IsSafeOrderBy accepts it. Overloads that take an SqlTransaction enlist their command in it; two
' Delete overloads open their own connection from g_strConnectionString. Every failure except a
' thread abort reaches the caller as an ApplicationException wrapping the original.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqTradingNames

#Region "  Select Commands  "

    ''' <summary>
    ''' Loads every row into the DataSet over the caller's connection. The adapter opens the
    ''' connection if it is closed and closes it again afterwards, but leaves an already open
    ''' connection open.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        Try
            ' The same four-column list appears in every select here, so a DataTable filled by
            ' different overloads keeps the same shape.
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                ' The timeout is in seconds and applies only to this command; 30 is also
                ' SqlCommand's own default.
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill appends to the table named "qTradingNames" and creates it on first use.
                    ' Filling twice without clearing adds the rows again, unless the table has a
                    ' primary key, in which case matching rows are refreshed.
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This handler must stay ahead of the general Exception handler below, or the abort
            ' would be wrapped in an ApplicationException and lose its type.
            Throw ' Thread terminating.
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers can still reach
            ' SqlException details such as the error number.
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same as the unfiltered Fill, but adds an ORDER BY. A null, empty or blank strOrderBy leaves
    ''' the result unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection)
        Try
            ' The sort text is checked before any SQL is built. A rejection is caught by the
            ' general handler below and re-wrapped, so the caller sees "clsDbqTradingNames.Fill:
            ' Error retrieving data..." followed by "Invalid sort order: ...", with this exception
            ' as InnerException.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The sort text is pasted into the SQL rather than bound as a parameter, which is why
            ' it is checked first. For example, "TradingNameCode DESC" gives "... FROM
            ' [qTradingNames] ORDER BY TradingNameCode DESC".
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Filters by equality on one column per parameter, joined with AND. With no parameters, no
    ''' WHERE is added and every row is loaded, the same as the first Fill.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                ' The leading '@' is required because each name is used twice: stripped, it
                ' becomes the column name; kept, it is the placeholder SqlClient binds by name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@CompanyID" yields "[CompanyID] = @CompanyID". Trim removes '@'
                ' from both ends of the name, and the remaining name must match a column of
                ' qTradingNames or the server rejects the query.
                aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Two parameters, @CompanyID and @TradingNameCode, give "WHERE [CompanyID] =
            ' @CompanyID AND [TradingNameCode] = @TradingNameCode". Conditions can only be
            ' combined with AND.
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are added as they are. A SqlParameter can
                ' belong to only one SqlParameterCollection, so reusing the same instances in
                ' another call fails.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Combines the parameter filter with a validated sort. The ORDER BY is appended only after the
    ''' WHERE clause is complete, because SQL requires it to come last.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")
            ' This check runs after the WHERE text is built but before any command is created, so
            ' nothing reaches the server when the sort text is rejected.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' For example, @CompanyID with "TradingNameDescription" gives "... WHERE [CompanyID] =
            ' @CompanyID ORDER BY TradingNameDescription".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLText = strSQLText & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Like the parameter Fill, except each condition uses LIKE or = depending on the parameter's
    ''' value. Wildcards are not added here, so the caller puts % or _ into the string value itself.
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A String gives LIKE; anything
                ' else gives =, including numbers, dates, DBNull and a parameter whose Value was
                ' never set.
                If TypeOf spParam.Value Is String Then
                    ' For example, @TradingNameDescription = "North%" gives
                    ' "[TradingNameDescription] LIKE @TradingNameDescription" and matches
                    ' descriptions that start with "North". A value without wildcards compares the
                    ' whole text, much like =.
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' For example, @CompanyID = 7 (an Integer) gives "[CompanyID] = @CompanyID".
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The LIKE-or-= filter of FillLike followed by the validated ORDER BY. Mixed parameters are
    ''' allowed, such as a string LIKE on the description together with a numeric = on CompanyID.
    ''' </summary>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")
            ' The sort text is checked only after the WHERE text is built, but still before the
            ' command exists, so a rejected sort never sends a query.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLText = strSQLText & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the rows whose TradingNameID equals the given value. If no row matches, the table is
    ''' still created with its columns but gains no rows, and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, lngTradingNameID As Long)
        Try
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter's SQL type from the Long argument, giving a
                ' bigint parameter.
                scmCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Combines the fixed TradingNameID filter with a validated ORDER BY appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, lngTradingNameID As Long)
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same query as the unfiltered Fill, but the command joins stTransaction, which must belong to
    ''' scConnection. SqlClient requires every command on a connection with a pending local
    ''' transaction to carry that transaction, and reads made through it see that transaction's
    ''' uncommitted changes.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction)
        Try
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The transactional form of the sorted, unfiltered load; the sort text is checked before the
    ''' SQL is built.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction)
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The transactional form of the parameter filter, using equality for every parameter,
    ''' including strings.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The transactional form of the filtered, sorted load. The ORDER BY follows the WHERE text and
    ''' is checked before the command is created.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLText = strSQLText & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The transactional form of FillLike. String values use LIKE and other values use =.
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The transactional form of FillLikeSort: LIKE-or-= conditions, then a validated ORDER BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLText = strSQLText & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The transactional form of the single-ID load. If the ID is absent, no rows are added and no
    ''' error is raised.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, lngTradingNameID As Long)
        Try
            Dim strSQLText As String =
             "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

            Using scmCommand As New SqlCommand(strSQLText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qTradingNames")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Thread terminating.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Fill: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a comma-separated list of column names, each optionally followed by ASC or DESC, is
    ''' accepted. So "[CompanyID], TradingNameDescription DESC" passes, while text containing
    ''' other words, a semicolon, quote, parenthesis or minus sign fails. Nothing is treated as an
    ''' empty string, and an empty or blank string passes; the callers then leave out ORDER BY.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(strOrderBy As String) As Boolean
        Return SQLHelper.IsColumnList(If(strOrderBy, ""))
    End Function

#End Region

#Region "  Delete Commands  "

    ''' <summary>
    ''' Deletes by TradingNameID on a new connection built from g_strConnectionString. Because that
    ''' connection is separate, the delete takes no part in any transaction the caller holds
    ''' elsewhere. The affected-row count is discarded, so a missing ID goes unreported.
    ''' </summary>
    Friend Shared Sub Delete(lngTradingNameID As Long)
        Try
            Dim strSQLText As String =
              "DELETE FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

            Using scmConnection As New SqlConnection(g_strConnectionString)
                ' The connection must be opened explicitly here; unlike the data adapter,
                ' ExecuteNonQuery does not open it.
                scmConnection.Open()
                Using scmCommand As New SqlCommand(strSQLText, scmConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                    scmCommand.ExecuteNonQuery()
                End Using
                ' End Using would also close the connection, and it does so even when the command
                ' throws.
                scmConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException

            Throw ' Thread terminating.

        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Delete: Error deleting data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching every parameter by equality, on its own connection. With no
    ''' parameters, the text stays "DELETE FROM [qTradingNames]" with no WHERE clause, so every row
    ''' in qTradingNames is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter
            strSQLText =
             "DELETE FROM [qTradingNames]"

            Using scmConnection As New SqlConnection(g_strConnectionString)
                ' The connection is opened before the parameter names are checked. A name without
                ' '@' throws here while the connection is open, and End Using then closes it.
                scmConnection.Open()
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' For example, @CompanyID = 3 gives "DELETE FROM [qTradingNames] WHERE [CompanyID]
                ' = @CompanyID".
                If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")
                Using scmCommand As New SqlCommand(strSQLText, scmConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    scmCommand.ExecuteNonQuery()
                End Using
                scmConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw ' Thread terminating.

        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Delete: Error deleting data from table ""qTradingNames"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes by ID on the caller's connection, which must already be open because ExecuteNonQuery
    ''' does not open it. The command carries no transaction, so SqlClient rejects it if the
    ''' connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, lngTradingNameID As Long)
        Try
            Dim strSQLText As String =
              "DELETE FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException

            Throw ' Thread terminating.

        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Delete: Error deleting data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caller's-connection form of the parameter delete. It uses the same equality conditions,
    ''' and with no parameters it deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLText As String
            Dim aspLocalParams As List(Of String) = New List(Of String)
            Dim spParam As SqlParameter

            strSQLText =
             "DELETE FROM [qTradingNames]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aspLocalParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' All conditions are joined with AND, so a row is deleted only when it matches every
            ' parameter.
            If aspLocalParams.Count > 0 Then strSQLText = strSQLText & " WHERE " & Join(aspLocalParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQLText, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException

            Throw ' Thread terminating.

        Catch ex As Exception
            Throw New ApplicationException("clsDbqTradingNames.Delete: Error deleting data from table ""qTradingNames"": " & ex.Message, ex)
        End Try
    End Sub


#End Region

End Class
