' Runs read-only SELECT queries against the xAttachmentType table over a SqlConnection and
' optional SqlTransaction supplied by the caller, and returns the results as one typed row, a
' typed table or a typed data set. Every method builds the same two-column select, then may add a
' WHERE clause. That clause comes either from the names of the caller's SqlParameter objects
' (equality, or LIKE for string values in the Like variants) or from a fixed AttachmentTypeID
' condition. The Sort variants then add an ORDER BY that ValidateOrderBy has rewritten. A new
' typed container is filled through SqlDataAdapter on every call, so no state is shared between
' calls. Any failure other than a thread abort is rethrown as an ApplicationException that names
' the method and table and keeps the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAttachmentType

#Region " Data Provider Methods "

#Region " Data Access Functions "

#Region " Helpers "

    ''' <summary>
    ''' Rewrites the caller's comma-separated sort text into an ORDER BY list built only from the
    ''' two known column names and ASC or DESC. Anything else throws ApplicationException quoting
    ''' the whole original text. For example, " xAttachmentType.[AttachmentTypeDescription] desc,
    ''' AttachmentTypeID" becomes "[AttachmentTypeDescription] DESC, [AttachmentTypeID]". Every Sort
    ''' method calls this while assembling its SELECT inside its Try, so a rejection here reaches
    ''' the caller wrapped in that method's own error message.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' Holds the rewritten items in the order the caller wrote them, so the caller's sort
        ' precedence is kept.
        Dim asColumns As New List(Of String)

        ' Nothing is treated as empty text. An empty string still fails below, because splitting
        ' it gives one segment with no tokens, so every Sort method needs at least one sort
        ' column.
        If strOrderBy Is Nothing Then strOrderBy = ""

        ' Each comma-separated segment is one sort item; spaces or tabs inside it split the column
        ' from an optional direction.
        For Each strPart As String In strOrderBy.Split(","c)
            Dim asTokens() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Rejects empty segments, such as those from "AttachmentTypeID," or ",,", and segments
            ' of three or more words, such as "AttachmentTypeID DESC X".
            If asTokens.Length < 1 OrElse asTokens.Length > 2 Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' Strips every square bracket, so "[AttachmentTypeID]" and
            ' "[xAttachmentType].[AttachmentTypeID]" reduce to the same bare names as their
            ' unbracketed forms.
            Dim strColumn As String = asTokens(0).Replace("[", "").Replace("]", "")
            ' Removes only the xAttachmentType table qualifier, matched without regard to case.
            ' Any other qualifier, such as a schema name, stays on the text and then fails the
            ' column match below.
            If strColumn.StartsWith("xAttachmentType.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("xAttachmentType.".Length)
            End If

            Dim strItem As String
            ' Matching ignores case, but the item written out is always one of the literal
            ' bracketed names below, so the caller's own spelling of a column never reaches the
            ' SQL text.
            Select Case strColumn.ToUpperInvariant()
                Case "ATTACHMENTTYPEID"
                    strItem = "[AttachmentTypeID]"
                Case "ATTACHMENTTYPEDESCRIPTION"
                    strItem = "[AttachmentTypeDescription]"
                Case Else
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End Select

            ' A second token must be ASC or DESC in any letter case and is written in upper case,
            ' so "AttachmentTypeID asc" becomes "[AttachmentTypeID] ASC". With one token no
            ' direction is written and the server's ascending default applies.
            If asTokens.Length = 2 Then
                Select Case asTokens(1).ToUpperInvariant()
                    Case "ASC", "DESC"
                        strItem = strItem & " " & asTokens(1).ToUpperInvariant()
                    Case Else
                        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End Select
            End If

            asColumns.Add(strItem)
        Next

        ' Joins the items with a comma and space, ready to follow " ORDER BY " in the caller's
        ' SELECT.
        Return Join(asColumns.ToArray, ", ")

    End Function

#End Region

#Region " Functions - DataRows "

#Region " .GetDataRow( scConnection, stTransaction, ... )"

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ParamArray aspParams() As SqlParameter) _
    As clsDbxAttachmentType.clsDrxAttachmentType

        ' Stays Nothing unless the fill returns at least one row; callers use that to detect that
        ' nothing was found.
        Dim drxReturn As clsDbxAttachmentType.clsDrxAttachmentType = Nothing

        Try  ' Retrieve row from table

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            ' Every query in this class uses this same two-column list, and Fill maps the result
            ' columns onto the typed table's columns by name.
            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the full name is written into the SQL as the
                ' placeholder; without it the clause would compare two column names instead of a
                ' column and a parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with '@' trimmed from both ends. It is not
                ' checked against the table's columns, so an unknown name fails only when the
                ' server rejects the statement, and that error is wrapped by the catch below.
                asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so two parameters return only rows that satisfy
            ' both; with no parameters no WHERE is written.
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If

            ' The caller's connection and transaction are used as given, and a transaction that is
            ' passed must belong to that connection. If the connection is closed,
            ' SqlDataAdapter.Fill opens it and closes it again.
            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Each query may run for 30 seconds before it times out; the timeout error is then
                ' wrapped like any other failure.
                sqlCmd.CommandTimeout = 30
                ' Add parameters if specified   
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                ' The command now carries the same SqlParameter objects whose names built the
                ' WHERE text, so each placeholder has exactly one matching value.
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' The typed table lives only for this block, but the row taken from it stays
                    ' attached to it, so the caller still gets the table's column definitions
                    ' through the row.
                    Using dtxRow As New clsDtxAttachmentType
                        sdaAdapter.Fill(dtxRow)
                        If dtxRow.Rows.Count > 0 Then
                            ' Only the first row is kept and any further matches are dropped. The
                            ' row is converted to the typed row class, which relies on the typed
                            ' table creating rows of that class.
                            drxReturn = dtxRow.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so abort handling further
            ' up still sees its own exception type.
            Throw ' No action
        Catch oExcept As Exception
            ' Every other failure, including the '@' check above and any server error, becomes an
            ' ApplicationException that keeps the original as InnerException.
            Throw New ApplicationException(("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message), oExcept)
        End Try

        '  Return data row object
        Return drxReturn

    End Function

#End Region

#Region " .GetDataRowLike( scConnection, stTransaction, ... )"

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ParamArray aspParams() As SqlParameter) _
    As clsDbxAttachmentType.clsDrxAttachmentType

        Dim drxReturn As clsDbxAttachmentType.clsDrxAttachmentType = Nothing

        Try  ' Retrieve row from table

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test is on the runtime type of Value, not on the parameter's declared
                ' DbType. A Value that is Nothing, DBNull or any non-String object therefore gets
                ' "=" even when the parameter is declared as text.
                If TypeOf spParam.Value Is String Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Each LIKE or equality condition is joined with AND, so several text patterns must
            ' all match the same row.
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' Add parameters if specified   
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Using dtxRow As New clsDtxAttachmentType
                        sdaAdapter.Fill(dtxRow)
                        If dtxRow.Rows.Count > 0 Then
                            drxReturn = dtxRow.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException(("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message), oExcept)
        End Try

        '  Return data row object
        Return drxReturn

    End Function

#End Region

#Region " .GetDataRow( scConnection, stTransaction, lngAttachmentTypeID )"

    ''' <summary>
    ''' Looks up a row by AttachmentTypeID using a fixed WHERE clause with a single parameter, and
    ''' returns it, or Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal lngAttachmentTypeID As Long) _
    As clsDbxAttachmentType.clsDrxAttachmentType

        Dim drxReturn As clsDbxAttachmentType.clsDrxAttachmentType = Nothing

        Try  ' Retrieve row from table

            Dim strSelect As String

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]" _
                     & " WHERE " _
                     & "[AttachmentTypeID] = @AttachmentTypeID"

            ' No caller parameter names are involved here, so no '@' check or dynamic WHERE
            ' building is needed before the command is created.
            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                ' The ID reaches the server through AddWithValue, which takes the SQL type from
                ' the Long value rather than from the column definition.
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Using dtxRow As New clsDtxAttachmentType
                        sdaAdapter.Fill(dtxRow)
                        ' If several rows share the ID, only the first one returned is kept.
                        If dtxRow.Rows.Count > 0 Then
                            drxReturn = dtxRow.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data row object
        Return drxReturn

    End Function

