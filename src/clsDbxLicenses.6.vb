' Reads rows of the xLicenses table (LicenseKey, LicenseValue, LicenseDate) into a caller's
' DataSet, as a DataTable named "xLicenses", through overloads of Fill, FillSort, FillLike and
' FillLikeSort. Each overload builds a SELECT text and may add a WHERE clause, either from the
' names of caller-supplied SqlParameters or as a fixed test on LicenseKey. It may then append a
' caller-supplied ORDER BY and run the query through a SqlDataAdapter. The first region opens and
' closes its own connection from g_strConnectionString, the second uses a connection the caller
' owns, and the third also binds the command to the caller's transaction. No state is kept between
' calls, and every failure except a thread abort reaches the caller as an ApplicationException
' wrapping the original exception.
Option Explicit On
Option Strict On

Imports System.Deployment.Application
Imports System.Data.Common
Imports System.Collections.Generic

#Region "clsDbxLicenses"
Partial Friend NotInheritable Class clsDbxLicenses
    ' Thses methods are organized in the following order
    '   Fill                                ' Generous column information
    '   FillSort                            ' Orderby column information
    '   Fill                                 ' Where column[n] equals value for the column data type [AND ...]
    '   FillSort                            ' Orderby column information and where column[n] equals value for the column data type [AND ...]
    '   FillLike                            ' Where column[n] like value for the column data type [AND ...]
    '   FillLikeSort                        ' Orderby column information and where column[n] like value for the column data type [AND ...]
    '   Fill                                ' WHERE [LicenseKey] = @LicenseKey
    '   FillSort                            ' Orderby column information and WHERE [LicenseKey] = @LicenseKey

