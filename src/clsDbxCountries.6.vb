' Reads rows of the xCountries table (CountryID, CountryName and CountryCode) from SQL Server into
' datasets. The GetRecord functions run on a connection and optional transaction supplied by the
' caller, and each returns a new clsDsxCountries. The Fill family loads rows into a dataset
' supplied by the caller. Each Fill either opens its own connection from g_strConnectionString or
' uses a connection passed in. Filters come from a CountryID key or from SqlParameter objects
' whose names become column names, and the Like variants compare string values with LIKE. Sort
' text passes through CheckedOrderBy before it is added to the SQL, and every error except a
' thread abort reaches the caller wrapped in an ApplicationException.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCountries

#Region "   Custom Code    "

    ''' <summary>
    ''' Returns the sort text unchanged after validation and throws ArgumentException for any other
    ''' text. Callers wrap that exception in their ApplicationException.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String

        ' The pattern accepts only a comma-separated list of column names, plain or in square
        ' brackets and optionally dotted, each optionally followed by ASC or DESC. For example,
        ' "[CountryName] DESC, CountryCode" passes, while quotes,
        ' parentheses, semicolons and dashes fail. The text is pasted into the SQL as is, so every
        ' sort path goes through this check.
        Dim strItem As String = "(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
        ' Nothing skips the match and is returned as is, but every caller in this class tests
        ' IsNullOrWhiteSpace first, so only non-blank text arrives here. The whole list is
        ' optional inside the anchors, so blank text would also match. IgnoreCase lets "asc" and
        ' "Desc" pass. Each item takes at most one direction word, so "CountryName ASC DESC"
        ' fails. In .NET, \w matches Unicode letters, digits and underscore.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", RegexOptions.IgnoreCase) Then
            ' Each caller throws this inside its own Try, so it becomes the inner exception of
            ' that caller's ApplicationException, and the outer message starts with the caller's
            ' prefix.
            Throw New ArgumentException("Invalid sort expression.")
        End If

        ' The text is returned untrimmed. Leading or trailing spaces that the pattern allowed go
        ' into the SQL unchanged, and the server ignores them.
        Return strOrderBy

    End Function

#End Region

#Region "  Data Retrieval  "

#Region "   GetRecord   "

#Region "       Key Field       "

    ''' <summary>
    ''' Runs on the caller's connection and transaction and returns a new clsDsxCountries whose
    ''' "xCountries" table holds the rows with this CountryID. When no row matches, the result is a
    ''' dataset with no rows, not Nothing. This method neither opens nor closes the connection, so
    ''' the caller owns its lifetime. A transaction that is not Nothing must belong to scConnection,
    ''' otherwise the command fails when it executes.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                     ByVal lngCountryID As Long) As clsDsxCountries

        Try
            ' The ID travels as a parameter, not as SQL text. Every query in this class selects
            ' the same three columns, so the "xCountries" table always has the same shape.
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries] " & _
                            "WHERE [CountryID] = @CountryID"

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                ' Thirty seconds is also SqlCommand's default. A query that runs longer raises a
                ' timeout error, which the handler below wraps.
                cmdSQLCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                cmdSQLCommand.Parameters.AddWithValue("@CountryID", lngCountryID)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)

                    ' Assigning to the function name sets the return value. If Fill then throws,
                    ' the exception carries on outward, so the partly filled dataset is never
                    ' returned.
                    GetRecord = New clsDsxCountries
                    adpSQLAdapter.Fill(GetRecord, "xCountries")

                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            ' The thread abort is rethrown unchanged so it keeps its type and is not wrapped by
            ' the general handler. This clause must stay ahead of the Exception clause, because
            ' Catch clauses are tested in order.
            Throw

        Catch oException As Exception

            ' The original exception is kept as InnerException and its message is appended, so
            ' callers see both this method's prefix and the server or validation text.
            Throw New ApplicationException( _
                            "clsDbxCountries.GetRecord: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Function

#End Region

#Region "       Search Parameters       "

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                ' A name without "@" would not match its placeholder in the SQL. This exception is
                ' thrown inside the Try, so it reaches the caller wrapped again with the GetRecord
                ' prefix. A Nothing entry in the array fails here on ParameterName with a
                ' NullReferenceException, which is wrapped the same way.
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If
                ' Trim removes every leading and trailing "@", not only the first, while the
                ' placeholder keeps the name exactly as given. The name is placed into the SQL
                ' text as a column name, so it must name a real column of xCountries, or the
                ' server rejects the query.
                colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
            Next

            ' When there are no conditions the WHERE keyword is left out entirely, because a WHERE
            ' with nothing after it is invalid SQL.
            If colWhereClauses.Count > 0 Then
                ' The conditions are joined with AND only, so a row must satisfy every parameter
                ' passed.
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdSQLCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter can belong to only one parameter collection at a time. Passing one
                ' that another command still holds raises ArgumentException, and that arrives
                ' wrapped.
                cmdSQLCommand.Parameters.AddRange(aspParams)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)

                    ' A new typed dataset is created on every call, so results from separate calls
                    ' never share rows.
                    GetRecord = New clsDsxCountries
                    adpSQLAdapter.Fill(GetRecord, "xCountries")

                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.GetRecord: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If

                ' The choice follows the runtime type of Value, not the parameter's DbType. A
                ' parameter holding DBNull or a number gets "=". For example, "@CountryID" holding
                ' the Long 5 gives "[CountryID] = @CountryID".
                If TypeOf (oParameter.Value) Is String Then
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParameter.ParameterName)
                Else
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
                End If
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdSQLCommand.CommandTimeout = 30

                ' The "@" check has already passed for every parameter, so the names in the SQL
                ' and in the collection line up.
                cmdSQLCommand.Parameters.AddRange(aspParams)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)

                    GetRecordLike = New clsDsxCountries
                    adpSQLAdapter.Fill(GetRecordLike, "xCountries")

                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.GetRecord: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Function

#End Region

#End Region

#Region "   Fill DataSet    "

#Region "       No Criteria     "

    ''' <summary>
    ''' Opens its own connection from the shared g_strConnectionString and loads every row into the
    ''' caller's dataset under "xCountries". DataAdapter.Fill appends to an existing table of that
    ''' name. If that table has a primary key, rows with matching keys are updated in place;
    ''' otherwise repeated calls add duplicate rows. Clearing the table first gives a fresh copy.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            Using scConnection As New SqlConnection(g_strConnectionString)

                ' The connection is opened explicitly. Fill leaves an already open connection
                ' open, and the connection is closed below.
                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                ' An exception skips this line. In that case the Using block's disposal closes the
                ' connection before the Catch handlers run.
                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Works like the no-criteria Fill, with an ORDER BY added when strOrderBy has text. Nothing,
    ''' empty or whitespace-only text adds no sort, which leaves a trailing space in the SQL that
    ''' the server ignores. CheckedOrderBy validates the text while the SQL string is built, before
    ''' any connection opens, so rejected text never reaches the server. For example, "CountryCode
    ''' DESC" gives "... FROM [xCountries] ORDER BY CountryCode DESC".
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries] " & _
                            If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & CheckedOrderBy(strOrderBy))

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        ' The rows are added in the order the server returns them, so the sort
                        ' carries into the DataTable's row order.
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

