' Reads rows of the xConfigurations table (ConfigurationKey, ConfigurationPC, ConfigurationValue)
' from SQL Server with ADO.NET and hands them back in DataSets. The functions run on a connection
' and transaction the caller supplies and return a new clsDsxConfigurations. The subs load rows
' into a DataSet the caller supplies, either on a connection they open from g_strConnectionString
' or on the caller's connection. Rows are chosen by a fixed ConfigurationKey/ConfigurationPC pair,
' or by a WHERE clause built from the names of the SqlParameters passed, using equality or LIKE;
' optional caller text becomes the ORDER BY. Every failure except ThreadAbortException is rethrown
' as an ApplicationException that carries the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxConfigurations

    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDsxConfigurations

        ' Runs one fixed query for a single ConfigurationKey/ConfigurationPC pair on the caller's
        ' connection and returns a new clsDsxConfigurations whose "xConfigurations" table holds
        ' the matches, with zero rows when nothing matches. The connection is neither opened nor
        ' disposed here: the adapter's Fill opens a closed connection for the call and closes it
        ' again, but leaves an open one open. stTransaction may be Nothing when no transaction is
        ' pending; when the connection has one, the command must carry it or SqlClient refuses to
        ' run it.
        Try

            ' Both values reach the server as parameters, never as SQL text, so a key containing
            ' quotes is matched literally.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds; when it expires a SqlException is raised and wrapped
                ' by the second Catch like any other failure.
                cmdCommand.CommandTimeout = 30

                ' AddWithValue takes the parameter type from the .NET value, here a String, and
                ' the names must match the placeholders in strSQL exactly.
                cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new set is built on each call and, being outside any Using, it survives
                    ' the disposal of the command and adapter when Return leaves both blocks; the
                    ' caller owns it.
                    Dim dsxConfigurations As New clsDsxConfigurations

                    ' Fill(DataSet, String) puts the rows in a table named "xConfigurations",
                    ' creating that table if the set has none by that name.
                    daAdapter.Fill(dsxConfigurations, "xConfigurations")
                    Return dsxConfigurations
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            ' Rethrown unchanged so an aborting thread is not reported as an ApplicationException;
            ' the runtime would raise the abort again at the end of the Catch anyway.
            Throw

        Catch ex2 As Exception
            ' Catches every other exception, including SqlException and timeouts; the original
            ' stays in InnerException, so a caller that needs the SQL error number reads it there.
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Function

    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDsxConfigurations

        ' Builds the same query with the same two parameters as GetDataSet and returns a new set
        ' in the same way; what it says of null or missing matches holds here too.
        Try

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsxConfigurations As New clsDsxConfigurations

                    ' With no match the returned set still has the "xConfigurations" table, just
                    ' with no rows, so callers test its row count rather than test for Nothing.
                    daAdapter.Fill(dsxConfigurations, "xConfigurations")
                    Return dsxConfigurations
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' Same wrapping as in GetDataSet: the message gets a fixed prefix and the original
            ' exception is kept as the inner one.
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Function

    ' # Original Code Signature    : BusinessLayer.vb.Database.GetRecord
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxConfigurations

        ' Builds the WHERE clause from the parameters themselves: each parameter name without its
        ' '@' is taken as a column and compared for equality with that parameter, and the
        ' conditions are joined with AND. With no parameters there is no WHERE and every row of
        ' the table is returned. Runs on the caller's connection and transaction, like GetDataSet.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            ' All names are checked before any command exists, so a bad name fails without
            ' anything being sent to the server.
            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the second Catch wraps it: the caller receives an
                    ' ApplicationException with the fixed prefix whose InnerException is this one.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so "@ConfigurationPC" yields
                    ' "[ConfigurationPC] = @ConfigurationPC". The name becomes SQL text, so it
                    ' must be exactly a column of xConfigurations; any other name makes the server
                    ' reject the query, and that error is wrapped as well.
                    lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                End If
            Next
            ' Two parameters named "@ConfigurationKey" and "@ConfigurationPC" give "... FROM
            ' [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC]
            ' = @ConfigurationPC".
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached, keeping their types and
                ' values. A SqlParameter can belong to only one parameter collection, so an object
                ' passed once cannot be passed to a later call; callers create new parameters each
                ' time.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsxConfigurations As New clsDsxConfigurations

                    daAdapter.Fill(dsxConfigurations, "xConfigurations")
                    Return dsxConfigurations
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Function

    ' # Original Code Signature    : BusinessLayer.vb.Database.GetRecordLike
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxConfigurations

        ' Works like the ParamArray GetRecord, except that a parameter whose value is a String is
        ' compared with LIKE, so wildcards come from the value itself. A value of "Report%" for
        ' "@ConfigurationKey" matches every key beginning with "Report"; a string without
        ' wildcards matches as equality does.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    ' The choice rests on the .NET type of Value when the query is built, not on
                    ' SqlDbType: a parameter declared NVarChar whose Value is DBNull.Value or
                    ' Nothing gets "=", as does an Integer value.
                    If TypeOf (pmParameter.Value) Is String Then
                        ' LIKE treats %, _ and [ in the value as pattern characters, so a caller
                        ' who wants one of them literally writes it in brackets, for example
                        ' "[%]".
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] LIKE " & pmParameter.ParameterName)
                    Else
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                    End If
                End If
            Next
            ' The conditions are joined as in GetRecord; a LIKE condition and an equality
            ' condition can sit in the same AND chain.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsxConfigurations As New clsDsxConfigurations

                    daAdapter.Fill(dsxConfigurations, "xConfigurations")
                    Return dsxConfigurations
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' Same wrapping as the other functions, with the original exception kept as the inner
            ' one.
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Function


    ' ReSharper disable once UnusedMember.Global
    ' # Original Code Signature    : BusinessLayer.vb.Database.Fill
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

        ' Loads every row of xConfigurations into the caller's DataSet on a connection of its own,
        ' made from g_strConnectionString, opened here and disposed at the end of the Using. Fill
        ' adds to whatever the "xConfigurations" table already holds: calling twice on the same
        ' set without clearing it adds the rows twice, unless the table has a primary key, in
        ' which case matching rows are updated in place.
        Try

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' The explicit Open keeps the connection open for the whole fill; a wrong
                ' connection string or an unreachable server fails here and is wrapped below.
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                ' Close runs only after a successful fill; when an exception leaves the block, the
                ' Using disposes the connection instead, so it is released either way.
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

    ' # Original Code Signature    : BusinessLayer.vb.Database.FillSort
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)

        ' Same as the Fill that takes only a DataSet, plus an optional ORDER BY. Rows enter the
        ' table in the order the server returns them, after any rows the table already holds.
        Try

            ' strOrderBy is appended as SQL text, so it must be a complete ORDER BY list such as
            ' "[ConfigurationKey], [ConfigurationPC] DESC". An empty string leaves out ORDER BY.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub


    ' # Original Code Signature    : BusinessLayer.vb.Database.Fill
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Filters on its own connection with one equality condition per parameter, built and
        ' checked as in the ParamArray GetRecord. With no parameters the query has no WHERE and
        ' the rows match those of Fill(dsDataSet). Two String arguments do not reach this
        ' overload, since they match the overload taking a key and a PC.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    ' A name such as "@ConfigurationKey" becomes "[ConfigurationKey] =
                    ' @ConfigurationKey"; the name must be a column of xConfigurations.
                    lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    ' The caller's parameter objects join this command's collection, so each one
                    ' can be used in one call only.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

    ' # Original Code Signature    : BusinessLayer.vb.Database.FillSort
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Combines the parameter filter of the ParamArray Fill with a caller-supplied ORDER BY,
        ' both on a connection of its own.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' T-SQL requires ORDER BY after WHERE, which is why it is appended only once the
            ' conditions are in place: "SELECT ... FROM [xConfigurations] WHERE [ConfigurationPC]
            ' = @ConfigurationPC ORDER BY [ConfigurationKey]". The text is used as written, so it
            ' must be a valid ORDER BY list.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    ' Adding the parameters after the text is built does not matter; only their
                    ' names must match the placeholders created in the loop.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

    ' # Original Code Signature    : BusinessLayer.vb.Database.FillLike
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Works like the ParamArray Fill on its own connection, but String values are compared
        ' with LIKE and carry their own wildcards, as in GetRecordLike.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    ' Decided by the .NET type of Value: a value of "Main%" gives a LIKE
                    ' condition, while DBNull.Value, Nothing or a number gives "=".
                    If TypeOf (pmParameter.Value) Is String Then
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] LIKE " & pmParameter.ParameterName)
                    Else
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                    End If
                End If
            Next
            ' With no parameters the query has no WHERE and every row is loaded.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

    ' # Original Code Signature    : BusinessLayer.vb.Database.FillLikeSort
    ' # Original Code Date         : 3/20/2018
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Joins the LIKE filter of FillLike with the ORDER BY of FillSort, on a connection of its
        ' own.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    ' String values become LIKE patterns and any other value an equality test, as
                    ' in FillLike.
                    If TypeOf (pmParameter.Value) Is String Then
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] LIKE " & pmParameter.ParameterName)
                    Else
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                    End If
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' strOrderBy must be an ORDER BY list or empty, and it is placed after the WHERE
            ' clause.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    ' The parameters are attached only after the text, with its WHERE and ORDER
                    ' BY, is complete, and each object can serve in one call only.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

    ' # Original Code Signature    : BusinessLayer.vb.Database.Fill
    ' # Original Code Date         : 3/20/2018
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String)

        ' Loads the rows for one ConfigurationKey/ConfigurationPC pair into the caller's DataSet
        ' using the query of GetDataSet, but on a connection of its own and with no transaction.
        Try

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    ' Both arguments are bound as String parameters; a key with quotes is matched
                    ' literally.
                    cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

    ' # Original Code Signature    : BusinessLayer.vb.Database.FillSort
    ' # Original Code Date         : 3/20/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String)

        ' Same fixed key and PC filter as the overload above, with the caller's ORDER BY after it.
        Try

            ' strOrderBy follows the fixed WHERE clause and must be a complete ORDER BY list; an
            ' empty string leaves out ORDER BY.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30

                    ' The parameters are added after the ORDER BY text is joined on; their names
                    ' match the placeholders in the fixed WHERE.
                    cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "xConfigurations")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub


    ' # Original Code Signature    : BusinessLayer.vb.Database.Fill
    ' # Original Code Date         : 4/24/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection)

        ' Loads every row on the caller's connection rather than on one made from
        ' g_strConnectionString, and neither closes nor disposes it: the adapter opens a closed
        ' connection for the call and closes it again, but leaves an open one open. No transaction
        ' is assigned, so on a connection with a pending transaction SqlClient refuses to run the
        ' command.
        Try

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Rows are added to any rows the "xConfigurations" table already holds, as in
                    ' the other Fill overloads.
                    daAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub


    ' # Original Code Signature    : BusinessLayer.vb.Database.FillSort
    ' # Original Code Date         : 4/24/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        ' FillSort on the caller's connection: the same ORDER BY handling as the FillSort that
        ' opens its own connection, with the connection rules of the Fill above.
        Try

            ' An empty or blank strOrderBy leaves the rows in whatever order the server returns
            ' them; any other text is placed after ORDER BY exactly as given.
            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub


    ' # Original Code Signature    : BusinessLayer.vb.Database.Fill
    ' # Original Code Date         : 4/24/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Builds the equality filter from the parameters as the ParamArray Fill does, but runs it
        ' on the caller's connection, which is left as it was found: an open connection stays
        ' open, and a closed one is opened and closed again by the adapter.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and every row is loaded on the caller's
            ' connection.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' Each parameter object joins this command's collection and cannot be passed to
                ' another call afterwards.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub


    ' # Original Code Signature    : BusinessLayer.vb.Database.FillSort
    ' # Original Code Date         : 4/24/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Parameter filter plus ORDER BY on the caller's connection, with no transaction assigned
        ' to the command.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Appended only after the WHERE clause, since T-SQL accepts ORDER BY only there; an
            ' empty or blank value leaves it out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub


    ' # Original Code Signature    : BusinessLayer.vb.Database.FillLike
    ' # Original Code Date         : 4/24/2018
    ' # Status: Open
    ' ##########################################################################################################################
    ' ##########################################################################################################################
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' LIKE filtering for String values and equality for the rest, on the caller's connection;
        ' the connection is left open or closed as it was found, and no transaction is assigned.
        Try

            Dim lstWhere As New Generic.List(Of String)
            Dim strSQL As String
            Dim pmParameter As SqlClient.SqlParameter

            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each pmParameter In aspParams
                If Not pmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParameter.ParameterName)
                Else
                    ' A String value such as "Ab_" makes a LIKE condition in which _ matches any
                    ' single character; a value of another type, or DBNull.Value, gives "=".
                    If TypeOf (pmParameter.Value) Is String Then
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] LIKE " & pmParameter.ParameterName)
                    Else
                        lstWhere.Add("[" & pmParameter.ParameterName.Trim("@"c) & "] = " & pmParameter.ParameterName)
                    End If
                End If
            Next
            ' Conditions are joined with AND, so every condition must hold for a row to be loaded.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' Wraps every failure, whether from a bad parameter name, the SQL or the connection,
            ' in an ApplicationException, with the original kept as the inner exception.
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex2.Message, ex2)

        End Try

    End Sub

End Class
