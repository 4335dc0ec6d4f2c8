Partial Friend NotInheritable Class clsDbxContacts

    ''' <summary>
    ''' strOrderBy is pasted into the SQL text because ORDER BY cannot take a parameter, so every
    ''' sorted method calls this before it builds its query. "[ContactLastName] DESC,
    ''' [ContactFirstName]" passes. Anything with a quote, semicolon, dash, parenthesis or further
    ''' words, such as "LEN(ContactCode)", throws. A Nothing or blank strOrderBy leaves out ORDER BY.
    ''' </summary>
    Private Shared Sub CheckContactsOrderBy(strOrderBy As String)

        'only column names, brackets, commas and sort directions are allowed
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

    End Sub

    ''' <summary>
    ''' Returns the contact with lngContactID as a typed DataTable rather than a DataSet, ordered by
    ''' the checked strOrderBy. The sort only orders rows that share that ContactID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, lngContactID As Long) As clsDbxContacts.clsDtxContacts

        ' The sort check, the SQL build and Fill share one Try. A rejected sort, an unopenable
        ' connection, or a column the server does not know all leave through the two Catch clauses
        ' below, and no partly filled table reaches the caller.
        Try

            ' The check runs inside the Try, so its ArgumentException reaches the caller wrapped
            ' in an ApplicationException, with the original as InnerException.
            CheckContactsOrderBy(strOrderBy)

            ' Whitespace-only input such as "   " passes the check, because the whole pattern is
            ' optional between \s* anchors, and then IsNullOrWhiteSpace drops ORDER BY. The check
            ' accepts any word, so "[NoSuchColumn]" gets through it and fails only at the server,
            ' arriving as a wrapped SqlException.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]" & _
                                   " WHERE [ContactID] = @ContactID" & _
                                   If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' The connection and transaction belong to the caller and are neither opened nor
            ' closed here. The command is enlisted in stTransaction so the read runs inside the
            ' caller's unit of work. Fill opens a closed connection itself and closes it again
            ' afterwards.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set explicitly to 30 seconds, which matches the SqlCommand default.
                scCommand.CommandTimeout = 30

                ' AddWithValue infers bigint from the Long argument.
                scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                ' The adapter is given only this select command, with no insert, update or delete
                ' commands. It can read rows into the table but cannot write changes back.
                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The return value is created just before Fill. If Fill throws, the Catch
                    ' replaces the result with an exception, so a half-filled table is never
                    ' handed back.
                    GetDataTableSort = New clsDbxContacts.clsDtxContacts
                    ' Filled as a table directly, so no table name is passed and the table's own
                    ' name and columns apply.
                    dadAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unwrapped so the abort keeps its type instead of
            ' becoming an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method prefix and the database message, and
            ' the original stays available as InnerException.
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads every contact, unfiltered and unsorted, into a new typed dataset on the caller's
    ''' connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsxContacts

        ' This variant has no sort text and no filter, so only opening, executing or reading can
        ' fail inside the Try.
        Try

            ' With neither WHERE nor ORDER BY, every row of xContacts comes back in whatever order
            ' the server produces. Callers that need a stable order use GetDataSetSort instead.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' stTransaction may be Nothing when the caller has none. SqlClient then requires the
            ' connection to have no pending local transaction, or the execution throws
            ' InvalidOperationException, which is wrapped below.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The 30-second limit applies to executing this one command. It does not bound the
                ' time the caller spends opening the connection beforehand.
                scCommand.CommandTimeout = 30

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Each call creates a fresh typed dataset, so rows from earlier calls never
                    ' mix in. This differs from the Fill subs further down, which add rows to a
                    ' dataset the caller already holds.
                    GetDataSet = New clsDsxContacts
                    ' Naming the table "xContacts" puts the rows into the typed dataset's existing
                    ' table. Any other name would make Fill create a separate untyped table.
                    dadAdapter.Fill(GetDataSet, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw rethrows the same exception object with its original stack trace.
            Throw
        Catch ex As Exception
            ' The database's own text is appended after the prefix. The caller can read ex.Message
            ' without unwrapping, while InnerException still carries the SqlException and its
            ' error number.
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataSet, with rows ordered by the checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsxContacts

        ' Here the sort check runs before any SQL text or command exists. A rejected expression
        ' therefore sends nothing to the server.
        Try

            ' The ArgumentException thrown by the check is caught by the general Catch below. The
            ' caller sees it as the InnerException of an ApplicationException.
            CheckContactsOrderBy(strOrderBy)

            ' For example, strOrderBy "ContactIsActive DESC, [ContactLastName]" produces "... FROM
            ' [xContacts] ORDER BY ContactIsActive DESC, [ContactLastName]". Active contacts come
            ' first, and within each group rows are ascending by last name.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]" & _
                                   If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' The sort is applied by the server. The rows are added to the typed table in the
            ' order the reader returns them, so the table's row order matches ORDER BY until the
            ' caller changes the data.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The typed dataset is created before Fill, so its xContacts table and column
                    ' types already exist when the rows arrive.
                    GetDataSetSort = New clsDsxContacts
                    ' The table name must match the typed table's name for the rows to land in it.
                    dadAdapter.Fill(GetDataSetSort, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Sort failures and database failures both arrive here, so the caller tells them apart
            ' by the type of InnerException: ArgumentException or SqlException.
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter on any columns, one SqlParameter per column. The caller's parameter
    ''' objects are added to this command's collection.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxContacts

        ' A name-check failure inside the loop is itself an ApplicationException. It is caught by
        ' the general Catch below and wrapped again, so the caller's InnerException holds the
        ' missing-'@' message.
        Try

            ' This list holds one condition per parameter, in the order the parameters were
            ' passed. The order changes only the SQL text, not which rows match.
            Dim lstWhere As New List(Of String)

            ' The column list is fixed text. Only the WHERE part depends on the caller's input,
            ' and it takes column names solely from parameter names.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' Each parameter name is used twice: with its "@" it is the placeholder, and with the
            ' "@" trimmed from both ends it becomes the bracketed column name. For example
            ' @CompanyID = 5 and @ContactIsActive = True give "WHERE [CompanyID] = @CompanyID AND
            ' [ContactIsActive] = @ContactIsActive". With no parameters there is no WHERE and
            ' every contact is returned.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                ' This keeps the pairing intact. Without the "@" the text written after "=" would
                ' be a bare word instead of a variable.
                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)

            Next

            ' Conditions are joined with AND, so each extra parameter narrows the result. A DBNull
            ' value matches no rows, since "= NULL" is never true under SQL Server's default null
            ' handling.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            ' If the ParamArray is called with no arguments, aspParams is an empty array, the loop
            ' adds nothing, and AddRange below adds nothing. If Nothing is passed explicitly, For
            ' Each throws a NullReferenceException, which is wrapped.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The same 30-second limit applies as in the unfiltered read. A filter on an
                ' unindexed column scans the whole table within that time.
                scCommand.CommandTimeout = 30

                ' Parameters are attached only after the text is built. Their names must stay
                ' identical to the placeholders written into the WHERE clause.
                scCommand.Parameters.AddRange(aspParams)

                ' A parameter named after a column that does not exist, such as @Foo, becomes
                ' "[Foo] = @Foo". The server rejects it as an invalid column name when Fill
                ' executes.
                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The dataset is created only after the text and parameters are in place. An
                    ' error while building the WHERE clause therefore never creates one.
                    GetDataSet = New clsDsxContacts
                    ' Two parameters with the same name write the same placeholder twice and are
                    ' both added. The server refuses the duplicate declaration, and the failure
                    ' arrives wrapped from here.
                    dadAdapter.Fill(GetDataSet, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' An abort is let through unchanged here as in every other method, so the thread abort
            ' is not disguised as a data error.
            Throw
        Catch ex As Exception
            ' The original SqlException, including its error number and server message, stays
            ' reachable through InnerException for callers that must react to specific database
            ' errors.
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter followed by the checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxContacts

        ' This one Try covers the sort check, the parameter-name check and execution alike.
        Try

            ' The sort is checked before the parameters. A call with both a bad sort and a bad
            ' parameter name therefore reports the sort.
            CheckContactsOrderBy(strOrderBy)

            ' These conditions come before ORDER BY in the final text, so the server filters first
            ' and then sorts only the remaining rows.
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' Parameters are read only for their names and left unchanged. Their values travel
            ' separately and are never pasted into the text.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                ' For example, a parameter named "CompanyID" without "@" throws here, before any
                ' command is created. The caller then sees an ApplicationException wrapping this
                ' ApplicationException.
                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)

            Next

            ' For example, @ContactIsActive = True and strOrderBy "[ContactLastName]" give "...
            ' WHERE [ContactIsActive] = @ContactIsActive ORDER BY [ContactLastName]".
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            ' ORDER BY is appended only after the optional WHERE, as SQL requires that order.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            ' The command joins the caller's transaction, so it also sees rows that transaction
            ' has written but not yet committed.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' A SqlParameter can belong to only one SqlParameterCollection. Each call
                ' therefore needs parameter objects that are not already held by another command's
                ' collection.
                scCommand.Parameters.AddRange(aspParams)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The result is a new typed dataset that has only the filtered rows, in sorted
                    ' order.
                    GetDataSetSort = New clsDsxContacts
                    dadAdapter.Fill(GetDataSetSort, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet with parameters, except String values are matched with LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxContacts

        ' The Like variants build their conditions per parameter, so one call can mix LIKE and "="
        ' conditions.
        Try

            Dim lstWhere As New List(Of String)

            ' This reads the same columns as the exact-match variants, so a result from either can
            ' be handled by the same code.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' In the Like variants a String value is compared with LIKE, so the caller supplies
            ' any wildcards. "Smi%" on @ContactLastName matches "Smith", and %, _ and [ ] inside a
            ' value keep their LIKE meaning. Every other value type, including DBNull, is compared
            ' with "=".
            For Each spmParam As SqlClient.SqlParameter In aspParams

                ' The check runs before the type test, so even a String parameter without "@" is
                ' rejected before any LIKE condition is written.
                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                If TypeOf spmParam.Value Is String Then
                    ' The choice follows the runtime type of Value, not SqlDbType, so a parameter
                    ' declared as NVarChar but holding DBNull falls through to "=".
                    lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParam.ParameterName)
                Else
                    ' For example, @CompanyID = 5 and @ContactLastName = "Smi%" give "[CompanyID]
                    ' = @CompanyID AND [ContactLastName] LIKE @ContactLastName".
                    lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)
                End If

            Next

            ' All conditions are ANDed as in the exact variants. A LIKE pattern of "%" on its own
            ' matches every non-NULL value of that column.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The pattern is sent as a parameter value, so any quotes it holds are matched as
                ' literal characters and do not end the SQL text.
                scCommand.Parameters.AddRange(aspParams)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Rows come back unsorted. GetDataSetLikeSort adds the checked ORDER BY to
                    ' this same filter.
                    GetDataSetLike = New clsDsxContacts
                    dadAdapter.Fill(GetDataSetLike, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged, as in the exact-match methods.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE or exact filter as in GetDataSetLike, followed by the checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxContacts

        ' The Try covers the sort check as well, so a bad sort arrives wrapped like a database
        ' error.
        Try

            ' A rejected sort stops the method before the LIKE conditions are built.
            CheckContactsOrderBy(strOrderBy)

            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' The loop repeats GetDataSetLike's logic. A change to how conditions are chosen there
            ' needs the same change here and in GetRecordLike.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                If TypeOf spmParam.Value Is String Then
                    ' For example, @ContactFirstName = "J_n" matches "Jan" and "Jon", because "_"
                    ' stands for any single character in LIKE.
                    lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParam.ParameterName)
                Else
                    ' A Long, Integer, Boolean or DBNull value lands here. DBNull matches nothing,
                    ' because "= NULL" is never true.
                    lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)
                End If

            Next

            ' WHERE is added only when at least one condition exists. With no parameters, only the
            ' ORDER BY follows FROM.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            ' Appended last, after the WHERE text, so a whitespace-only strOrderBy leaves the SQL
            ' ending at the filter.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Parameters are attached after the text is complete. Each name must still match a
                ' placeholder written above.
                scCommand.Parameters.AddRange(aspParams)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' A new typed dataset per call, filled in server-sorted order.
                    GetDataSetLikeSort = New clsDsxContacts
                    dadAdapter.Fill(GetDataSetLikeSort, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' One contact by ID. An unknown ID gives an empty dataset, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, lngContactID As Long) As clsDsxContacts

        ' This is the ID lookup that returns a dataset rather than the table returned by
        ' GetDataTableSort.
        Try

            ' ContactID is compared with "=", so at most the rows with exactly that ID come back.
            ' There is no sort, since only rows sharing one ID could be ordered.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]" & _
                                   " WHERE [ContactID] = @ContactID"

            ' The lookup runs inside the caller's transaction, so a contact inserted but not yet
            ' committed in that transaction is found.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' lngContactID is bound as a bigint parameter and never pasted into the text, so
                ' any Long value, including 0 or a negative one, simply matches no row when
                ' absent.
                scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The typed dataset exists before Fill, so an unknown ID still returns it with
                    ' an empty xContacts table rather than Nothing.
                    GetDataSet = New clsDsxContacts
                    ' Zero rows leave the table's Rows.Count at 0. Callers test that count instead
                    ' of testing for Nothing.
                    dadAdapter.Fill(GetDataSet, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Aborts pass through unwrapped, as in every method here.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet by ID and returns the same empty dataset when no row
    ''' matches.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, lngContactID As Long) As clsDsxContacts

        ' The query and parameter binding are the same as the ID overload of GetDataSet. Only the
        ' message prefix in the Catch differs.
        Try

            ' No TOP or single-row limit is applied. Whether the table holds one row or more
            ' depends entirely on the data in xContacts.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]" & _
                                   " WHERE [ContactID] = @ContactID"

            ' The caller's transaction is used exactly as in the other reads.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The ID is bound as a parameter, so an ID that is not found gives an empty
                ' result, not an error.
                scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The caller receives the whole dataset and picks the row out of its xContacts
                    ' table. Nothing here checks that exactly one row came back.
                    GetRecord = New clsDsxContacts
                    dadAdapter.Fill(GetRecord, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown with its stack trace intact.
            Throw
        Catch ex As Exception
            ' The GetRecord prefix lets a log tell this lookup apart from the GetDataSet failures.
            Throw New System.ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter as in GetDataSet with parameters. A filter that hits several rows returns
    ''' all of them.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxContacts

        ' Errors from the parameter loop and from execution share this Try.
        Try

            ' Conditions collected here are joined with AND, exactly as in the filtered
            ' GetDataSet.
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' Each parameter's column must exist in xContacts, or the server rejects the query
            ' when Fill runs.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                ' This check runs once per parameter, so the first bad name stops the loop and the
                ' remaining parameters are not examined.
                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)

            Next

            ' Several matching rows all land in the dataset. With no parameters, every contact
            ' comes back.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The caller's parameter objects become part of this command's collection. The
                ' same objects cannot then be added to another command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' This is a fresh typed dataset that holds all rows matching the filter.
                    GetRecord = New clsDsxContacts
                    dadAdapter.Fill(GetRecord, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Aborts are let through unchanged.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE for String values and "=" for others, as in GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxContacts

        ' The Try covers building the mixed LIKE and "=" conditions as well as execution.
        Try

            ' One condition per parameter. Which operator each one uses is decided inside the
            ' loop.
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' The operator choice follows each value's runtime type, as in GetDataSetLike.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                ' Parameters without "@" are rejected before the operator is chosen.
                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                If TypeOf spmParam.Value Is String Then
                    ' A String value of "%" matches every row whose column is non-NULL, so several
                    ' rows can come back from this lookup.
                    lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParam.ParameterName)
                Else
                    ' Non-string values, DBNull included, are compared for equality.
                    lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)
                End If

            Next

            ' For example, @ContactLastName = "Smith" and @CompanyID = 5 give "[ContactLastName]
            ' LIKE @ContactLastName AND [CompanyID] = @CompanyID". Without wildcards, LIKE acts as
            ' an exact match.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The values are attached only now, after the text is complete.
                scCommand.Parameters.AddRange(aspParams)

                Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' A new typed dataset holds every row that matched.
                    GetRecordLike = New clsDsxContacts
                    dadAdapter.Fill(GetRecordLike, "xContacts")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message uses the GetRecord prefix and keeps the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection from g_strConnectionString with no transaction, so it does not join
    ''' any caller's transaction. The rows are added to the caller's dsDataSet, and an existing
    ''' xContacts table there is not cleared first.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet)

        ' Creating, opening and closing the connection all happen inside this Try. A bad
        ' connection string therefore also arrives as a wrapped ApplicationException.
        Try

            ' This runs the full unfiltered read on a connection of its own rather than the
            ' caller's.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' A new connection is created per call and disposed at End Using, even when Fill
            ' throws.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' The connection is opened before Fill is called. The adapter therefore leaves it
                ' open, and it is closed explicitly further down.
                scConnection.Open()

                ' No transaction is passed. Under SQL Server's default read-committed isolation,
                ' rows that another connection has changed but not committed are not read, and the
                ' read can wait on that transaction's locks until the 30-second timeout.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' The timeout covers executing this one command, not opening the connection
                    ' just before it.
                    scCommand.CommandTimeout = 30

                    ' No update commands are set on the adapter, so it is used for reading only.
                    Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' If dsDataSet has no xContacts table, Fill creates one from the result's
                        ' columns. If the table exists and has a primary key, incoming rows with a
                        ' matching key overwrite the existing ones instead of being appended.
                        dadAdapter.Fill(dsDataSet, "xContacts")

                    End Using

                End Using

                ' End Using would close the connection as well. On an exception this line is
                ' skipped and only the disposal runs.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' The original exception, whether from Open, execution or reading, stays available as
            ' InnerException.
            Throw New System.ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as Fill, with rows ordered by the checked strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

        ' A bad sort is reported before any connection is created.
        Try

            ' The check runs before g_strConnectionString is used, so a rejected sort never opens
            ' a connection.
            CheckContactsOrderBy(strOrderBy)

            ' For example, strOrderBy "[ContactCode]" appends " ORDER BY [ContactCode]". A blank
            ' value leaves the same text as in Fill.
            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]" & _
                                   If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' The connection is owned and disposed by this sub. The caller's dataset is the only
            ' thing that outlives the call.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' The connection is open before Fill, so the adapter does not open or close it
                ' itself.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' If the xContacts table already holds rows and has no primary key, the
                        ' sorted rows are appended after the existing ones. The table's overall
                        ' order then follows the sort only within this batch.
                        dadAdapter.Fill(dsDataSet, "xContacts")

                    End Using

                End Using

                ' This Close is reached only on success. The End Using disposal below closes the
                ' connection on every path.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Aborts are rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Sort failures are wrapped here too, so the caller finds the ArgumentException in
            ' InnerException.
            Throw New System.ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter built as in GetDataSet with parameters, run on a connection of its own.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, ParamArray aspParams() As SqlClient.SqlParameter)

        ' The parameter loop, connection and Fill all share this Try.
        Try

            ' Conditions are collected here and ANDed into one WHERE, as in the filtered
            ' GetDataSet.
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' For example, @DepartmentID = 3 produces "[DepartmentID] = @DepartmentID", and only
            ' that department's contacts are added to dsDataSet.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                ' A bad name is rejected before the connection is created, so no connection is
                ' opened for an invalid call.
                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)

            Next

            ' With no parameters this sub reads every contact, the same rows as the unfiltered
            ' Fill.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            ' This is a new connection, outside any caller transaction, as in the unfiltered Fill.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The parameters are attached to a command on this connection. The caller's
                    ' objects are then held in that command's collection.
                    scCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Rows are added to the caller's dataset. Earlier rows in xContacts stay
                        ' unless a primary key match replaces them.
                        dadAdapter.Fill(dsDataSet, "xContacts")

                    End Using

                End Using

                ' The connection is closed explicitly only on success, and disposal covers
                ' failures.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Name-check failures are wrapped twice here: an ApplicationException inside an
            ' ApplicationException.
            Throw New System.ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter, then the checked sort, on a connection of its own.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter)

        ' The sort check, the name check and execution all fail through this Try.
        Try

            ' The sort is checked first, before the parameters and before any connection.
            CheckContactsOrderBy(strOrderBy)

            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT" & _
                                   " [ContactID]" & _
                                   ", [ContactCode]" & _
                                   ", [ContactPosition]" & _
                                   ", [ContactFirstName]" & _
                                   ", [ContactLastName]" & _
                                   ", [ContactInitials]" & _
                                   ", [ContactPhone1]" & _
                                   ", [ContactPhone2]" & _
                                   ", [ContactMobile]" & _
                                   ", [ContactFax]" & _
                                   ", [ContactEmail]" & _
                                   ", [ContactNote]" & _
                                   ", [ContactIsActive]" & _
                                   ", [SalutationID]" & _
                                   ", [CompanyID]" & _
                                   ", [DepartmentID]" & _
                                   ", [ContactPicture]" & _
                                   " FROM [xContacts]"

            ' Conditions are built exactly as in the other exact-match methods.
            For Each spmParam As SqlClient.SqlParameter In aspParams

                If Not spmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)

                'build the where clauses
                lstWhere.Add("[" & spmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParam.ParameterName)

            Next

            ' WHERE comes before ORDER BY, so the server filters and then sorts the remaining
            ' rows.
            If lstWhere.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", lstWhere.ToArray)

            ' For example, @CompanyID = 5 with "[ContactLastName] DESC" gives "... WHERE
            ' [CompanyID] = @CompanyID ORDER BY [ContactLastName] DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            ' Each call opens its own connection, so several calls do not share a transaction or
            ' see one another's uncommitted changes.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The parameter values are bound here. Only their names were used in the text.
                    scCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Rows are added to the caller's dataset in the server's sorted order.
                        dadAdapter.Fill(dsDataSet, "xContacts")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException for the caller to inspect.
            Throw New System.ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

End Class
