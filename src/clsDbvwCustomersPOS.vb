Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Runtime.Serialization

''' <summary>
''' Generated Data Access methods to SELECT (aka query) from the vwCustomersPOS view/table
''' </summary>
Friend NotInheritable Class clsDbvwCustomersPOS

#Region " Order-By Validation "

    ''' <summary>
    ''' Accepts one or more sort keys separated by commas. Each key is a bare identifier of word
    ''' characters or a bracketed name of word characters and spaces, optionally followed by ASC or
    ''' DESC in any letter case. "CompanyName, [ContactLastName] desc" matches. "CompanyName; SELECT
    ''' 1" does not, because the pattern is anchored at both ends and allows no semicolon, quote or
    ''' parenthesis.
    ''' </summary>
    Private Shared ReadOnly s_rxOrderBy As New System.Text.RegularExpressions.Regex( _
        "^\s*(\[[\w ]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*(\[[\w ]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", _
        System.Text.RegularExpressions.RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Every ORDER BY text passes through here before it is joined into the SQL, because a sort
    ''' clause cannot be sent as a parameter. Nothing throws, and so does the empty string, since
    ''' the pattern needs at least one identifier. A caller that wants no sort must use an overload
    ''' without strOrderBy.
    ''' </summary>
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        ' OrElse short-circuits, which matters because Regex.IsMatch throws ArgumentNullException
        ' on Nothing, so the Nothing test has to come first. "CompanyName," with a trailing comma
        ' fails, because a key must follow every comma. A qualified name such as
        ' vwCustomersPOS.CompanyName fails too, because a dot is not a word character. Leading and
        ' trailing spaces pass and are kept in the returned text, and the server ignores them.
        If strOrderBy Is Nothing OrElse Not s_rxOrderBy.IsMatch(strOrderBy) Then
            ' ValidOrderBy runs while the SQL is being built inside each method's Try, before any
            ' command runs. This exception therefore reaches the caller wrapped in that method's
            ' ApplicationException, with this one as its InnerException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Returned unchanged, so every key must still be a column of vwCustomersPOS, or the server
        ' rejects the query when it runs.
        Return strOrderBy
    End Function

#End Region

    ''' <summary>
    ''' Reads the first row of the whole view over a new connection built from
    ''' g_strConnectionString. The connection is opened and disposed within the call. Returns
    ''' Nothing when the view has no rows.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrvwCustomersPOS

        ' Starts as Nothing and changes only when a row is found, so an empty view needs no
        ' separate branch.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' Everything from building the SQL to Fill is inside this Try, so errors from Open, the
        ' command or Fill all leave through the two Catch blocks at the end.
        Try

            Dim strSQL As String
            ' The bracketed list names exactly the eight columns that InitClass creates, so every
            ' result column lands in a typed column of dtData.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"

            ' Each call opens its own connection and closes it again before returning, so results
            ' are never tied to a connection the caller holds.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open comes first. If the server cannot be reached, the exception is raised here,
                ' before any command is built, and the general handler wraps it.
                scConn.Open()
                ' This variant sends no values, so the statement text is fixed and nothing from
                ' the caller reaches the SQL.
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    ' Thirty seconds for the whole SELECT. A slower query raises a timeout
                    ' SqlException, which the general handler wraps.
                    cmdCommand.CommandTimeout = 30

                    ' The adapter runs cmdCommand as its select command. Because scConn is already
                    ' open, Fill uses it as it is and leaves it open for the explicit Close below.
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' The typed table exists before Fill, so the adapter fills its columns and
                        ' creates clsDrvwCustomersPOS rows, and the DirectCast below holds.
                        Using dtData As New clsDtvwCustomersPOS

                            ' Every row of the view is loaded into dtData even though only one is
                            ' kept, so the whole view crosses the network on each call.
                            daAdapter.Fill(dtData)

                            ' Without ORDER BY the server may return rows in any order, so when
                            ' several rows qualify, which one comes back is not fixed. An empty
                            ' result leaves drvwData as Nothing.
                            If dtData.Rows.Count > 0 Then
                                ' The row still belongs to dtData after that table's Using ends.
                                ' Disposing a DataTable does not remove its rows, so the caller
                                ' can read the values and reach the table through the row's Table
                                ' property.
                                drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                            End If

                        End Using

                    End Using
                End Using
                ' Closed explicitly before End Using disposes it. If Fill throws, this line is
                ' skipped, and disposing scConn at End Using still closes the connection.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as is, so the general handler below does not turn a thread abort into an
            ' ApplicationException.
            Throw

        Catch exError As Exception

            ' Any other failure reaches the caller as an ApplicationException naming this method
            ' and the view. The original exception is kept as InnerException, and its message is
            ' appended.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Reached only when no exception escaped, so the caller gets either the first row that was
        ' read or Nothing.
        Return drvwData

    End Function

#Region " GetDataRow-Overload "

    ''' <summary>
    ''' Exact-match single-row read over its own connection. Each parameter becomes one equality
    ''' condition, and the first row that meets all of them is returned, or Nothing when none does.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' The '@' check runs inside this Try. Its ApplicationException therefore reaches the
        ' caller as the InnerException of this method's own wrapper, with the offending parameter
        ' name in its message.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Holds one condition text per parameter, in the order the caller passed them. That
            ' order sets the order of the AND terms, which does not change which rows match.
            Dim arlWHEREs As New List(Of String)
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Called with no arguments, the ParamArray is an empty array rather than Nothing, so
            ' this loop runs zero times.
            For Each spParam In aspParams
                ' The column name is derived from the parameter name. A name without '@', such as
                ' "CompanyName", would give "[CompanyName] = CompanyName", which compares the
                ' column with itself and drops the filter without any error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The bracketed column is the parameter name with '@' trimmed from both ends, so
                ' "@CompanyName" gives "[CompanyName] = @CompanyName". Only the value travels as a
                ' parameter. The name is joined into the SQL text, so it must be a column of
                ' vwCustomersPOS, as the Param functions provide.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left out and the whole view is read, so the
            ' first row of the view is returned.
            If arlWHEREs.Count > 0 Then
                ' All conditions must hold. First and last name together give "WHERE
                ' [ContactFirstName] = @ContactFirstName AND [ContactLastName] =
                ' @ContactLastName".
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The connection is created only after the full SQL text exists, so a bad parameter
            ' name stops the call before any connection is opened.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    ' The timeout limits the SELECT only. scConn.Open above waits as long as the
                    ' connection string's own connect timeout allows.
                    cmdCommand.CommandTimeout = 30

                    ' A SqlParameter can belong to only one parameter collection at a time, and
                    ' disposing the command does not take it out again. Each call therefore needs
                    ' parameter objects that were never added to another command. The Param
                    ' functions below return a new one every time.
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' The adapter reads through cmdCommand, so the values attached above are the
                    ' ones sent with the SELECT.
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        Using dtData As New clsDtvwCustomersPOS

                            ' Two parameters with the same name add the same condition twice and
                            ' declare the name twice in the batch, which the server rejects. That
                            ' error arrives wrapped like any other.
                            daAdapter.Fill(dtData)

                            ' Which matching row is first is not fixed without ORDER BY. No match
                            ' returns Nothing.
                            If dtData.Rows.Count > 0 Then
                                ' Only the first row is cast and kept. Any further matches stay in
                                ' dtData and are not returned.
                                drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                            End If

                        End Using

                    End Using
                End Using
                ' Pairs with the explicit Open above. Fill did not open this connection itself, so
                ' it does not close it either.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Throw with no operand rethrows the same exception object, so its stack trace still
            ' points to where the abort happened.
            Throw

        Catch exError As Exception

            ' The message text is the same as in the parameterless GetDataRow, so both report
            ' under the name GetDataRow.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Nothing means no row met every condition or, with no parameters, that the view is empty.
        Return drvwData

    End Function

#End Region

#Region " GetDataRowLike-Overload "

    ''' <summary>
    ''' Same as the exact GetDataRow, except that a parameter whose Value is a String is compared
    ''' with LIKE. The caller supplies any wildcards in the value. ParamContactLastName("Smi%")
    ''' matches last names starting with "Smi", while "Smi" with no wildcard behaves like an
    ''' equality test. Returns the first match or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        ' Nothing until a row is found, as in the exact-match variant.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The column list is the same as in the exact-match variants. Only the operator chosen
            ' for each parameter differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' LIKE or = is chosen per parameter from the runtime type of its Value, not from its
            ' SqlDbType. A VarChar parameter that holds an Integer therefore still gets =.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A Nothing value is not a String, so it falls through to the = form, as do
                ' numbers and dates.
                If TypeOf spParam.Value Is String Then
                    ' ParamCompanyName("N%") gives "[CompanyName] LIKE @CompanyName", and the
                    ' server applies the pattern held in @CompanyName to each company name.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' DBNull.Value is not a String either, so it also gets the = form.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' ParamContactLastName("S%") with ParamContactFirstName("Jo_") gives "WHERE
            ' [ContactLastName] LIKE @ContactLastName AND [ContactFirstName] LIKE
            ' @ContactFirstName". The '_' stands for exactly one character, so "Jo_" matches
            ' three-letter first names that start with "Jo".
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' Values are sent as given, so a '%' or '_' meant literally must be escaped by
                    ' the caller, for example as [%] or [_].
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        Using dtData As New clsDtvwCustomersPOS

                            ' Fill reads every match even though only one is kept, so a pattern of
                            ' "%" alone reads the whole view.
                            daAdapter.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                ' Which of several matches is first is not fixed, because there is
                                ' no ORDER BY.
                                drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                            End If

                        End Using

                    End Using
                End Using
                ' Releases the connection as soon as the read is done. End Using then disposes it.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' The abort keeps its own type and is not wrapped.
            Throw

        Catch exError As Exception

            ' The message names GetDataRow rather than GetDataRowLike, so a logged message alone
            ' does not show which of the two failed.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first match, or Nothing when no row meets every condition.
        Return drvwData

    End Function

#End Region

    ''' <summary>
    ''' Reads every row of the view into a new typed table. An empty view gives an empty table,
    ''' never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtvwCustomersPOS

        ' Declared without a value and assigned only inside the adapter's Using. The Return at the
        ' end runs only if that assignment and Fill both completed.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            ' No WHERE and no ORDER BY, so the rows come back in whatever order the server
            ' chooses.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' One connection per call. It is opened here and disposed at End Using whether or not
            ' Fill succeeds.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                ' This command carries no parameters.
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' Created inside the adapter's Using but returned after it, and the caller
                        ' owns the table from then on.
                        dtData = New clsDtvwCustomersPOS

                        ' Fill returns the number of rows added. That number is discarded here,
                        ' and the same count can be read from the table's Count.
                        daAdapter.Fill(dtData)

                    End Using
                End Using
                ' Closed before End Using disposes it. A failed Fill skips this line, and disposal
                ' still closes the connection.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any other failure, a failed Open included, comes back as an ApplicationException
            ' naming GetDataTable, with the original as InnerException and no table returned.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The table holds every row of the view. The typed table defines no primary key, so
        ' duplicate rows are all kept.
        Return dtData

    End Function

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' All rows sorted by strOrderBy, which must pass ValidOrderBy. Nothing or an empty sort throws
    ''' before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtvwCustomersPOS

        ' Assigned only after ValidOrderBy has accepted the sort and the connection is open.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            ' For "ContactLastName DESC, ContactFirstName" the text ends "FROM [vwCustomersPOS]
            ' ORDER BY ContactLastName DESC, ContactFirstName".
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]" & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The connection is opened only once the sort text has been accepted.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    ' Sorting happens on the server, within this thirty-second limit.
                    cmdCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dtData = New clsDtvwCustomersPOS

                        ' Rows are appended in the order the server sends them, so the table keeps
                        ' the requested order until the caller sorts it another way, for example
                        ' through a DataView.
                        daAdapter.Fill(dtData)

                    End Using
                End Using
                ' Closed explicitly, then disposed at End Using.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged.
            Throw

        Catch exError As Exception

            ' When the sort text was rejected, the inner exception is the one from ValidOrderBy,
            ' and its message holds the rejected text.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Rows in the requested order, or an empty table when the view has no rows.
        Return dtData

    End Function

