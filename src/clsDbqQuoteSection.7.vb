#Region "Namespaces"

Imports System.Data.SqlClient

#End Region

#Region "Code Behind"

#Region "DbQuery"

''' <summary>
'''     Contains data access functions for the queries associated with table "qQuoteSection".
''' </summary>
Partial Friend NotInheritable Class clsDbqQuoteSection

#Region "Public Functions"

    ''' <summary>
    '''     Pass in a SqlConnection/SqlTransaction and a number of named SqlParameter objects and return a DataSet containing query results.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    ''' <param name="stTransaction">A SqlTransaction within the above connection, or Nothing.</param>
    ''' <param name="aspParams">A list of named SqlParameters to be applied within the function.</param>
    ''' <remarks>
    '''     If any of the named SqlParameters are of type string, those parameters will be applied to the query as a LIKE comparison.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">
    '''     Thrown if a parameter name lacks the leading "@" or the query fails.
    ''' </exception>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection
#If Not Debug Then
        ' Debug builds compile without this Try, so callers there see raw SqlException and other
        ' exceptions instead of ApplicationException.
        Try
#End If

            ' Each parameter becomes one condition. Its name with the "@" trimmed off is bracketed
            ' as the column, so the name must match a column of qQuoteSection. Conditions are
            ' joined with AND, so a row must meet every one. For example, "@QuoteID" with a Long
            ' value gives "[QuoteID] = @QuoteID", and "@QuoteSectionDesc" with "Roof%" gives
            ' "[QuoteSectionDesc] LIKE @QuoteSectionDesc". With no parameters there is no WHERE
            ' clause and every row is returned.
            Dim strWheres As New List(Of String)
            ' Only values typed as String get LIKE. Any % or _ wildcards must already be in the
            ' value, since none are added here. A DBNull.Value is not a String, so it gets "=",
            ' which matches no NULL column while ANSI_NULLS is on.
            Dim strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' If this parameter is a string...
                If TypeOf sqlParam.Value Is String Then
                    ' ...construct the WHERE clause with a LIKE operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' ...construct the WHERE clause with an = operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSQL &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            ' The caller's SqlParameter objects are attached to this command as they are. A
            ' SqlParameter can sit in only one command's collection at a time, so pass new objects
            ' rather than ones already added to another command. stTransaction must be the
            ' transaction pending on scConnection, or Nothing when there is none. SqlClient
            ' refuses to run a command that leaves out a pending local transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' scConnection may be open or closed. SqlDataAdapter.Fill opens a closed
                ' connection for the fill and closes it again, and leaves an open one open.
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Create a new, empty DataSet containing just this table.
                    Dim dsReturnValue As New clsDsqQuoteSection
                    ' Fill the DataSet with the data from the table based on the query.
                    adpAdapter.Fill(dsReturnValue, "qQuoteSection")
                    ' Return the completed DataSet.
                    Return dsReturnValue
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            ' This handler must stay ahead of the general one so a thread abort is rethrown
            ' unchanged rather than wrapped. The runtime raises it again at the end of any catch
            ' block anyway.
            Throw
        Catch ex As Exception
            ' In release builds every failure arrives wrapped in a new ApplicationException with
            ' the original as InnerException. That includes the missing "@" exception thrown
            ' inside this Try. Debug builds compile without the Try, so the original exception
            ' propagates unwrapped.
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Function

    ''' <summary>
    '''     Pass in a SqlConnection/SqlTransaction, an order by clause, and a number of named SqlParameter objects and return a DataSet containing query results.
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause, without the words "ORDER BY".</param>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    ''' <param name="stTransaction">A SqlTransaction within the above connection, or Nothing.</param>
    ''' <param name="aspParams">A list of named SqlParameters to be applied within the function.</param>
    ''' <remarks>
    '''     If any of the named SqlParameters are of type string, those parameters will be applied to the query as a LIKE comparison.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">
    '''     Thrown if a parameter name lacks the leading "@" or the query fails.
    ''' </exception>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection
#If Not Debug Then
        Try
#End If

            ' Conditions are built exactly as in GetDataSetLike: strings get LIKE, all other
            ' values get "=", and the conditions are joined with AND.
            Dim strWheres As New List(Of String)
            Dim strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' If this parameter is a string...
                If TypeOf sqlParam.Value Is String Then
                    ' ...construct the WHERE clause with a LIKE operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' ...construct the WHERE clause with an = operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSQL &= " WHERE " & Join(strWheres.ToArray(), " AND ")
            ' Add the ORDER BY clause to the SQL string.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' strOrderBy is appended unchanged after any WHERE clause, for example
            ' "[QuoteSectionCode], [QuoteSectionID] DESC". It must be a valid ORDER BY list; for
            ' Nothing or a blank string ORDER BY is left out. The connection and
            ' transaction rules are the same as in GetDataSetLike.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Create a new, empty DataSet containing just this table.
                    Dim dsReturnValue As New clsDsqQuoteSection
                    ' Fill the DataSet with the data from the table based on the query.
                    adpAdapter.Fill(dsReturnValue, "qQuoteSection")
                    ' Return the completed DataSet.
                    Return dsReturnValue
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Function

    ''' <summary>
    '''     Pass in a SqlConnection/SqlTransaction and a key value and return a DataSet containing the requested records.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    ''' <param name="stTransaction">A SqlTransaction within the above connection, or Nothing.</param>
    Friend Shared Function GetDataSet(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal lngQuoteSectionID As Int64
    ) As clsDsqQuoteSection
