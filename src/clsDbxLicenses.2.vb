' Reads the [xLicenses] table (columns LicenseKey, LicenseValue and LicenseDate) from SQL Server
' through the shared connection string g_strConnectionString. It returns the rows as a single
' typed row, a typed table or a typed DataSet. Each reader builds its SELECT text, opens its own
' connection, fills the result through a SqlDataAdapter with a 30-second command timeout, and
' closes everything before returning, so nothing is kept between calls. Filtered readers turn the
' names of caller-supplied SqlParameter objects into column conditions joined with AND, using LIKE
' for string values in the Like readers and '=' otherwise. Sort readers pass their text through
' SafeOrderBy before appending ORDER BY. Any failure other than a thread abort reaches the caller
' as an ApplicationException that wraps the original error.
Partial Friend NotInheritable Class clsDbxLicenses

#Region "Collection Classes"
    ''' <summary>
    ''' Lets a sort expression through only if it is a comma-separated list of column names, each
    ''' optionally followed by ASC or DESC. For example, "[LicenseDate] DESC, [LicenseKey]"
    ''' passes, but quotes, semicolons, hyphens, parentheses and further words make it throw.
    ''' Nothing is returned unchanged, and an empty string also matches the pattern; the callers
    ''' leave out ORDER BY for either.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As System.String) As System.String
        ' Every caller in this class checks for blank text before calling, so in practice this
        ' method only sees non-blank expressions.
        If strOrderBy Is Nothing Then Return strOrderBy
        ' The match ignores case, so "licensedate desc" passes as well as "[LicenseDate] DESC".
        ' Bracketed names may hold word characters, spaces and dots, and names may be
        ' dot-qualified, so "x.[LicenseKey] ASC" also passes. The rejected text is quoted in the
        ' message, and the calling reader's general handler wraps this exception again.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        ' The text comes back exactly as given, untrimmed, and the caller pastes it directly after
        ' ORDER BY.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Builds its WHERE clause from parameter names in the same way as GetDataTableLike, then keeps
    ''' only row 0 of the result. With no parameters there is no WHERE clause, and the first row of
    ''' the whole table comes back. Because there is no ORDER BY, the server decides which row is
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxLicenses
        ' Stays Nothing unless the query returns at least one row.
        Dim cMyDataRow As clsDbxLicenses.clsDrxLicenses = Nothing

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            ' Every name is checked before any connection is opened, so a bad name fails without
            ' touching the database.
            For Each sqlParam In aspParams
                ' A name such as "LicenseKey" without the '@' is rejected here. The name serves
                ' both as the placeholder and, without the '@', as the column name, so it has to
                ' match a column of [xLicenses] or the server rejects the query.
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Only '@' followed by word characters gets through, so "@License Key" or "@x]"
                ' throws. This keeps the bracketed column name built below a plain identifier.
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                ' The runtime type of Value decides the operator. A String uses LIKE, so "ABC%"
                ' matches every key starting with ABC. Dates, numbers, DBNull.Value and Nothing
                ' use '='.
                If TypeOf sqlParam.Value Is String Then
                    ' For "@LicenseKey" with value "ABC%", this appends "[LicenseKey] LIKE
                    ' @LicenseKey". ChrW(64) is '@', which Trim strips from the name.
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' A LicenseDate parameter holding a Date gives "[LicenseDate] = @LicenseDate".
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Conditions are ANDed. Those two parameters give "... FROM [xLicenses] WHERE
            ' [LicenseKey] LIKE @LicenseKey AND [LicenseDate] = @LicenseDate", and an empty
            ' parameter list leaves the WHERE clause off entirely.
            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                ' An unreachable server or a bad connection string fails here and is wrapped like
                ' any other error.
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    ' The timeout is in seconds. A query running longer raises a SqlException,
                    ' which the handler below wraps.
                    sqlCmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, so their names line up
                    ' with the placeholders written into the text above.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        Using dt As New clsDbxLicenses.clsDtxLicenses
                            ' The connection is already open, so Fill uses it as it is and leaves
                            ' it open.
                            sqlDap.Fill(dt)

                            ' An empty result leaves cMyDataRow as Nothing rather than raising an
                            ' error.
                            If dt.Rows.Count > 0 Then
                                ' The row is taken while the table is still in scope. Only this
                                ' first row is returned, however many rows matched the filter.
                                cMyDataRow = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes on the normal path. If an exception skips this line, disposing the
                ' connection at End Using still closes it.
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so that it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As System.Exception
            ' Every other failure, including the name checks thrown earlier inside this Try,
            ' becomes an ApplicationException whose message names the table and whose
            ' InnerException is the original error.
            Throw New System.ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        ' Reached only when no exception was thrown. The value is either the first matching row or
        ' Nothing.
        Return cMyDataRow
    End Function

    ''' <summary>
    ''' Looks up a row by exact LicenseKey and returns it, or Nothing if there is none. The key
    ''' travels as a parameter and is never pasted into the SQL text.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strLicenseKey As System.String) As clsDrxLicenses
        Dim cMyDataRow As clsDbxLicenses.clsDrxLicenses = Nothing

        Try
            Dim strSql As String

            ' The text is fixed; the only varying input is the @LicenseKey value.
            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    ' AddWithValue takes its SQL type from the .NET String, so the key is sent as
                    ' NVarChar. A Nothing key leaves the parameter without a value, which
                    ' SqlClient reports as not supplied, and that error surfaces as the wrapped
                    ' ApplicationException.
                    sqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        Using dt As New clsDbxLicenses.clsDtxLicenses
                            sqlDap.Fill(dt)

                            ' If several rows share the key, only the first one the server returns
                            ' is kept.
                            If dt.Rows.Count > 0 Then
                                cMyDataRow = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataRow
    End Function

    ''' <summary>
    ''' Loads the whole [xLicenses] table, unfiltered and in no set order, into a new typed table.
    ''' An empty table comes back as a table with no rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        ' The table is created inside the adapter block, but the variable outlives
                        ' that block, and disposing the adapter leaves the filled table usable.
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        ' Reached only after a successful Fill, so the returned table is never Nothing here.
        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Works like the unfiltered GetDataTable, with an optional caller-chosen order. A strOrderBy
    ''' that is Nothing, empty or all blanks gives the plain unordered query.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As System.String) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String

            ' VB's If operator only evaluates the branch it picks, so SafeOrderBy runs only for
            ' non-blank text. "[LicenseDate] DESC" yields "... FROM [xLicenses] ORDER BY
            ' [LicenseDate] DESC". A rejected expression throws before any connection opens.
            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy(strOrderBy))

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Returns all rows equal to every supplied parameter, using '=' even for strings, so "ABC%"
    ''' here matches only a key that is literally ABC%. Overload resolution sends a single String
    ''' argument to GetDataTable(String) and an empty call to the parameterless GetDataTable. This
    ''' version runs only when SqlParameter objects are passed.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            ' Each name is checked before it shapes the SQL text, and the first bad name stops the
            ' whole call.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                ' The column name is the parameter name without '@', so "@LicenseValue" yields
                ' "[LicenseValue] = @LicenseValue". A name that is not a column of [xLicenses]
                ' fails on the server.
                lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
            Next

            ' Two parameters give "WHERE [LicenseKey] = @LicenseKey AND [LicenseValue] =
            ' @LicenseValue". With none, the whole table is returned.
            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    ' The objects whose names built the WHERE clause are the ones attached, so
                    ' every placeholder receives a value.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Filters with '=' on every parameter, like GetDataTable(ParamArray), then sorts by
    ''' strOrderBy. A String second argument selects GetDataTableSort(String, String) instead, so
    ''' this overload runs only when SqlParameter objects follow the sort text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As System.String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            ' ORDER BY has to come after WHERE, so it is appended last. With @LicenseValue and
            ' "[LicenseKey]", the text ends "... WHERE [LicenseValue] = @LicenseValue ORDER BY
            ' [LicenseKey]".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Table-returning form of the LIKE filter that GetDataRowLike uses. String values match by
    ''' pattern and other values by equality, all ANDed, and every matching row is returned rather
    ''' than just the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                ' Only the type of Value matters here. A parameter whose SqlDbType says NVarChar
                ' but whose Value is an Integer still gets '='.
                If TypeOf sqlParam.Value Is String Then
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As System.String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                If TypeOf sqlParam.Value Is String Then
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            ' The sort text is validated after the WHERE clause is built but before the connection
            ' opens, so a rejected expression never reaches the server.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Returns every row whose LicenseKey equals strLicenseKey as a typed table, or an empty table
    ''' if there is none. Unlike GetDataRow, it keeps all matches rather than only the first.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strLicenseKey As System.String) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    ' The key is sent as a parameter, as in GetDataRow; its text never becomes
                    ' part of the SQL string.
                    sqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Exact-key lookup with an optional ORDER BY. Every returned row shares the same LicenseKey,
    ''' so sorting only changes order through the other columns.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As System.String, ByVal strLicenseKey As System.String) As clsDtxLicenses
        Dim cMyDataTable As clsDbxLicenses.clsDtxLicenses

        Try
            Dim strSql As String

            ' The sort text is checked while the SQL string is built, before any connection opens.
            ' Blank text leaves the key-only query unchanged.
            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy(strOrderBy))

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataTable = New clsDbxLicenses.clsDtxLicenses
                        sqlDap.Fill(cMyDataTable)
                    End Using
                End Using
                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataTable
    End Function

    ''' <summary>
    ''' Loads the whole table into a new typed DataSet instead of a bare table, with no filter and
    ''' no set order.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxLicenses
        Dim cMyDataSet As clsDsxLicenses

        Try
            Dim strSql As String

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataSet = New clsDsxLicenses
                        ' Rows go into the DataSet table named "xLicenses". Fill creates a table
                        ' of that name if the set has none.
                        sqlDap.Fill(cMyDataSet, "xLicenses")
                    End Using
                End Using

                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        ' The set is assigned before Fill, so reaching this Return means the set is never Nothing.
        Return cMyDataSet
    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableSort(String). It builds the same query text, and blank
    ''' sort text means no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As System.String) As clsDsxLicenses
        Dim cMyDataSet As clsDsxLicenses

        Try
            Dim strSql As String

            ' The If operator evaluates SafeOrderBy only for non-blank text, so Nothing never
            ' reaches it from here.
            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy(strOrderBy))

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataSet = New clsDsxLicenses
                        sqlDap.Fill(cMyDataSet, "xLicenses")
                    End Using
                End Using

                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataSet
    End Function

    ''' <summary>
    ''' Applies the equality filter built from parameter names, as in GetDataTable(ParamArray), and
    ''' loads the result into the set's "xLicenses" table. An empty call picks the parameterless
    ''' GetDataSet through overload resolution.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxLicenses
        Dim cMyDataSet As clsDsxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                ' A String value is compared with '=' here, so '%' and '_' in it are plain
                ' characters rather than wildcards.
                lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataSet = New clsDsxLicenses
                        sqlDap.Fill(cMyDataSet, "xLicenses")
                    End Using
                End Using

                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataSet
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As System.String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxLicenses
        Dim cMyDataSet As clsDsxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            ' Runs only after every parameter name has passed its checks, so an invalid name is
            ' reported before an invalid sort expression.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataSet = New clsDsxLicenses
                        sqlDap.Fill(cMyDataSet, "xLicenses")
                    End Using
                End Using

                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataSet
    End Function

    ''' <summary>
    ''' LIKE-filtered load into the typed DataSet, matching GetDataTableLike. In a string condition,
    ''' "_" stands for any single character and "%" for any run of characters, so "A_C" matches
    ''' "ABC".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxLicenses
        Dim cMyDataSet As clsDsxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                If TypeOf sqlParam.Value Is String Then
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataSet = New clsDsxLicenses
                        sqlDap.Fill(cMyDataSet, "xLicenses")
                    End Using
                End Using

                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        Return cMyDataSet
    End Function

    ''' <summary>
    ''' The most general DataSet reader: LIKE for string values, '=' otherwise, conditions ANDed,
    ''' then an optional validated ORDER BY. With no parameters and blank sort text it returns the
    ''' whole table, like GetDataSet().
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As System.String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxLicenses
        Dim cMyDataSet As clsDsxLicenses

        Try
            Dim strSql As String
            Dim lstWhereFields As New List(Of String)

            strSql = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not System.Text.RegularExpressions.Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)
                ' A Date or DBNull.Value in the same call falls to the '=' branch, so one query
                ' can mix pattern and exact conditions.
                If TypeOf sqlParam.Value Is String Then
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & sqlParam.ParameterName.Trim(New Char() {ChrW(64)}) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If lstWhereFields.Count > 0 Then strSql &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")

            ' Sort text that is Nothing or blank leaves the filtered query unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using sqlCnxn As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
                sqlCnxn.Open()

                Using sqlCmd As New System.Data.SqlClient.SqlCommand(strSql, sqlCnxn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDap As New System.Data.SqlClient.SqlDataAdapter(sqlCmd)
                        cMyDataSet = New clsDsxLicenses
                        sqlDap.Fill(cMyDataSet, "xLicenses")
                    End Using
                End Using

                sqlCnxn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)

        End Try

        ' Reached only when the query succeeded, so the returned set is never Nothing.
        Return cMyDataSet
    End Function
#End Region
End Class