#End Region

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Exact-match filter that returns every matching row. No match gives an empty table, and no
    ''' parameters gives the whole view.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using, after the WHERE clause is complete.
        Dim dtData As clsDtvwCustomersPOS

        ' The '@' check, building the SQL, Open and Fill all run inside this one Try.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter is added to this base SELECT further down.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' "@ContactEmail" becomes [ContactEmail]. A name that is not a column of the view
            ' passes this loop and is rejected by the server at Fill.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Always equality, whatever the value's type, so "S%" here matches only a stored
                ' value that is exactly "S%".
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' ParamCompanyName, ParamContactEmail and ParamContactMobile give "WHERE [CompanyName]
            ' = @CompanyName AND [ContactEmail] = @ContactEmail AND [ContactMobile] =
            ' @ContactMobile". A row must match all three.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opened only after the text is final, so naming errors never reach the server.
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The caller's parameter objects themselves join this command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' A new table on each call, so results of earlier calls never mix in.
                        dtData = New clsDtvwCustomersPOS

                        ' No match leaves the table with zero rows, and Fill does not throw for an
                        ' empty result.
                        daAdapter.Fill(dtData)

                    End Using
                End Using
                ' Closed explicitly before disposal.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable, with the original error kept as InnerException.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Every matching row, in server order.
        Return dtData

    End Function

#End Region

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Exact-match filter with a sort, combining the rules of GetDataTable and GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using, after the filter and the sort are both in the text.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter and the sort share this one statement.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Parameter names are checked before the sort text, so when both are bad, the error
            ' reported is the missing '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only, as in GetDataTable.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If arlWHEREs.Count > 0 Then
                ' A row must match every condition before it is sorted.
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY must come after WHERE in the statement, so it is appended only once the
            ' conditions are joined.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' ValidOrderBy("CompanyName") with ParamContactLastName gives "... WHERE
            ' [ContactLastName] = @ContactLastName ORDER BY CompanyName". With no parameters, the
            ' text goes straight from FROM to ORDER BY.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The ORDER BY part needs no parameter, so only the filter values travel as
                    ' parameters.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dtData = New clsDtvwCustomersPOS

                        ' Matching rows arrive already sorted and are added in that order.
                        daAdapter.Fill(dtData)

                    End Using
                End Using
                ' Closed before End Using disposes it.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' An invalid sort or a bad parameter name arrives here wrapped, and the message names
            ' GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Filtered and sorted rows, or an empty table when nothing matches.
        Return dtData

    End Function

#End Region

#Region " GetDataTableLike-Overload "

    ''' <summary>
    ''' All matching rows, with LIKE for String values and = for others. Wildcards must be in the
    ''' values themselves.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT as the exact-match table read.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked and conditions built in one pass. A bad name later in the list
            ' aborts the call, but nothing has been sent to the server by then.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value of any content, the empty string included, chooses LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-String values are still compared with =, so a mixed list can hold both
                    ' kinds of condition.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' ParamCompanyName("%Ltd%") alone gives "WHERE [CompanyName] LIKE @CompanyName", which
            ' matches names that contain "Ltd" anywhere.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The pattern text goes to the server as a parameter value, so it cannot
                    ' change the statement's structure.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dtData = New clsDtvwCustomersPOS

                        ' Every match is loaded, in the order the server sends it.
                        daAdapter.Fill(dtData)

                    End Using
                End Using
                ' Closed explicitly before disposal.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable, so the message does not say that LIKE was used.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' All rows that match every pattern and value, or an empty table.
        Return dtData

    End Function

#End Region

#Region " GetDataTableLikeSort-Overload "

    ''' <summary>
    ''' LIKE filter followed by a validated sort. The ORDER BY is appended after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' Conditions and then the sort are appended to this base text.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' As in the other variants, each name must begin with '@' and must name a view column.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The type test runs per parameter, so a String value gets LIKE and any other
                ' value gets =.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined before the ORDER BY, which follows the WHERE.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is added last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' ParamCompanyName("B%") with ValidOrderBy("[ContactLastName] DESC") gives "... WHERE
            ' [CompanyName] LIKE @CompanyName ORDER BY [ContactLastName] DESC".
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The parameter objects join this command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dtData = New clsDtvwCustomersPOS

                        ' Matches are added in sorted order.
                        daAdapter.Fill(dtData)

                    End Using
                End Using
                ' Closed, then disposed at End Using.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Any failure, an invalid sort included, is wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Sorted matches, or an empty table.
        Return dtData

    End Function

