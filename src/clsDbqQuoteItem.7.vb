' Reads rows from the qQuoteItem table, always the same nine columns, into a typed table
' (clsDtqQuoteItem), a typed set (clsDsqQuoteItem) or a DataSet the caller supplies. The variants
' differ only in how the query is narrowed: by one QuoteItemID, by a WHERE clause built from the
' names of caller-supplied SqlParameter objects, or by LIKE for string-valued parameters,
' optionally followed by an ORDER BY text that must first pass ValidatedOrderBy. The Get methods
' run on the caller's connection and transaction, while the Fill methods open and close their own
' connection from g_strConnectionString with no transaction. Every failure except
' ThreadAbortException comes back as an ApplicationException that keeps the original error as its
' inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteItem

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteItem
        Dim dtReturn As clsDtqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            ' Collects the condition fragments so that they can be joined once the loop ends. An
            ' empty ParamArray leaves the list empty, and the query then returns every row.
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            ' The parameter name doubles as the column name. Trim removes every leading and
            ' trailing '@', so "@QuoteID" filters the column [QuoteID]. The check runs before
            ' anything reaches the database. Because it sits inside the Try, a badly named
            ' parameter surfaces as a wrapped ApplicationException.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value whose runtime type is String takes the LIKE branch. A numeric
                ' value, DBNull.Value or Nothing fails the TypeOf test and is compared with =. In
                ' SQL, = against NULL matches no rows.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Adds the WHERE keyword only when at least one condition exists; with no conditions
            ' the bare SELECT is kept.
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            ' The sort text is concatenated into the SQL rather than passed as a parameter. That
            ' is why it must pass ValidatedOrderBy first. Null, empty or non-matching text throws
            ' there, before any command is created.
            strQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                ' Sets the timeout in seconds. A query running longer than this raises a
                ' SqlException, which the Catch below wraps.
                scCommand.CommandTimeout = 30
                ' Attaches the caller's SqlParameter objects themselves, not copies, and their
                ' names must match the placeholders built above. ADO.NET lets a parameter belong
                ' to only one command's collection at a time. Callers should therefore pass new
                ' parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dtReturn = New clsDtqQuoteItem
                    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                    ' afterwards; an open connection is left open. When a transaction is given,
                    ' the connection must already be open and the command must use that
                    ' transaction.
                    sdaAdapter.Fill(dtReturn)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrows a thread abort unchanged so that it is not buried inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the ApplicationException thrown above for a bad
            ' parameter name or sort text. The original error is kept as the InnerException.
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        ' This line is reached only after the adapter has filled the table, so the result is never
        ' Nothing. It is an empty table when no rows match.
        Return dtReturn

    End Function

    ''' <summary>
    ''' Fetches the row or rows whose QuoteItemID equals the given key. If no row matches, an empty
    ''' table is returned rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteItemID As Int64) As clsDtqQuoteItem
        Dim dtReturn As clsDtqQuoteItem

        Try
            Dim strQuery As String

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the placeholder is
                ' sent as a bigint.
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dtReturn = New clsDtqQuoteItem
                    ' Any rows are loaded into a new typed table created for this call, so
                    ' repeated calls never share state.
                    sdaAdapter.Fill(dtReturn)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Same key lookup as GetDataTable, with the validated sort appended. ValidatedOrderBy runs
    ''' while the query string is built, inside the Try, so a rejected sort never reaches the
    ''' database.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteItemID As Int64) As clsDtqQuoteItem
        Dim dtReturn As clsDtqQuoteItem

        Try
            Dim strQuery As String

            ' The sort clause follows the WHERE clause directly. The text is checked before the
            ' command exists.
            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dtReturn = New clsDtqQuoteItem
                    sdaAdapter.Fill(dtReturn)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Loads every row of the table, unfiltered and in whatever order the server returns, into a
    ''' new typed set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    ' Fills into the set's table named "qQuoteItem". If the set has no table by
                    ' that name, the adapter creates one.
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Loads every row, ordered by the caller's validated ORDER BY text, into a new typed set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String

            ' Sorting is done by the server. An invalid sort text throws before the command is
            ' built.
            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Loads rows that match every given column exactly, into a new typed set. Unlike the Like
    ''' variants, a string value here is also compared with =, so wildcard characters in it match
    ''' only themselves.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter becomes "[Column] = @Column". For example, @QuoteID and @ItemID
                ' produce "[QuoteID] = @QuoteID AND [ItemID] = @ItemID".
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out, and the whole table is returned.
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Works like the exact-match GetDataSet, but adds a validated ORDER BY. The ORDER BY comes
    ''' after the WHERE clause, and is added even when that clause is missing.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            ' The sort is appended last, since ORDER BY must follow any WHERE in the SQL.
            strQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Works like the exact-match GetDataSet, except that string-valued parameters are compared
    ''' with LIKE. The caller supplies any wildcards in the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice between LIKE and = is made per parameter from the value's runtime
                ' type, so one call can mix pattern and exact conditions.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Combines the mixed LIKE and = filtering of GetDataSetLike with a validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            strQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Loads the rows whose QuoteItemID equals the key into a new typed set under the table name
    ''' "qQuoteItem".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteItemID As Int64) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Loads the rows for one QuoteItemID into a new typed set. The query and parameter match the
    ''' keyed GetDataSet, and the difference lies only in the method name used in the error message.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteItemID As Int64) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Exact-match filter on the given columns, returned as a new typed set. With no parameters it
    ''' returns every row, not a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Several parameters narrow the result with AND. A filter that matches several rows
            ' returns all of them.
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Applies LIKE for string values and = for the rest, like GetDataSetLike, and returns the
    ''' result as a new typed set.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsReturn As clsDsqQuoteItem

        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    dsReturn = New clsDsqQuoteItem
                    sdaAdapter.Fill(dsReturn, "qQuoteItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Adds every table row to a caller-supplied DataSet, using a connection this method opens and
    ''' owns. Because there is no transaction, it cannot see another transaction's uncommitted
    ''' changes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strQuery As String

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            ' The connection string comes from the shared g_strConnectionString. The Using block
            ' disposes the connection even if Open or Fill throws.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strQuery, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Fill adds rows to any existing "qQuoteItem" table in the caller's set.
                        ' If that table has a primary key, rows with matching keys are refreshed
                        ' rather than duplicated.
                        sdaAdapter.Fill(dsDataSet, "qQuoteItem")

                    End Using

                End Using

                ' Closes the connection explicitly once loading succeeds; on an exception the
                ' Using block closes it through Dispose.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like Fill, with the rows requested in the validated sort order. The order matters only
    ''' for rows newly added to the table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strQuery As String

            ' The sort is validated before any connection is opened, so bad sort text costs no
            ' round trip.
            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strQuery, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "qQuoteItem")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the rows that match every given column exactly to the caller's DataSet, over a
    ''' connection this method opens itself. Parameter names must start with '@' and name real
    ''' columns.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strQuery As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strQuery = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strQuery &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            ' The WHERE clause is built before the connection opens, so a bad parameter name fails
            ' without touching the database.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strQuery, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "qQuoteItem")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

    End Sub

    ' Accepts only a list of column names, each optionally followed by ASC or DESC.
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' Each term is a bracketed name, which may hold any characters except ']', or a run of
        ' word characters. The name may have dot-separated parts and an optional ASC or DESC after
        ' whitespace.
        Const strTerm As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"

        ' Anchors the pattern at both ends and allows comma-separated terms with surrounding
        ' whitespace. For example, "[QuoteItemPrice] DESC, QuoteID" passes, while "QuoteID;
        ' DELETE" fails on ';'. An empty string fails too, because at least one term is required.
        ' IgnoreCase accepts asc or Desc.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' Returns the input unchanged, whitespace included; the check only accepts or rejects the
        ' text.
        Return strOrderBy
    End Function

End Class
