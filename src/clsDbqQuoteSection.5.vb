' Builds SELECT statements over the six columns of qQuoteSection and runs them through a
' SqlDataAdapter, returning the rows as a clsDtqQuoteSection table, a clsDsqQuoteSection data set
' or a single clsDrqQuoteSection row. The overloads vary the filter in three ways: no filter, a
' filter on QuoteSectionID bound as a Long, or a WHERE clause built from caller-supplied
' SqlParameter objects whose names also serve as column names. The Like variants compare string
' values with LIKE instead of =, and the Sort variants add an ORDER BY text only after
' IsSafeOrderByClause accepts it. Each query method takes the caller's connection and creates its
' own command and adapter in Using blocks, so both are disposed before it returns. Any failure
' other than a ThreadAbortException comes back as an ApplicationException with a class-and-method
' prefix, carrying the original exception as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteSection

    ''' <summary>
    ''' An ORDER BY text passes only if it is a comma-separated list of column names (plain,
    ''' bracketed or dotted), each optionally followed by ASC or DESC. So "[QuoteID] DESC,
    ''' QuoteSectionCode" passes, but anything with quotes, parentheses, semicolons, dashes or
    ''' other words fails. Nothing passes too, and so does an empty or blank string.
    ''' </summary>
    Private Shared Function IsSafeOrderByClause(ByVal strOrderBy As String) As Boolean
        ' One list item is a name part, either a word of \w characters or a bracketed name that
        ' may also contain spaces, optionally followed by more dotted parts and then one optional
        ' sort keyword. For example, "q.[Quote Section Code] desc" passes as a single item: q,
        ' then .[Quote Section Code], then whitespace and desc, which IgnoreCase accepts.
        Dim strItem As String = "(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
        ' OrElse short-circuits, so Regex.IsMatch is never called with Nothing, which it would
        ' reject with ArgumentNullException. The pattern is anchored at both ends, so the whole
        ' string must match and not just part of it. The first alternative accepts blank text, and
        ' the callers then treat blank text as no ORDER BY at all.
        Return strOrderBy Is Nothing OrElse Regex.IsMatch(strOrderBy, "^\s*$|^\s*" & strItem & "(?:\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Each parameter is turned into one WHERE condition, and its name without the @ is used as the
    ''' column name. A string value is compared with LIKE and any other value with =, so wildcards
    ''' such as % must already be in the string value. With no parameters there is no WHERE clause,
    ''' and every row of qQuoteSection is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDtqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        ' Holds one condition text per parameter, in the order the parameters were passed, and
        ' these are later joined with AND.
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            ' The column list is the same in every method of this class, so a column added here
            ' must also be added to the other SELECT texts, or the result sets will differ by
            ' overload.
            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                ' This check runs before any SQL is built, so a parameter such as "QuoteID"
                ' without @ fails the whole call, and the resulting exception is then wrapped by
                ' the generic Catch below.
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' The branch depends on the runtime type of Value. A String value gets LIKE, while
                ' a Long, an Integer, a Date, DBNull or a Nothing value all fall through to =.
                If TypeOf sParam.Value Is String Then
                    ' Trim removes @ from both ends of the name, so "@QuoteSectionDesc" yields
                    ' "[QuoteSectionDesc] LIKE @QuoteSectionDesc". The parameter itself still
                    ' supplies the value, so the value text is never placed in the SQL.
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & sParam.ParameterName)
                Else
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
                End If
            Next
            ' Example: @QuoteID = 7 (a Long) and @QuoteSectionCode = "A%" give " WHERE [QuoteID] =
            ' @QuoteID AND [QuoteSectionCode] LIKE @QuoteSectionCode". An empty ParamArray leaves
            ' strSQL unchanged.
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            ' The command is tied only to the caller's connection, with no transaction. The
            ' adapter's Fill opens a closed connection and closes it again afterwards, but leaves
            ' an already open connection open.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' A timeout of 30 seconds applies to each execution of this query. Exceeding it
                ' raises a SqlException, which the generic Catch below wraps.
                scCommand.CommandTimeout = 30
                ' AddRange puts the caller's parameter objects into this command's collection.
                ' ADO.NET refuses to add a SqlParameter that another collection already holds, so
                ' callers need to pass new parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtqQuoteSection
                    ' The result is assigned to the function's own name, and this is also the
                    ' value returned by the Return below. If Fill throws, the caller receives the
                    ' wrapped exception and never sees a partly filled table.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            ' This Catch must stay ahead of the general Exception handler. Because of that order,
            ' a thread abort passes through unchanged instead of being turned into an
            ' ApplicationException.
            Throw

        Catch exc As Exception
            ' The message starts with the GetDataTable prefix and adds the inner exception's text.
            ' The original exception stays available through InnerException, so callers can still
            ' inspect SqlException details.
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
        Return GetDataTableLike
    End Function

    ''' <summary>
    ''' Works like GetDataTableLike, but first checks strOrderBy with IsSafeOrderByClause. A
    ''' rejected text throws before any SQL is built or sent, and that exception is then wrapped by
    ''' the generic Catch at the end. Nothing or blank text passes the check and produces no ORDER
    ''' BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDtqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            ' The check sits inside Try, so a rejected clause reaches the caller as "Error
            ' retrieving data ... Invalid ORDER BY clause: ...", with the first
            ' ApplicationException as the inner exception.
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            ' The same filter rules as GetDataTableLike apply here. A String value gets LIKE, any
            ' other value gets =, and no parameters means no WHERE clause.
            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                If TypeOf sParam.Value Is String Then
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & sParam.ParameterName)
                Else
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the WHERE text because SQL Server requires that order. If
            ' strOrderBy is Nothing or blank, ORDER BY is left out and the rows come back unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " + strOrderBy
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' Parameter names must match the @ names written into the WHERE text above.
                ' Because each condition is built from the parameter's own name, every condition
                ' has a matching parameter.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Example: strOrderBy "QuoteSectionCode DESC" with one parameter @QuoteID = 7
                    ' runs "... FROM [qQuoteSection] WHERE [QuoteID] = @QuoteID ORDER BY
                    ' QuoteSectionCode DESC".
                    GetDataTableLikeSort = New clsDtqQuoteSection
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            ' The error text is the same as in the unsorted overloads, so the message alone does
            ' not show which variant failed. The stack trace of the inner exception does.
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
        Return GetDataTableLikeSort
    End Function


    ''' <summary>
    ''' Fetches the rows whose QuoteSectionID equals the given value, as a table. If no row matches,
    ''' the table is returned empty and no error is raised. This overload has no explicit Return, so
    ''' the value assigned to the function name is what comes back.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                  ByVal lngQuoteSectionID As Long) _
                                                  As clsDtqQuoteSection

        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection] " & _
                             "WHERE [QuoteSectionID] = @QuoteSectionID"
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the value is sent as
                ' a bigint parameter and never placed into the SQL text.
                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created just before Fill, so any failure before this point
                    ' leaves no partial result behind.
                    GetDataTable = New clsDtqQuoteSection
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Same query as GetDataTable(connection, Long), with a checked ORDER BY added. The order only
    ''' affects the result when the filter matches more than one row with the same QuoteSectionID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal lngQuoteSectionID As Long) _
                                                 As clsDtqQuoteSection

        Dim strSQL As String

        Try

            ' The check must come before strSQL is built, because the next statement places
            ' strOrderBy directly into the SQL text.
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' The inline If adds " ORDER BY ..." only for non-blank text. When strOrderBy is
            ' Nothing or whitespace, the statement ends at the WHERE condition.
            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection] " & _
                             "WHERE [QuoteSectionID] = @QuoteSectionID" & _
                                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' Only the ID travels as a parameter. The ORDER BY text can't be sent as a
                ' parameter, which is why it is screened by the regular expression instead.
                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtqQuoteSection
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Returns every row of qQuoteSection, unfiltered and unsorted. The rows go into a data set
    ''' instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqQuoteSection

        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsqQuoteSection
                    ' Fill with a table name puts the rows into the data set's table named
                    ' "qQuoteSection", and creates that table if the data set has none of that
                    ' name.
                    sdaAdapter.Fill(GetDataSet, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataSet, with a checked ORDER BY. Blank or Nothing text gives the
    ''' same rows in unspecified order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection) As clsDsqQuoteSection

        Dim strSQL As String

        Try

            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Here the ORDER BY suffix follows the FROM clause directly, because this overload has
            ' no WHERE clause.
            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]" & _
                                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSetSort, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter built from SqlParameter objects. Unlike the Like variants, every value,
    ''' strings included, is compared with =. So a value such as "A%" matches only a column holding
    ''' exactly that text. When called with only a connection, VB picks the parameterless GetDataSet
    ''' instead of this ParamArray overload.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDsqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' A condition is built with = whatever the value's type, for example
                ' "[QuoteSectionCode] = @QuoteSectionCode" for a string value.
                lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The WHERE text names each parameter exactly once, so the collection added here
                ' matches the conditions one to one.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSet, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function


    ''' <summary>
    ''' Exact-match counterpart of GetDataSetLikeSort. The ORDER BY is checked first, the =
    ''' conditions come next, and the sort clause is appended last.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDsqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' Every condition here uses =, whatever the value's type, which is the rule that
                ' separates this overload from GetDataSetLikeSort.
                lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            ' Reaching this line means IsSafeOrderByClause already accepted strOrderBy. Only
            ' non-blank text adds the clause.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " + strOrderBy
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSetSort, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableLike, with the same rule: a String value uses LIKE, anything
    ''' else uses =, and the rows land in the "qQuoteSection" table of the returned data set.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDsqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' Example: @QuoteSectionDesc = "%Labour%" matches any description containing
                ' Labour. The same name with value "Labour" and no wildcards matches only that
                ' exact text.
                If TypeOf sParam.Value Is String Then
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & sParam.ParameterName)
                Else
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSetLike, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataSetLike with the checked ORDER BY of GetDataSetSort, and
    ''' returns a data set.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDsqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            ' A failed check throws inside Try, so it is wrapped by the GetDataSet error message
            ' below like any database error.
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                If TypeOf sParam.Value Is String Then
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & sParam.ParameterName)
                Else
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            ' The sort clause must come after the WHERE text. Appending it before the For Each
            ' loop would put ORDER BY ahead of WHERE and make invalid SQL.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " + strOrderBy
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSetLikeSort, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function


    ''' <summary>
    ''' Returns the rows whose QuoteSectionID equals the given Long, inside a data set. The query is
    ''' the same as GetDataTable(connection, Long), and only the container differs. A call that
    ''' passes a Long selects this overload instead of the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                   ByVal lngQuoteSectionID As Long) _
                                                   As clsDsqQuoteSection

        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection] " & _
                             "WHERE [QuoteSectionID] = @QuoteSectionID"
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSet, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableSort. The ID is a bound parameter, and the screened sort text
    ''' is appended after the WHERE condition.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal lngQuoteSectionID As Long) _
                                                 As clsDsqQuoteSection

        Dim strSQL As String

        Try

            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection] " & _
                             "WHERE [QuoteSectionID] = @QuoteSectionID" & _
                                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetDataSetSort, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function


    ''' <summary>
    ''' Runs the same ID query as GetDataSet(connection, Long) and returns the same data set type.
    ''' Only the error message prefix differs. No check limits the result to one row, so the
    ''' returned table holds as many rows as match the ID, including none.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                                    ByVal lngQuoteSectionID As Long) _
                                                    As clsDsqQuoteSection

        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection] " & _
                             "WHERE [QuoteSectionID] = @QuoteSectionID"
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetRecord, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter from SqlParameter objects, the same as the ParamArray GetDataSet, with
    ''' the GetRecord error prefix. Passing no parameters returns the whole view.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDsqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' Each parameter adds a condition with =, for example "[QuoteID] = @QuoteID", and
                ' the conditions are joined with AND below.
                lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetRecord, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function
    ''' <summary>
    ''' LIKE variant of GetRecord. String values use LIKE and other values use =, so a pattern such
    ''' as "%" on a text column can return many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDsqQuoteSection

        Dim sParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As New System.Collections.Generic.List(Of String)

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"

            For Each sParam In aspParams
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' A parameter given a String value through a non-string SqlDbType still counts as
                ' a string here, because the test looks at the Value and not at the parameter's
                ' type.
                If TypeOf sParam.Value Is String Then
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & sParam.ParameterName)
                Else
                    lstWhere.Add("[" & (sParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & sParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsqQuoteSection
                    sdaAdapter.Fill(GetRecordLike, "qQuoteSection")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function

    ''' <summary>
    ''' Reads the whole view under the caller's transaction and hands back only the first row of the
    ''' result, or Nothing when the view is empty. Without an ORDER BY, which row comes first is not
    ''' defined.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction) _
                                                As clsDrqQuoteSection
        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteSectionID], " & _
                             "[QuoteID], " & _
                             "[QuoteSectionDesc], " & _
                             "[QuoteSectionSubTotal], " & _
                             "[QuoteSectionCode], " & _
                             "[HideQuoteItemPrice] " & _
                             "FROM [qQuoteSection]"
            ' The transaction is passed to the command because SqlCommand refuses to run on a
            ' connection with a pending local transaction unless its Transaction matches it.
            ' Nothing is accepted when no transaction is open.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As clsDtqQuoteSection = New clsDtqQuoteSection
                        sdaAdapter.Fill(dtTable)
                        ' When the table has no rows, the function variable is never assigned and
                        ' keeps its default of Nothing, so callers must check for Nothing. With
                        ' rows, the first row is cast to clsDrqQuoteSection.
                        If (dtTable.Rows.Count > 0) Then GetDataRow = CType(dtTable.Rows(0), clsDrqQuoteSection)
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            ' The GetDataRow prefix sets these failures apart from the data set and table readers.
            ' The original exception remains available as the inner exception.
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & exc.Message, exc)

        End Try
    End Function
End Class