#End Region

    ''' <summary>
    ''' Fills a new clsDsvwCustomersPOS with the whole view.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            ' The same fixed SELECT as GetDataTable.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Its own connection, opened and disposed within this call.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    ' Limits the SELECT only, not the Open above.
                    cmdCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' A new dataset on each call, so rows from earlier calls never pile up in
                        ' it.
                        dsData = New clsDsvwCustomersPOS

                        ' Rows go into the dataset table with this name. Fill adds a new table
                        ' when the dataset has none by that name.
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                ' Closed before End Using disposes it.
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet, with the original error as InnerException.
            Throw New ApplicationException _
                 ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The rows are reached through the dataset's vwCustomersPOS table.
        Return dsData

    End Function

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Whole view, sorted by a validated strOrderBy, returned in a new dataset.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsvwCustomersPOS

        ' Assigned only after the sort has been accepted and the connection opened.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            ' "CompanyName ASC, [ContactFirstName]" gives "... FROM [vwCustomersPOS] ORDER BY
            ' CompanyName ASC, [ContactFirstName]". A rejected sort throws before the connection
            ' below is created.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]" & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' Opened only once the SQL text is complete.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' A new dataset for each call.
                        dsData = New clsDsvwCustomersPOS

                        ' Every dataset variant fills the table under this same name, so callers
                        ' find the rows under "vwCustomersPOS" whichever variant they call.
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' When the sort was rejected, the inner exception carries ValidOrderBy's message.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, with rows in the requested order.
        Return dsData

    End Function

#End Region

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Exact-match filter, with every matching row placed in the dataset's vwCustomersPOS table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT as the table variants.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments means no WHERE, so the whole view is read into the dataset.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only. ParamContactPhone1 gives "[ContactPhone1] = @ContactPhone1".
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Each further parameter adds one more condition joined with AND, so adding parameters
            ' can only narrow the result.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opened after the text is final.
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The caller's parameter objects join this command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' A new dataset on each call.
                        dsData = New clsDsvwCustomersPOS

                        ' Matching rows are loaded under the table name "vwCustomersPOS".
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet, with the original error as InnerException.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding all matching rows.
        Return dsData

    End Function

#End Region

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Exact-match filter plus a validated sort, returned in a dataset.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter and the sort are both added to this text.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort text is validated.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with '@' trimmed from both ends.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' ParamContactFirstName with ParamContactLastName gives "WHERE [ContactFirstName] =
            ' @ContactFirstName AND [ContactLastName] = @ContactLastName".
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' The ORDER BY goes last, after any WHERE.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' Opened only once both the filter and the sort are in place.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' Only the filter values travel as parameters.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dsData = New clsDsvwCustomersPOS

                        ' Sorted matches go into the dataset's vwCustomersPOS table.
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding filtered, sorted rows.
        Return dsData

    End Function

#End Region

#Region " GetDataSetLike-Overload "

    ''' <summary>
    ''' LIKE filter for String values and = for others, returned in a dataset.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT, with LIKE conditions to follow.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name is checked before its condition is built.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value means LIKE, so ParamContactFirstName("A%") finds first names that
                ' start with "A".
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any other value type is compared with =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE, and the whole view is read.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opened once the text is complete.
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' Wildcards travel inside these values.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dsData = New clsDsvwCustomersPOS

                        ' Every match is loaded into the named table.
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet, with no mention of LIKE.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every match.
        Return dsData

    End Function

#End Region

#Region " GetDataSetLikeSort-Overload "

    ''' <summary>
    ''' LIKE filter plus a validated sort, returned in a dataset.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter is added first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' The '@' check comes before both the filter and the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE for String values, = for everything else.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' The conditions are joined with AND before the ORDER BY is added.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ParamContactLastName("M%") with ValidOrderBy("ContactLastName, ContactFirstName")
            ' gives "... WHERE [ContactLastName] LIKE @ContactLastName ORDER BY ContactLastName,
            ' ContactFirstName".
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opened only after the sort has been accepted.
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The parameter objects join this command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dsData = New clsDsvwCustomersPOS

                        ' Sorted matches go into the named table.
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding filtered, sorted rows.
        Return dsData

    End Function

#End Region

    ''' <summary>
    ''' Exact match on every parameter, with the result in a dataset. No match gives a dataset whose
    ''' table has no rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The statement is built the same way as in GetDataSet with parameters, and only the
            ' method name in the error message differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments means no WHERE, so GetRecord() returns the whole view.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' ParamContactEmail gives "[ContactEmail] = @ContactEmail".
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Several parameters must all match.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opened only once the text is final.
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' The caller's parameter objects join this command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' A new dataset for each call.
                        dsData = New clsDsvwCustomersPOS

                        ' Matches are loaded under the table name "vwCustomersPOS".
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetRecord, with the original error as InnerException.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetRecord: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset. Its table may hold more than one row when several rows match.
        Return dsData

    End Function

#Region " GetRecordLike-Overload "

    ''' <summary>
    ''' GetRecord with LIKE for String values. Wildcards come from the caller's values.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The statement is built the same way as in GetDataSetLike. Only the method name in
            ' the error message differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' The '@' check runs first for every parameter.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE, so GetRecordLike(ParamCompanyName("%")) returns every
                ' row whose company name is not NULL.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-String value gives =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opened after the text is complete.
                scConn.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    cmdCommand.CommandTimeout = 30

                    ' Wildcards travel inside the values.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        dsData = New clsDsvwCustomersPOS

                        ' Every match is loaded into the named table.
                        daAdapter.Fill(dsData, "vwCustomersPOS")

                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception

            ' Reported as GetRecord, not GetRecordLike.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetRecord: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every match.
        Return dsData

    End Function

#End Region

    '
    ' The following set of methods allows
    ' the consumer to specify their own
    ' direct sql connection to be used
    ' with the next sql action
    '
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrvwCustomersPOS

        ' Caller-connection variant of GetDataRow. scConnection is used as passed and is never
        ' closed or disposed here. Fill opens a closed connection and closes it again afterwards,
        ' and it leaves an open connection open. Returns the first row of the whole view or
        ' Nothing.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' Everything, including the command's construction, runs inside this Try.
        Try

            Dim strSQL As String
            ' The same fixed SELECT as the parameterless GetDataRow.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' This command is created without a transaction, so it fails when the caller has a
            ' local transaction pending on scConnection. Use the overloads that take stTransaction
            ' in that case.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' There is no Open in this method. How long a connection attempt waits is governed
                ' by the caller's connection, not by this timeout.
                cmdCommand.CommandTimeout = 30

                ' Passing Nothing for scConnection makes Fill throw InvalidOperationException,
                ' which arrives wrapped below.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtData As New clsDtvwCustomersPOS

                        ' If the caller's connection already has an open data reader, Fill fails
                        ' here unless the connection string enables multiple active result sets.
                        daAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' The row stays in dtData, which is disposed right after. The row
                            ' keeps its values.
                            drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                        End If

                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataRow, the same as the variant that opens its own connection.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first row of the view, or Nothing.
        Return drvwData

    End Function

#Region " GetDataRow-Overload "

    ''' <summary>
    ''' Exact-match single row on the caller's connection. The connection is neither closed nor
    ''' disposed here.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        ' Nothing until a row is found.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' The same Try layout as the other connection variants. Nothing in it closes scConnection.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments means no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' Created without a transaction, on the caller's connection.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command on the caller's connection.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtData As New clsDtvwCustomersPOS

                        ' If scConnection is closed, Fill opens it and closes it again once the
                        ' read is done.
                        daAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Only the first match is kept.
                            drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                        End If

                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataRow.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first match, or Nothing.
        Return drvwData

    End Function

#End Region

