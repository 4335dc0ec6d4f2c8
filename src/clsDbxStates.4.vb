' Reads rows of the xStates table, always its StateID and StateName columns, from SQL Server into
' the program's typed data set, data table and data row classes, through overloads that differ by
' filter, sort and transaction. Each query method builds a SELECT text and runs it as a SqlCommand
' with a 30-second timeout on the caller's connection. A SqlDataAdapter then fills a new
' container, which is returned. Filters come either from a single StateID bound as @StateID, or
' from caller-supplied SqlParameters whose names serve as both the column names and the
' placeholders. Any sort text first passes through SafeOrderBy4, which accepts only the two
' columns, each with an optional ASC or DESC. Failures other than thread aborts reach the caller
' as an ApplicationException that names the method and keeps the original exception as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxStates

#Region "Select Data"

#Region "Table Adapter"

#Region "Typed Data Table"

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Table
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngStateID As Long) As clsDtxStates
        ' The Try covers building the SQL as well as the fill. A sort rejected by SafeOrderBy4
        ' therefore reaches the caller wrapped in the ApplicationException from the second Catch,
        ' not as the helper's own exception.
        Try
            ' Blank or whitespace-only sort text adds nothing, so SafeOrderBy4 only sees real
            ' text. For example, "StateName DESC" gives "... WHERE [StateID] = @StateID ORDER BY
            ' StateName DESC", which orders only the rows sharing that one StateID.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy4(strOrderBy))
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds is the longest the server call may run. A timeout raises a
                ' SqlException, which surfaces through the generic Catch below.
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so @StateID is sent as
                ' a bigint value and the ID never becomes part of the SQL text.
                scmdCommand.Parameters.AddWithValue("@StateID", lngStateID)
                ' The adapter runs scmdCommand as its select command, and disposing the adapter
                ' leaves the caller's connection object in place.
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtxTable As New clsDtxStates
                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that was already open stays open. A query with no matches still
                    ' returns an empty table, never Nothing.
                    sdaAdapter.Fill(dtxTable)
                    ' Returning from inside the Using blocks still disposes the adapter and
                    ' command, while the new table itself goes on to the caller.
                    Return dtxTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not disguised as an
            ' ApplicationException; every method below repeats this pattern.
            Throw
        Catch ex As Exception
            ' The wrapper copies the original message into its own text and keeps the original as
            ' InnerException, so one string shows both the table and the cause.
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#End Region

