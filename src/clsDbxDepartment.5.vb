Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxDepartment
    ''' <summary>
    ''' Each sort item is either a bracketed name with no inner brackets or a plain identifier. It
    ''' may be dotted into further parts and may end with whitespace and ASC or DESC. For example,
    ''' "[DepartmentName] DESC" and "xDepartment.DepartmentCode asc" each match one item.
    ''' </summary>
    Private Const strOrderByItemPattern As String = "(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?"

    ''' <summary>
    ''' Checks that an ORDER BY list holds only column names, optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY list to check.</param>
    ''' <remarks>Throws an ApplicationException if the list holds anything else.</remarks>
    Private Shared Sub ValidateOrderBy5(ByVal strOrderBy As String)
        ' Null is checked first because Regex.IsMatch throws ArgumentNullException on null input.
        ' The ^ and $ anchors make the whole string one or more comma-separated items, so an empty
        ' or blank list fails. Outside brackets only letters, digits, underscores, dots, commas
        ' and whitespace can appear. For example, "DepartmentCode, [DepartmentName] DESC" passes,
        ' while "DepartmentCode DESC; SELECT 1" fails at the semicolon. Inside brackets any
        ' character except [ or ] is accepted. Since ] cannot appear inside, the bracketed text
        ' stays a single quoted identifier. IgnoreCase lets asc and desc pass in any case. A
        ' column name that passes but does not exist fails later, at execution, with a
        ' SqlException.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strOrderByItemPattern & "(\s*,\s*" & strOrderByItemPattern & ")*\s*$", RegexOptions.IgnoreCase) Then
            ' Nothing concatenates as empty text, so a null list gives a message ending after the
            ' colon. Every caller in this class calls this inside its own Try. The exception
            ' therefore reaches callers as the InnerException of a second ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub
    ''' <summary>
    ''' Retrieves row as clsDrxDepartment, an instance of DataRow, from table xDepartment. Searches for row using provided values/parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the value to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDrxDepartment, an instance of DataRow. Nothing if no records found.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

            For Each sp As SqlParameter In aspParams
                ' The parameter name is reused as written for the placeholder, so it must start
                ' with '@' for SQL Server to read it as a parameter. The check runs before
                ' anything is sent to the server.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Each parameter becomes an equality test on the column of the same name. Trim
                ' removes every leading and trailing '@', so "@DepartmentCode" gives
                ' "[DepartmentCode] = @DepartmentCode". A name that is not a column of xDepartment
                ' fails at execution with a SqlException.
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters there is no WHERE clause and every row is read. With several, the
            ' tests are joined with AND, so a row must meet all of them.
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' stTransaction may be Nothing only when the connection has no pending local
            ' transaction. SqlClient refuses a command that lacks the transaction already open on
            ' its connection.
            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                ' The timeout is in seconds. On expiry the SqlException is wrapped by the general
                ' handler like any other failure.
                scmdCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection at a time. The
                ' objects passed in must not already be attached to another command.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtxData As New clsDtxDepartment
                        ' Fill leaves an already open connection open, so the caller keeps
                        ' ownership of the connection.
                        sdaAdapter.Fill(dtxData)
                        ' Only the first row is returned. There is no ORDER BY, so when several
                        ' rows match, which one comes first is not defined. Zero rows gives
                        ' Nothing, not an exception.
                        If dtxData.Rows.Count > 0 Then
                            ' The cast only succeeds if clsDtxDepartment creates its rows as
                            ' clsDrxDepartment. Otherwise the InvalidCastException is wrapped
                            ' below.
                            Return DirectCast(dtxData.Rows(0), clsDbxDepartment.clsDrxDepartment)
                        Else
                            Return Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that the general handler below does not wrap it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' All other failures are wrapped with the original kept as InnerException. This
            ' includes the '@' check and SQL errors. Callers that need the SqlException itself
            ' must read InnerException.
            Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves row as clsDrxDepartment, an instance of DataRow, from table xDepartment, using 'Like' operator for string values. Searches for row using provided values/parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the value to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDrxDepartment, an instance of DataRow. Nothing if no records found.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values get LIKE, so % and _ in them act as wildcards. For example,
                ' "Eng%" on @DepartmentName matches names starting with "Eng". A string with no
                ' wildcard matches like equality.
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Every non-string value gets "=". This includes Nothing and DBNull, because
                    ' neither is a String. Under SQL Server's default ANSI_NULLS setting, "="
                    ' never matches a NULL column.
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The same parameter objects that named the columns also supply the values. Their
                ' names and the placeholders in the WHERE text therefore always agree.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtxData As New clsDtxDepartment
                        sdaAdapter.Fill(dtxData)
                        If dtxData.Rows.Count > 0 Then
                            Return DirectCast(dtxData.Rows(0), clsDbxDepartment.clsDrxDepartment)
                        Else
                            Return Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves row as clsDrxDepartment, an instance of DataRow, from table xDepartment. Searches for row with by primary key: DepartmentID.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDrxDepartment, an instance of DataRow. Nothing if no records found.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDepartmentID As Long) As clsDrxDepartment
        Try
            Dim strSelect As String

            ' The lookup is by DepartmentID only, so no caller-built text enters the statement.
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from a Long.
                scmdCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtxData As New clsDtxDepartment
                        sdaAdapter.Fill(dtxData)
                        ' Nothing is returned when no row has this ID.
                        If dtxData.Rows.Count > 0 Then
                            Return DirectCast(dtxData.Rows(0), clsDbxDepartment.clsDrxDepartment)
                        Else
                            Return Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxDepartment
        Try
            Dim strSelect As String

            ' There is no filter or ORDER BY, so every row is read in an order SQL Server does not
            ' define.
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' Assigning to the function name sets the return value. If Fill throws, the
                    ' exception is wrapped and no table is returned.
                    GetDataTable = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxDepartment
        Try
            Dim strSelect As String

            ' The sort list cannot be passed as a parameter and is joined into the SQL text as
            ' written, so it is checked before the text is built.
            ValidateOrderBy5(strOrderBy)

            ' For example, "DepartmentName DESC" yields "... FROM [xDepartment] ORDER BY
            ' DepartmentName DESC".
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] ORDER BY " & strOrderBy

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableSort = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment. Searches for rows using provided values/parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            ' Parameters are handled the same way as in GetDataRow: the name without '@' is the
            ' column, and the tests are joined with AND. An empty array returns the whole table.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' These objects are attached to this command's collection. The same instances
                ' cannot be handed to another command while they are attached here.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTable = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment. Searches for rows using provided values/parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Columns come from parameter names, so each name must match an xDepartment column
                ' after its '@' is removed.
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' The check runs after the WHERE text is built but before any command exists, so a bad
            ' sort list throws without contacting the database. ORDER BY is appended last because
            ' it must follow WHERE in the statement.
            ValidateOrderBy5(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableSort = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment.
    ''' Uses 'Like' for string values.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' String values are matched as LIKE patterns. Non-strings, Nothing and DBNull are
                ' matched with "=".
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The WHERE text was built from these same objects, so every placeholder has a
                ' matching parameter.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableLike = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment.
    ''' Uses 'Like' for string values.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' This is the same rule as in GetDataTableLike, with the WHERE text built before
                ' the sort list is checked and appended.
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' The sort list is only checked after the WHERE loop. A missing '@' is therefore
            ' reported before a bad sort list.
            ValidateOrderBy5(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableLikeSort = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDepartmentID As Long) As clsDtxDepartment
        Try
            Dim strSelect As String

            ' Ordinary SELECT semantics apply: zero rows yields an empty table, not Nothing.
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTable = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDtxDepartment, an instance of DataTable, from table xDepartment.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDtxDepartment, an instance of DataTable.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDepartmentID As Long) As clsDtxDepartment
        Try
            Dim strSelect As String

            ' The check runs before the statement is built, so a bad list never reaches the
            ' database.
            ValidateOrderBy5(strOrderBy)

            ' Sorting applies to the rows already filtered by @DepartmentID.
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID ORDER BY " & strOrderBy

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Like the other ID lookups, this passes a Long and is inferred as BigInt.
                scmdCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableSort = New clsDtxDepartment
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDsxDepartment, an instance of DataSet, from table xDepartment.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDsxDepartment, an instance of DataSet.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxDepartment
        Try
            Dim strSelect As String

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsDsxDepartment
                    ' Rows go into the DataTable named "xDepartment" in the set. If
                    ' clsDsxDepartment has no table by that name, Fill adds a new untyped one.
                    sdaAdapter.Fill(GetDataSet, "xDepartment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDsxDepartment, an instance of DataSet, from table xDepartment.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <returns>clsDsxDepartment, an instance of DataSet.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxDepartment
        Try
            Dim strSelect As String

            ValidateOrderBy5(strOrderBy)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] ORDER BY " & strOrderBy

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsDsxDepartment
                    ' This uses the same table name as GetDataSet, so both fill the same table in
                    ' the set.
                    sdaAdapter.Fill(GetDataSetSort, "xDepartment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDsxDepartment, an instance of DataSet, from table xDepartment. Searches for rows using provided values/parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDsxDepartment, an instance of DataSet.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The empty-array and AND rules match GetDataTable. The result is a data set
                ' instead of a table.
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsDsxDepartment
                    sdaAdapter.Fill(GetDataSet, "xDepartment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDsxDepartment, an instance of DataSet, from table xDepartment. Searches for rows using provided values/parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDsxDepartment, an instance of DataSet.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Validation runs inside the Try, so a rejected list surfaces wrapped in
            ' ApplicationException like a SQL failure.
            ValidateOrderBy5(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsDsxDepartment
                    sdaAdapter.Fill(GetDataSetSort, "xDepartment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves rows as clsDsxDepartment, an instance of DataSet, from table xDepartment.
    ''' Uses 'Like' for string values.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection.</param>
    ''' <param name="stTransaction">The SQL Transaction in which this Select will participate. Can be null.</param>
    ''' <param name="aspParams">SQL Parameters containing the values to search for. Column Name stripped of non-alpha characters and prepended with "@" is the Parameter Name.</param>
    ''' <returns>clsDsxDepartment, an instance of DataSet.</returns>
    ''' <remarks>Throws Exceptions if any errors.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxDepartment
        Try
            Dim strSelect As String

            Dim lstrWhere As New List(Of String)

            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Wildcards in string values apply here as in GetDataTableLike. Values that are
                ' not strings use "=".
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLike = New clsDsxDepartment
                    sdaAdapter.Fill(GetDataSetLike, "xDepartment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " _
                 & ex.Message, ex)
        End Try
    End Function
End Class