#Region " GetDataRowLike-Overload "

    ''' <summary>
    ''' LIKE single row on the caller's connection. Returns the first match or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        ' Nothing until a row is found.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' The caller's connection stays in the caller's hands whatever happens in this Try.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE, and the value supplies the wildcards.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' No transaction is attached to this command.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtData As New clsDtvwCustomersPOS

                        ' Fill returns with scConnection in the same open or closed state it was
                        ' in before the call.
                        daAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Which match comes first is not fixed.
                            drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                        End If

                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataRow, not GetDataRowLike.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first match, or Nothing.
        Return drvwData

    End Function

#End Region

    ''' <summary>
    ''' Whole view into a new table on the caller's connection. An empty view gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            ' The same fixed SELECT as GetDataTable.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' This method neither opens nor closes scConnection, so its state after the call
                ' matches its state before.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Every row of the view is loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The table, or an empty table for an empty view.
        Return dtData

    End Function

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Whole view sorted by a validated strOrderBy on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtvwCustomersPOS

        ' The sort text is the first argument here and the connection comes second, the reverse of
        ' the order in the parameter variants' names.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            ' ValidOrderBy runs while this text is built, before the command exists.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]" & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Rows arrive in sorted order and are added in that order.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' A rejected sort arrives wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The table, with rows in the requested order.
        Return dtData

    End Function

#End Region

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Exact-match rows on the caller's connection. No parameters reads the whole view.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        ' A failure anywhere below leaves scConnection open or closed just as Fill left it.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' No match gives an empty table.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Every matching row.
        Return dtData

    End Function

#End Region

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Exact match plus a validated sort on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY follows any WHERE.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' Only the filter values are parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Sorted matches are loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Filtered and sorted rows.
        Return dtData

    End Function

#End Region

#Region " GetDataTableLike-Overload "

    ''' <summary>
    ''' LIKE rows on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Every match is loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' All matching rows, or an empty table.
        Return dtData

    End Function

#End Region

#Region " GetDataTableLikeSort-Overload "

    ''' <summary>
    ''' LIKE filter plus a validated sort on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND before the sort is added.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Sorted matches are loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Filtered and sorted rows.
        Return dtData

    End Function

#End Region

    ''' <summary>
    ''' Whole view into a new dataset on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            ' The same fixed SELECT as GetDataSet.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Rows are loaded under the table name "vwCustomersPOS".
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet.
            Throw New ApplicationException _
                 ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding the whole view.
        Return dsData

    End Function

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Sorted whole view into a dataset on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            ' The sort is validated while this text is built.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]" & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Rows arrive in sorted order under the table name "vwCustomersPOS".
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' A rejected sort arrives wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding sorted rows.
        Return dsData

    End Function

#End Region

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Exact-match rows into a dataset on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Matching rows are loaded under the table name "vwCustomersPOS".
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every matching row.
        Return dsData

    End Function

#End Region

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Exact match plus a sort into a dataset on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' Only the filter values are parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Sorted matches are loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding filtered, sorted rows.
        Return dsData

    End Function

#End Region

#Region " GetDataSetLike-Overload "

    ''' <summary>
    ''' LIKE rows into a dataset on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Every match is loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every match.
        Return dsData

    End Function

#End Region

#Region " GetDataSetLikeSort-Overload "

    ''' <summary>
    ''' LIKE filter plus a sort into a dataset on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND before the sort is added.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Sorted matches are loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding filtered, sorted rows.
        Return dsData

    End Function

#End Region

    ''' <summary>
    ''' GetRecord on the caller's connection. Every parameter must match exactly.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The statement is built the same way as in GetDataSet with a connection and
            ' parameters. Only the method name in the error message differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Matches are loaded under the table name "vwCustomersPOS".
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetRecord.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetRecord: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every matching row.
        Return dsData

    End Function

#Region " GetRecordLike-Overload "

    ''' <summary>
    ''' GetRecordLike on the caller's connection.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The statement is built the same way as in GetDataSetLike with a connection. Only the
            ' method name in the error message differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The caller's connection, used without a transaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Every match is loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetRecord, not GetRecordLike.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetRecord: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every match.
        Return dsData

    End Function

#End Region

    '
    ' The following set of methods allows
    ' the consumer to specify their own
    ' direct sql connection / transaction
    ' combination to be used for the next
    ' sql action
    '
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrvwCustomersPOS

        ' Connection-and-transaction variant. The query runs inside stTransaction, so it reads
        ' that transaction's own uncommitted changes. Nothing here commits, rolls back, closes or
        ' disposes either object.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' Nothing in this Try or its Catch blocks touches stTransaction. After a wrapped error,
        ' the caller decides whether to roll back.
        Try

            Dim strSQL As String
            ' The same fixed SELECT as the parameterless GetDataRow.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' SqlClient requires a command on a connection with a pending local transaction to
            ' carry that transaction, and stTransaction must belong to scConnection. If either
            ' rule is broken, Fill throws and the error is wrapped below.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The isolation level of stTransaction decides what other sessions' uncommitted
                ' changes this read can see and how long its locks are held.
                cmdCommand.CommandTimeout = 30

                ' If stTransaction has already been committed or rolled back, it can no longer be
                ' used, and Fill fails. The error arrives wrapped.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A temporary table that holds the rows while the first one is picked.
                    Using dtData As New clsDtvwCustomersPOS

                        ' Passing Nothing for stTransaction gives a plain command on scConnection,
                        ' as in the connection-only variant.
                        daAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is kept.
                            drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                        End If

                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataRow.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first row of the view as seen inside stTransaction, or Nothing.
        Return drvwData

    End Function

#Region " GetDataRow-Overload "

    ''' <summary>
    ''' Exact-match single row inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        ' Nothing until a row is found.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' stTransaction is neither committed nor rolled back here.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command carries stTransaction, so rows the transaction has inserted or changed
            ' can match.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtData As New clsDtvwCustomersPOS

                        ' Rows are read inside the caller's transaction.
                        daAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Only the first match is kept.
                            drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                        End If

                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataRow.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first match, or Nothing.
        Return drvwData

    End Function

#End Region

#Region " GetDataRowLike-Overload "

    ''' <summary>
    ''' LIKE single row inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        ' Nothing until a row is found.
        Dim drvwData As clsDrvwCustomersPOS = Nothing

        ' The caller keeps control of the connection and the transaction throughout.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtData As New clsDtvwCustomersPOS

                        ' Uncommitted changes made in stTransaction are visible to this read.
                        daAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Only the first match is kept.
                            drvwData = DirectCast(dtData.Rows(0), clsDrvwCustomersPOS)
                        End If

                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataRow, not GetDataRowLike.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataRow: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The first match, or Nothing.
        Return drvwData

    End Function

#End Region

    ''' <summary>
    ''' Whole view into a new table inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            ' The same fixed SELECT as GetDataTable.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' The command runs inside stTransaction on scConnection.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout limits the SELECT. A read blocked by another session's locks counts
                ' against it.
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Every row of the view, as seen inside the transaction.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The table, or an empty table.
        Return dtData

    End Function

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Sorted whole view inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            ' The sort is validated while this text is built.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]" & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Rows arrive in sorted order.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' A rejected sort arrives wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The table, holding sorted rows.
        Return dtData

    End Function

#End Region

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Exact-match rows inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' No match gives an empty table.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Every matching row.
        Return dtData

    End Function

#End Region

#Region " GetDataTable-Overload "

    ''' <summary>
    ''' Exact match plus a sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' Only the filter values are parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Sorted matches are loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Filtered and sorted rows.
        Return dtData

    End Function

#End Region

#Region " GetDataTableLike-Overload "

    ''' <summary>
    ''' LIKE rows inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Every match is loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' All matching rows, or an empty table.
        Return dtData

    End Function

#End Region

#Region " GetDataTableLikeSort-Overload "

    ''' <summary>
    ''' LIKE filter plus a sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dtData As clsDtvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND before the sort is added.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new table for each call.
                    dtData = New clsDtvwCustomersPOS

                    ' Sorted matches are loaded.
                    daAdapter.Fill(dtData)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataTable.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataTable: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' Filtered and sorted rows.
        Return dtData

    End Function