#If Not Debug Then
        Try
#End If

            ' AddWithValue with an Int64 sends the key as BigInt. A key with no match still
            ' returns the DataSet, just with no rows.
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID"
            ' stTransaction must be the transaction pending on scConnection, or Nothing. The
            ' connection may be closed, because Fill opens and closes it around the query.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30
                ' Add the selection parameters.
                cmdToExecute.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                ' A new clsDsqQuoteSection is created on each call, so results never mix with an
                ' earlier call's rows.
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataSet with the data from the table based on the query.
                    Dim dsReturnValue As New clsDsqQuoteSection
                    adpAdapter.Fill(dsReturnValue, "qQuoteSection")
                    Return dsReturnValue
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Function

    ''' <summary>
    '''     Pass in a SqlConnection/SqlTransaction and a key value and return a DataSet containing the requested records.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    ''' <param name="stTransaction">A SqlTransaction within the above connection, or Nothing.</param>
    Friend Shared Function GetRecord(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal lngQuoteSectionID As Int64
    ) As clsDsqQuoteSection
#If Not Debug Then
        Try
#End If

            ' Same query as GetDataSet. A key with no match still returns the DataSet, with no
            ' rows.
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30
                ' Add the selection parameters.
                cmdToExecute.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataSet with the data from the table based on the query.
                    Dim dsReturnValue As New clsDsqQuoteSection
                    adpAdapter.Fill(dsReturnValue, "qQuoteSection")
                    Return dsReturnValue
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Function

    ''' <summary>
    '''     Pass in a SqlConnection/SqlTransaction and return a DataSet containing a single record from the database using named parameters passed in.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    ''' <param name="stTransaction">A SqlTransaction within the above connection, or Nothing.</param>
    ''' <param name="aspParams">A list of SqlParameters to be applied within the function.</param>
    Friend Shared Function GetRecord(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsDsqQuoteSection
#If Not Debug Then
        Try
#End If

            ' Every parameter gets "=", strings included, so % and _ in a value are compared
            ' literally. GetRecordLike turns string values into LIKE patterns. All rows that meet
            ' every condition are returned.
            Dim strWheres As New List(Of String)
            Dim strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Construct the WHERE clause with an = operator.
                strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSQL &= " WHERE " & Join(strWheres.ToArray(), " AND ")
            ' The parameter objects are attached to this command, so each one must not already
            ' belong to another command's collection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Create a new, empty DataSet containing just this table.
                    Dim dsReturnValue As New clsDsqQuoteSection
                    ' Fill the DataSet with the data from the table based on the query.
                    adpAdapter.Fill(dsReturnValue, "qQuoteSection")
                    ' Return the completed DataSet.
                    Return dsReturnValue
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Function

    ''' <summary>
    '''     Pass in a SqlConnection/SqlTransaction and return a DataSet containing a single record from the database using named parameters passed in.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    ''' <param name="stTransaction">A SqlTransaction within the above connection, or Nothing.</param>
    ''' <param name="aspParams">A list of SqlParameters to be applied within the function.</param>
    ''' <remarks>
    '''     If any of the named SqlParameters are of type string, those parameters will be applied to the query as a LIKE comparison.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">
    '''     Thrown if a parameter name lacks the leading "@" or the query fails.
    ''' </exception>
    Friend Shared Function GetRecordLike(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsDsqQuoteSection
#If Not Debug Then
        Try
#End If

            ' Strings get LIKE with the caller's own wildcards, and other values get "=". All rows
            ' that meet every condition are returned.
            Dim strWheres As New List(Of String)
            Dim strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' If this parameter is a string...
                If TypeOf sqlParam.Value Is String Then
                    ' ...construct the WHERE clause with a LIKE operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' ...construct the WHERE clause with an = operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSQL &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Create a new, empty DataSet containing just this table.
                    Dim dsReturnValue As New clsDsqQuoteSection
                    ' Fill the DataSet with the data from the table based on the query.
                    adpAdapter.Fill(dsReturnValue, "qQuoteSection")
                    ' Return the completed DataSet.
                    Return dsReturnValue
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Function

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
#If Not Debug Then
        Try
#End If
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' A new connection is built from g_strConnectionString on every call, so this cannot
            ' join a caller's transaction.
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30

                    ' Rows go into the caller's table "qQuoteSection", which the adapter creates
                    ' if it is missing. If that table has a primary key, rows whose key already
                    ' exists are refreshed in place. Otherwise a repeat fill appends duplicate
                    ' rows.
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                ' Disposal at End Using would also close the connection. If an exception is thrown
                ' before this line, Dispose still closes it.
                scConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string and an order by clause.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="strOrderBy">
    '''     An order by clause, without the words ORDER BY.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
