' Loads rows of the xSalutation table, always the SalutationID and SalutationName columns, into a
' DataSet table named "xSalutation" by building SELECT text and running it through a SqlCommand
' and SqlDataAdapter with a 30-second timeout. The Fill, FillSort, FillLike and FillLikeSort
' overloads either open their own connection from g_strConnectionString or run on a connection the
' caller supplies. GetRecord and GetRecordLike run on the caller's connection and transaction and
' return a newly created clsDsxSalutation. Filters come from the names of the SqlParameter objects
' passed in: each name without its '@' is taken as a column, and the conditions are joined with
' AND. The Like variants compare string values with LIKE instead of "=". Failures are rethrown as
' ApplicationException with the original as InnerException, except ThreadAbortException, which
' passes through unchanged.
#Region "Imports"

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient

#End Region

#Region "clsDbxSalutation"
Partial Friend NotInheritable Class clsDbxSalutation

#Region "GetRecord Data Method"

    ''' <summary>
    ''' Fills a new dataset using the supplied parameters and returns it
    ''' </summary>
    ''' <returns>clsDsxSalutation</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSalutation

        ' The parameter-name check below also throws inside this Try, so its ApplicationException
        ' is caught by the general catch and wrapped again; the caller then sees the
        ' "clsDbxSalutation.GetRecord: Error retrieving data..." prefix followed by the "Parameter
        ' name missing leading '@'" text.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            ' os collects one condition per parameter, in the order the caller passed the
            ' parameters, so the WHERE clause lists them in that order.
            Dim os As New List(Of String)()

            ' The column list is fixed and is the same in every query of this class, so every fill
            ' produces the same two-column shape.
            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' With no filter arguments the ParamArray is an empty array, the loop does nothing, os
            ' stays empty and the query returns every row; passing Nothing in place of the array
            ' makes the loop fail, and that failure is wrapped by the outer catch.
            For Each spParam In aspParams

                ' The parameter name serves as both the column source and the SQL placeholder, so
                ' it must carry the '@' that marks a parameter in SQL Server text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends, so "@SalutationName" yields "[SalutationName] =
                ' @SalutationName"; the trimmed name must match a real column of xSalutation, or
                ' SQL Server rejects the statement when it runs.
                os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Example: parameters "@SalutationID" and "@SalutationName" give "SELECT
            ' [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] =
            ' @SalutationID AND [SalutationName] = @SalutationName"; conditions are only ever
            ' combined with AND.
            If os.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            ' The command joins stTransaction because SqlCommand fails to execute on a connection
            ' with a pending local transaction unless it is enlisted in it; the connection is
            ' neither opened nor closed here, and SqlDataAdapter.Fill opens a closed one only for
            ' the duration of the fill and leaves an already open one open.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Timeout is in seconds; a query running longer raises a SqlException that the
                ' general catch wraps.
                cmdSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are attached, and a parameter still
                ' held by another command's collection makes AddRange throw.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Assigning to the function name sets the return value; a fresh dataset is
                    ' made on each call, so results of earlier calls are never mixed in.
                    GetRecord = New clsDsxSalutation()
                    ' Fill puts the rows into the table "xSalutation" of the new dataset, creating
                    ' that table if the dataset does not already define it; no match leaves it
                    ' without rows.
                    daAdapter.Fill(GetRecord, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort keeps its own type instead of being wrapped by the
            ' catch below.
            Throw

        Catch excError As Exception
            ' The original exception becomes InnerException and its message is appended, so both
            ' texts show in one message.
            Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Function
    ''' <summary>
    ''' Same flow as GetRecord, except that parameters holding string values are matched with LIKE,
    ''' so the caller controls wildcards through the value.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSalutation

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' TypeOf ... Is String is true only for String values; Nothing, DBNull.Value and
                ' numbers all take the "=" branch. Example: "@SalutationName" holding "Mr%" gives
                ' "[SalutationName] LIKE @SalutationName" and matches names starting with "Mr"; no
                ' wildcard is added, so a value without '%' or '_' matches like an equality.
                If TypeOf spParam.Value Is String Then
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as an Int64 for "@SalutationID", keep exact
                    ' equality.
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If os.Count > 0 Then
                ' Mixed example: "@SalutationName" = "Dr%" and "@SalutationID" = 4 give "WHERE
                ' [SalutationName] LIKE @SalutationName AND [SalutationID] = @SalutationID".
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' A new dataset per call, as in GetRecord.
                    GetRecordLike = New clsDsxSalutation()
                    daAdapter.Fill(GetRecordLike, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' Same wrapping as GetRecord, with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Function

#End Region

#Region "Fill DataSet Method"

    ''' <summary>
    ''' Fills the dataset
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try

            Dim strSQL As String

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' A connection is opened from g_strConnectionString just for this query; the Using
            ' block disposes it, and so closes it, even when Fill throws.
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Fill adds to the caller's "xSalutation" table, creating it if absent;
                        ' rows already there stay, and if the table has a primary key, incoming
                        ' rows with a matching key update the existing rows, otherwise a second
                        ' call appends the same rows again.
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                ' Closes on the success path; on failure the Using block's Dispose closes the
                ' connection instead.
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw

        Catch excError As System.Exception
            ' Other failures are wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "FillSort DataSet Method"

    ''' <summary>
    ''' Fills the dataset using the supplied sort order
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            Dim strSQL As String

            ' strOrderBy is appended verbatim and must be a complete ORDER BY list such as
            ' "[SalutationName] DESC". An empty string leaves out ORDER BY.
            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Own connection for this one query, released by the Using block on success or
            ' failure.
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Rows come back in the requested order, and Fill adds them to the table
                        ' in that order.
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "Fill DataSet With Parameters Method"

    ''' <summary>
    ''' Fills the dataset using the supplied parameters
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter becomes an equality condition on the column named by the
                ' parameter without its '@'; a name without the '@' throws inside the Try and ends
                ' up wrapped.
                os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If os.Count > 0 Then
                ' No parameters leaves out WHERE, so the whole table is loaded.
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            ' The connection is opened only after the SQL text is complete, so a bad parameter
            ' name fails before any connection is made.
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The same parameter objects supply both the placeholders in the text and
                    ' their values.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Matching rows are added to the caller's "xSalutation" table alongside
                        ' any rows it already holds.
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "FillSort DataSet With Parameters Method"

    ''' <summary>
    ''' Fills the dataset using the supplied parameters and sort order
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality only; FillLikeSort is the variant that switches strings to LIKE.
                os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If os.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in SQL, so it is appended last. Example: strOrderBy
            ' "[SalutationName]" with "@SalutationID" gives "... WHERE [SalutationID] =
            ' @SalutationID ORDER BY [SalutationName]".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' Parameters are attached to the command before Fill runs it; the ORDER BY
                    ' text takes no parameters.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region


#Region "FillLike DataSet With Parameters Method"

    ''' <summary>
    ''' Fills the dataset using the supplied parameters
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE and take wildcards from the value itself; anything else,
                ' including Nothing and DBNull.Value, uses "=".
                If TypeOf spParam.Value Is String Then
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If os.Count > 0 Then
                ' Example: "@SalutationName" = "M%" alone gives "WHERE [SalutationName] LIKE
                ' @SalutationName".
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Rows matching every condition are added to the caller's table.
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "FillLikeSort DataSet With Parameters Method"

    ''' <summary>
    ''' Fills the dataset using the supplied parameters and sort order
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The same LIKE-or-equality choice as FillLike, decided per parameter by the
                ' runtime type of its value.
                If TypeOf spParam.Value Is String Then
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If os.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If
            ' strOrderBy is appended verbatim after the WHERE clause; empty leaves out ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' Parameter values are bound only here; the built text contains names, never
                    ' values.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "Fill By Primary Key Method"

    ''' <summary>
    ''' Fills the dataset using the supplied primary key
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngSalutationID As Int64)

        ' A call such as Fill(ds, 5) binds to this overload rather than the ParamArray one,
        ' because an Integer widens to Int64 but does not convert to SqlParameter.
        Try

            Dim strSQL As String

            ' Example: lngSalutationID 7 gives "... WHERE [SalutationID] = @SalutationID" with
            ' @SalutationID = 7; an ID with no row adds no rows.
            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & _
            " WHERE [SalutationID] = @SalutationID"

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.BigInt from the Int64 argument.
                    cmdSelect.Parameters.AddWithValue("@SalutationID", lngSalutationID)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the dataset using the supplied primary key and sort order
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngSalutationID As Int64)

        Try

            Dim strSQL As String

            ' strOrderBy is appended verbatim; empty leaves out ORDER BY.
            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & _
            " WHERE [SalutationID] = @SalutationID" & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Own connection, as in the other self-connecting overloads; the key value is bound
            ' before Fill runs.
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@SalutationID", lngSalutationID)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Any matching rows are added to the caller's table in the requested
                        ' order.
                        daAdapter.Fill(dsDataSet, "xSalutation")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "Fill DataSet Method With SqlConnection"

    ''' <summary>
    ''' Fills the dataset over the supplied connection
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSQL As String

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Runs on the caller's connection without a transaction, so a connection with a
            ' pending local transaction makes execution fail; Fill opens a closed connection and
            ' closes it again afterwards, and leaves an open one open.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Loads the whole table into the caller's "xSalutation" table.
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            ' Wrapped like the self-connecting overloads; the caller's connection is neither
            ' closed nor disposed here.
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "FillSort DataSet With SqlConnection"

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied sort order
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Uses the caller's connection; strOrderBy is appended verbatim; empty leaves out ORDER BY.
        Try

            Dim strSQL As String

            ' The same statement as the self-connecting FillSort, differing only in which
            ' connection runs it.
            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' The connection state the caller set up is preserved by Fill, as described
                    ' for the overload above.
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "Fill DataSet With Parameters Method With SqlConnection"

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied parameters
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality conditions built as in Fill(dsDataSet, aspParams), with the same '@'
                ' rule and naming.
                os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If os.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            ' No transaction is passed, so this overload only suits connections without a pending
            ' local transaction.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The caller's parameter objects are attached directly, so each can be held by one
                ' command's collection at a time.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "FillSort DataSet With Parameters Method With SqlConnection"

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied parameters and sort order
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality only; the LIKE choice exists only in the Like overloads.
                os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If os.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            ' Appended after WHERE so the clause order is valid SQL; whitespace or Nothing leaves
            ' out ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' The caller's table receives the sorted matching rows; the caller keeps
                    ' ownership of the connection.
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region


#Region "FillLike DataSet With Parameters Method With SqlConnection"

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied parameters
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Per-parameter choice: String values give LIKE, every other value gives "=".
                If TypeOf spParam.Value Is String Then
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If os.Count > 0 Then
                ' No parameters means no WHERE and so every row.
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Rows are added to the caller's table over the caller's connection.
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "FillLikeSort DataSet With Parameters Method With SqlConnection"

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied parameters and sort order
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim os As New List(Of String)()

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The same type test as the other Like overloads; a String value of "%" matches
                ' every non-null value in that column.
                If TypeOf spParam.Value Is String Then
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    os.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If os.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(os.ToArray, " AND ")
            End If

            ' Sort text follows the WHERE clause; empty or whitespace leaves the order to SQL
            ' Server.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' The sorted matching rows are added to the caller's table.
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

#Region "Fill By Primary Key Method"

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied primary key
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngSalutationID As Int64)

        ' As with the self-connecting key overload, an Integer argument binds here instead of the
        ' ParamArray overload because it widens to Int64.
        Try

            Dim strSQL As String

            ' The key is bound as a parameter, so the statement text is the same for every ID.
            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & _
            " WHERE [SalutationID] = @SalutationID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' BigInt is inferred from the Int64 argument, as in the self-connecting key
                ' overload.
                cmdSelect.Parameters.AddWithValue("@SalutationID", lngSalutationID)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' No matching row leaves the caller's table unchanged apart from being created
                    ' if absent.
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the dataset over the supplied connection using the supplied primary key and sort order
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngSalutationID As Int64)

        ' Looks up by SalutationID over the caller's connection; strOrderBy is appended verbatim;
        ' empty leaves out ORDER BY.
        Try

            Dim strSQL As String

            strSQL = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & _
            " WHERE [SalutationID] = @SalutationID" & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' The caller's connection runs the keyed, sorted query without a transaction.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The key value is the only bound parameter; the sort text is plain SQL.
                cmdSelect.Parameters.AddWithValue("@SalutationID", lngSalutationID)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "xSalutation")
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            ' Failures are wrapped with the original kept as InnerException, while the connection
            ' stays with the caller.
            Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

End Class
#End Region