#End Region

    ''' <summary>
    ''' Whole view into a dataset inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            ' The same fixed SELECT as GetDataSet.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Rows are loaded under the table name "vwCustomersPOS".
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet.
            Throw New ApplicationException _
                 ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding the whole view.
        Return dsData

    End Function

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Sorted whole view into a dataset inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            ' The sort is validated while this text is built.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]" & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Sorted rows are loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' A rejected sort arrives wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding sorted rows.
        Return dsData

    End Function

#End Region

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Exact-match rows into a dataset inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Matches are loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every matching row.
        Return dsData

    End Function

#End Region

#Region " GetDataSet-Overload "

    ''' <summary>
    ''' Exact match plus a sort into a dataset inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' Only the filter values are parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Sorted matches are loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding filtered, sorted rows.
        Return dsData

    End Function

#End Region

#Region " GetDataSetLike-Overload "

    ''' <summary>
    ''' LIKE rows into a dataset inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The same base SELECT.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Every match is loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetDataSet.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every match.
        Return dsData

    End Function

#End Region

#Region " GetDataSetLikeSort-Overload "

    ''' <summary>
    ''' LIKE filter plus a sort into a dataset inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The filter goes in first and the sort after it.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Names are checked before the sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND before the sort is added.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' ORDER BY comes last.
            strSQL = strSQL & " " & _
                "ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Sorted matches are loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Any failure is wrapped under the name GetDataSet.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetDataSet: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding filtered, sorted rows.
        Return dsData

    End Function

#End Region

    ''' <summary>
    ''' GetRecord inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The statement is built the same way as in GetDataSet with a transaction and
            ' parameters. Only the method name in the error message differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' No arguments gives no WHERE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality conditions only.
                arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' All conditions must hold.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If
            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The parameter objects join this command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Matches are loaded under the table name "vwCustomersPOS".
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetRecord.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetRecord: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every matching row.
        Return dsData

    End Function