#End Region

#End Region

#Region " Functions - DataTables "

#Region " .GetDataTable( scConnection, stTransaction )"

    ''' <summary>
    ''' Reads every row of the table into a new typed table, in whatever order the server returns
    ''' them. An empty table gives back an empty typed table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        ' Assigned only inside the Try; because each Catch rethrows, the Return below runs only
        ' after a successful Fill.
        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    '  Do not add parameters
                    dtxReturn = New clsDtxAttachmentType
                    ' The rows go into a table created for this call alone, so nothing is merged
                    ' with the results of earlier calls.
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTableSort( strOrderBy, scConnection, stTransaction )"

    ''' <summary>
    ''' Reads the whole table in the order given by the validated sort text. ValidateOrderBy runs
    ''' while the SELECT string is built inside the Try, so a bad sort such as "Name" surfaces as
    ''' "clsDbxAttachmentType.GetDataTable: Error retrieving data from table "xAttachmentType":
    ''' Invalid sort expression: Name", with the validator's exception as InnerException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String

            ' An empty or Nothing strOrderBy is rejected by the validator, so this overload cannot
            ' do an unsorted read; the overload without a sort does that.
            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]" _
                     & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    '  Do not add parameters
                    dtxReturn = New clsDtxAttachmentType
                    ' The server returns the rows already sorted, and Fill adds them to the typed
                    ' table in that order.
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTable( scConnection, stTransaction, ... )"

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction,
                                       ParamArray aspParams() As SqlParameter) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same name-to-column rule as the row lookup: the name with '@' trimmed becomes
                ' the bracketed column, and the full name becomes the placeholder.
                asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dtxReturn = New clsDtxAttachmentType
                    ' When nothing matches, Fill adds no rows and the caller receives an empty
                    ' typed table.
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTableSort( strOrderBy, scConnection, stTransaction, ... )"

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ParamArray aspParams() As SqlParameter) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before the sort is validated, so when both are wrong the
                ' missing '@' is the error the caller sees.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If
            ' Add ORDER BY clause to select

            strSelect = strSelect & " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' The statement now places ORDER BY after any WHERE, the order SQL requires. An
            ' invalid sort has already thrown, so no command is created for it.
            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dtxReturn = New clsDtxAttachmentType
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTableLike( scConnection, stTransaction, ... )"

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction,
                                       ParamArray aspParams() As SqlParameter) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A literal '%' or '_' inside a string value acts as a wildcard here, so an exact
                ' text match calls for the equality overloads.
                If TypeOf spParam.Value Is String Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dtxReturn = New clsDtxAttachmentType
                    ' Each call fills a new typed table; an empty table means no row met every
                    ' condition.
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTableLikeSort( strOrderBy, scConnection, stTransaction, ... )"

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ParamArray aspParams() As SqlParameter) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in the other Like methods, only parameters whose Value is a String get LIKE;
                ' numeric IDs keep exact equality.
                If TypeOf spParam.Value Is String Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If
            ' Add ORDER BY clause to select

            strSelect = strSelect & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dtxReturn = New clsDtxAttachmentType
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTable( scConnection, stTransaction, lngAttachmentTypeID )"

    ''' <summary>
    ''' Returns a typed table holding every row whose AttachmentTypeID equals the given value, or an
    ''' empty table when none does, for callers that want table results rather than a single row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal stTransaction As SqlTransaction,
                                        ByVal lngAttachmentTypeID As Long) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]" _
                     & " WHERE " _
                     & "[AttachmentTypeID] = @AttachmentTypeID"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' Add parameters
                sqlCmd.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dtxReturn = New clsDtxAttachmentType
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#Region " .GetDataTableSort( strOrderBy, scConnection, stTransaction, lngAttachmentTypeID )"

    ''' <summary>
    ''' The ORDER BY changes the result only when several rows share the given ID. An invalid sort
    ''' still fails the call before any query is sent.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ByVal lngAttachmentTypeID As Long) _
    As clsDbxAttachmentType.clsDtxAttachmentType

        Dim dtxReturn As clsDbxAttachmentType.clsDtxAttachmentType

        Try  ' Retrieve all records from table

            Dim strSelect As String

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]" _
                     & " WHERE " _
                     & "[AttachmentTypeID] = @AttachmentTypeID" _
                     & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dtxReturn = New clsDtxAttachmentType
                    sdaAdapter.Fill(dtxReturn)
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data table
        Return dtxReturn

    End Function