#Region "Fill"

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Everything from building the SQL text to filling the DataSet is inside this Try, so
        ' open, timeout and SQL errors all pass through the two catches below.
        Try
            ' With no WHERE clause the query returns every row of xLicenses, in no guaranteed
            ' order.
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' A new connection is made from the shared connection string for each call. The Using
            ' block disposes it even when Open or Fill throws, so no connection is left open after
            ' an error.
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                ' Because the connection is already open, the adapter's Fill leaves it open
                ' instead of opening and closing it itself, and closing is left to this method.
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    ' If the command runs longer than 30 seconds it is cancelled and a
                    ' SqlException is raised, which the catch below wraps.
                    scCommand.CommandTimeout = 30

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows go into the DataSet table named "xLicenses", which the adapter
                        ' creates with the three columns if the DataSet lacks it. If that table
                        ' already exists without a primary key, rows are appended, so two calls on
                        ' the same DataSet give every row twice; with a primary key, rows with
                        ' matching keys are updated instead.
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                ' This line runs only when Fill succeeds; on an exception the end of the Using
                ' block still closes and disposes the connection.
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers see the abort itself and not an
            ' ApplicationException wrapper.
            Throw

        Catch ex2 As Exception
            ' Any other error becomes an ApplicationException whose message adds the original
            ' message and whose InnerException keeps the original exception, for example a timeout
            ' SqlException or the leading-'@' ApplicationException thrown by the parameter
            ' overloads.
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' strOrderBy is appended as raw SQL text after "ORDER BY", so it must be a valid
            ' ordering list for these columns. For "[LicenseDate] DESC" the text ends "FROM
            ' [xLicenses] ORDER BY [LicenseDate] DESC". Null, empty or whitespace-only input adds
            ' nothing after the trailing space, giving the same rows as the plain Fill.
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Same connection lifetime as the plain Fill: created, opened and disposed within this
            ' call.
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' As in Fill, rows are appended to or merged into the "xLicenses" table
                        ' depending on whether that table has a primary key.
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' An invalid ORDER BY column shows up here as the inner SqlException of the wrapped
            ' ApplicationException.
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Collects one condition per parameter; they are joined with AND once the loop ends.
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' Each parameter's name doubles as the column name, so a parameter named
            ' "@LicenseValue" filters on [LicenseValue]. A name that is not a column of xLicenses
            ' makes the server reject the query when Fill runs.
            For Each Item In aspParams
                ' The leading '@' is required because the same name is also used as the SQL
                ' placeholder. This exception is thrown inside the Try, so the caller receives it
                ' wrapped in a second ApplicationException.
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)
                ' Trim removes every '@' at either end of the name, so "@LicenseKey" becomes the
                ' bracketed column [LicenseKey], compared by equality with the placeholder
                ' @LicenseKey.
                lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
            Next

            ' An empty ParamArray adds no WHERE clause, so every row is returned, exactly as in
            ' the parameterless Fill.
            If lstrWhere.Count > 0 Then
                ' Example: parameters @LicenseKey and @LicenseDate give "... FROM [xLicenses]
                ' WHERE [LicenseKey] = @LicenseKey AND [LicenseDate] = @LicenseDate". Conditions
                ' keep the order of the array.
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own parameter objects are attached here and supply values for
                    ' the placeholders built above. A parameter already held by another command's
                    ' collection makes AddRange throw, and the catch wraps that error.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' The filtered rows land in the same "xLicenses" DataTable that every
                        ' overload here uses.
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' Builds the same equality conditions as the parameter Fill overload, one per
            ' parameter, in array order.
            For Each Item In aspParams
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)
                lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                ' The WHERE clause is only added when at least one parameter was given, so an
                ' empty ParamArray leaves an ORDER BY-only query.
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Example: @LicenseKey with "[LicenseDate]" gives "... WHERE [LicenseKey] =
            ' @LicenseKey ORDER BY [LicenseDate]". A null or blank strOrderBy adds nothing.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCommand &= " ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameter values reach the server as parameters and not as SQL text; only
                    ' their names shape the query.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillLike
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' Same '@' rule and name-to-column mapping as Fill; only the comparison operator
            ' depends on the value.
            For Each Item In aspParams
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)

                ' The operator is chosen from the runtime type of the parameter's Value, not from
                ' its SqlDbType. A String value is compared with LIKE, so the caller supplies any
                ' wildcards: Value "AB%" on @LicenseKey matches keys starting with "AB", while
                ' "AB" alone matches only "AB".
                If TypeOf Item.Value Is String Then
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] LIKE " & Item.ParameterName)
                Else
                    ' Values that are not Strings use plain equality, including Dates, numbers,
                    ' DBNull and a Value left as Nothing.
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                ' Example: @LicenseValue = "x%" and @LicenseDate = a Date give "WHERE
                ' [LicenseValue] LIKE @LicenseValue AND [LicenseDate] = @LicenseDate".
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Placeholders and parameter objects are matched by name, which is why the
                    ' loop reuses each ParameterName unchanged in the condition text.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' With no parameters this returns the whole table, just as the
                        ' parameterless Fill does.
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillLikeSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            For Each Item In aspParams
                ' A name without a leading '@' stops the call before any connection is opened,
                ' because the check runs while the SQL text is still being built.
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)

                ' Same choice as FillLike: LIKE for String values, equality for everything else.
                If TypeOf Item.Value Is String Then
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] LIKE " & Item.ParameterName)
                Else
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                ' Example: @LicenseKey = "A%" with strOrderBy "[LicenseDate] DESC" ends as "WHERE
                ' [LicenseKey] LIKE @LicenseKey ORDER BY [LicenseDate] DESC".
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must come after the WHERE clause built above. An empty strOrderBy leaves it
            ' out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCommand &= " ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are added only after the text is complete; their values never
                    ' enter the SQL string.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with the primary key column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strLicenseKey As String)
        Try
            ' The WHERE clause is fixed here, so only rows whose LicenseKey equals strLicenseKey
            ' come back, and no other filter can be added.
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the String value. If
                    ' strLicenseKey is Nothing the parameter has no value, the server reports it
                    ' as not supplied, and that error arrives wrapped in an ApplicationException.
                    scCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' A key with no matching row still leaves the "xLicenses" table in the
                        ' DataSet, created if needed, just with no new rows.
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with the primary key column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strLicenseKey As String)
        Try
            ' ORDER BY follows the fixed key test only when strOrderBy has non-blank text. The
            ' leading space in " ORDER BY" keeps it apart from the placeholder, so "[LicenseDate]"
            ' gives "WHERE [LicenseKey] = @LicenseKey ORDER BY [LicenseDate]".
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A Nothing key behaves as in the keyed Fill above: the server reports the
                    ' parameter as missing and the error arrives wrapped.
                    scCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

#End Region