#Region "Data Set"

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxStates
        Try
            ' With no WHERE or ORDER BY, the whole table comes back in whatever order the server
            ' chooses.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' A new data set is created per call, so results from different calls never
                    ' share rows.
                    Dim dsxSet As New clsDsxStates
                    ' Rows go into the data set's table named "xStates"; Fill adds a table of that
                    ' name if the data set lacks one.
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set Sort
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxStates
        Try
            ' Same query as the unsorted overload above, with ORDER BY appended only when the sort
            ' text is not blank.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy4(strOrderBy))
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates

        Try
            ' Collects one condition per parameter. They are later joined with AND, so a row must
            ' satisfy every supplied parameter.
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            ' An empty ParamArray (no parameters passed) skips the loop, adds no WHERE clause and
            ' returns the whole table.
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the same name is used as the placeholder in
                ' the SQL text. A name like "StateID" is refused here and then rewrapped by the
                ' generic Catch, giving "clsDbxStates.GetDataSet: Error retrieving data from table
                ' "xStates": Parameter name missing leading '@'. Parameter: StateID".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' stripped from both ends and put
                ' in brackets, so "@StateName" yields "[StateName] = @StateName". Parameter names
                ' must therefore equal column names of xStates.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Example: parameters @StateName and @StateID give "SELECT [StateID], [StateName] FROM
            ' [xStates] WHERE [StateName] = @StateName AND [StateID] = @StateID".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                ' refuses to add a parameter that already belongs to another command's collection,
                ' so callers should build new parameters for each call rather than reuse ones
                ' passed before.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set Sort
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates

        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Parameters become conditions before the sort text is examined. A bad parameter name
            ' therefore fails first, even when the sort is also invalid.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' The sort goes after the WHERE clause, the order SQL requires. With no parameters and
            ' "StateID DESC", the text is "SELECT ... FROM [xStates] ORDER BY StateID DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & SafeOrderBy4(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set Like
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates

        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only parameters whose Value is a String get LIKE, so the caller puts any
                ' wildcards into the value. @StateName = "N%" yields "[StateName] LIKE @StateName"
                ' and matches names starting with N, while a Long @StateID keeps "=". A Nothing or
                ' DBNull value is not a String and also gets "=".
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Mixed conditions still combine with AND, for example "WHERE [StateName] LIKE
            ' @StateName AND [StateID] = @StateID".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set Like Sort
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates

        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same String test as in GetDataSetLike decides between LIKE and "=", before
                ' any sort is considered.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' The sort is validated only after the LIKE conditions are built, and it follows the
            ' WHERE clause.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & SafeOrderBy4(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set
    ''' (Multiple Records Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngStateID As Long) As clsDsxStates

        Try
            ' The only filter is the fixed @StateID placeholder, so this overload needs none of
            ' the parameter-name checks above.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@StateID", lngStateID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Set Sort
    ''' (Multiple Records Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngStateID As Long) As clsDsxStates

        Try
            ' Same as the previous overload plus an optional validated ORDER BY; a blank sort
            ' leaves the query identical to it.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy4(strOrderBy))
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@StateID", lngStateID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Record
    ''' (Record Version)
    ''' (Select-By Primary Key)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngStateID As Long) As clsDsxStates

        Try
            ' Same query and fill as GetDataSet with a StateID. The caller gets a data set, not a
            ' single row, and must check its "xStates" table for zero rows.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@StateID", lngStateID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Record
    ''' (Record Version)
    ''' (Parameter-Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates

        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Same WHERE building as GetDataSet with parameters, so calling this with no
            ' parameters puts every row into the returned data set.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Record
    ''' (Record Version)
    ''' (Like Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStates

        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in the other Like methods, string values are matched with LIKE and all others
                ' with "=".
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsxSet As New clsDsxStates
                    sdaAdapter.Fill(dsxSet, "xStates")
                    Return dsxSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Data Row"

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Row
    ''' (Transaction Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrxStates

        ' Declared outside the Try so the method can fall through to the final Return with Nothing
        ' when the query finds no rows.
        Dim drxRow As clsDrxStates = Nothing
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            ' Passing the transaction lets this read run inside a transaction the caller has open
            ' on the same connection. SqlClient rejects a command on such a connection unless it
            ' is given that transaction.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' Fills a temporary table that the Using disposes when the block ends; by then
                    ' the first row has already been taken out.
                    Using dtxTable As New clsDtxStates
                        sdaAdapter.Fill(dtxTable)
                        If dtxTable.Rows.Count > 0 Then
                            ' Only the first row is kept, cast to the typed row class. With no
                            ' WHERE or ORDER BY, which row comes first is up to the server.
                            drxRow = DirectCast(dtxTable.Rows(0), clsDrxStates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        ' Returns Nothing when the table came back empty, so callers must test for Nothing before
        ' reading fields.
        Return drxRow

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Row
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxStates

        Dim drxRow As clsDrxStates = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes an equality test, exactly as in GetDataSet, so every
                ' supplied value must match.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Parameters are bound after the WHERE text is complete. Their names match the
                ' placeholders because the loop used each name for both.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtxTable As New clsDtxStates
                        sdaAdapter.Fill(dtxTable)
                        If dtxTable.Rows.Count > 0 Then
                            drxRow = DirectCast(dtxTable.Rows(0), clsDrxStates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return drxRow

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Row Like
    ''' (Parameter Passing Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxStates

        Dim drxRow As clsDrxStates = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String values become LIKE tests, so a pattern such as "N%" can match several
                    ' rows.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtxTable As New clsDtxStates
                        sdaAdapter.Fill(dtxTable)
                        If dtxTable.Rows.Count > 0 Then
                            ' When several rows match, only the first the server returns is kept
                            ' and the rest are discarded with the table.
                            drxRow = DirectCast(dtxTable.Rows(0), clsDrxStates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return drxRow

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Row
    ''' (Select-By Primary Key)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngStateID As Long) As clsDrxStates

        Dim drxRow As clsDrxStates = Nothing
        Try
            ' Binds the Long as @StateID and reads within the caller's transaction, like the other
            ' transaction overloads.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@StateID", lngStateID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtxTable As New clsDtxStates
                        sdaAdapter.Fill(dtxTable)
                        If dtxTable.Rows.Count > 0 Then
                            ' Only the first row with this StateID is returned; any further rows
                            ' with the same ID are dropped.
                            drxRow = DirectCast(dtxTable.Rows(0), clsDrxStates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
        Return drxRow

    End Function

#End Region

#Region "Data Table"

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Table
    ''' (Transaction Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxStates
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
            ' The transaction goes to the command so this full-table read can run on a connection
            ' with an open transaction.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtxTable As New clsDtxStates
                    ' Fills the returned table directly, unlike the data row methods, which fill a
                    ' temporary table.
                    sdaAdapter.Fill(dtxTable)
                    Return dtxTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

    '''------------------------------------------------------------------------------------------------------------------
    ''' Get Data Table Sort
    ''' (Transaction Version)
    '''------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxStates
        Try
            ' Blank sort text reads the whole table in server order; otherwise the validated text
            ' follows ORDER BY.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & SafeOrderBy4(strOrderBy))
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtxTable As New clsDtxStates
                    sdaAdapter.Fill(dtxTable)
                    Return dtxTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Sort Validation"

    '''------------------------------------------------------------------------------------------------------------------
    ''' Accepts only the table's columns, each optionally followed by ASC or DESC
    '''------------------------------------------------------------------------------------------------------------------
    Private Shared Function SafeOrderBy4(ByVal strOrderBy As String) As String

        ' Callers test IsNullOrWhiteSpace before calling, so this guard only matters for a caller
        ' passing Nothing, which gets an empty string back.
        If strOrderBy Is Nothing Then Return ""
        ' Each comma-separated item is checked on its own. An empty item, as in
        ' "StateID,,StateName" or after a trailing comma, splits into no words and fails the
        ' length test.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed lets "StateName   DESC"
            ' count as exactly two words.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One word is a bare column and two are a column plus a direction. Three words, such
            ' as "StateName DESC X", are refused.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Square brackets are trimmed only for the comparison, so "[StateName] DESC" is
            ' accepted.
            Dim strColumn As String = astrWords(0).Trim(New Char() {"["c, "]"c})
            ' The comparison ignores case, so "statename" passes; any other column name throws.
            If Not String.Equals(strColumn, "StateID", StringComparison.OrdinalIgnoreCase) AndAlso
               Not String.Equals(strColumn, "StateName", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The direction is checked only when a second word exists, and must be ASC or DESC in
            ' any case.
            If astrWords.Length = 2 AndAlso
               Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso
               Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The original text is returned unchanged once every item passes, keeping the caller's
        ' brackets, spacing and casing. For example, "StateName DESC, StateID" is appended after
        ' ORDER BY exactly as given.
        Return strOrderBy

    End Function

#End Region

#End Region

End Class
