' Reads rows of the qQuoteSection table over a connection and transaction that the caller
' supplies, and returns them as a single typed row, a typed table or a typed DataSet. The query
' methods select the same six columns. They can add a WHERE clause, built either from SqlParameter
' names (the name without its '@' is the column) or from a fixed QuoteSectionID filter. They can
' also add an ORDER BY clause, which GetOrderByClause checks against m_astrSortColumns before it
' goes into the SQL. Values reach the server only as parameters, and column names in the SQL come
' either from parameter names or from the sort list. A failure inside a query method is rethrown
' as an ApplicationException with the original as InnerException, except ThreadAbortException,
' which passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteSection


    ''' <summary>
    ''' Retrieves a single row from table "qQuoteSection".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDrqQuoteSection</returns>
    ''' <remarks>Returns Nothing if the row is not found.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteSection.clsDrqQuoteSection
        ' Stays Nothing unless the query returns at least one row, which is how a caller learns
        ' that nothing matched.
        Dim drqQuoteSection As clsDbqQuoteSection.clsDrqQuoteSection = Nothing

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            ' The same six columns, in the same order, appear in every query in this class and in
            ' m_astrSortColumns, so a column change has to be made in all of those places.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            ' With an empty parameter array the loop does nothing and no WHERE is added, so the
            ' first row of the whole table is returned.
            For Each spSqlParam In aspParams
                ' The '@' check runs before any SQL is built. The exception it throws is caught by
                ' the Catch below and wrapped again, so the caller sees it as the InnerException
                ' of the generic retrieval error.
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                ' The column name is the parameter name with '@' trimmed from both ends. A
                ' parameter named @QuoteID with value 7 yields [QuoteID] = @QuoteID, and the 7
                ' stays in the parameter rather than in the SQL text.
                asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
            Next
            If asbParameters.Count > 0 Then
                ' Conditions are joined with AND. For example, @QuoteID and @QuoteSectionCode give
                ' WHERE [QuoteID] = @QuoteID AND [QuoteSectionCode] = @QuoteSectionCode, so a row
                ' must satisfy all of them.
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection and in the caller's transaction, which
            ' may be Nothing. This method never commits or rolls back anything.
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' A query that runs longer than 30 seconds times out, and the timeout reaches the
                ' caller as the wrapped ApplicationException.
                scmSqlCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command so that the
                ' @names in the WHERE text resolve to their values. Their order does not matter,
                ' because they are matched by name.
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    Using dtqQuoteSection As New clsDtqQuoteSection()
                        ' Fill opens a closed connection for the query and closes it again
                        ' afterwards. A connection that is already open is left open, which a
                        ' caller's transaction needs.
                        sdaSqlDataAdapter.Fill(dtqQuoteSection)

                        ' Only the first row is kept. Because the query has no ORDER BY, the
                        ' server decides which row comes first when several match.
                        If dtqQuoteSection.Rows.Count() > 0 Then
                            ' The returned row still belongs to the typed table created above
                            ' after the Using block around that table ends.
                            drqQuoteSection = dtqQuoteSection.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so an aborting thread is not reported as a
            ' data retrieval error.
            Throw
        Catch ex As Exception
            ' Any other failure (the '@' check, the server, the connection or the timeout) is
            ' wrapped with the method and table names, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return drqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a single row from table "qQuoteSection".
    ''' String column search parameters use the "LIKE" search condition rather than "=".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDrqQuoteSection</returns>
    ''' <remarks>Returns Nothing if the row is not found.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteSection.clsDrqQuoteSection
        Dim drqQuoteSection As clsDbqQuoteSection.clsDrqQuoteSection = Nothing

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                ' Only parameters whose Value is a String get LIKE, so the caller puts any
                ' wildcards in the value. For example, @QuoteSectionDesc set to 'Roof%' gives
                ' [QuoteSectionDesc] LIKE @QuoteSectionDesc and matches descriptions that begin
                ' with Roof.
                If TypeOf (spSqlParam.Value) Is String Then
                    asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] LIKE " & spSqlParam.ParameterName)
                Else
                    ' Numbers, booleans, DBNull.Value and a Value of Nothing are not Strings, so
                    ' they fall back to an equality test.
                    asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
                End If
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    Using dtqQuoteSection As New clsDtqQuoteSection()
                        sdaSqlDataAdapter.Fill(dtqQuoteSection)

                        ' When several rows match the patterns, only the first row the server
                        ' returns is kept, as in GetDataRow.
                        If dtqQuoteSection.Rows.Count() > 0 Then
                            drqQuoteSection = dtqQuoteSection.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return drqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a single row from table "qQuoteSection".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDrqQuoteSection</returns>
    ''' <remarks>Returns Nothing if the row is not found.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngQuoteSectionID As Int64) As clsDbqQuoteSection.clsDrqQuoteSection
        Dim drqQuoteSection As clsDbqQuoteSection.clsDrqQuoteSection = Nothing

        Try
            Dim strSql As String

            ' The filter is QuoteSectionID alone and is written into the SQL as a fixed parameter
            ' name, so no caller-supplied name reaches the text.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = " & _
                "@QuoteSectionID"

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Int64 argument, which gives a
                ' bigint parameter.
                scmSqlCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    Using dtqQuoteSection As New clsDtqQuoteSection()
                        sdaSqlDataAdapter.Fill(dtqQuoteSection)

                        If dtqQuoteSection.Rows.Count() > 0 Then
                            ' If more than one row had this QuoteSectionID, only the first would
                            ' be returned; no match leaves the result Nothing.
                            drqQuoteSection = dtqQuoteSection.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return drqQuoteSection
    End Function


    ''' <summary>
    ''' Retrieves all rows from table "qQuoteSection".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDbqQuoteSection.clsDtqQuoteSection
        ' Assigned only inside the Try. Every failure ends in a throw from a Catch, so Return is
        ' reached only after Fill has run.
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String

            ' There is no WHERE and no ORDER BY, so every row of qQuoteSection comes back in
            ' whatever order the server chooses.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' A new table is created for each call, so rows from earlier calls never mix
                    ' in. An empty table, not Nothing, means no rows.
                    dtqQuoteSection = New clsDtqQuoteSection()
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves all rows from table "qQuoteSection", in the order specified.
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String

            ' The ORDER BY text comes from GetOrderByClause, which rejects any term that does not
            ' name a known column and direction, so strOrderBy is checked before it reaches the
            ' SQL. Its ArgumentException is wrapped by the Catch below like any other failure.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a table of rows from table "qQuoteSection".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            ' As in GetDataRow, the parameter names choose the columns and every test is an
            ' equality. An empty array returns the whole table.
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    ' Unlike the row methods, every matching row is kept, so the table may hold
                    ' zero, one or many rows.
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a table of rows from table "qQuoteSection", in the order specified.
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                ' A String value here is still compared with '=', so wildcard characters in it are
                ' matched literally rather than as patterns.
                asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the WHERE text because SQL requires that order. With
            ' no parameters the statement ends FROM [qQuoteSection] ORDER BY followed by the
            ' checked sort terms.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                ' Parameters are added after the SQL text is complete. Only their names appear in
                ' that text, and the sort terms use none.
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function


    ''' <summary>
    ''' Retrieves a table of rows from table "qQuoteSection".
    ''' String column search parameters use the "LIKE" search condition rather than "=".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                ' Uses the same String-or-other split as GetDataRowLike: text parameters match as
                ' LIKE patterns, the rest by equality, and all conditions are joined with AND.
                If TypeOf (spSqlParam.Value) Is String Then
                    asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] LIKE " & spSqlParam.ParameterName)
                Else
                    asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
                End If
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    ' Every row matching all patterns and equalities is returned, not just the
                    ' first.
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a table of rows from table "qQuoteSection", in the order specified.
    ''' String column search parameters use the "LIKE" search condition rather than "=".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                ' Mixing is allowed: @QuoteSectionCode as 'A%' and @QuoteID as 7 give
                ' [QuoteSectionCode] LIKE @QuoteSectionCode AND [QuoteID] = @QuoteID.
                If TypeOf (spSqlParam.Value) Is String Then
                    asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] LIKE " & spSqlParam.ParameterName)
                Else
                    asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
                End If
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If
            ' Sorting applies to the filtered rows. For example, strOrderBy 'QuoteSectionDesc'
            ' with @QuoteSectionDesc set to 'A%' produces WHERE [QuoteSectionDesc] LIKE
            ' @QuoteSectionDesc ORDER BY [QuoteSectionDesc].
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function


    ''' <summary>
    ''' Retrieves a table of rows from table "qQuoteSection".
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngQuoteSectionID As Int64) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String

            ' This is the same SQL as the single-row lookup by ID, but every matching row is kept
            ' in the returned table instead of only the first.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = " & _
                "@QuoteSectionID"

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                ' A bigint parameter, as in the single-row lookup. The value never appears in the
                ' SQL text.
                scmSqlCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a table of rows from table "qQuoteSection", in the order specified.
    ''' </summary>
    ''' <returns>clsDbqQuoteSection.clsDtqQuoteSection</returns>
    ''' <remarks>The table may be empty.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngQuoteSectionID As Int64) As clsDbqQuoteSection.clsDtqQuoteSection
        Dim dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

        Try
            Dim strSql As String

            ' The ORDER BY follows the fixed ID filter, and its text still passes through
            ' GetOrderByClause, so an invalid sort fails before the query runs.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = " & _
                "@QuoteSectionID ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                ' The parameter is added after the SQL text is built, but the order does not
                ' matter because the command binds @QuoteSectionID by name when it executes.
                scmSqlCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dtqQuoteSection = New clsDtqQuoteSection()
                    sdaSqlDataAdapter.Fill(dtqQuoteSection)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dtqQuoteSection
    End Function


    ''' <summary>
    ''' Retrieves all rows from table "qQuoteSection" into a DataSet.
    ''' </summary>
    ''' <returns>clsDsqQuoteSection</returns>
    ''' <remarks>The DataSet may be empty.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDsqQuoteSection
        Dim dsqQuoteSection As clsDsqQuoteSection

        Try
            Dim strSql As String

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsqQuoteSection = New clsDsqQuoteSection()
                    ' Rows go into the DataSet table named qQuoteSection. Fill creates a table of
                    ' that name if the DataSet has none, so callers should read that table by this
                    ' name.
                    sdaSqlDataAdapter.Fill(dsqQuoteSection, "qQuoteSection")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dsqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves all rows from table "qQuoteSection" into a DataSet, in the order specified.
    ''' </summary>
    ''' <returns>clsDsqQuoteSection</returns>
    ''' <remarks>The DataSet may be empty.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDsqQuoteSection
        Dim dsqQuoteSection As clsDsqQuoteSection

        Try
            Dim strSql As String

            ' The sort text is checked the same way as in GetDataTableSort, so an invalid sort
            ' throws before any DataSet is created.
            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsqQuoteSection = New clsDsqQuoteSection()
                    ' Filling into the table name qQuoteSection keeps sorted and unsorted DataSets
                    ' the same shape for callers.
                    sdaSqlDataAdapter.Fill(dsqQuoteSection, "qQuoteSection")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dsqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a set of rows from table "qQuoteSection" into a DataSet.
    ''' </summary>
    ''' <returns>clsDsqQuoteSection</returns>
    ''' <remarks>The DataSet may be empty.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection
        Dim dsqQuoteSection As clsDsqQuoteSection

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                ' The WHERE clause is built as in GetDataTable, with equality only, even for
                ' String values.
                asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsqQuoteSection = New clsDsqQuoteSection()
                    ' As in the other DataSet methods, a new DataSet is created for each call, and
                    ' rows land in its qQuoteSection table.
                    sdaSqlDataAdapter.Fill(dsqQuoteSection, "qQuoteSection")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dsqQuoteSection
    End Function

    ''' <summary>
    ''' Retrieves a set of rows from table "qQuoteSection" into a DataSet, in the order specified.
    ''' </summary>
    ''' <returns>clsDsqQuoteSection</returns>
    ''' <remarks>The DataSet may be empty.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection
        Dim dsqQuoteSection As clsDsqQuoteSection

        Try
            Dim strSql As String
            Dim asbParameters As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], " & _
                "[QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Setup for the query
            Dim spSqlParam As SqlParameter
            For Each spSqlParam In aspParams
                If Not spSqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSqlParam.ParameterName)
                End If

                asbParameters.Add("[" & spSqlParam.ParameterName.Trim("@"c) & "] = " & spSqlParam.ParameterName)
            Next
            If asbParameters.Count > 0 Then
                strSql &= " WHERE " & Join(asbParameters.ToArray, " AND ")
            End If
            ' Appended after the WHERE text so the clauses stay in valid SQL order.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 30
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsqQuoteSection = New clsDsqQuoteSection()
                    sdaSqlDataAdapter.Fill(dsqQuoteSection, "qQuoteSection")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & _
                    ex.Message, ex)
        End Try

        Return dsqQuoteSection
    End Function

    ''' <summary>
    ''' The allowed sort columns with their canonical spelling. GetOrderByClause matches the
    ''' caller's text against these without regard to case and writes the entry from this array into
    ''' the SQL, never the caller's own spelling.
    ''' </summary>
    Private Shared ReadOnly m_astrSortColumns() As String = {"QuoteSectionID", "QuoteID", "QuoteSectionDesc", _
        "QuoteSectionSubTotal", "QuoteSectionCode", "HideQuoteItemPrice"}

    ''' <summary>
    ''' Turns a comma-separated sort list into a checked ORDER BY body. For example, 'quoteid desc,
    ''' [QuoteSectionCode]' becomes '[QuoteID] DESC, [QuoteSectionCode]'. A bad term throws
    ''' ArgumentException, and a Nothing argument fails at Split with NullReferenceException; the
    ''' calling query methods wrap both in ApplicationException.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        Dim astrTerms As New System.Collections.Generic.List(Of String)

        ' An empty string splits into one empty term, and a trailing or doubled comma also yields
        ' an empty term. Such terms have no words and are rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Tabs, carriage returns and line feeds count as separators as well as spaces, and
            ' runs of them are collapsed, so 'QuoteID   DESC' reads as two words.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone or a column plus one direction word. Three words, as
            ' in 'QuoteID DESC X', are rejected along with the whole expression.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            Dim strColumn As String = astrWords(0)
            ' Brackets are stripped only when both are present and enclose at least one character.
            ' '[QuoteID]' becomes QuoteID, while '[]' or '[QuoteID' stay as typed and then fail
            ' the lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The match is ordinal and ignores case, so 'quotesectioncode' finds QuoteSectionCode.
            ' A bracketed name containing a space has already been split into two words and cannot
            ' match.
            Dim intIndex As Integer = Array.FindIndex(m_astrSortColumns, _
                Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If intIndex < 0 Then
                ' The message quotes the word as the caller wrote it, brackets included, so the
                ' caller can find it in their input.
                Throw New ArgumentException("Invalid sort column: " & astrWords(0), "strOrderBy")
            End If

            ' The column text placed in the SQL comes from the array entry found above, not from
            ' strOrderBy, and is always bracketed.
            Dim strTermSql As String = "[" & m_astrSortColumns(intIndex) & "]"
            ' With no direction word the term carries no ASC or DESC, so the server sorts that
            ' column in its default ascending order.
            If astrWords.Length = 2 Then
                If String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                        String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' Only ASC or DESC get this far, written in upper case, so 'desc' becomes
                    ' DESC.
                    strTermSql &= " " & astrWords(1).ToUpperInvariant()
                Else
                    Throw New ArgumentException("Invalid sort direction: " & astrWords(1), "strOrderBy")
                End If
            End If

            ' Terms are kept in input order, and that order sets sort priority: the first term is
            ' the main sort and later terms only break ties. The same column may appear more than
            ' once.
            astrTerms.Add(strTermSql)
        Next

        ' The terms are joined with ', '. Because an empty input was rejected above, the result is
        ' never empty, so the ORDER BY the callers add always has at least one term.
        Return Join(astrTerms.ToArray, ", ")
    End Function

End Class
