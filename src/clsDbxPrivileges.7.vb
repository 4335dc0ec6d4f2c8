Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbxPrivileges

#Region " Fill Dataset Methods "

    '-----------------------------------------------------
    '\
    '\  Check that a sort order only names columns
    '\
    '-----------------------------------------------------
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String

        ' Accepts only a comma-separated list of column names. Each name may be in brackets, may
        ' have one qualifier and a dot before it, and may be followed by ASC or DESC in any case.
        ' For example, "PrivilegeLevel DESC, [PrivilegeID]" passes. Nothing, an empty or blank
        ' string, a semicolon, a quote or a function call all throw.
        If (strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The text is returned unchanged, so its spacing and case reach the ORDER BY exactly as
        ' the caller gave them.
        Return strOrderBy

    End Function

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Builds one equality test per parameter, joined with AND; with no parameters every row is
        ' loaded. The adapter opens a closed connection for the fill and closes it again, but
        ' leaves an already open one open.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    ' This check runs before anything is built, because the name without its '@'
                    ' becomes the column name in the WHERE clause.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends, so "@PrivilegeLevel" yields "[PrivilegeLevel] =
                ' @PrivilegeLevel". Every parameter name must therefore be the name of a column of
                ' xPrivileges.
                wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (wClause.Count > 0) Then
                ' The WHERE is only added when at least one condition exists, so an empty
                ' parameter list leaves a plain SELECT.
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Rows are added to the dataset table named "xPrivileges", which is created on
                    ' first use. Filling again without clearing adds the rows a second time unless
                    ' that table has a primary key.
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            ' This handler sits ahead of the general one so that a thread abort leaves as it is,
            ' instead of being wrapped as a data error.
            Throw

        Catch ex As Exception
            ' Every other failure, including the name check above, is rethrown as
            ' ApplicationException, with the original kept as the inner exception.
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve sorted data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Uses the same filter rules as Fill. The sort text is checked before the command is
        ' created, so an invalid order throws without a database call.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' The ORDER BY is the only part not built from parameter names, which is why it goes
            ' through ValidatedOrderBy. Its exception is wrapped by the handler below.
            strSQL = strSQL & " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message carries the Fill label, and the original error stays as the inner
            ' exception.
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' String values are matched with LIKE and all other values with equality. No wildcard is
        ' added here, so callers put % or _ into the value themselves to widen a match.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test is on the value's runtime type. A value of Nothing or DBNull is not a
                ' String, so it gets "=" rather than LIKE.
                If (TypeOf (spParam.Value) Is String) Then
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve sorted data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the LIKE rules of FillLike with the checked sort of FillSort.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If (TypeOf (spParam.Value) Is String) Then
                    ' String values need LIKE here so that a value such as "Admin%" matches by
                    ' prefix.
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' ORDER BY must come after the WHERE clause; appending it any earlier would give
            ' invalid SQL.
            strSQL = strSQL & " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngPrivilegeID As Long)

        ' Loads the rows whose PrivilegeID equals the id. An unknown id adds no rows and raises no
        ' error. AddWithValue sends the Long as a bigint parameter.
        Try
            ' Local Variables
            Dim strSQL As String

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve sorted data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngPrivilegeID As Long)

        ' The sort text is validated while the statement string is built, so an invalid order
        ' throws before any command exists.
        Try
            ' Local Variables
            Dim strSQL As String

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' Loads the whole table inside the caller's transaction. stTransaction must belong to
        ' scConnection, and a connection with an open transaction rejects commands that do not
        ' name it.
        Try
            ' Local Variables
            Dim strSQL As String

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A transaction needs an open connection, so the adapter leaves the connection
                    ' open after this fill.
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve sorted data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' This is the unfiltered transactional load with a checked sort added.
        Try
            ' Local Variables
            Dim strSQL As String

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Uses the same WHERE construction as the non-transactional Fill, but runs inside
        ' stTransaction. Reads therefore see that transaction's own uncommitted changes.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve sorted data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the filter, the sort and the transaction. The sort is appended after the WHERE
        ' clause.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Runs FillLike inside the caller's transaction: string values use LIKE and all others use
        ' equality.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If (TypeOf (spParam.Value) Is String) Then
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve sorted data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the most general fill, with a LIKE filter, a checked sort and the caller's
        ' transaction.
        Try
            ' Local Variables
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If (TypeOf (spParam.Value) Is String) Then
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Retrieve data from database and add to dataset
    '\
    '-----------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Long)

        ' Loads a single id inside stTransaction, so a row already deleted earlier in the same
        ' uncommitted transaction is not returned.
        Try
            ' Local Variables
            Dim strSQL As String

            '
            ' Build the sql select statement
            '
            strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            ' Create new command object 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                ' Execute table fill command
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdAdapter.Fill(dsDataSet, "xPrivileges")
                End Using
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Delete Methods "

    '-----------------------------------------------------
    '\
    '\  Deletes one record from the database table
    '\
    '-----------------------------------------------------
    Friend Shared Sub Delete(ByVal lngPrivilegeID As Long)

        ' Uses its own connection built from g_strConnectionString. Deleting an id that does not
        ' exist affects no rows and raises no error.
        Try
            '
            ' Local Variables
            '
            Dim strSQL As String

            ' Build the sql delete statement
            strSQL = "DELETE FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            ' Open database connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' The command needs an open connection. The Using block closes it again even when
                ' ExecuteNonQuery throws.
                scConnection.Open()

                ' Create new command object
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameter to command object
                    scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                    ' Execute delete command
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are rethrown with the Delete label, and the original error stays as the
            ' inner exception.
            Throw New ApplicationException("clsDbxPrivileges.Delete: Error deleting data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Delete records from database using sql with paramters
    '\
    '-----------------------------------------------------
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' With no parameters no WHERE clause is added, and every row of xPrivileges is deleted.
        ' Conditions are joined with AND and always use equality, never LIKE.
        Try
            '
            ' Local Variables
            '
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql delete statement
            '
            strSQL = "DELETE FROM [xPrivileges]"

            ' The connection is opened before the parameter names are checked, so a bad name
            ' throws while it is open. The Using block still closes it.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                '
                ' Verify inputted parameters and build where clause
                '
                For Each spParam In aspParams
                    ' Validate the parameter name
                    If (Not spParam.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If

                    ' For example, "@PrivilegeLevel" gives "[PrivilegeLevel] = @PrivilegeLevel",
                    ' the same mapping the fill methods use.
                    wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                If (wClause.Count > 0) Then
                    strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
                End If

                ' The row count returned by ExecuteNonQuery is not read, so zero matching rows is
                ' never reported.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set command timeout
                    scCommand.CommandTimeout = 30

                    ' Add paramters to command object
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute delete command
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Delete: Error deleting data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Deletes one record from the database table
    '\
    '-----------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngPrivilegeID As Long)

        ' Runs on the caller's connection, which must already be open because ExecuteNonQuery does
        ' not open it. The connection is neither opened nor closed here.
        Try
            '
            ' Local Variables
            '
            Dim strSQL As String

            ' Build the sql delete statement
            strSQL = "DELETE FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            ' Create new command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameter to command object
                scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                ' Execute delete command
                scCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Delete: Error deleting data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Delete records from database
    '\
    '-----------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Runs on the caller's open connection, and an empty parameter list deletes every row. The
        ' command is given no transaction, so it is rejected if the connection has one open.
        Try
            '
            ' Local Variables
            '
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim wClause As New List(Of String)

            '
            ' Build the sql delete statement
            '
            strSQL = "DELETE FROM [xPrivileges]"

            '
            ' Verify inputted parameters and build where clause
            '
            For Each spParam In aspParams
                ' Validate the parameter name
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each condition is an equality test on the column named by the parameter.
                wClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (wClause.Count > 0) Then
                strSQL = strSQL & " WHERE " & Join(wClause.ToArray(), " AND ")
            End If

            ' Create new command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add paramters to command object
                scCommand.Parameters.AddRange(aspParams)

                ' Execute delete command
                scCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Delete: Error deleting data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

    '-----------------------------------------------------
    '\
    '\  Deletes one record from the database table
    '\
    '-----------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Long)

        ' Deletes by id inside stTransaction, so the row is gone only once the caller commits, and
        ' a rollback restores it.
        Try
            '
            ' Local Variables
            '
            Dim strSQL As String

            ' Build the sql delete statement
            strSQL = "DELETE FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            ' Create new command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameter to command object
                scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                ' Execute delete command
                scCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Delete: Error deleting data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
