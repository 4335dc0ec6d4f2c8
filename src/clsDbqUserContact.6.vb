' Reads rows of qUserContact (UserContactID, ContactID, UserID) into DataSets through overloads
' that differ on three axes. The first is whether the caller supplies a connection (and, for
' GetRecord and GetRecordLike, a transaction) or a new one is opened from g_strConnectionString.
' The second is how the WHERE clause is formed: none, a single UserContactID, or one equality or
' LIKE test per SqlParameter joined with AND. The third is whether an ORDER BY is appended, always
' after the text has passed ValidatedOrderBy, while filter values travel only as command
' parameters. Every method fills a table named "qUserContact", rethrows ThreadAbortException
' untouched and wraps any other error in an ApplicationException that keeps the original as
' InnerException.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbqUserContact

#Region "Public Methods"

#Region "Read Methods"

#Region "GetRecord"

    ''' <summary>
    ''' Returns a new clsDsqUserContact holding the rows whose UserContactID equals the argument; no
    ''' match gives an empty result rather than Nothing. The query runs on the caller's connection
    ''' inside the caller's transaction, so it sees that transaction's own uncommitted changes.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long) As clsDsqUserContact

        Try
            Const strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

            ' Passing stTransaction ties the command to the caller's transaction; SqlClient
            ' requires that transaction to belong to scConnection and checks this when the command
            ' runs.
            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Thirty seconds; exceeding it raises a SqlException that the generic catch below
                ' wraps.
                cmdQuery.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, so the value is sent as
                ' bigint.
                cmdQuery.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' The result object is created just before Fill; if Fill throws, the caller
                    ' gets the wrapped exception and never sees this partly filled object.
                    GetRecord = New clsDsqUserContact()
                    daAdapter.Fill(GetRecord, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            ' A bare Throw keeps the abort as it was, with its stack, instead of letting the next
            ' catch turn it into an ApplicationException.
            Throw

        Catch objException As Exception

            ' The method and table name are prefixed to the message, while the underlying
            ' SqlException or other error stays reachable through InnerException.
            Throw New ApplicationException( _
                "clsDbqUserContact.GetRecord: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                ' A name without '@' would not match its placeholder in the SQL text, so it is
                ' rejected before any query is sent.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Trim("@"c) strips '@' from both ends of the name. Only names of real columns
                ' produce a runnable query; an unknown column fails on the server and is wrapped
                ' by the catch below.
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' Without this check an empty parameter list would leave a bare WHERE with nothing
            ' after it.
            If lstWhere.Count > 0 Then
                ' Join puts " AND " only between entries, so a single parameter gives one
                ' condition with no dangling operator.
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdQuery.CommandTimeout = 30

                ' The caller's own SqlParameter objects are added. A SqlParameter can belong to
                ' only one SqlParameterCollection, so the same instances cannot go into another
                ' command while this one still holds them.
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    GetRecord = New clsDsqUserContact()
                    daAdapter.Fill(GetRecord, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.GetRecord: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Function

#End Region

#Region "GetRecordLike"

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The test looks at the .NET type of Value, not at the parameter's SqlDbType, so a
                ' number passed as the text "5" still gets LIKE.
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdQuery.CommandTimeout = 30

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    GetRecordLike = New clsDsqUserContact()
                    daAdapter.Fill(GetRecordLike, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.GetRecord: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Function

#End Region

#Region "Fill"

#Region "Connection String"

    ''' <summary>
    ''' Loads every row of qUserContact into dsDataSet, on a connection opened here and released
    ''' when the Using block ends. Rows go to the set's "qUserContact" table; if that table has no
    ''' primary key, a second call appends the same rows again rather than refreshing them.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Const strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            Using cnKey As New SqlConnection(g_strConnectionString)
                ' A failure to connect happens inside the Try, so it is wrapped like a query
                ' error.
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy. For example, "UserID DESC, ContactID" is accepted,
    ''' while "UserID DESC;" or an empty string makes ValidatedOrderBy throw; the catch below then
    ''' wraps that ApplicationException in a second one.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String)

        Try
            ' Validation runs while the SQL string is built, so an invalid sort fails before any
            ' connection is opened.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Opens its own connection and appends the rows that match every parameter to the caller's
    ''' set, instead of returning a new one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' A parameter whose Value is DBNull still gives "[Col] = @Col". SQL Server with
                ' ANSI_NULLS on never counts that as true, so it matches no row rather than the
                ' rows holding NULL.
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30

                    ' Parameters are added only after the SQL text is final; their names must line
                    ' up with the placeholders written into lstWhere above.
                    cmdQuery.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' The sort text goes into the SQL exactly as the caller wrote it, because
            ' ValidatedOrderBy returns its input unchanged once it is accepted.
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30

                    cmdQuery.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' On its own connection, turns string values into LIKE tests and all other values into
    ''' equality tests, joined with AND, and appends the matches to dsDataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30

                    cmdQuery.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Appends a validated ORDER BY after the mixed LIKE and equality filter. With no parameters,
    ''' it returns the whole table sorted, just as FillSort without parameters does.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30

                    cmdQuery.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

#End Region

#Region "Enum Fill"

    ''' <summary>
    ''' On a connection opened here, adds to the caller's set the rows whose UserContactID equals
    ''' the argument; an ID with no row adds nothing.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal lngUserContactID As Long)

        Try
            Const strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the same key lookup as the Fill above, with the validated sort appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal lngUserContactID As Long)

        Try
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnKey As New SqlConnection(g_strConnectionString)
                cnKey.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnKey)

                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                    Using daAdapter As New SqlDataAdapter(cmdQuery)

                        daAdapter.Fill(dsDataSet, "qUserContact")

                    End Using
                End Using
                cnKey.Close()
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

