Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPostcodes

#Region "GetDataSet"

    ''' <summary>
    ''' Retrieve data from table "xPostcodes"
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngPostcodeID As Int64) As clsDsxPostcodes

        ' Uses the caller's connection and transaction as given, and never commits or disposes
        ' them, so the call can run inside a larger unit of work. An ID with no row returns a
        ' dataset whose xPostcodes table has no rows, not Nothing and not an error.
        Try
            ' The key is sent as a parameter rather than concatenated, so the statement text is
            ' the same for every ID.
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes] " & _
                                    "WHERE [PostcodeID] = @PostcodeID"

            ' Binding the transaction enlists the command in it. SqlClient refuses to run a
            ' command without the transaction while the connection has a local transaction open,
            ' so pass Nothing only when none is active.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds, which is the SqlCommand default, written out so each method in
                ' this class states the same limit. A longer query raises a SqlException, which
                ' the handler below wraps.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the value, so the Int64 argument is sent
                ' as bigint.
                scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                ' The adapter only borrows the command. Fill runs the SELECT and, if the
                ' connection is closed, opens it for the read and closes it again afterwards; an
                ' open connection stays open.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' create dataset
                    GetDataSet = New clsDsxPostcodes

                    ' populate DataSet
                    daAdapter.Fill(GetDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Caught first so a thread abort passes through unchanged instead of being wrapped by
            ' the general handler below.
            Throw
        Catch ex As Exception
            ' Any other failure, including SQL errors, timeouts and bad arguments, reaches callers
            ' only as an ApplicationException. Its message starts with the method name and its
            ' InnerException holds the original, so code that catches SqlException directly will
            ' never see one.
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Retrieve a specified record
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal lngPostcodeID As Int64) As clsDsxPostcodes

        ' Runs the same statement and gives the same result as GetDataSet for the same ID.
        ' Ownership of the connection and transaction stays with the caller in the same way.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes] " & _
                                    "WHERE [PostcodeID] = @PostcodeID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Zero rows come back, not an error, when no record carries this ID.
                scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' create dataset
                    GetRecord = New clsDsxPostcodes

                    ' populate DataSet
                    daAdapter.Fill(GetRecord, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes


        ' Builds the WHERE clause from the parameters themselves. Each parameter's name, minus its
        ' '@', is taken as a column of xPostcodes and compared by equality, and all conditions are
        ' joined with AND. For example @PostcodeNumber = "2000" yields SELECT [PostcodeID],
        ' [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeNumber] = @PostcodeNumber.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            ' An empty array skips the loop and leaves lstWhere empty, so every row of the table
            ' is returned. A Nothing element fails here with a NullReferenceException, which is
            ' wrapped like any other error.
            For Each spParam In aspParams

                ' The name serves both as the SQL placeholder and as the column name, so it must
                ' start with '@'. This throw happens inside the Try, so it reaches the caller
                ' wrapped, with this text appended to the GetRecord error message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                ' Trim strips '@' from both ends, so "@PostcodeID" gives the column [PostcodeID].
                ' A name that is not a real column of xPostcodes passes this step and fails only
                ' when SQL Server compiles the statement.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next spParam

            ' Two parameters, @PostcodeID and @PostcodeNumber, give WHERE [PostcodeID] =
            ' @PostcodeID AND [PostcodeNumber] = @PostcodeNumber. With none, the statement ends
            ' after the FROM clause.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command, and
                ' SqlClient lets a parameter belong to only one command's collection at a time, so
                ' pass fresh parameter objects on each call. A DBNull value produces "= NULL",
                ' which under SQL Server's default ANSI_NULLS setting matches no row.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' create dataset
                    GetRecord = New clsDsxPostcodes

                    ' populate DataSet
                    daAdapter.Fill(GetRecord, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use 'LIKE' for comparison</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes

        ' Works like the parameter-array GetRecord except for the operator. A parameter whose
        ' Value is a String is matched with LIKE, so the caller supplies any wildcards. Every
        ' other value, including Nothing and DBNull, is matched with '='.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                ' The test is on the runtime type of Value, not on DbType. For example
                ' @PostcodeNumber = "20%" yields [PostcodeNumber] LIKE @PostcodeNumber and returns
                ' every number beginning with 20. Note that '_' and '[' inside the string also act
                ' as LIKE wildcards.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If


            Next spParam

            If lstWhere.Count > 0 Then
                ' Conditions are still joined with AND, so every LIKE and '=' test must hold for a
                ' row to be returned.
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' create dataset
                    GetRecordLike = New clsDsxPostcodes

                    ' populate DataSet
                    daAdapter.Fill(GetRecordLike, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Fill"

    ''' <summary>
    ''' Retrieve all records
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Unlike the methods above, this one creates, opens and disposes its own connection from
        ' g_strConnectionString and runs with no transaction, so it cannot take part in a caller's
        ' transaction.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes]"

            ' The Using block disposes the connection even when Open or Fill throws, so the error
            ' path leaves no connection open.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Opened explicitly because this method owns the connection; otherwise Fill would
                ' open and close it by itself.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Rows go into the caller's DataSet under the table name xPostcodes, which is
                    ' added if missing. Filling the same DataSet twice appends the rows again
                    ' unless the table has a primary key, in which case rows with matching keys
                    ' are refreshed instead.
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                ' Dispose at End Using would also close the connection; this explicit Close runs
                ' only on the success path.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors from opening the connection, such as an unreachable server, are wrapped here
            ' as well.
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve all records
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String)

        ' strOrderBy is spliced into the SQL text as it is, not sent as a parameter, so it must be
        ' a valid ORDER BY list such as "[PostcodeNumber] DESC". Nothing, empty or whitespace
        ' leaves the query unsorted. The trailing space after [xPostcodes] keeps the two parts
        ' apart.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes] " & _
                                    If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The rows arrive in the sorted order, but that order carries over to the
                    ' DataTable only when the table starts empty, because rows refreshed by key
                    ' keep their existing position.
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use '=' for comparison</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)


        ' Combines the WHERE building of the parameter-array GetRecord with the self-managed
        ' connection of Fill. Every parameter, string or not, is compared with '='; FillLike is
        ' the pattern-matching variant.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                ' Validation runs before any connection is opened, so a bad name costs no round
                ' trip to the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next spParam

            ' With no parameters this loads the whole table, the same as Fill(dsDataSet).
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use '=' for comparison</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)


        ' Clauses are appended in the order SQL requires, WHERE first and then ORDER BY. With
        ' @PostcodeNumber and strOrderBy "[PostcodeID]", the text becomes ... WHERE
        ' [PostcodeNumber] = @PostcodeNumber ORDER BY [PostcodeID].
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The leading space is needed because the text so far ends with either "[xPostcodes]"
            ' or a parameter name, with no trailing space.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use 'LIKE' for comparison</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlParameter)


        ' Same LIKE-for-strings rule as GetRecordLike, on a connection this method opens and
        ' disposes itself.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                ' For example @PostcodeNumber = "3%" together with @PostcodeID = 7L gives WHERE
                ' [PostcodeNumber] LIKE @PostcodeNumber AND [PostcodeID] = @PostcodeID.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If


            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are attached only after the SQL text is complete. SQL Server
                    ' matches them to placeholders by name, so their order in the array does not
                    ' matter.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use 'LIKE' for comparison</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As SqlParameter)


        ' LIKE matching plus sorting: the WHERE clause is built as in FillLike, then ORDER BY
        ' strOrderBy is appended when it is not blank.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If


            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' For example "20%" on @PostcodeNumber with strOrderBy "[PostcodeNumber]" returns the
            ' numbers starting with 20 in ascending order.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve a specified record
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal lngPostcodeID As Int64)

        ' Single-record lookup on a connection this method owns. The rows are added to the
        ' caller's DataSet rather than returned, so an ID with no row adds nothing, apart from
        ' creating the xPostcodes table if it is absent.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes] " & _
                                    "WHERE [PostcodeID] = @PostcodeID"

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve a specified record
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal lngPostcodeID As Int64)

        ' The space after @PostcodeID separates the WHERE and ORDER BY parts. A blank strOrderBy
        ' leaves only that trailing space, which SQL Server ignores. Sorting a lookup by ID
        ' changes the output only if more than one row shares that ID.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes] " & _
                                    "WHERE [PostcodeID] = @PostcodeID " & _
                                    If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' populate DataSet
                        daAdapter.Fill(dsDataSet, "xPostcodes")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve all records
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)

        ' Runs on a connection the caller supplies and leaves it open or closed as it was. No
        ' transaction is attached, so if the connection has a local transaction active, SqlClient
        ' rejects the command. Only GetDataSet and the GetRecord methods accept a transaction.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Fill opens a closed connection just for the read and then closes it; an already
                ' open connection stays open for the caller.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' populate DataSet
                    daAdapter.Fill(dsDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve all records
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)

        ' Same splice of strOrderBy as the FillSort without a connection argument, here run on the
        ' caller's connection.
        Try
            Dim strSql As String = "SELECT [PostcodeID], [PostcodeNumber] " & _
                                    "FROM [xPostcodes] " & _
                                    If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' populate DataSet
                    daAdapter.Fill(dsDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use '=' for comparison</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams() As SqlParameter)


        ' Parameter-array equality filter on the caller's connection. No transaction is taken, so
        ' the same rule about an active local transaction applies.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' A parameter already attached to another command's collection makes AddRange
                ' throw; that error is wrapped like the rest.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' populate DataSet
                    daAdapter.Fill(dsDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use '=' for comparison</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)


        ' Combines the equality filter, optional ORDER BY and the caller's connection. The SQL
        ' text is fully assembled before the command is created.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' populate DataSet
                    daAdapter.Fill(dsDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use 'LIKE' for comparison</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)


        ' LIKE-for-strings filter on the caller's connection. Wildcards inside each string value
        ' decide how widely it matches.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If


            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' populate DataSet
                    daAdapter.Fill(dsDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Retrieve specified records
    ''' </summary>
    ''' <remarks>Parameters with value of type string will use 'LIKE' for comparison</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter)


        ' The most general variant: LIKE for strings, '=' for other values, optional ORDER BY, the
        ' caller's connection, and no transaction.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [PostcodeID], [PostcodeNumber] " & _
                      "FROM [xPostcodes]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If


            Next spParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' A blank, Nothing or whitespace strOrderBy leaves the rows in whatever order SQL
            ' Server returns them.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' populate DataSet
                    daAdapter.Fill(dsDataSet, "xPostcodes")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & _
                                            ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