#Region " GetRecordLike-Overload "

    ''' <summary>
    ''' GetRecordLike inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersPOS

        ' Assigned inside the adapter's Using.
        Dim dsData As clsDsvwCustomersPOS

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim arlWHEREs As New List(Of String)
            ' The statement is built the same way as in GetDataSetLike with a transaction. Only
            ' the method name in the error message differs.
            strSQL = _
                "SELECT " & _
                    "[ContactFirstName], " & _
                    "[ContactLastName], " & _
                    "[CompanyName], " & _
                    "[ContactEmail], " & _
                    "[ContactPhone1], " & _
                    "[ContactPhone2], " & _
                    "[ContactMobile], " & _
                    "[ContactFax] " & _
                "FROM " & _
                    "[vwCustomersPOS]"
            ' Each name needs its leading '@'.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives LIKE.
                If TypeOf spParam.Value Is String Then
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values get =.
                    arlWHEREs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND.
            If arlWHEREs.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(arlWHEREs.ToArray, " AND ")
            End If

            ' The command runs inside stTransaction.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The patterns travel as parameter values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A new dataset for each call.
                    dsData = New clsDsvwCustomersPOS

                    ' Every match is loaded into the named table.
                    daAdapter.Fill(dsData, "vwCustomersPOS")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Reported as GetRecord, not GetRecordLike.
            Throw New ApplicationException _
                    ("clsDbvwCustomersPOS.GetRecord: Error retrieving data from table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The dataset, holding every match.
        Return dsData

    End Function

#End Region

    '
    ' The following set of methods allows
    ' the consumer to specify their own datatable
    ' to be used for the next
    ' actions - lookup
    '
#Region " LookupDataRowFromTable-Method "

    ''' <summary>
    ''' Searches rows already held in dtTable, in memory and without database access. The parameters
    ''' become a DataTable.Select filter expression instead of server parameters. Returns the first
    ''' match or Nothing.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtvwCustomersPOS, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersPOS

        ' Declared without a value and set on both branches of the match test below.
        Dim drvwData As clsDrvwCustomersPOS
        ' Collects one "column = value" condition per parameter, and the conditions are joined
        ' with AND below.
        Dim arlWhere As New List(Of String)

        ' Building the filter and running Select both happen inside this Try, so type and filter
        ' errors come back wrapped.
        Try

            Dim spParam As SqlParameter
            ' Receives the Select result through the typed-array cast below.
            Dim adrSelect() As clsDrvwCustomersPOS

            ' Parameter names still need the leading '@' so that the same Param functions serve
            ' both the server queries and these lookups.
            For Each spParam In aspParams
                ' The filter's column name drops only the first character of the parameter name,
                ' so "@CompanyName" gives CompanyName, unbracketed. The SQL builders, by contrast,
                ' trim every '@' from both ends.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String comparisons in the filter follow dtTable.CaseSensitive, which is False by
                ' default, so a value of "smith" also finds "Smith".
                If TypeOf spParam.Value Is String Then
                    ' String values are quoted for the DataTable filter syntax, with embedded
                    ' single quotes doubled. The value a'b becomes ContactLastName = 'a''b', so a
                    ' quote cannot end the literal early.
                    arlWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' A Boolean is joined as quoted text, so True gives "ContactFax = 'True'".
                    ' Against these string columns, that matches only cells whose text is True.
                    arlWhere.Add(spParam.ParameterName.Substring(1) & " = " & "'" & CBool(spParam.Value) & "'")
                ElseIf TypeOf spParam.Value Is Date Then
                    ' The value is formatted with the invariant culture's date patterns and placed
                    ' between # signs, the date-literal form of the filter syntax. The current
                    ' culture's order of day and month plays no part.
                    arlWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps '.' as the decimal separator whatever the
                    ' current culture, so 1.5 becomes "= 1.5" and not "= 1,5", which the filter
                    ' parser would reject.
                    arlWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                Else
                    ' Any other value type, such as a Guid or a byte array, stops the lookup with
                    ' a message that names the type and the column.
                    Throw New ApplicationException("Cannot select by data type '" & _
                        spParam.Value.GetType.ToString & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' An empty parameter list gives an empty filter, which Select treats as no filter, so
            ' the first row of dtTable is returned.
            adrSelect = DirectCast(dtTable.Select(String.Join(" AND ", arlWhere.ToArray)), clsDrvwCustomersPOS())

            ' Select searches current rows only, so rows marked Deleted are never returned. When
            ' nothing matches, it gives an empty array, which leads to Nothing here.
            If adrSelect Is Nothing OrElse adrSelect.Length = 0 Then
                drvwData = Nothing
            Else
                ' With several matches, only the first row of the Select result is returned.
                drvwData = adrSelect(0)
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Filter parse errors, such as a column name that dtTable does not have, come back
            ' wrapped under LookupDataRowFromTable.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.LookupDataRowFromTable: Error filtering data in table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' The returned row is a row of dtTable itself, not a copy, so changing it changes dtTable.
        Return drvwData

    End Function

#End Region

#Region " LookupDataTableFromTable-Method "

    ''' <summary>
    ''' Same filtering as LookupDataRowFromTable, but every match is copied into a new table, and
    ''' dtTable itself is not changed.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtvwCustomersPOS, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersPOS

        ' One condition per parameter, joined with AND, in the same format as the row lookup.
        Dim arlWhere As New List(Of String)
        ' Created inside the Try, and returned only if the whole lookup succeeds.
        Dim dtReturn As clsDtvwCustomersPOS

        Try

            Dim spParam As SqlParameter
            Dim adrSelect() As clsDrvwCustomersPOS
            ' Each match is copied through this variable.
            Dim drvwRow As clsDrvwCustomersPOS

            ' Created before filtering, so a search with no match returns an empty table rather
            ' than Nothing.
            dtReturn = New clsDtvwCustomersPOS

            ' Each parameter needs a leading '@', exactly as in the server queries.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Quotes in a String value are doubled, as in the row lookup.
                If TypeOf spParam.Value Is String Then
                    arlWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' A Boolean becomes 'True' or 'False' in quotes.
                    arlWhere.Add(spParam.ParameterName.Substring(1) & " = " & "'" & CBool(spParam.Value) & "'")
                ElseIf TypeOf spParam.Value Is Date Then
                    ' A date becomes an invariant-format literal between # signs.
                    arlWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' A number is formatted with the invariant culture, so its decimal separator
                    ' is always '.'.
                    arlWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                Else
                    ' Any other type ends the lookup with this message.
                    Throw New ApplicationException("Cannot select by data type '" & _
                        spParam.Value.GetType.ToString & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select skips rows marked Deleted. With no parameters, it returns every current row,
            ' so the whole table is copied.
            adrSelect = DirectCast(dtTable.Select(String.Join(" AND ", arlWhere.ToArray)), clsDrvwCustomersPOS())

            ' When nothing matches, Select gives an empty array, so the loop simply runs zero
            ' times.
            If adrSelect IsNot Nothing Then
                For Each drvwRow In adrSelect
                    ' ImportRow copies the values and row state into dtReturn, so edits to the
                    ' returned rows do not reach dtTable.
                    dtReturn.ImportRow(drvwRow)
                Next
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw

        Catch exError As Exception

            ' Filter errors come back wrapped under LookupDataTableFromTable, and no table is
            ' returned.
            Throw New ApplicationException _
                ("clsDbvwCustomersPOS.LookupDataTableFromTable: Error filtering data in table ""vwCustomersPOS"": " & exError.Message, exError)

        End Try

        ' A separate table. Later changes to dtTable do not affect it.
        Return dtReturn

    End Function

#End Region

#Region " Type-Safe Parameter-Generation - Methods "

    ''' <summary>
    ''' Builds a new VarChar parameter whose name matches the ContactFirstName column, as the WHERE
    ''' builders and lookup filters require. A new object on each call keeps it free to join a
    ''' command's parameter collection.
    ''' </summary>
    Friend Shared Function ParamContactFirstName(ByVal strContactFirstName As String) As System.Data.SqlClient.SqlParameter

        ' VarChar is set explicitly, because a String value would otherwise be sent as NVarChar.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactFirstName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactFirstName}

    End Function

    ''' <summary>
    ''' Parameter for ContactLastName, with the same naming and type rules as ParamContactFirstName.
    ''' </summary>
    Friend Shared Function ParamContactLastName(ByVal strContactLastName As String) As System.Data.SqlClient.SqlParameter

        ' Size is left unset, so SqlClient takes it from the length of the value being sent.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactLastName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactLastName}

    End Function

    ''' <summary>
    ''' Parameter for CompanyName, built the same way.
    ''' </summary>
    Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As System.Data.SqlClient.SqlParameter

        ' The WHERE builders turn this name into [CompanyName], so changing the name string
        ' changes which column the filter targets.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@CompanyName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strCompanyName}

    End Function

    ''' <summary>
    ''' Parameter for ContactEmail, built the same way.
    ''' </summary>
    Friend Shared Function ParamContactEmail(ByVal strContactEmail As String) As System.Data.SqlClient.SqlParameter

        ' For the in-memory lookups, the same name without its '@' becomes the filter column
        ' ContactEmail.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactEmail", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactEmail}

    End Function

    ''' <summary>
    ''' Parameter for ContactPhone1, built the same way.
    ''' </summary>
    Friend Shared Function ParamContactPhone1(ByVal strContactPhone1 As String) As System.Data.SqlClient.SqlParameter

        ' Each call returns a new object, so the result can be added to exactly one command.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactPhone1", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactPhone1}

    End Function

    ''' <summary>
    ''' Parameter for ContactPhone2, built the same way.
    ''' </summary>
    Friend Shared Function ParamContactPhone2(ByVal strContactPhone2 As String) As System.Data.SqlClient.SqlParameter

        ' A String value makes the Like methods use LIKE on [ContactPhone2].
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactPhone2", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactPhone2}

    End Function

    ''' <summary>
    ''' Parameter for ContactMobile, built the same way.
    ''' </summary>
    Friend Shared Function ParamContactMobile(ByVal strContactMobile As String) As System.Data.SqlClient.SqlParameter

        ' In LookupDataRowFromTable, a String value becomes a quoted literal with its single
        ' quotes doubled.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactMobile", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactMobile}

    End Function

    ''' <summary>
    ''' Parameter for ContactFax, built the same way.
    ''' </summary>
    Friend Shared Function ParamContactFax(ByVal strContactFax As String) As System.Data.SqlClient.SqlParameter

        ' The VarChar type, the '@' prefix and the column-matching name follow the same rules as
        ' the other Param functions.
        Return New System.Data.SqlClient.SqlParameter() _
        With {.ParameterName = "@ContactFax", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strContactFax}

    End Function

#End Region

#Region " clsDtvwCustomersPOS class "
    '
    ' Class for vwCustomersPOS DataTable
    '
    Friend Class clsDtvwCustomersPOS : Inherits TypedTableBase(Of clsDrvwCustomersPOS)

#Region " Class Member Declarations "

        ''' <summary>
        ''' clsDtvwCustomersPOS is the typed table for the view's eight string columns. These fields
        ''' cache its column objects. Whenever the columns come from anywhere other than InitClass,
        ''' the fields must be rebound by InitVars.
        ''' </summary>
        Private m_dcContactFirstName, m_dcContactLastName, m_dcCompanyName, m_dcContactEmail, m_dcContactPhone1 _
            , m_dcContactPhone2, m_dcContactMobile, m_dcContactFax As DataColumn

#End Region ' Class Member Declarations

#Region " clsDtvwCustomersPOS() - Constructors "

        ''' <summary>
        ''' Used by the data-access methods above, by CreateInstance and by callers who need an
        ''' empty typed table.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            ' Matches the table name the dataset variants pass to Fill.
            TableName = "vwCustomersPOS"
            ' BeginInit and EndInit bracket the column setup, so initialization work is deferred
            ' until all eight columns exist.
            BeginInit()
            ' InitClass creates the eight columns and sets the fields itself, so no InitVars call
            ' is needed on this path.
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table, which must belong to a DataSet because
        ''' its CaseSensitive, Locale and Namespace are compared with the DataSet's. Only values
        ''' that differ are set. A table whose values are left unset keeps following its DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            ' The base constructor starts an empty table, and this constructor then copies
            ' settings only.
            MyBase.New()

            TableName = table.TableName
            ' table.DataSet is read without a check, so a table outside any DataSet makes this
            ' line throw NullReferenceException.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            ' The two locales are compared by their culture names.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                [Namespace] = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied without any comparison.
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub ' New

        ''' <summary>
        ''' On deserialization the columns come from the serialized data rather than from InitClass,
        ''' so InitVars has to bind the fields to them by name. Without that step the column
        ''' properties would return Nothing.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base constructor restores the table's columns and rows from info.
            MyBase.New(info, context)

            InitVars()
        End Sub ' New

#End Region ' clsDtvwCustomersPOS() - Constructors

#Region " Class Property Declarations "

        ''' <summary>
        ''' Returns the cached field, which is Nothing if InitVars ran on a table with no column of
        ''' this name.
        ''' </summary>
        Public ReadOnly Property ContactFirstNameColumn() As DataColumn
            Get
                Return m_dcContactFirstName
            End Get
        End Property

        Public ReadOnly Property ContactLastNameColumn() As DataColumn
            Get
                Return m_dcContactLastName
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return m_dcCompanyName
            End Get
        End Property

        Public ReadOnly Property ContactEmailColumn() As DataColumn
            Get
                Return m_dcContactEmail
            End Get
        End Property

        Public ReadOnly Property ContactPhone1Column() As DataColumn
            Get
                Return m_dcContactPhone1
            End Get
        End Property

        Public ReadOnly Property ContactPhone2Column() As DataColumn
            Get
                Return m_dcContactPhone2
            End Get
        End Property

        Public ReadOnly Property ContactMobileColumn() As DataColumn
            Get
                Return m_dcContactMobile
            End Get
        End Property

        Public ReadOnly Property ContactFaxColumn() As DataColumn
            Get
                Return m_dcContactFax
            End Get
        End Property

        ''' <summary>
        ''' Counts Rows, which includes rows marked Deleted until AcceptChanges runs.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so a Deleted row is still returned, and reading its fields
        ''' throws. An index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrvwCustomersPOS
            Get
                Return DirectCast(Me.Rows(index), clsDrvwCustomersPOS)
            End Get
        End Property

#End Region ' Class Property Declarations

#Region " vwCustomersPOSRowChangeEventHandler - delegate "

        ''' <summary>
        ''' Delegate for the typed row events below, which pass the row already cast to
        ''' clsDrvwCustomersPOS.
        ''' </summary>
        Public Delegate Sub vwCustomersPOSRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtvwCustomersPOSRowChangeEventArgs)

#End Region ' vwCustomersPOSRowChangeEventHandler - delegate

#Region " vwCustomersPOSRowChanging - event "

        ''' <summary>
        ''' Raised from OnRowChanging before a change to a row is applied, with the typed row and
        ''' the action.
        ''' </summary>
        Public Event vwCustomersPOSRowChanging As vwCustomersPOSRowChangeEventHandler

#End Region ' vwCustomersPOSRowChanging - event

#Region " vwCustomersPOSRowChanged - event "

        ''' <summary>
        ''' Raised from OnRowChanged after the change has been applied.
        ''' </summary>
        Public Event vwCustomersPOSRowChanged As vwCustomersPOSRowChangeEventHandler

#End Region ' vwCustomersPOSRowChanged - event

#Region " vwCustomersPOSRowDeleting - event "

        ''' <summary>
        ''' Raised from OnRowDeleting before a row is marked Deleted.
        ''' </summary>
        Public Event vwCustomersPOSRowDeleting As vwCustomersPOSRowChangeEventHandler

#End Region ' vwCustomersPOSRowDeleting - event

#Region " vwCustomersPOSRowDeleted - event "

        ''' <summary>
        ''' Raised from OnRowDeleted after a row has been marked Deleted.
        ''' </summary>
        Public Event vwCustomersPOSRowDeleted As vwCustomersPOSRowChangeEventHandler

#End Region ' vwCustomersPOSRowDeleted - event

#Region " AddvwCustomersPOSRow Method "

        ''' <summary>
        ''' Adds a row built from this table, for example through NewvwCustomersPOSRow.
        ''' </summary>
        Public Overloads Sub AddvwCustomersPOSRow(ByVal row As clsDrvwCustomersPOS)
            ' The row must be detached and made by this table. Rows.Add throws for a row that is
            ' already in a table or that another table created.
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Adds a row from the eight values given in column order and returns it.
        ''' </summary>
        Public Overloads Function AddvwCustomersPOSRow(ByVal ContactFirstName As String, ByVal ContactLastName As String, ByVal CompanyName As String, ByVal ContactEmail As String, ByVal ContactPhone1 As String, ByVal ContactPhone2 As String, ByVal ContactMobile As String, ByVal ContactFax As String) As clsDrvwCustomersPOS

            ' NewRow creates the row through NewRowFromBuilder, so the CType to the typed row
            ' succeeds.
            Dim drvwNew As clsDrvwCustomersPOS = CType(NewRow, clsDrvwCustomersPOS)
            ' An upper bound of 7 gives eight slots, 0 through 7, one per column.
            Dim aobjColumnValues(7) As Object

            ' Positions must follow the column order set in InitClass. Swapping two lines would
            ' store the values in the wrong columns without any error.
            aobjColumnValues(0) = ContactFirstName
            aobjColumnValues(1) = ContactLastName
            aobjColumnValues(2) = CompanyName
            aobjColumnValues(3) = ContactEmail
            aobjColumnValues(4) = ContactPhone1
            aobjColumnValues(5) = ContactPhone2
            aobjColumnValues(6) = ContactMobile
            aobjColumnValues(7) = ContactFax
            ' All eight values are set before the row joins the table, so it is added in a single
            ' step.
            drvwNew.ItemArray = aobjColumnValues

            ' Adding raises RowChanging and RowChanged with the Add action, and the typed events
            ' with them.
            Rows.Add(drvwNew)
            ' The returned row is the one now in the table, with the row state Added.
            Return drvwNew
        End Function

#End Region ' AddvwCustomersPOSRow Method

#Region " Clone method "

        ''' <summary>
        ''' The base Clone creates the copy through CreateInstance and copies the schema. InitVars
        ''' then rebinds the clone's column fields by name to the columns it actually holds.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtClone As clsDtvwCustomersPOS = DirectCast(MyBase.Clone, clsDtvwCustomersPOS)
            dtClone.InitVars()
            Return dtClone
        End Function

#End Region ' Clone method

#Region " CreateInstance method "

        ''' <summary>
        ''' Returning the typed class makes Clone and Copy produce clsDtvwCustomersPOS, which the
        ''' DirectCast in Clone relies on.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtvwCustomersPOS()
        End Function

#End Region ' CreateInstance method

#Region " InitVars method "

        ''' <summary>
        ''' Looks up columns by name. A name that is not present leaves its field Nothing instead of
        ''' throwing.
        ''' </summary>
        Friend Sub InitVars()
            ' Each column is looked up by the name InitClass gives it, so the two lists of names
            ' must agree.
            m_dcContactFirstName = MyBase.Columns("ContactFirstName")
            m_dcContactLastName = MyBase.Columns("ContactLastName")
            m_dcCompanyName = MyBase.Columns("CompanyName")
            m_dcContactEmail = MyBase.Columns("ContactEmail")
            m_dcContactPhone1 = MyBase.Columns("ContactPhone1")
            m_dcContactPhone2 = MyBase.Columns("ContactPhone2")
            m_dcContactMobile = MyBase.Columns("ContactMobile")
            m_dcContactFax = MyBase.Columns("ContactFax")
        End Sub ' InitVars

#End Region ' InitVars method

#Region " InitClass method "

        ''' <summary>
        ''' Column names must match the names in the SELECT lists above. Fill maps result columns
        ''' onto existing columns by name, and with its default settings it would add extra untyped
        ''' columns for any name that does not match.
        ''' </summary>
        Private Sub InitClass()
            ' The arguments give the name, the String type, no expression, and mapping as an XML
            ' element.
            m_dcContactFirstName = New DataColumn("ContactFirstName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            ' Columns are non-null to match the row getters, which CStr the value and would throw
            ' on DBNull.
            m_dcContactFirstName.AllowDBNull = False
            ' Columns are added in this order, which fixes the positions used by
            ' AddvwCustomersPOSRow's value array: ContactFirstName is at 0 and ContactFax is at 7.
            MyBase.Columns.Add(m_dcContactFirstName)

            m_dcContactLastName = New DataColumn("ContactLastName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcContactLastName.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactLastName)

            m_dcCompanyName = New DataColumn("CompanyName", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcCompanyName.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyName)

            m_dcContactEmail = New DataColumn("ContactEmail", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcContactEmail.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactEmail)

            m_dcContactPhone1 = New DataColumn("ContactPhone1", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcContactPhone1.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactPhone1)

            m_dcContactPhone2 = New DataColumn("ContactPhone2", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcContactPhone2.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactPhone2)

            m_dcContactMobile = New DataColumn("ContactMobile", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcContactMobile.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactMobile)

            m_dcContactFax = New DataColumn("ContactFax", GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcContactFax.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactFax)

        End Sub ' InitClass

#End Region ' InitClass method

#Region " NewvwCustomersPOSRow method "

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast always holds. The row is detached
        ''' until it is added.
        ''' </summary>
        Public Function NewvwCustomersPOSRow() As clsDrvwCustomersPOS
            Return DirectCast(NewRow, clsDrvwCustomersPOS)
        End Function ' NewvwCustomersPOSRow

#End Region ' NewvwCustomersPOSRow method

#Region " NewRowFromBuilder method "

        ''' <summary>
        ''' NewRow, Fill and ImportRow all create rows through this override, and every DirectCast
        ''' to clsDrvwCustomersPOS in the outer class relies on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As DataRow
            ' The builder supplies the table, and the row's constructor casts it back to the typed
            ' table.
            Return New clsDrvwCustomersPOS(builder)
        End Function ' NewRowFromBuilder

#End Region ' NewRowFromBuilder method

#Region " GetRowType method "

        ''' <summary>
        ''' DataTable.Select builds its result array from this row type, so the lookup methods can
        ''' DirectCast the result to clsDrvwCustomersPOS() without an InvalidCastException.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrvwCustomersPOS)
        End Function

#End Region ' GetRowType method

#Region " OnRowChanged method "

        ''' <summary>
        ''' The base call runs first, so the table's own RowChanged handlers fire before the typed
        ''' event. The typed event is raised only when a handler is attached.
        ''' vwCustomersPOSRowChangedEvent is the backing field VB creates for the event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' Read as Not (event Is Nothing), because Is binds more tightly than Not. The event
            ' arguments are built only when a handler is attached.
            If (Not (vwCustomersPOSRowChangedEvent) Is Nothing) Then
                ' Every row of this table is a clsDrvwCustomersPOS, because NewRowFromBuilder
                ' creates each one, so this cast holds.
                RaiseEvent vwCustomersPOSRowChanged(Me, New clsDtvwCustomersPOSRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersPOS), e.Action))
            End If
        End Sub