#If Not Debug Then
        Try
#End If
            ' strOrderBy is appended unchanged and must be a valid ORDER BY list. For Nothing or a
            ' blank string ORDER BY is left out.
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                scConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string and named parameters passed in.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="aspParams">
    '''     A list of named SqlParameters to be applied within the function.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
#If Not Debug Then
        Try
#End If
            Dim strSql As String
            Dim strWheres As New List(Of String)

            ' Every parameter, strings included, gets "=", and the conditions are joined with AND.
            ' With no parameters, every row is filled in.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Construct the WHERE clause with an = operator.
                strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            ' The connection is opened here because this method owns it, and it is closed on
            ' disposal at End Using.
            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                cnConnection.Open()

                ' The caller's parameter objects are attached here, so they must not already
                ' belong to another command's collection.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30
                    ' Add the parameters.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                cnConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string, an order by clause, and named parameters passed in.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="strOrderBy">
    '''     An order by clause, without the words ORDER BY.
    ''' </param>
    ''' <param name="aspParams">
    '''     A list of named SqlParameters to be applied within the function.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
#If Not Debug Then
        Try
#End If
            Dim strSql As String
            Dim strWheres As New List(Of String)

            ' Conditions use "=" for every value, as in Fill with parameters. The ORDER BY list
            ' follows the WHERE clause.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Construct the WHERE clause with an = operator.
                strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")
            ' Add the ORDER BY clause to the SQL string to be executed.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' The ORDER BY is appended after the WHERE clause because SQL requires that order. For
            ' Nothing or a blank strOrderBy it is left out.
            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30
                    ' Add the parameters.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                cnConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string and named parameters passed in.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="aspParams">
    '''     A list of named SqlParameters to be applied within the function.
    ''' </param>
    ''' <remarks>
    '''     If any of the named SqlParameters are of type string, those parameters will be applied to the query as a LIKE comparison.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">
    '''     Thrown if a parameter name lacks the leading "@" or the query fails.
    ''' </exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
#If Not Debug Then
        Try
#End If
            Dim strSql As String
            Dim strWheres As New List(Of String)

            ' Strings get LIKE with whatever wildcards the value holds, and other values get "=".
            ' The conditions are joined with AND.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' If this parameter is a string...
                If TypeOf sqlParam.Value Is String Then
                    ' ...construct the WHERE clause with a LIKE operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' ...construct the WHERE clause with an = operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            ' A new connection is made on each call, so no caller transaction applies.
            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                cnConnection.Open()

                ' The caller's parameter objects are attached to this command, so each must not
                ' belong to another command's collection.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30
                    ' Add the parameters.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                cnConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string, an order by clause, and named parameters passed in.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="strOrderBy">
    '''     An order by clause, without the words ORDER BY.
    ''' </param>
    ''' <param name="aspParams">
    '''     A list of named SqlParameters to be applied within the function.
    ''' </param>
    ''' <remarks>
    '''     If any of the named SqlParameters are of type string, those parameters will be applied to the query as a LIKE comparison.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">
    '''     Thrown if a parameter name lacks the leading "@" or the query fails.
    ''' </exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