#End Region

#End Region

#Region " Functions - DataSets "

#Region " .GetDataSet( scConnection, stTransaction )"

    ''' <summary>
    ''' Reads the whole table into a new typed data set and places the rows in the data set's table
    ''' named "xAttachmentType".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction) _
    As clsDsxAttachmentType

        Dim dsxReturn As clsDsxAttachmentType

        Try  ' Retrieve all records from table 

            Dim strSelect As String

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Do not add parameters
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dsxReturn = New clsDsxAttachmentType
                    ' Filling with a source table name puts the rows in the data set's table of
                    ' that name, creating it if the data set does not already have one; callers
                    ' read the rows under that name.
                    sdaAdapter.Fill(dsxReturn, "xAttachmentType")
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data set
        Return dsxReturn

    End Function

#End Region

#Region " .GetDataSetSort( strOrderBy, scConnection, stTransaction )"

    ''' <summary>
    ''' Fills a new typed data set with the whole table, sorted by the validated sort text; a
    ''' rejected sort surfaces wrapped with the GetDataSet name in its message.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
                                          ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction) _
    As clsDsxAttachmentType

        Dim dsxReturn As clsDsxAttachmentType

        Try  ' Retrieve all records from table 

            Dim strSelect As String

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]" _
                     & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Do not add parameters
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dsxReturn = New clsDsxAttachmentType
                    ' The rows arrive already sorted and are stored in that order in the
                    ' "xAttachmentType" table of the data set.
                    sdaAdapter.Fill(dsxReturn, "xAttachmentType")
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data set
        Return dsxReturn

    End Function