#End Region

#End Region

#Region "Connection String and Enum Fill"

#Region "Connection String"

    ''' <summary>
    ''' Uses the caller's connection instead of opening one: DataAdapter.Fill opens it if it is
    ''' closed, closes it again afterwards, and leaves an already open connection open. No
    ''' transaction is set on the command, and SqlClient refuses such a command on a connection that
    ''' has a pending local transaction; in that case use GetRecord, which takes the transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection)

        Try
            Const strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the validated sort on the caller's connection, whose open or closed state the adapter
    ''' restores when it is done.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the equality filter on the caller's connection. The connection and the parameter
    ''' objects stay the caller's, while the command and adapter are disposed here.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Rows are added to the "qUserContact" table whatever else dsDataSet holds, so
                    ' one set can collect the results of several calls.
                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the equality filter and the validated sort on the caller's connection, with no
    ''' transaction set on the command.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Appended after the optional WHERE, so the clause order stays valid whether or not
            ' any parameters were given.
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the mixed LIKE and equality filter on the caller's connection; apart from the
    ''' connection source it works like the connection-string FillLike.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only String values switch to LIKE; DBNull and numeric values take the equality
                ' branch.
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the LIKE filter plus the validated sort on the caller's connection, the most general of
    ''' the caller-connection overloads.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

#End Region

#Region "Enum Fill"

    ''' <summary>
    ''' Runs the UserContactID lookup on the caller's connection and appends any matching row to
    ''' dsDataSet's "qUserContact" table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal lngUserContactID As Long)

        Try
            Const strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

            Using cmdQuery As New SqlCommand(strSQL, scConnection)

                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    daAdapter.Fill(dsDataSet, "qUserContact")

                End Using
            End Using
        Catch odException As ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException( _
                "clsDbqUserContact.Fill: Error retrieving data from table ""qUserContact"": " & _
                objException.Message, objException)

        End Try

    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "Private Methods"

    ' Accepts only a comma-separated list of this table's columns, each optionally followed by ASC or DESC.
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String

        ' Whitelist of sortable columns; a column added to the SELECT lists above must also be
        ' added here before it can be sorted on.
        Dim astrColumns() As String = {"UserContactID", "ContactID", "UserID"}

        ' VB's Split returns one empty string for an empty or Nothing input. That part then fails
        ' the word-count check, so the input is rejected rather than producing "ORDER BY " with
        ' nothing after it; a trailing comma is rejected the same way.
        For Each strPart As String In Split(strOrderBy, ",")
            ' Only spaces separate words, and empty entries are dropped. "UserID   DESC" is
            ' therefore two words, but a tab stays inside a word and makes the column check fail.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' One word is a bare column, and two are a column and a direction; three or more, such
            ' as "UserID DESC X", are rejected.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2
            If blnValid Then
                ' Brackets are stripped and case is ignored before matching, so "[userid]" and
                ' "UserID" both pass, though the returned text still holds them as written.
                blnValid = astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase)
            End If
            If blnValid AndAlso astrWords.Length = 2 Then
                Dim strDirection As String = astrWords(1).ToUpperInvariant()
                ' The direction is upper-cased first, so "desc" and "Asc" pass, while anything
                ' else, such as "DESC;", fails.
                blnValid = String.Equals(strDirection, "ASC") OrElse String.Equals(strDirection, "DESC")
            End If
            If Not blnValid Then
                ' One bad part rejects the whole string: "UserID, Name" fails on "Name" even
                ' though "UserID" is valid. The message repeats the full input.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' For example, " ContactID desc ,[UserID]" splits into " ContactID desc " (words ContactID
        ' and desc) and "[UserID]" (UserID after the bracket trim). Both parts pass, and the input
        ' goes into the SQL exactly as given.
        Return strOrderBy

    End Function

#End Region

End Class
