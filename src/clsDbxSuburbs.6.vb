' Reads the SuburbID and SuburbName columns of table xSuburbs into ADO.NET datasets, with optional
' equality or LIKE filters and an optional sort. GetRecord and GetRecordLike run on the caller's
' connection and transaction and return a new clsDsxSuburbs. The first group of Fill variants
' opens its own connection from g_strConnectionString, and the second group reuses a connection
' the caller passes in. Filters are built from the names of the SqlParameter objects, while their
' values travel as parameters. Sort text goes through ValidateOrderBy6 before it is added to the
' SQL, and failures other than thread aborts are rethrown as ApplicationException with the
' original as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxSuburbs

    '**********************************************************************************
    '* Data retrieval (load) procedures
    '**********************************************************************************
#Region "Data Retrieval"

    '==============================================================================================
    '= Return a populated clsDsxSuburbs object
    '= for a single record.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
        ' Returns every row that matches all the given parameters, not just one, so no parameters
        ' means the whole table and no match gives an empty table rather than Nothing. The command
        ' runs on the caller's connection inside the caller's transaction, so it sees rows changed
        ' but not yet committed in that transaction.
        Try

            Dim dsDataset As clsDsxSuburbs
            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' The same fixed column list appears in every method of this class, so a new column
            ' has to be added to each query separately.
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                ' Each parameter name does two jobs: it is the placeholder in the SQL, and with
                ' its '@' removed it becomes the column name. A name without '@' would give a
                ' placeholder SQL Server cannot bind, so it is rejected before any SQL runs.
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                oParam.ParameterName)
                ' Trim removes every '@' from both ends. "@SuburbName" becomes "[SuburbName] =
                ' @SuburbName", and "@@SuburbID" would become "[SuburbID] = @@SuburbID". The name
                ' text goes into the SQL as written, so parameter names must be column names
                ' chosen in code.
                lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            ' Conditions are joined with AND in parameter order. For example, @SuburbID and
            ' @SuburbName give "... WHERE [SuburbID] = @SuburbID AND [SuburbName] = @SuburbName".
            ' An empty ParamArray adds no WHERE clause at all.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The transaction is passed so the command can run while the caller's connection has a
            ' pending local transaction. ADO.NET refuses to run a command without one in that
            ' state, and Nothing is accepted when there is no transaction.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' The values reach the server only through these parameter objects, never in the
                ' SQL text. That is why the WHERE clause and this collection must be built from
                ' the same aspParams array.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dsDataset = New clsDsxSuburbs()
                    ' SqlDataAdapter.Fill opens the connection itself if it is closed and closes
                    ' it again afterwards. An open connection is left open. The rows land in a
                    ' table named "xSuburbs" inside the new typed dataset.
                    daDataAdapter.Fill(dsDataset, "xSuburbs")
                End Using
            End Using

            ' The dataset outlives the disposed command and adapter because Fill has already
            ' copied the rows into it.
            Return dsDataset

        Catch threx As System.Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged so it is not wrapped as an
            ' ApplicationException below. The runtime would re-raise it at the end of the Catch in
            ' any case.
            Throw 'ignore
        Catch ex As Exception
            ' Any other failure, including the missing-'@' check above, is wrapped with the method
            ' and table name, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Function

    '==============================================================================================
    '= Return a populated clsDsxSuburbs object
    '= for a single record. If the parameter is a string subsititute LIKE for the =
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
        ' Works like GetRecord but matches string values with LIKE, so the caller controls the
        ' pattern: "North%" matches every name starting with "North", while a value with no
        ' wildcard matches only that text.
        Try

            Dim dsDataset As clsDsxSuburbs
            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                oParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on DbType. A String value
                ' gives LIKE, and an Integer, Long, DBNull or Nothing value gives "=". For
                ' example, @SuburbName = "N%" and @SuburbID = 5 give "[SuburbName] LIKE
                ' @SuburbName AND [SuburbID] = @SuburbID".
                If TypeOf oParam.Value Is String Then
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dsDataset = New clsDsxSuburbs()
                    daDataAdapter.Fill(dsDataset, "xSuburbs")
                End Using
            End Using

            Return dsDataset

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            ' This message text is identical to GetRecord's, so the stack trace and InnerException
            ' are what tell a failure here apart from one there.
            Throw New ApplicationException("clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Function

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Reads the whole table with no filter into the caller's dataset. It opens a fresh
        ' connection, so it never takes part in a transaction the caller may hold.
        Try

            Dim strSQL As String

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' The global connection string is read at call time. The Using block disposes the
            ' connection even when Fill throws, so no connection is left open on error.
            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill adds rows to the "xSuburbs" table of the given dataset and creates
                        ' that table if it is absent. If the table already has a primary key,
                        ' incoming rows with a matching key refresh the existing rows instead of
                        ' adding duplicates; without a key, calling again appends the rows a
                        ' second time.
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset with the primary key(s) of
    '= "xSuburbs". 
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Sorted whole-table read. An ORDER BY is added only when strOrderBy contains something
        ' other than white space, so Nothing, "" and "  " all return rows in whatever order the
        ' server gives.
        Try

            Dim strSQL As String

            ' The sort text is checked and then pasted in verbatim. For example, "SuburbName DESC"
            ' gives "... FROM [xSuburbs] ORDER BY SuburbName DESC". Rejected text throws inside
            ' this Try, so the caller sees it wrapped under "clsDbxSuburbs.Fill".
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy6(strOrderBy))

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            ' Every Fill, FillSort, FillLike and FillLikeSort variant uses the prefix
            ' "clsDbxSuburbs.Fill" in its message, so the method name in the text does not
            ' identify which overload failed.
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset with the primary key(s) of
    '= "xSuburbs".
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Filtered read on a new connection, using the same name-to-column rule as GetRecord: each
        ' parameter adds an equality test and all tests must hold. A Nothing parameter array, as
        ' opposed to no parameters, fails in the loop and is reported as a wrapped error.
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                    oParam.ParameterName)
                ' Equality against a DBNull value compares with NULL, which matches no rows when
                ' ANSI_NULLS is on. Filtering for missing values therefore needs a different
                ' query.
                lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            ' With no parameters this overload reads the same rows as the parameterless Fill.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The parameters are added after the SQL is built, but both come from the same
                    ' array, so every placeholder in the WHERE clause has exactly one matching
                    ' parameter.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset with the primary key(s) of
    '= "xSuburbs".
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the filter and the sort. The same parameter rules hold, and the sort text is
        ' validated the same way as in the unfiltered FillSort.
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                    oParam.ParameterName)
                lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' ORDER BY is appended after the WHERE clause because SQL requires that order.
            ' Building them the other way round would produce a statement the server rejects.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy6(strOrderBy)

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset with the primary key(s) of
    '= "xSuburbs". If the parameter is a string subsititute LIKE for the =
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Filter on a new connection where string values use LIKE and every other value uses "=".
        ' Wildcards such as % and _ come only from the caller's values.
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                    oParam.ParameterName)
                ' A numeric column passed as a String value, such as @SuburbID = "5", still takes
                ' the LIKE branch, and SQL Server then converts the values to compare them. Pass
                ' numbers as numeric values to get "=".
                If TypeOf oParam.Value Is String Then
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset with the primary key(s) of
    '= "xSuburbs". If the parameter is a string subsititute LIKE for the =
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filter plus sort on a new connection. For example, @SuburbName = "S%" with
        ' strOrderBy "SuburbName" gives "... WHERE [SuburbName] LIKE @SuburbName ORDER BY
        ' SuburbName".
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                    oParam.ParameterName)
                If TypeOf oParam.Value Is String Then
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Validation runs only after the filter is built. A bad parameter name therefore fails
            ' first, and the sort text is checked only when all names pass.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy6(strOrderBy)

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                 ByVal lngSuburbID As Long)

        ' Reads the rows whose SuburbID equals the given value into the caller's dataset on a new
        ' connection. No match leaves the dataset table without new rows but still creates the
        ' table if absent.
        Try

            Dim strSQL As String

            ' The WHERE clause is fixed text, so this overload needs no name checking and no '@'
            ' rule.
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the value is
                    ' sent as bigint.
                    cmdCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset with the primary key(s) of "xSuburbs".
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                                  ByVal lngSuburbID As Long)

        ' Same as the Fill overload that takes an ID, with an optional validated ORDER BY added
        ' after the fixed WHERE clause.
        Try

            Dim strSQL As String

            ' The ORDER BY part is appended to the WHERE text in a single expression. An invalid
            ' sort throws before the connection is opened, so no round trip is made.
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy6(strOrderBy))

            Using oConnection As New SqlConnection(g_strConnectionString)
                oConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, oConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "xSuburbs")
                    End Using
                End Using
                oConnection.Close()
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region ".Fill(scConnection) Methods and Variants"

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Whole-table read on a connection the caller owns. The caller may pass it open or closed;
        ' Fill opens a closed one for the call and closes it again, and leaves an open one open.
        Try

            Dim strSQL As String

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' No transaction is attached. If the caller's connection has a pending local
            ' transaction, running this command throws InvalidOperationException, so in that
            ' situation use GetRecord, which accepts the transaction.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Sorted whole-table read on the caller's connection, with the same empty-sort and
        ' validation rules as the other FillSort overloads.
        Try

            Dim strSQL As String

            ' Because the sort is checked while the SQL string is built, an invalid sort
            ' expression throws before the caller's connection is touched.
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy6(strOrderBy))

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Filtered read on the caller's connection. The WHERE clause is built from parameter names
        ' exactly as in the overload that opens its own connection.
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                oParam.ParameterName)
                lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' As in the other overloads, the same array supplies both the placeholders in the
                ' SQL and the parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Filter plus sort on the caller's connection, still with no transaction attached to the
        ' command.
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                oParam.ParameterName)
                lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The sort follows the WHERE clause. Empty or whitespace sort text leaves the
            ' statement unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy6(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs". If the parameter is a string subsititute LIKE for the =
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filter on the caller's connection. String values become patterns and other values
        ' are compared with "=".
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                oParam.ParameterName)
                ' Only the Value type matters. A parameter whose Value is set later, or left as
                ' Nothing, takes the "=" branch because Nothing is not a String.
                If TypeOf oParam.Value Is String Then
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs". If the parameter is a string subsititute LIKE for the =
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filter plus validated sort on the caller's connection. The SQL is assembled in the
        ' same order as FillLikeSort above: base SELECT, then the WHERE clause, then ORDER BY.
        Try

            Dim strSQL As String
            Dim oParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            'setup the WHERE clause, based on the items in aspParams
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                                                                oParam.ParameterName)
                If TypeOf oParam.Value Is String Then
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    lstWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The same sort check applies whether or not any WHERE clause was built.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderBy6(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                                 ByVal lngSuburbID As Long)

        ' Reads the rows with the given SuburbID on the caller's connection. The open-or-closed
        ' handling and the transaction rule are the same as for the other overloads in this
        ' region.
        Try

            Dim strSQL As String

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The parameter is created here from the Long argument, so the caller passes a
                ' plain value rather than a SqlParameter.
                cmdCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub

    '==============================================================================================
    '= Fill the given dataset passed to this procedure
    '= with the primary key(s) of "xSuburbs".
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                  ByVal lngSuburbID As Long)

        ' ID lookup with an optional validated ORDER BY on the caller's connection.
        Try

            Dim strSQL As String

            ' For example, lngSuburbID = 7 with strOrderBy "SuburbName" gives "... WHERE
            ' [SuburbID] = @SuburbID ORDER BY SuburbName".
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy6(strOrderBy))

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xSuburbs")
                End Using
            End Using

        Catch threx As System.Threading.ThreadAbortException
            Throw 'ignore
        Catch ex As Exception
            Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
        End Try
    End Sub


#End Region

    '==============================================================================================
    '= Allow only column names, brackets, commas, dots and spaces in a sort expression.
    Private Shared Function ValidateOrderBy6(ByVal strOrderBy As String) As String
        ' Nothing or an empty string comes back unchanged. Each call above already skips
        ' whitespace-only text, so only a non-blank expression reaches the pattern test.
        If String.IsNullOrEmpty(strOrderBy) Then Return strOrderBy
        ' The pattern admits only a comma-separated list of column names, each optionally followed
        ' by ASC or DESC. "[SuburbName] DESC, SuburbID" passes, but any semicolon, quote, dash,
        ' parenthesis or further word is rejected before the text is added to the SQL. In .NET,
        ' \w and \s also match non-ASCII letters and line breaks.
        If Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        ' The text is returned exactly as given, with its spacing, brackets and ASC/DESC letter
        ' case untouched; the pattern only accepts or rejects it.
        Return strOrderBy
    End Function

End Class
