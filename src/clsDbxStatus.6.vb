' Reads rows of the xStatus table (columns StatusID and StatusName) into a DataSet under the table
' name "xStatus": GetRecordLike returns a new clsDsxStatus, and the Fill methods add to a dataset
' the caller passes in. Each data method builds one SELECT text in the same order: an optional
' WHERE clause built from SqlParameter names and joined with AND, then, in the Sort variants, an
' ORDER BY checked by CheckOrderBy6, and last a SqlDataAdapter fill. The Like variants compare
' string values with LIKE and all other values with "="; the plain variants always use "=".
' Overloads differ only in the connection: some open their own from g_strConnectionString and
' close it per call, others use the caller's connection, optionally with the caller's transaction.
' Every failure except a thread abort reaches the caller as an ApplicationException that carries
' the original error as its InnerException.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#End Region

Partial Friend NotInheritable Class clsDbxStatus

    ''' <summary>
    '''     Gets the records from the <b>xStatus</b> table that match the
    '''     passed-in parameters.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used by <b>SqlCommand</b>.</param>
    ''' <param name="stTransaction">The transaction to be used by <b>SqlCommand</b>.</param>
    ''' <param name="aspParams"> 
    '''     Array of <b>SqlParameter</b> objects representing criteria for retrieved 
    '''     records.
    '''     <para></para>
    '''     This method merges all criteria with AND, therefore only records meeting
    '''     the criteria of ALL parameters will be retrieved.
    ''' </param>
    ''' <returns>
    '''     A dsStatus dataset containing the xStatus records 
    '''     as specified by aspParams
    ''' </returns>
    ''' <remarks>
    '''     This method is preferrable over simply passing a WHERE clause because the
    '''     implementation here only accepts parameterized *values* in the criteria,
    '''     which, when parameters are applied properly, insulates against SQL Injection
    '''     attacks for data-heavy operations.
    '''     <para></para>
    '''     This method DOES provide for the use of the LIKE operator, if and only if the
    '''     Value of the passed-in parameter is of type <b>String</b>. This is enforced
    '''     by the logic within this method and therefore the parameters are passed in 
    '''     using shorthand methodology.
    '''     <para></para>
    '''     <b>The name of the <see cref="SqlParameter"/> MUST match the field name that 
    '''     it is designed to inspect. The name MUST also start with the "at" symbol. This
    '''     method depends on the presence of the "@" in its processing.</b>
    ''' </remarks>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        ' Runs on the caller's connection and transaction and never opens or closes the connection
        ' itself. For example, parameters @StatusName = "Act%" and @StatusID = 3 produce "SELECT
        ' [StatusID], [StatusName] FROM [xStatus] WHERE [StatusName] LIKE @StatusName AND
        ' [StatusID] = @StatusID".
        Dim lsSingleSQL As String
        Try
            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                ' This check throws inside the Try, so the general Catch below wraps it a second
                ' time. The caller then gets an ApplicationException whose InnerException holds
                ' this message.
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                ' The choice between LIKE and "=" depends only on the runtime type of Value. A
                ' number, a date or DBNull.Value gets "=". A string only matches partially if the
                ' caller puts the % or _ wildcards into the value; without them LIKE works as a
                ' plain match.
                If TypeOf SqlParameter.Value Is String Then
                    ' Trim("@"c) strips the "@" to get the bracketed column name, while the
                    ' placeholder keeps it so the text binds to the same parameter. "@StatusName"
                    ' becomes "[StatusName] LIKE @StatusName".
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] LIKE " & SqlParameter.ParameterName)
                Else
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
                End If
            Next

            ' With an empty parameter array no WHERE is added, so the query returns every row of
            ' xStatus.
            If lstWhere.Count > 0 Then
                lsSingleSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSQL, scConnection, stTransaction)
                ' The timeout is in seconds and applies to this one command execution.
                sqlCmd.CommandTimeout = 30

                ' The SQL text refers to each parameter by its exact name, so the objects passed
                ' in are attached to this command unchanged. A parameter whose name does not match
                ' a column makes the server reject the query, and that error is then wrapped
                ' below.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    ' Assigning the function name sets the return value. The dataset is created
                    ' before Fill so the adapter can add the rows to its table named "xStatus".
                    GetRecordLike = New clsDsxStatus

                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards, but leaves an already open connection open. Either way the
                    ' caller keeps ownership of the connection.
                    sqlDap.Fill(GetRecordLike, "xStatus")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not hidden inside the
            ' ApplicationException below.
            Throw

        Catch ex As Exception
            ' Every other error, including the "@" check above, is wrapped. The original exception
            ' is kept as InnerException and its message is appended to this text.
            Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Reads every row of xStatus with no filter and no sort, on a connection this method opens and
    ''' closes itself.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet)
        Try
            Dim lsSingleSql As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"

            ' Each call creates its own connection from the shared g_strConnectionString, so these
            ' overloads take part in no caller transaction.
            Using sqlconn As New SqlConnection(g_strConnectionString)
                sqlconn.Open()

                Using sqlcmd As New SqlCommand(lsSingleSql, sqlconn)
                    sqlcmd.CommandTimeout = 30

                    Using sqlDap As New SqlDataAdapter(sqlcmd)
                        ' Fill adds rows to a table named "xStatus" that already exists in the
                        ' dataset, or creates it if it is missing. Calling again on the same
                        ' dataset appends the rows a second time, unless the table has a primary
                        ' key, in which case matching rows are refreshed.
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using
                End Using

                ' The Using block would also close the connection; it is what releases the
                ' connection when an exception skips this line.
                sqlconn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the unfiltered Fill, but the rows are sorted by a caller-supplied ORDER BY list that
    ''' CheckOrderBy6 validates first.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)
        Try
            ' The sort text is validated before any connection is opened, so an invalid text such
            ' as "LEN(StatusName)" fails without contacting the server. It then reaches the caller
            ' as an ApplicationException wrapping the ArgumentException.
            Dim lsSingleSql As String = "SELECT [StatusID], [StatusName] FROM [xStatus] ORDER BY " & CheckOrderBy6(strOrderBy)

            Using sqlconn As New SqlConnection(g_strConnectionString)
                sqlconn.Open()

                Using sqlcmd As New SqlCommand(lsSingleSql, sqlconn)
                    sqlcmd.CommandTimeout = 30

                    Using sqlDap As New SqlDataAdapter(sqlcmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using
                End Using

                sqlconn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub


    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                ' Unlike the Like variants, a string value here is compared with "=", so a value
                ' of "Act%" only matches a row whose name is literally "Act%".
                lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' Retrieve just the one record requested
            Using sqlConn As New SqlConnection(g_strConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(lsSingleSql, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    ' The parameters are bound by name to the placeholders written above; the text
                    ' and the collection must agree, or the server reports an undeclared variable.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New SqlDataAdapter(sqlCmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using

                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort on this method's own connection; the WHERE clause is built first,
    ''' then the validated ORDER BY is added.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY must come after WHERE in T-SQL, which is why it is appended only once the
            ' filter text is complete.
            lsSingleSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Retrieve just the one record requested
            Using sqlConn As New SqlConnection(g_strConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(lsSingleSql, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New SqlDataAdapter(sqlCmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using

                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The LIKE-capable filter of GetRecordLike, but it opens its own connection and fills the
    ''' caller's dataset instead of returning a new one.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                If TypeOf SqlParameter.Value Is String Then
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] LIKE " & SqlParameter.ParameterName)
                Else
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' Retrieve just the one record requested
            Using sqlConn As New SqlConnection(g_strConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(lsSingleSql, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New SqlDataAdapter(sqlCmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using

                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-capable filter plus sort on this method's own connection, combining the clause building
    ''' of FillLike with the ORDER BY of FillSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                If TypeOf SqlParameter.Value Is String Then
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] LIKE " & SqlParameter.ParameterName)
                Else
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort follows the WHERE clause. Validation happens here, after the parameter
            ' loop, so a missing "@" is reported before a bad sort text.
            lsSingleSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Retrieve just the one record requested
            Using sqlConn As New SqlConnection(g_strConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(lsSingleSql, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New SqlDataAdapter(sqlCmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using

                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters on a single StatusID value on this method's own connection. An ID that matches no
    ''' row leaves the table with no new rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, lngStatusID As Long)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"

            ' Retrieve just the one record requested
            Using sqlConn As New SqlConnection(g_strConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(lsSingleSql, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
                    ' bigint.
                    sqlCmd.Parameters.AddWithValue("@StatusID", lngStatusID)

                    Using sqlDap As New SqlDataAdapter(sqlCmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using

                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filter by StatusID with a sort; the ORDER BY text is still validated and applied even when
    ''' the filter yields only a few rows.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, lngStatusID As Long)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Retrieve just the one record requested
            Using sqlConn As New SqlConnection(g_strConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(lsSingleSql, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddWithValue("@StatusID", lngStatusID)

                    Using sqlDap As New SqlDataAdapter(sqlCmd)
                        sqlDap.Fill(dsDataSet, "xStatus")
                    End Using

                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered read on the caller's connection with no transaction. If that connection has an
    ''' active transaction, SqlClient refuses to run a command that is not enlisted in it, so use
    ''' the overload that takes the transaction.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"

            ' Use the passed-in connection to retrieve records
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    ' The adapter opens the caller's connection only if it is closed and restores
                    ' that state afterwards; disposing the command does not close the connection.
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted, unfiltered read on the caller's connection, without a transaction.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus] ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Use the passed-in connection to retrieve records
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Equality filter on the caller's connection, without a transaction; the parameter names must
    ''' match xStatus columns, as in the other filtered overloads.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddRange(aspParams)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus validated sort on the caller's connection, without a transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            lsSingleSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddRange(aspParams)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-capable filter on the caller's connection without a transaction. It is the same as
    ''' GetRecordLike except that the rows go into the caller's dataset.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                If TypeOf SqlParameter.Value Is String Then
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] LIKE " & SqlParameter.ParameterName)
                Else
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddRange(aspParams)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-capable filter plus validated sort on the caller's connection, without a transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lsSingleSql As String

            Dim lstWhere As New List(Of String)

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each SqlParameter As SqlParameter In aspParams
                If Not SqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
                If TypeOf SqlParameter.Value Is String Then
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] LIKE " & SqlParameter.ParameterName)
                Else
                    lstWhere.Add("[" & SqlParameter.ParameterName.Trim("@"c) & "] = " & SqlParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                lsSingleSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            lsSingleSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddRange(aspParams)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, lngStatusID As Long)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"

            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddWithValue("@StatusID", lngStatusID)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filter by StatusID with a validated sort on the caller's connection, without a transaction.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, lngStatusID As Long)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Retrieve just the one record requested
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddWithValue("@StatusID", lngStatusID)

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered read that runs inside the caller's transaction, so it sees rows that transaction
    ''' has changed but not yet committed.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus]"

            ' Use the passed-in connection to retrieve records
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    ' The transaction must belong to scConnection; SqlClient rejects a command
                    ' whose transaction is tied to a different connection.
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted, unfiltered read inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction)
        Try
            Dim lsSingleSql As String

            ' Build the SQL to retrieve only the one requested record
            lsSingleSql = "SELECT [StatusID], [StatusName] FROM [xStatus] ORDER BY " & CheckOrderBy6(strOrderBy)

            ' Use the passed-in connection to retrieve records
            Using sqlCmd As New SqlCommand(lsSingleSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using sqlDap As New SqlDataAdapter(sqlCmd)
                    sqlDap.Fill(dsDataSet, "xStatus")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Sub

    ' Accepts only a list of column names, each optionally followed by ASC or DESC
    Private Shared Function CheckOrderBy6(strOrderBy As String) As String
        ' A Nothing sort text becomes "", and splitting gives one empty item that fails the
        ' pattern, so Nothing, "" and a trailing comma such as "StatusID," all throw. A bracketed
        ' name containing a comma is split as well, so "[Status, Name]" also fails.
        For Each lsItem As String In If(strOrderBy, "").Split(","c)
            ' Each item must be a column name, optionally qualified by one prefix and a dot,
            ' either bracketed or made of word characters, followed by an optional ASC or DESC in
            ' any case. "StatusName desc" and "[xStatus].[StatusID]" pass; "StatusName DESC NULLS"
            ' and "1+1" do not.
            If Not Regex.IsMatch(lsItem, "^\s*((\[[^\]]+\]|\w+)\.)?(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The input is returned unchanged, not rebuilt, so the spacing and case the caller wrote
        ' are what goes into the SQL text.
        Return strOrderBy
    End Function

End Class
