' Reads rows of qCompanyTradingName (CompanyTradingNameID, CompanyID, TradingNameID) into a
' DataSet table of the same name, and deletes rows from it. The Fill, FillSort, FillLike and
' FillLikeSort overloads differ in whether they open their own connection from
' g_strConnectionString or use the caller's connection (optionally inside the caller's
' SqlTransaction), and in whether they filter by one ID, by equality on caller parameters, or by
' LIKE on string-valued parameters. Sorting overloads pass the caller's ORDER BY text through
' CheckOrderBy before it is joined into the SQL. Each method builds its SQL text first, then
' attaches parameters and runs it through a SqlDataAdapter or ExecuteNonQuery. Any failure except
' a thread abort is rethrown as an ApplicationException whose InnerException holds the original
' error.
Imports System
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Data
Imports System.Data.SqlClient

''' =========================================================================================
''' <summary>
''' Class clsDbqCompanyTradingName.
''' Implements an ADO Database Query class for the table/query 'qCompanyTradingName'. 
''' </summary>
''' =========================================================================================
Partial Friend NotInheritable Class clsDbqCompanyTradingName


#Region " Methods "

#Region " Fill Dataset Routines "

    ''' <summary>
    ''' Opens its own connection from g_strConnectionString and fetches the row whose
    ''' CompanyTradingNameID equals the argument, sorted by the checked strOrderBy. Since it filters
    ''' on one ID, the result is normally zero or one row, so the sort matters only if the view
    ''' returns duplicates for that ID.
    ''' </summary>
    Friend Shared Sub FillSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal lngCompanyTradingNameID As Long _
                                    )

        Try

            Dim strSQL As String
            ' CheckOrderBy runs while the string is built, before any connection is opened, so a
            ' rejected sort text fails without a round trip; its ApplicationException is caught
            ' below and wrapped a second time.
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID ORDER BY " & CheckOrderBy(strOrderBy)

            ' The Using block disposes the connection on every exit path, including exceptions
            ' thrown by Open or Fill.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' A query running longer than 30 seconds raises a SqlException, which the
                    ' general Catch turns into an ApplicationException.
                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers bigint from the Long argument; the name must match the
                    ' @CompanyTradingNameID placeholder in the SQL text exactly.
                    scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fill creates the DataTable "qCompanyTradingName" in dsDataSet if it is
                        ' absent; if it already exists the rows are added to it, so a second call
                        ' with the same DataSet duplicates rows unless the table has a primary
                        ' key.
                        sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using

                End Using

                ' Reached only on success; on an exception the Using disposal closes the
                ' connection instead.
                scConnection.Close()

            End Using

        Catch excError As System.Threading.ThreadAbortException

            ' A ThreadAbortException is rethrown as is so it is not hidden inside the
            ' ApplicationException wrapper below.
            Throw

        Catch excError As Exception

            ' The message names the table and repeats the original message; the original exception
            ' is kept as InnerException for callers that need the SqlException details.
            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Returns every row of qCompanyTradingName using the caller's connection, which this method
    ''' never opens or closes. SqlDataAdapter.Fill opens a closed connection for the call and closes
    ''' it again, but leaves an already open one open.
    ''' </summary>
    Friend Shared Sub Fill( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection _
                                )

        Try

            Dim strSQL As String
            ' With no WHERE and no ORDER BY, the order of the returned rows is not defined.
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Same as the unfiltered Fill on the caller's connection, but sorted by the text that
    ''' CheckOrderBy accepts.
    ''' </summary>
    Friend Shared Sub FillSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection _
                                    )

        Try

            Dim strSQL As String
            ' An empty strOrderBy yields "ORDER BY (SELECT NULL)", so the statement stays valid
            ' with no particular order.
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Builds an equality filter from the caller's parameters: each SqlParameter's name, minus its
    ''' '@', is used as a column name and its value as the comparison value, all joined with AND.
    ''' </summary>
    Friend Shared Sub Fill( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                )

        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            ' For example @CompanyID = 5 and @TradingNameID = 7 produce "WHERE [CompanyID] =
            ' @CompanyID AND [TradingNameID] = @TradingNameID".
            For Each spParam As SqlParameter In aspParams
                ' The name doubles as the placeholder in the SQL text, so it must start with '@';
                ' this exception is raised inside the Try and reaches the caller as the
                ' InnerException of the wrapper below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name; the remainder is wrapped in brackets
                ' and must name a column of qCompanyTradingName, or SQL Server rejects the
                ' statement when Fill runs.
                liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray no WHERE is added and every row is returned, the same as
            ' the two-argument Fill.
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The parameter objects are attached only after the text is built; a parameter
                ' whose Value is DBNull.Value gives "[Col] = NULL", which matches no rows under
                ' SQL Server's default null handling.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Same equality filter as the ParamArray Fill, followed by the checked ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                    )

        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' ORDER BY must come after the WHERE clause, so it is appended only once the
            ' conditions have been joined.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Like the ParamArray Fill, except that a parameter whose value is a String is compared with
    ''' LIKE; every other value type, including DBNull, keeps the equality test.
    ''' </summary>
    Friend Shared Sub FillLike( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                    )

        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test looks at the runtime type of Value, not at the parameter's SqlDbType,
                ' so a numeric value stored as a String still takes the LIKE branch.
                If TypeOf (spParam.Value) Is String Then
                    ' No wildcards are added; the caller must put % or _ into the value. For
                    ' example, a value of "12%" becomes "[Col] LIKE @Col", while an Integer 12
                    ' becomes "[Col] = @Col".
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the statement has no WHERE and returns every row.
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the FillLike filter with a checked ORDER BY on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                                              ByVal dsDataSet As System.Data.DataSet, _
                                              ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter _
                                        )

        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice between LIKE and = is made separately for each parameter, so one call
                ' can mix pattern and exact conditions.
                If TypeOf (spParam.Value) Is String Then
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' The sort is appended after all conditions, so an empty strOrderBy still adds "ORDER
            ' BY (SELECT NULL)".
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Fetches the row with the given CompanyTradingNameID over the caller's connection, without
    ''' opening or closing it.
    ''' </summary>
    Friend Shared Sub Fill( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal lngCompanyTradingNameID As Long _
                                )

        Try

            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The value is sent as a parameter and is never joined into the SQL text.
                scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' ID lookup over the caller's connection with a checked sort, matching the first FillSort
    ''' except for connection ownership.
    ''' </summary>
    Friend Shared Sub FillSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal lngCompanyTradingNameID As Long _
                                    )

        Try

            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    'Transaction overloads

    Friend Shared Sub Fill( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction _
                                )

        ' Returns every row, running the command inside the caller's transaction. ADO.NET rejects
        ' a command that lacks the pending transaction of its connection, which is why these
        ' overloads take stTransaction.
        Try

            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"

            ' stTransaction must belong to scConnection; a transaction from another connection
            ' makes the command fail when Fill executes it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub FillSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction _
                                    )

        ' All rows, sorted by the checked strOrderBy, inside the caller's transaction.
        Try

            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName] ORDER BY " & CheckOrderBy(strOrderBy)

            ' The sort text is already validated before the command is created, so a bad sort
            ' never reaches the transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub Fill( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                )

        ' Equality filter built from the ParamArray, run inside the caller's transaction; an empty
        ' array returns all rows.
        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If

            ' Only the command is tied to the transaction; committing or rolling back stays with
            ' the caller.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub FillSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                    )

        ' Equality filter plus checked sort, inside the caller's transaction.
        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' The same CheckOrderBy rules apply here as in the overloads without a transaction.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub FillLike( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                )

        ' LIKE for String values and = for all others, inside the caller's transaction.
        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A Nothing Value is not a String and takes the equality branch.
                If TypeOf (spParam.Value) Is String Then
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub FillLikeSort( _
                                          ByVal dsDataSet As System.Data.DataSet, _
                                          ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                    )

        ' LIKE-or-equality filter with a checked sort, inside the caller's transaction.
        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' Appended after the WHERE conditions, as the SQL grammar requires.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub Fill( _
                                      ByVal dsDataSet As System.Data.DataSet, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngCompanyTradingNameID As Long _
                                )

        ' Looks up one CompanyTradingNameID inside the caller's transaction, on a connection this
        ' method neither opens nor closes.
        Try

            Dim strSQL As String
            strSQL = _
                "SELECT " & _
                "[CompanyTradingNameID], " & _
                "[CompanyID], " & _
                "[TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Typed as bigint through AddWithValue, as in the other ID overloads.
                scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "qCompanyTradingName")
                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New System.ApplicationException("clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    ' Accepts only a comma-separated list of column names, each optionally followed by ASC or DESC.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Null or empty input is not matched against the pattern and gives "(SELECT NULL)", which
        ' keeps the ORDER BY clause valid without choosing a column.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If

        ' An identifier is either a bracketed name with no ']' inside it, or a name starting with
        ' a letter or underscore followed by letters, digits or underscores.
        Dim strIdentifier As String = "(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)"
        ' Each item may have one "prefix." qualifier, exactly one identifier and an optional ASC
        ' or DESC, with surrounding spaces allowed; the anchors reject anything else on the item,
        ' so "a.b.c" or "CompanyID + 1" fail.
        Dim strPattern As String = "^\s*(" & strIdentifier & "\.)?" & strIdentifier & "(\s+(ASC|DESC))?\s*$"

        ' For example "[CompanyID] DESC, TradingNameID" splits into "[CompanyID] DESC" and "
        ' TradingNameID", and both match. A trailing comma leaves an empty item, and a string of
        ' spaces only passes the null check, so both throw. A comma inside brackets also splits,
        ' so "[A,B]" is rejected.
        For Each strItem As String In strOrderBy.Split(","c)
            ' IgnoreCase makes "asc" and "Desc" acceptable as well as the upper-case keywords.
            If Not Regex.IsMatch(strItem, strPattern, RegexOptions.IgnoreCase) Then
                ' The message quotes the whole input; callers catch this and wrap it, so it
                ' appears as an InnerException.
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The accepted text is returned unchanged, keeping the caller's spacing and case.
        Return strOrderBy

    End Function

#End Region

#Region "Delete Subordinate Data (as required)"

    ''' <summary>
    ''' Deletes the rows with the given CompanyTradingNameID using its own connection from
    ''' g_strConnectionString; when no row matches, nothing is deleted and no error is raised.
    ''' </summary>
    Friend Shared Overloads Sub Delete(ByVal lngCompanyTradingNameID As Long)

        Try

            Dim strSQL As String
            strSQL = _
                "DELETE FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' Disposal of the connection covers every exit path, including a failed
            ' ExecuteNonQuery.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The ID travels as a bigint parameter matching the placeholder in the DELETE
                    ' text.
                    scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    ' The affected-row count returned by ExecuteNonQuery is discarded, so callers
                    ' cannot tell whether a row was removed.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Reached only on success; otherwise the Using disposal closes the connection.
                scConnection.Close()

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' The original SqlException stays available as InnerException.
            Throw New System.ApplicationException("clsDbqCompanyTradingName.Delete: Error deleting data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

    Friend Shared Overloads Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim liWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            strSQL = _
                "DELETE FROM [qCompanyTradingName]"

            Using scConnection As New SqlConnection(g_strConnectionString)

                ' The connection is opened before the parameter names are checked, so a name
                ' without '@' still opens a connection, which the Using block then closes.
                scConnection.Open()
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' As in the Fill overloads, the name minus '@' is used as the column and the
                    ' name itself as the placeholder.
                    liWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters the WHERE clause is left out and the statement removes every
                ' row of qCompanyTradingName.
                If liWhere.Count > 0 Then
                    strSQL = strSQL & " WHERE " & Join(liWhere.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The parameters are attached after the text is final; a DBNull value gives "=
                    ' NULL" and deletes nothing under default null handling.
                    scCommand.Parameters.AddRange(aspParams)

                    ' The number of deleted rows is not returned.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Errors, including the missing '@' exception raised above, reach the caller wrapped
            ' with the table name in the message.
            Throw New System.ApplicationException("clsDbqCompanyTradingName.Delete: Error deleting data from table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#End Region

End Class