#End Region ' OnRowChanged method

#Region " OnRowChanging method "

        ''' <summary>
        ''' Same order as OnRowChanged: base handlers first, then the typed RowChanging event if
        ''' anyone listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Handlers of the base RowChanging event run before this typed one.
            MyBase.OnRowChanging(e)
            If (Not (vwCustomersPOSRowChangingEvent) Is Nothing) Then
                ' An exception thrown by a typed RowChanging handler propagates out of the change,
                ' as with the base event.
                RaiseEvent vwCustomersPOSRowChanging(Me, New clsDtvwCustomersPOSRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersPOS), e.Action))
            End If
        End Sub

#End Region ' OnRowChanging method

#Region " OnRowDeleted method "

        ''' <summary>
        ''' Same order: base handlers first, then the typed RowDeleted event if anyone listens.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Handlers of the base RowDeleted event run first.
            MyBase.OnRowDeleted(e)
            If (Not (vwCustomersPOSRowDeletedEvent) Is Nothing) Then
                ' The row is already marked Deleted, so reading its fields through the typed
                ' properties throws.
                RaiseEvent vwCustomersPOSRowDeleted(Me, New clsDtvwCustomersPOSRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersPOS), e.Action))
            End If
        End Sub

#End Region ' OnRowDeleted method

#Region " OnRowDeleting method "

        ''' <summary>
        ''' Same order: base handlers first, then the typed RowDeleting event if anyone listens.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Handlers of the base RowDeleting event run first.
            MyBase.OnRowDeleting(e)
            If (Not (vwCustomersPOSRowDeletingEvent) Is Nothing) Then
                ' The row is still readable here, because it has not yet been marked Deleted.
                RaiseEvent vwCustomersPOSRowDeleting(Me, New clsDtvwCustomersPOSRowChangeEventArgs(DirectCast(e.Row, clsDrvwCustomersPOS), e.Action))
            End If
        End Sub

#End Region ' OnRowDeleting method

#Region " RemovevwCustomersPOSRow method "

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of marking it Deleted.
        ''' </summary>
        Public Sub RemovevwCustomersPOSRow(ByVal row As clsDrvwCustomersPOS)
            ' A row that is not in this table makes Rows.Remove throw ArgumentException.
            Rows.Remove(row)
        End Sub ' RemoveRow