#If Not Debug Then
        Try
#End If
            Dim strSql As String
            Dim strWheres As New List(Of String)

            ' Strings get LIKE and other values get "=". strOrderBy is appended unchanged after
            ' the WHERE clause.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' If any parameters were passed in (and there should be!)...
            For Each sqlParam In aspParams
                ' Insist that the parameter name begin with "@".
                If Not (sqlParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' If this parameter is a string...
                If TypeOf sqlParam.Value Is String Then
                    ' ...construct the WHERE clause with a LIKE operator.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' ...construct the WHERE clause with an = operator otherwise.
                    strWheres.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL string to be executed.
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")
            ' Add the ORDER BY clause to the SQL string to be executed.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' For Nothing or a blank strOrderBy ORDER BY is left out.
            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                cnConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30
                    ' Add the parameters.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                cnConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string and a key value. Only one record should be returned.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngQuoteSectionID As Int64)
#If Not Debug Then
        Try
#End If
            ' A key with no match adds no rows to the caller's DataSet. Rows already in it are
            ' left as they are.
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID"

            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                scConnection.Open()

                ' AddWithValue with an Int64 sends the key as BigInt.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30
                    ' Add the selection parameters.
                    cmdToExecute.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table based on the query.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                scConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet using the application's connection string, an order by clause, and a key value.
    '''     Only one record should be returned.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngQuoteSectionID As Int64)
#If Not Debug Then
        Try
#End If
            ' strOrderBy still has to be a valid ORDER BY list even though the key filter narrows
            ' the rows.
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' A new connection is made on each call. The explicit Close below is repeated by
            ' Dispose at End Using.
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' Must open the connection before the execute.
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Don't let these run forever.
                    cmdToExecute.CommandTimeout = 30
                    ' Add the selection parameters.
                    cmdToExecute.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Fill the DataSet with the data from the table based on the query.
                        adpAdapter.Fill(dsDataSet, "qQuoteSection")
                    End Using
                End Using

                scConnection.Close()
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet based on a passed-in SqlConnection.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="scConnection">
    '''     A SqlConnection that you manage.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
#If Not Debug Then
        Try
#End If
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' No transaction is set on this command, so it fails if scConnection has a pending
            ' local transaction. The connection may be open or closed, because Fill opens a closed
            ' one and closes it again.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30

                ' Rows are added to the caller's "qQuoteSection" table. Without a primary key on
                ' that table, a second fill duplicates the rows.
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataSet with the data from the table.
                    adpAdapter.Fill(dsDataSet, "qQuoteSection")
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

    ''' <summary>
    '''     Populate a passed-in DataSet based on a passed-in SqlConnection and an order by clause.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''     To be filled with data from the query.
    ''' </param>
    ''' <param name="strOrderBy">
    '''     An order by clause, without the words ORDER BY.
    ''' </param>
    ''' <param name="scConnection">A SqlConnection that you manage.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
#If Not Debug Then
        Try
#End If
            Dim strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' No transaction is set, so scConnection must have no pending local transaction.
            ' strOrderBy is appended unchanged and must be a valid ORDER BY list.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Don't let these run forever.
                cmdToExecute.CommandTimeout = 30

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataSet with the data from the table.
                    adpAdapter.Fill(dsDataSet, "qQuoteSection")
                End Using
            End Using
#If Not Debug Then
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
        End Try
#End If
    End Sub

#End Region

End Class

#End Region

#End Region
