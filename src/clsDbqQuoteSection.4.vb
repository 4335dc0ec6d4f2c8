Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteSection

    ''' <summary>
    ''' Accepts one or more comma-separated sort items. Each item is a name made of word characters,
    ''' with optional brackets and optional dotted prefixes, followed by an optional ASC or DESC.
    ''' The anchors mean the whole string must match or it fails. Because \w also matches digits, a
    ''' 1-based column index passes too, so "5 DESC, [QuoteSectionDesc]" is accepted. A semicolon,
    ''' quote, parenthesis or a space inside a name makes the string fail. Callers test with
    ''' RegexOptions.IgnoreCase, so "asc" and "Desc" are accepted as well.
    ''' </summary>
    Private Const strORDER_BY_PATTERN As String = "^\s*(\[?\w+\]?(\.\[?\w+\]?)*)(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?(\.\[?\w+\]?)*)(\s+(ASC|DESC))?\s*)*$"

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records that contain the specified parameters
    ''' (strings are tested using LIKE syntax, all other types are tested using the equality operator =)
    ''' </summary>
    ''' 
    ''' <param name="aspParams">SQL parameters (0 or more): source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection

        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            ' The column order here fixes the 1-based indexes accepted in strOrderBy: 1
            ' QuoteSectionID, 2 QuoteID, 3 QuoteSectionDesc, 4 QuoteSectionSubTotal, 5
            ' QuoteSectionCode, 6 HideQuoteItemPrice. Fill maps result columns to the typed table
            ' by name, so these names must keep matching that table's columns.
            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                ' Without the leading '@', the right-hand side of the criterion would be read as a
                ' column name, not a parameter. "[QuoteID] = QuoteID" would then compare the
                ' column with itself. The exception is raised inside the Try, so the caller
                ' receives it wrapped by the handler below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a String value selects LIKE. Every other type falls through to the equality
                ' test below, including DBNull.Value and a value left as Nothing.
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with its '@' removed. For example,
                    ' "@QuoteSectionCode" with value "AB%" yields "[QuoteSectionCode] LIKE
                    ' @QuoteSectionCode" and matches every code starting with "AB". Any % or _
                    ' wildcard must be in the value itself. Without one, LIKE compares the whole
                    ' value, and a % or _ that is meant literally still acts as a wildcard.
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                ' Criteria are joined with AND, so a row must satisfy every parameter. With no
                ' parameters, no WHERE clause is added and every row of qQuoteSection is returned.
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                ' This overload owns its connection. It opens one from g_strConnectionString, and
                ' the Using block closes and disposes it even when Fill throws.
                scConn.Open()
                ' An SqlParameter can belong to only one command's parameter collection at a time.
                ' Passing one that is still attached to another command makes AddRange throw, so
                ' callers need fresh parameter objects for each call. The adapter fills the table
                ' named "qQuoteSection" inside the typed data set. If that name stopped matching
                ' the typed table, Fill would add a separate untyped table instead.
                Using scCmd = New SqlCommand(strSEL, scConn)

                    ' The timeout is in seconds. A query that runs longer throws a SqlException,
                    ' which reaches the caller wrapped by the handler below.
                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddRange(aspParams)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetDataSetLike = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetDataSetLike, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This handler is caught ahead of the general one so that a thread abort propagates as
            ' itself instead of being wrapped in ApplicationException. It must stay the first
            ' Catch clause.
            Throw

        Catch Ex As Exception
            ' Every other failure is wrapped here, including the ApplicationException thrown above
            ' for a bad parameter name. The original exception stays available as InnerException.
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records that contain the specified parameters
    ''' (strings are tested using LIKE syntax, all other types are tested using the equality operator =)
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">Column index (1-based) or source field name to be used for sorting (or multiple column
    ''' indexes and/or names separated by commas)</param>
    ''' <param name="aspParams">SQL parameters (0 or more): source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection

        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                ' A name without '@' is rejected before any SQL is built or sent, for the same
                ' reason as in GetDataSetLike.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values are matched with LIKE and all other values with =. Sorting does
                ' not change which rows match.
                If TypeOf spParam.Value Is String Then
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                ' With no parameters, no WHERE clause is added, and the sort applies to every row.
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Add ORDER BY clause to SQL statement:
            '
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, strORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                ' This is raised inside the Try, so the caller sees it as the inner exception of
                ' the ApplicationException thrown below.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The ORDER BY clause is appended after the WHERE clause because SQL requires it to
            ' come last. The validated text is inserted verbatim, so an index refers to the SELECT
            ' list above. For example, "4 DESC" sorts by QuoteSectionSubTotal, highest first.
            If strOrderBy IsNot Nothing Then strSEL += " ORDER BY " & strOrderBy

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scCmd = New SqlCommand(strSEL, scConn)

                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddRange(aspParams)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetDataSetLikeSort = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetDataSetLikeSort, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records that contain the specified parameters
    ''' (strings are tested using TRIM and case-insensitive LIKE syntax, all other types are tested using
    ''' the equality operator =)
    ''' </summary>
    ''' 
    ''' <param name="lngQuoteSectionID">QuoteSectionID value.</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal lngQuoteSectionID As Long) As clsDsqQuoteSection

        Try
            Dim strSEL As String

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Only the key column is filtered. An unknown key gives a data set whose table has no
            ' rows, not Nothing or an exception. The Long argument is passed through AddWithValue,
            ' so the parameter type is inferred as bigint.
            strSEL += " WHERE [QuoteSectionID] = @QuoteSectionID"

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scCmd = New SqlCommand(strSEL, scConn)

                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetDataSet = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetDataSet, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records that contain the specified parameters
    ''' (strings are tested using TRIM and case-insensitive LIKE syntax, all other types are tested using
    ''' the equality operator =)
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">Column index (1-based) or source field name to be used for sorting (or multiple column
    ''' indexes and/or names separated by commas)</param>
    ''' <param name="lngQuoteSectionID">QuoteSectionID value.</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngQuoteSectionID As Long) As clsDsqQuoteSection

        Try
            Dim strSEL As String

            ' The sort text is checked before any SQL is built. A rejected value therefore fails
            ' without opening a connection.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, strORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            strSEL += " WHERE [QuoteSectionID] = @QuoteSectionID"
            ' The clause follows the key filter, and an index here means a position in the SELECT
            ' list above.
            If strOrderBy IsNot Nothing Then strSEL += " ORDER BY " & strOrderBy

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scCmd = New SqlCommand(strSEL, scConn)

                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetDataSetSort = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetDataSetSort, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for a record with the specified primary key
    ''' </summary>
    ''' 
    ''' <param name="lngQuoteSectionID">QuoteSectionID value.</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal lngQuoteSectionID As Long) As clsDsqQuoteSection

        Try
            Dim strSEL As String

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' The query is the same as in GetDataSet(Long). A missing ID still returns a data set
            ' whose table is empty.
            strSEL += " WHERE [QuoteSectionID] = @QuoteSectionID"

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scCmd = New SqlCommand(strSEL, scConn)

                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetRecord = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetRecord, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for a record(s) with the specified parameters
    ''' </summary>
    ''' 
    ''' <param name="aspParams">SQL parameters (0 or more): source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection

        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Unlike the Like variants, every value here is compared with =, strings included.
                ' A value of "AB%" matches only the literal text "AB%".
                astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                ' The criteria are joined with AND. An empty parameter list returns every row.
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scCmd = New SqlCommand(strSEL, scConn)

                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddRange(aspParams)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetRecord = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetRecord, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for a record(s) with the specified parameters
    ''' (strings are tested using LIKE syntax, all other types are tested using the equality operator =)
    ''' </summary>
    ''' 
    ''' <param name="aspParams">SQL parameters (0 or more): source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data set of type clsDsqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection

        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values use LIKE, so the caller supplies any % or _ wildcards in the
                ' value.
                If TypeOf spParam.Value Is String Then
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                ' Every criterion must hold. With no parameters, all rows are returned.
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Open connection and create a command:
            '
            Using scConn = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scCmd = New SqlCommand(strSEL, scConn)

                    scCmd.CommandTimeout = 30

                    ' Add paramters to command:
                    '
                    scCmd.Parameters.AddRange(aspParams)

                    ' Open data adapter and create a data set:
                    '
                    Using sdaAdapter = New SqlDataAdapter(scCmd)

                        ' Create empty data set (with typed data table):
                        '
                        GetRecordLike = New clsDsqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(GetRecordLike, "qQuoteSection")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetRecord: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for first record
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Open database connection</param>
    ''' 
    ''' <return>Data row of type clsDrqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqQuoteSection

        ' The function returns Nothing when the query yields no rows.
        GetDataRow = Nothing
        Try
            Dim strSEL As String

            ' There is no WHERE or ORDER BY clause, so SQL does not define which row comes first.
            ' The row returned may differ between calls.
            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                ' scConnection belongs to the caller and is neither closed nor disposed here. Fill
                ' opens the connection itself if it is closed and closes it again afterwards. An
                ' already open connection is left open.
                Using sdaAdapter = New SqlDataAdapter(scCmd)
                    Using dtTable = New clsDtqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is kept, and any further rows are dropped.
                            GetDataRow = CType(dtTable.Rows(0), clsDbqQuoteSection.clsDrqQuoteSection)
                        End If

                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for first record that contains the specified parameters
    ''' (strings are tested using TRIM and case-insensitive LIKE syntax, all other types are tested using
    ''' the equality operator =), or for a record with the specified primary key
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Open database connection</param>
    ''' 
    ''' <param name="aspParams">SQL parameters (0 or more) used to identify record to update in
    ''' table "qQuoteSection": source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data row of type clsDrqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteSection

        ' The function returns Nothing when no row matches the parameters.
        GetDataRow = Nothing
        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every value is compared with =, strings included, so wildcard characters are
                ' matched literally.
                astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                ' Add paramters to command:
                '
                scCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter = New SqlDataAdapter(scCmd)
                    Using dtTable = New clsDtqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(dtTable)

                        ' When several rows match, the first one delivered by the server is taken.
                        ' Without ORDER BY, that choice is not fixed.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDbqQuoteSection.clsDrqQuoteSection)
                        End If

                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for first record that contains the specified parameters
    ''' (strings are tested using LIKE syntax, all other types are tested using the equality operator =),
    ''' or for a record with the specified primary key
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Open database connection</param>
    ''' 
    ''' <param name="aspParams">SQL parameters (0 or more) used to identify record to update in
    ''' table "qQuoteSection": source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data row of type clsDrqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteSection

        ' The function returns Nothing when no row matches.
        GetDataRowLike = Nothing
        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE, so a pattern such as "A%" can match many rows, and only
                ' the first is returned.
                If TypeOf spParam.Value Is String Then
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                ' Add paramters to command:
                '
                scCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter = New SqlDataAdapter(scCmd)
                    Using dtTable = New clsDtqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(dtTable)

                        ' Which matching row comes first is not fixed, because the query has no
                        ' ORDER BY.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsDbqQuoteSection.clsDrqQuoteSection)
                        End If

                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for first record that contains the specified parameters
    ''' (strings are tested using TRIM and case-insensitive LIKE syntax, all other types are tested using
    ''' the equality operator =), or for a record with the specified primary key
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Open database connection</param>
    ''' <param name="lngQuoteSectionID">QuoteSectionID value.</param>
    ''' 
    ''' <return>Data row of type clsDrqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngQuoteSectionID As Long) As clsDrqQuoteSection

        ' The function returns Nothing when the key is not found.
        GetDataRow = Nothing
        Try
            Dim strSEL As String

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' The query filters on the key column only, using a bigint parameter inferred from the
            ' Long argument.
            strSEL += " WHERE [QuoteSectionID] = @QuoteSectionID"

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                ' Add paramters to command:
                '
                scCmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                Using sdaAdapter = New SqlDataAdapter(scCmd)
                    Using dtTable = New clsDtqQuoteSection

                        ' Fill data set with data from table(s):
                        '
                        sdaAdapter.Fill(dtTable)

                        ' Only the first row is taken if several share this ID.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDbqQuoteSection.clsDrqQuoteSection)
                        End If

                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Open database connection</param>
    ''' 
    ''' <return>Data table of type clsDtqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqQuoteSection

        Try
            Dim strSEL As String

            ' There is no filter, so every row of qQuoteSection is loaded into memory. An empty
            ' table gives an empty typed table, not Nothing.
            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                ' The caller's connection is not closed or disposed here. Fill opens a closed
                ' connection for the duration of the call and leaves an open one open.
                scCmd.CommandTimeout = 30

                Using sdaAdapter = New SqlDataAdapter(scCmd)

                    ' Create empty data table:
                    '
                    GetDataTable = New clsDtqQuoteSection

                    ' Fill data table with data from table:
                    '
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">Column index (1-based) or source field name to be used for sorting (or multiple column
    ''' indexes and/or names separated by commas)</param>
    ''' <param name="scConnection">Open database connection</param>
    ''' 
    ''' <return>Data table of type clsDtqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtqQuoteSection

        Try
            Dim strSEL As String

            ' The sort text is validated before the SQL is built, and a rejected value fails
            ' before the query runs.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, strORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' An index refers to the SELECT list above. For example, "2, 3" sorts by QuoteID, then
            ' QuoteSectionDesc.
            If strOrderBy IsNot Nothing Then strSEL += " ORDER BY " & strOrderBy

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                Using sdaAdapter = New SqlDataAdapter(scCmd)

                    ' Create empty data table:
                    '
                    GetDataTableSort = New clsDtqQuoteSection

                    ' Fill data table with data from table:
                    '
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Open database connection</param>
    ''' <param name="aspParams">SQL parameters (0 or more): source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data table of type clsDtqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteSection

        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                ' The '@' prefix is required because the column name is taken from the parameter
                ' name without it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every value is compared with =, strings included. Use the Like variants for
                ' pattern matching.
                astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                ' The criteria are joined with AND. With no parameters, every row is returned.
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                ' Add paramters to command:
                '
                scCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter = New SqlDataAdapter(scCmd)

                    ' Create empty data set (with typed data table):
                    '
                    GetDataTable = New clsDtqQuoteSection

                    ' Fill data set with data from table(s):
                    '
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves data from table "qQuoteSection" for all records
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">Column index (1-based) or source field name to be used for sorting (or multiple column
    ''' indexes and/or names separated by commas)</param>
    ''' <param name="scConnection">Open database connection</param>
    ''' <param name="aspParams">SQL parameters (0 or more): source field names must be enclosed by brackets
    ''' and parameter names must be prefixed with '@'. Example: [FirstName] = @FirstName</param>
    ''' 
    ''' <return>Data table of type clsDtqQuoteSection</return>
    ''' 
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteSection

        Try
            Dim strSEL As String
            Dim spParam As SqlParameter
            Dim astrCriteria As New List(Of String)

            strSEL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Build WHERE clause using pairs of source fields - param names and add parameters to command:
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement:
            '
            If astrCriteria.Count > 0 Then
                ' The WHERE clause is built before ORDER BY is appended, because SQL requires
                ' ORDER BY to come last.
                strSEL += " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' Add ORDER BY clause to SQL statement:
            '
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, strORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                ' This is raised inside the Try, so it reaches the caller wrapped as an inner
                ' exception.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The validated text is inserted verbatim. For example, "[QuoteSectionCode] DESC, 1"
            ' sorts by code descending, then by QuoteSectionID.
            If strOrderBy IsNot Nothing Then strSEL += " ORDER BY " & strOrderBy

            ' Open data adapter and create a data set:
            '
            Using scCmd = New SqlCommand(strSEL, scConnection)

                scCmd.CommandTimeout = 30

                ' Add paramters to command:
                '
                scCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter = New SqlDataAdapter(scCmd)

                    ' Create empty data set (with typed data table):
                    '
                    GetDataTableSort = New clsDtqQuoteSection

                    ' Fill data set with data from table(s):
                    '
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & Ex.Message, Ex)
        End Try

    End Function

End Class