#End Region ' RemovevwCustomersPOSRow method

    End Class ' clsDtvwCustomersPOS
#End Region ' clsDtvwCustomersPOS class

#Region " clsDrvwCustomersPOS class "
    '
    ' Class for vwCustomersPOS DataRow
    '
    Friend Class clsDrvwCustomersPOS : Inherits DataRow

#Region " Class Member Declarations "

        ''' <summary>
        ''' clsDrvwCustomersPOS is the typed row. It keeps its owning table typed, so each property
        ''' reaches its column object directly instead of looking it up by name.
        ''' </summary>
        Private m_dtvwCustomersPOS As clsDtvwCustomersPOS

#End Region ' Class Member Declarations

#Region " New() - Constructor "

        ''' <summary>
        ''' Rows are created only through the table's NewRowFromBuilder. The builder has already set
        ''' Table, so this cast yields the owning typed table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The base constructor binds the row to its table through rb.
            MyBase.New(rb)
            m_dtvwCustomersPOS = DirectCast(Table, clsDtvwCustomersPOS)
        End Sub ' New

#End Region ' New() - Constructor

#Region " Class Property Declarations "

        Public Property ContactFirstName() As String

            Get
                ' CStr throws on DBNull, which the non-null columns are meant to rule out.
                Return CStr(Me(m_dtvwCustomersPOS.ContactFirstNameColumn))
            End Get

            Set(ByVal Value As String)
                ' Assigning a value raises the table's RowChanging and RowChanged events, and the
                ' typed events with them.
                Me(m_dtvwCustomersPOS.ContactFirstNameColumn) = Value
            End Set

        End Property

        Public Property ContactLastName() As String

            Get
                ' Reads through ContactLastNameColumn, so the table's column field must be set.
                Return CStr(Me(m_dtvwCustomersPOS.ContactLastNameColumn))
            End Get

            Set(ByVal Value As String)
                ' Assigning a value raises the row-change events, as the other setters do.
                Me(m_dtvwCustomersPOS.ContactLastNameColumn) = Value
            End Set

        End Property

        Public Property CompanyName() As String

            Get
                ' CStr on the stored value, which DBNull would make throw.
                Return CStr(Me(m_dtvwCustomersPOS.CompanyNameColumn))
            End Get

            Set(ByVal Value As String)
                Me(m_dtvwCustomersPOS.CompanyNameColumn) = Value
            End Set

        End Property

        Public Property ContactEmail() As String

            Get
                ' Reads through the typed table's cached column.
                Return CStr(Me(m_dtvwCustomersPOS.ContactEmailColumn))
            End Get

            Set(ByVal Value As String)
                Me(m_dtvwCustomersPOS.ContactEmailColumn) = Value
            End Set

        End Property

        Public Property ContactPhone1() As String

            Get
                ' The same pattern as the other getters.
                Return CStr(Me(m_dtvwCustomersPOS.ContactPhone1Column))
            End Get

            Set(ByVal Value As String)
                Me(m_dtvwCustomersPOS.ContactPhone1Column) = Value
            End Set

        End Property

        Public Property ContactPhone2() As String

            Get
                ' The same pattern as the other getters.
                Return CStr(Me(m_dtvwCustomersPOS.ContactPhone2Column))
            End Get

            Set(ByVal Value As String)
                Me(m_dtvwCustomersPOS.ContactPhone2Column) = Value
            End Set

        End Property

        Public Property ContactMobile() As String

            Get
                ' The same pattern as the other getters.
                Return CStr(Me(m_dtvwCustomersPOS.ContactMobileColumn))
            End Get

            Set(ByVal Value As String)
                Me(m_dtvwCustomersPOS.ContactMobileColumn) = Value
            End Set

        End Property

        Public Property ContactFax() As String

            Get
                ' The same pattern as the other getters.
                Return CStr(Me(m_dtvwCustomersPOS.ContactFaxColumn))
            End Get

            Set(ByVal Value As String)
                Me(m_dtvwCustomersPOS.ContactFaxColumn) = Value
            End Set

        End Property

#End Region ' Class Property Declarations

    End Class ' clsDrvwCustomersPOS
#End Region ' clsDrvwCustomersPOS DataRow

#Region " clsDtvwCustomersPOSRowChangeEvent class "

    ''' <summary>
    ''' Arguments for the typed row events. They carry the row already cast to clsDrvwCustomersPOS
    ''' and the DataRowAction from the base event.
    ''' </summary>
    Friend Class clsDtvwCustomersPOSRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed read-only.
        ''' </summary>
        Private eventRow As clsDrvwCustomersPOS
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's OnRow overrides, once for each typed event raised.
        ''' </summary>
        Public Sub New(ByVal row As clsDrvwCustomersPOS, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        ''' <summary>
        ''' The row that changed, already typed.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrvwCustomersPOS
            Get
                Return eventRow
            End Get
        End Property 'Row

        ''' <summary>
        ''' The DataRowAction, such as Add, Change or Delete, copied from the base event.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property 'Action

    End Class ' clsDtvwCustomersPOSRowChangeEventArgs
#End Region ' clsDtvwCustomersPOSRowChangeEventArgs class

End Class ' clsDbvwCustomersPOS