#Region "Fill with Connection"

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' The command runs on the caller's connection, which this method neither creates nor
            ' disposes. Its lifetime and state stay with the caller, so several reads can share
            ' one connection.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' A closed connection is opened by the adapter for this fill and closed again
                    ' afterwards; an open one is left open. If the connection has a pending local
                    ' transaction, this command has none set and fails here; the transaction
                    ' overloads below cover that case.
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' No connection is disposed on this path, so after a failure the caller still holds
            ' its connection and decides what to do with it.
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' Same ORDER BY rule as the FillSort that opens its own connection: raw text is
            ' appended only when strOrderBy is not blank.
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' Runs on the caller's connection, opened by the adapter only if it is closed.
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' Same '@' check and equality conditions as the parameter Fill that opens its own
            ' connection; the check runs before the caller's connection is touched.
            For Each Item In aspParams
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)
                lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command on the caller's
                ' connection; a parameter still held by another command makes AddRange throw.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            For Each Item In aspParams
                ' The name check and condition building match the other equality overloads, so the
                ' same parameter array produces the same WHERE text on any connection.
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)
                lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY is added after any WHERE clause and is skipped for a null or blank
            ' strOrderBy.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCommand &= " ORDER BY " & strOrderBy

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The placeholders in the text are matched by name to these parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillLike
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            For Each Item In aspParams
                ' Same '@' rule as the other overloads; the exception it throws is wrapped by the
                ' catch at the end.
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)

                ' String values give LIKE and all other values give equality, as in FillLike
                ' above.
                If TypeOf Item.Value Is String Then
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] LIKE " & Item.ParameterName)
                Else
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' Values travel as parameters, so wildcard characters inside a String value are
                ' read by LIKE and not as SQL syntax.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillLikeSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            For Each Item In aspParams
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)

                ' LIKE for String values, equality for the rest, as in every Like overload here.
                If TypeOf Item.Value Is String Then
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] LIKE " & Item.ParameterName)
                Else
                    lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY comes after the WHERE clause and is left out for a null or blank
            ' strOrderBy.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCommand &= " ORDER BY " & strOrderBy

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter objects supply the values for the placeholders built in the loop
                ' above.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with the primary key column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strLicenseKey As String)
        Try
            ' The fixed key test means any other filtering must use the parameter overloads
            ' instead.
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey"

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' Typed from the String value; a Nothing key makes the server report a missing
                ' parameter, which is wrapped below.
                scCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' No match still leaves an "xLicenses" table in the DataSet, possibly with no
                    ' new rows.
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with the primary key column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strLicenseKey As String)
        Try
            ' The key test is always present and ORDER BY is added only for non-blank text, e.g.
            ' "[LicenseValue]" gives "WHERE [LicenseKey] = @LicenseKey ORDER BY [LicenseValue]".
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                "WHERE [LicenseKey] = @LicenseKey" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is sent as a parameter, so its text never becomes part of the SQL
                ' string.
                scCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

#End Region

#Region "Fill with Connection, Transation"

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' Passing the transaction binds the command to it, which SqlClient requires when the
            ' connection has a pending local transaction; the read then runs inside it and sees
            ' that transaction's uncommitted changes. The transaction must belong to scConnection
            ' and still be active, or the command fails when Fill runs.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' This method only reads, so committing or rolling back stays with the caller,
                    ' and a wrapped failure here does not end the transaction by itself.
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' FillSort
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' Same ORDER BY rule as the other sort overloads: raw text is appended after "ORDER
            ' BY" only when strOrderBy is not blank.
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses] " & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' Bound to the caller's transaction, as in the transaction Fill above, so the sorted
            ' read sees that transaction's own changes.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Fill
    '
    ' Summary: Fill DataSet with with the column set [LicenseKey], [LicenseValue], [LicenseDate]
    '          from table xLicenses.
    ' ************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQLCommand As String = _
                "SELECT [LicenseKey], [LicenseValue], [LicenseDate] " & _
                "FROM [xLicenses]"

            ' Same '@' check and equality conditions as the other parameter overloads, built
            ' before the transaction is used.
            For Each Item In aspParams
                If Not Item.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Item.ParameterName)
                lstrWhere.Add("[" & Item.ParameterName.Trim("@"c) & "] = " & Item.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                ' An empty ParamArray leaves the query unfiltered, returning every row visible
                ' inside the caller's transaction.
                strSQLCommand &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' The command carries both the caller's connection and transaction, so the filtered
            ' read runs inside that transaction.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects supply the placeholder values; one already held
                ' by another command's collection makes AddRange throw, and the catch wraps that
                ' error.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex2.Message, ex2)
        End Try
    End Sub

#End Region

End Class
#End Region