#End Region

#Region "       Search Parameters       "

    ''' <summary>
    ''' Uses the same WHERE building and "@" rule as the search-parameter GetRecord, but on its own
    ''' connection, with rows going into the caller's dataset. The filter is built and checked
    ''' before the connection opens, so a name without "@" fails without contacting the server.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If
                colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    ' The parameters join this command's collection, so the rule that a
                    ' SqlParameter can belong to only one collection applies here as well.
                    cmdSQLCommand.Parameters.AddRange(aspParams)

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If
                colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY after WHERE, so the sort is added only once all filter clauses
            ' are joined. Each piece starts with its own space because the base SELECT ends
            ' without one.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    cmdSQLCommand.Parameters.AddRange(aspParams)

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Filters as GetRecordLike does, with String values matched by LIKE and other values by "=",
    ''' but on its own connection and into the caller's dataset.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If

                ' Both kinds of comparison can be mixed in one call. For example, "@CountryName"
                ' set to "A%" and "@CountryID" set to the Long 7 give "[CountryName] LIKE
                ' @CountryName AND [CountryID] = @CountryID".
                If TypeOf (oParameter.Value) Is String Then
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParameter.ParameterName)
                Else
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
                End If
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    cmdSQLCommand.Parameters.AddRange(aspParams)

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's filter with a validated ORDER BY. The parameter loop runs before the
    ''' sort check, so a bad parameter name is reported before a bad sort expression.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If

                If TypeOf (oParameter.Value) Is String Then
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParameter.ParameterName)
                Else
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
                End If
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' A blank sort leaves the SQL ending at the WHERE clause, or at the table name when no
            ' parameters were passed.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    cmdSQLCommand.Parameters.AddRange(aspParams)

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

#End Region