#End Region

#Region " .GetDataSet( scConnection, stTransaction, ... )"

    ''' <summary>
    ''' Fills a new typed data set with the rows that match every supplied parameter by equality;
    ''' with no parameters it holds the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ParamArray aspParams() As SqlParameter) _
    As clsDsxAttachmentType

        Dim dsxReturn As clsDsxAttachmentType

        Try  ' Retrieve all records from table 

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dsxReturn = New clsDsxAttachmentType
                    ' The filtered rows land in the same "xAttachmentType" table name used by the
                    ' unfiltered data set methods, so callers read every variant the same way.
                    sdaAdapter.Fill(dsxReturn, "xAttachmentType")
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data set
        Return dsxReturn

    End Function

#End Region

#Region " .GetDataSetSort( strOrderBy, scConnection, stTransaction, ... )"

    ''' <summary>
    ''' Combines the equality filter and the validated ORDER BY, then stores the result in the
    ''' "xAttachmentType" table of a new typed data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
                                          ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction,
                                          ParamArray aspParams() As SqlParameter) _
    As clsDsxAttachmentType

        Dim dsxReturn As clsDsxAttachmentType

        Try  ' Retrieve all records from table 

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If
            ' Add ORDER BY clause to select

            strSelect = strSelect & " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' By now the statement is complete: the select list, an optional WHERE with AND-joined
            ' conditions, then the ORDER BY.
            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dsxReturn = New clsDsxAttachmentType
                    sdaAdapter.Fill(dsxReturn, "xAttachmentType")
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data set
        Return dsxReturn

    End Function

#End Region

#Region " .GetDataSetLike( scConnection, stTransaction, ... )"

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ParamArray aspParams() As SqlParameter) _
    As clsDsxAttachmentType

        Dim dsxReturn As clsDsxAttachmentType

        Try  ' Retrieve all records from table 

            Dim strSelect As String
            Dim asWhereClause As New List(Of String)

            strSelect = "SELECT " _
                     & "[AttachmentTypeID], " _
                     & "[AttachmentTypeDescription] " _
                     & " FROM [xAttachmentType]"

            '  Add any parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice between LIKE and "=" is made per parameter, so one call can mix a
                ' text pattern with an exact numeric ID.
                If TypeOf spParam.Value Is String Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                '  Add parameters
                sqlCmd.Parameters.AddRange(aspParams)   ' Do not trap errors on this method call
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    dsxReturn = New clsDsxAttachmentType
                    ' Rows are stored under "xAttachmentType", matching the other data set
                    ' methods.
                    sdaAdapter.Fill(dsxReturn, "xAttachmentType")
                End Using
            End Using

        Catch oExcept As System.Threading.ThreadAbortException
            Throw ' No action
        Catch oExcept As Exception
            ' Failures here are wrapped with the GetDataSet name in the message and keep the
            ' original as InnerException.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & oExcept.Message, oExcept)
        End Try

        '  Return data set
        Return dsxReturn

    End Function

#End Region

#End Region

#End Region

#End Region

End Class