#Region "       Key Field       "

    ''' <summary>
    ''' Loads the rows whose CountryID equals lngCountryID into the caller's dataset, on a
    ''' connection of its own. Filling several IDs one after another into the same dataset collects
    ''' all their rows in one "xCountries" table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngCountryID As Long)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries] " & _
                            "WHERE [CountryID] = @CountryID"

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    cmdSQLCommand.Parameters.AddWithValue("@CountryID", lngCountryID)

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' The sort is joined with a leading space here because the WHERE text ends without one. For a
    ''' single CountryID the sort changes the result only when more than one row has that ID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngCountryID As Long)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries] " & _
                            "WHERE [CountryID] = @CountryID" & _
                            If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckedOrderBy(strOrderBy))

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                    cmdSQLCommand.CommandTimeout = 30

                    cmdSQLCommand.Parameters.AddWithValue("@CountryID", lngCountryID)

                    Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                        adpSQLAdapter.Fill(dsDataSet, "xCountries")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

#End Region

#Region "   Nested Connection   "

#Region "       No Criteria     "

    ''' <summary>
    ''' Uses the caller's connection instead of g_strConnectionString and neither opens nor closes
    ''' it, so the caller controls its lifetime. The command is given no transaction. If the
    ''' connection has a pending local transaction, executing the command raises
    ''' InvalidOperationException, which arrives wrapped.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    ' Fill opens a closed connection for the duration of the fill and closes it
                    ' again. A connection that was already open stays open.
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Handles the sort like the self-connected FillSort but runs on the caller's connection. Here
    ''' strOrderBy comes before the connection, the reverse of the dataset-then-connection order in
    ''' Fill.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries] " & _
                            If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & CheckedOrderBy(strOrderBy))

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

#End Region

#Region "       Search Parameters       "

    ''' <summary>
    ''' Applies the search-parameter filter on the caller's connection. A call with only a dataset
    ''' and a connection binds to the no-criteria overload, because VB prefers a match without
    ''' ParamArray expansion; both return every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If
                colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                ' The same SqlParameter objects must not already sit in another command's
                ' collection, or AddRange throws.
                cmdSQLCommand.Parameters.AddRange(aspParams)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection and, like the other nested overloads, passes no transaction.
    ''' The sort is checked after the filter is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If
                colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                cmdSQLCommand.Parameters.AddRange(aspParams)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Applies FillLike's LIKE-or-equals filter on the caller's connection, with the same
    ''' transaction limit as the other nested overloads.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If

                If TypeOf (oParameter.Value) Is String Then
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParameter.ParameterName)
                Else
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
                End If
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                cmdSQLCommand.Parameters.AddRange(aspParams)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the LIKE filter and the validated sort on the caller's connection. The WHERE comes
    ''' first and the ORDER BY last, as SQL requires.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim oParameter As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries]"

            For Each oParameter In aspParams
                If Not oParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. " & _
                                        "Parameter: " & oParameter.ParameterName)
                End If

                If TypeOf (oParameter.Value) Is String Then
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParameter.ParameterName)
                Else
                    colWhereClauses.Add("[" & oParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParameter.ParameterName)
                End If
            Next

            If colWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                cmdSQLCommand.Parameters.AddRange(aspParams)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

#End Region

#Region "       Key Field       "

    ''' <summary>
    ''' Looks up the key on the caller's connection without a transaction, so it cannot run while
    ''' that connection has a pending local transaction. The key-field GetRecord accepts a
    ''' transaction for that case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngCountryID As Long)

        Try
            Dim strSelect As String = _
                        "SELECT [CountryID], [CountryName], [CountryCode] " & _
                            "FROM [xCountries] " & _
                            "WHERE [CountryID] = @CountryID"

            Using cmdSQLCommand As New SqlCommand(strSelect, scConnection)

                cmdSQLCommand.CommandTimeout = 30

                ' As in the other key lookups, the Long is sent as a bigint parameter and never
                ' enters the SQL text.
                cmdSQLCommand.Parameters.AddWithValue("@CountryID", lngCountryID)

                Using adpSQLAdapter As New SqlDataAdapter(cmdSQLCommand)
                    adpSQLAdapter.Fill(dsDataSet, "xCountries")
                End Using

            End Using

        Catch oException As System.Threading.ThreadAbortException

            Throw

        Catch oException As Exception

            Throw New ApplicationException( _
                            "clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & _
                                oException.Message, oException)

        End Try

    End Sub

#End Region

#End Region

#End Region

#End Region

End Class
