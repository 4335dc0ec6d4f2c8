' Reads rows of the qPayment source into a DataSet table named qPayment, deletes rows from it, and
' finds a row in a table that has already been filled. Each SQL method starts from a fixed SELECT
' or DELETE text. Where it takes SqlParameter arguments, it turns each parameter name into a
' bracketed column test and joins the tests with AND, so parameter names also serve as column
' names. The overloads differ in whether the caller supplies the connection, a transaction, a
' single PaymentID, LIKE matching for strings or a checked ORDER BY list. Each one wraps failures
' other than thread aborts in an ApplicationException that keeps the original as InnerException,
' and LookupDataRowFromTable works only on rows already in memory.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqPayment

#Region "SQL Queries"

    '------------------------------------------------------------
    '   Fill Like DataSet from the database
    '------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        ' The name checks are inside Try as well. A bad parameter name therefore reaches the
        ' caller as the wrapped ApplicationException from the general Catch, not as the bare one
        ' thrown here.
        Try
            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            ' Each parameter adds exactly one condition. With no parameters the loop adds nothing,
            ' no WHERE clause is written and every row of qPayment is returned.
            For Each spParam As SqlParameter In aspParams
                ' The name is used twice: once as the SQL placeholder, and again with the '@'
                ' stripped as the column name. So "@PaymentID" turns into column [PaymentID]
                ' compared with placeholder @PaymentID.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value. A String uses LIKE, so the
                ' caller can pass wildcards: @PaymentDescription = "Ca%" matches any description
                ' starting with Ca. Every other type, including Nothing and DBNull, uses equality.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' characters from both ends of the name, so
                    ' "@PaymentDescription" gives "[PaymentDescription] LIKE @PaymentDescription".
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With two parameters the text gains, for example, " WHERE [PaymentDescription] LIKE
            ' @PaymentDescription AND [PaymentIsActive] = @PaymentIsActive". A row must meet every
            ' condition.
            If colParams.Count > 0 Then
                strSelect += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If

            ' Create the command object and parameters
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' CommandTimeout is in seconds. A query that runs longer raises a SqlException,
                ' which the general Catch wraps.
                cmdSelect.CommandTimeout = 30
                ' The same parameter objects supply the values for the placeholders built above,
                ' so their names match by construction. Each SqlParameter must not already belong
                ' to another command's parameter collection.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    ' The adapter opens scConnection if it is closed and closes it again
                    ' afterwards. Rows land in the table named qPayment, which Fill creates if the
                    ' DataSet lacks it. Otherwise the rows are added to the ones already there, or
                    ' merged with them where a primary key matches.
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Thread aborts are caught first and rethrown unchanged. Every other failure, whether
            ' from SQL Server, the adapter or the name check, is rewrapped here with the qPayment
            ' context.
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters the same way as FillLike and can also sort. The order list is checked before any SQL
    ''' text is built, and it is appended only after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        Try
            ' strOrderBy is spliced into the SQL text rather than passed as a parameter, so it may
            ' hold only a comma-separated list of column names, each optionally followed by ASC or
            ' DESC. For example, "[PaymentDescription] DESC, [PaymentID]" passes, while any other
            ' word, quote, semicolon or parenthesis raises an error before a query is sent. An
            ' empty or blank string also matches the pattern, and ORDER BY is then left out.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                ' Thrown inside Try, so the caller sees this message nested inside the general
                ' Catch's wrapper.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as FillLike: a String value gives LIKE, and any other value gives
                ' equality.
                If TypeOf spParam.Value Is String Then
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If colParams.Count > 0 Then
                strSelect += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If
            ' T-SQL requires ORDER BY to come after WHERE, hence this position. For example,
            ' "[PaymentID] DESC" with one parameter gives "... WHERE [PaymentID] = @PaymentID
            ' ORDER BY [PaymentID] DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect += " ORDER BY " & strOrderBy

            ' Create the command object and parameters
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Parameters are attached only after the text is complete; the command reads the
                ' placeholders from strSelect as built.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    ' The rows keep the server's ORDER BY order as they are added to the qPayment
                    ' table.
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Fill DataSet from the database
    '------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngPaymentID As Int64)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

        ' Fetches the rows whose PaymentID equals lngPaymentID. If none match, nothing is added
        ' and no error is raised.
        Try
            ' Create the command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' The AddWithValue call below infers SqlDbType.BigInt from the Int64 argument.
                ' That value is bound to the @PaymentID placeholder already in the fixed text.
                cmdSelect.CommandTimeout = 30

                ' Add the parameters
                cmdSelect.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    ' The adapter opens and closes the connection around the read when
                    ' scConnection is closed, so the caller does not have to open it first.
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ORDER BY text is joined to strSelect when the variable is declared. The column-list
    ''' check inside Try still runs before the command is created, so rejected text is never sent.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngPaymentID As Int64)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

        Try
            ' Nothing skips the check and, through the IsNullOrWhiteSpace test above, adds no
            ' ORDER BY.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Create the command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' The sorted query still returns only the rows for the single PaymentID.
                cmdSelect.CommandTimeout = 30

                ' Add the parameters
                cmdSelect.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    ' Rows are added in the requested order.
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Fill DataSet from the database
    '------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        ' Reads every row of qPayment with no filter, under stTransaction. The read therefore sees
        ' changes already made in that transaction. A command on a connection with a pending
        ' transaction must carry that transaction, or ADO.NET refuses to run it.
        Try
            ' Create the command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' stTransaction must have been started on scConnection; ADO.NET rejects a command
                ' whose transaction belongs to another connection.
                cmdSelect.CommandTimeout = 30


                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    ' Because a live transaction implies an open connection, the adapter finds
                    ' scConnection already open and leaves it open.
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' An unfiltered, ordered read inside stTransaction. If strOrderBy is Nothing or blank, it
    ''' sends the same SQL as the unsorted transaction overload.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

        Try
            ' Same column-list check as the other sort overloads; the exception is raised before
            ' the command exists.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Create the command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30


                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Fill DataSet with Parameters from the database
    '------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        ' Unlike the FillLike overloads, this one always compares with '=', even for String
        ' values. A "%" in a value is therefore matched literally, not as a wildcard.
        Try
            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            ' Each parameter still needs the leading '@', for the same reason as in FillLike.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @PaymentIsActive = True gives "[PaymentIsActive] =
                ' @PaymentIsActive".
                colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If colParams.Count > 0 Then
                ' Without parameters the whole table is read inside the transaction.
                strSelect += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If

            ' Create the command object and parameters
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The placeholders in strSelect and these parameter names are the same strings, so
                ' binding follows directly.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Exact-match filter plus optional ordering, all inside stTransaction. The order list is
    ''' checked first, then WHERE is appended, then ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        Try
            ' Nothing is accepted and simply means no ordering.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only here as well, so a string value is compared in full, not as a
                ' pattern.
                colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If colParams.Count > 0 Then
                strSelect += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If
            ' Blank or Nothing leaves the statement unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect += " ORDER BY " & strOrderBy

            ' Create the command object and parameters
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    ' Sorted rows are added to the qPayment table in server order.
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Fill Like DataSet with Parameters from the database
    '------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        ' Transaction-bound FillLike with the same rules: LIKE for String values, equality
        ' otherwise, and '@' required on every name.
        Try
            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE tests, so wildcards in them take effect inside the
                ' transaction just as they do without one.
                If TypeOf spParam.Value Is String Then
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If colParams.Count > 0 Then
                strSelect += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If

            ' Create the command object and parameters
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines LIKE matching, ordering and a caller-supplied transaction. The order list is
    ''' checked before any conditions are built.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

        Try
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same type test as FillLike decides between LIKE and '='.
                If TypeOf spParam.Value Is String Then
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If colParams.Count > 0 Then
                strSelect += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If
            ' ORDER BY follows the joined conditions. For example, "[PaymentDescription]" sorts
            ' the matched rows by description, ascending by SQL Server default.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect += " ORDER BY " & strOrderBy

            ' Create the command object and parameters
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Fill DataSet from the database
    '------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPaymentID As Int64)
        ' Build the SQL command string
        Dim strSelect As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

        ' Reads the rows for a single PaymentID inside stTransaction, with the value bound as a
        ' BigInt parameter, not spliced into the text.
        Try
            ' Create the command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Timeout as elsewhere: 30 seconds before a SqlException.
                cmdSelect.CommandTimeout = 30

                ' Add the parameters
                cmdSelect.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                ' Create the adapter and fill the dataset
                Using adptData As New SqlDataAdapter(cmdSelect)
                    adptData.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Delete a row in the database
    '------------------------------------------------------------
    Friend Shared Sub Delete(ByVal lngPaymentID As Int64)
        ' Build the SQL command string
        Dim strDelete As String = "DELETE FROM [qPayment] WHERE [PaymentID] = @PaymentID"

        ' Opens and disposes its own connection from g_strConnectionString. The delete therefore
        ' runs on a separate connection, outside any transaction the caller holds.
        Try
            ' Create the connection object
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' ExecuteNonQuery needs an open connection, unlike the Fill methods where the
                ' adapter opens one itself.
                scConnection.Open()

                ' Create the command object and parameters
                Using cmdDelete As New SqlCommand(strDelete, scConnection)
                    cmdDelete.CommandTimeout = 30
                    ' The affected-row count from ExecuteNonQuery is discarded. Deleting a
                    ' PaymentID that does not exist raises no error and changes nothing.
                    cmdDelete.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                    ' Make the call to the data source
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' If ExecuteNonQuery throws, this line is skipped, and the End Using disposal
                ' still closes the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Delete: Error deleting data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the rows whose columns equal every parameter value. With no parameters the statement
    ''' has no WHERE clause and removes every row in qPayment.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strDelete As String = "DELETE FROM [qPayment]"

        Try
            ' Create the connection object
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' The connection is opened before the names are checked. A bad name therefore
                ' throws with the connection open, and the Using block closes it as the exception
                ' leaves.
                scConnection.Open()

                ' Build the WHERE clause as needed
                Dim colParams As New List(Of String)
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Equality only, even for strings: @PaymentDescription = "Cash" deletes only
                    ' rows whose description is exactly Cash.
                    colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next spParam
                If colParams.Count > 0 Then
                    ' Two parameters must both match for a row to be removed.
                    strDelete += " WHERE " & Join(colParams.ToArray(), " AND ")
                End If

                ' Create the command object and parameters
                Using cmdDelete As New SqlCommand(strDelete, scConnection)
                    cmdDelete.CommandTimeout = 30
                    ' Values are bound as parameters, so only the column names come from the
                    ' parameter names.
                    cmdDelete.Parameters.AddRange(aspParams)

                    ' Make the call to the data source
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' Reached only when the delete succeeds; otherwise disposal closes the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Delete: Error deleting data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    '------------------------------------------------------------
    '   Delete a row in the database
    '------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngPaymentID As Int64)
        ' Build the SQL command string
        Dim strDelete As String = "DELETE FROM [qPayment] WHERE [PaymentID] = @PaymentID"

        ' The caller owns scConnection: it must already be open, and it stays open afterwards.
        Try
            ' Create the command object and parameters
            Using cmdDelete As New SqlCommand(strDelete, scConnection)
                cmdDelete.CommandTimeout = 30
                ' The value is bound as BigInt, just like the Fill overloads that take
                ' lngPaymentID.
                cmdDelete.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                ' Make the call to the data source
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Delete: Error deleting data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same exact-match WHERE clause as the parameter-only Delete, but on the caller's
    ''' open connection. An empty aspParams removes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strDelete As String = "DELETE FROM [qPayment]"

        Try
            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each condition takes the bracketed name without its '@' and compares it with the
                ' '@' placeholder.
                colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If colParams.Count > 0 Then
                strDelete += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If

            ' Create the command object and parameters
            Using cmdDelete As New SqlCommand(strDelete, scConnection)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)

                ' Make the call to the data source
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Delete: Error deleting data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in stTransaction, so the removal lasts only if the caller later commits; a rollback
    ''' brings the row back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPaymentID As Int64)
        ' Build the SQL command string
        Dim strDelete As String = "DELETE FROM [qPayment] WHERE [PaymentID] = @PaymentID"

        Try
            ' Create the command object and parameters
            Using cmdDelete As New SqlCommand(strDelete, scConnection, stTransaction)
                ' stTransaction must belong to scConnection, or ADO.NET refuses to run the
                ' command.
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                ' Make the call to the data source
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Delete: Error deleting data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-driven delete inside the caller's transaction. No parameters means every row is
    ''' deleted within that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Build the SQL command string
        Dim strDelete As String = "DELETE FROM [qPayment]"

        Try
            ' Build the WHERE clause as needed
            Dim colParams As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality tests joined with AND, as in the other parameter deletes.
                colParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If colParams.Count > 0 Then
                strDelete += " WHERE " & Join(colParams.ToArray(), " AND ")
            End If

            ' Create the command object and parameters
            Using cmdDelete As New SqlCommand(strDelete, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)

                ' Make the call to the data source
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Delete: Error deleting data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Table Adapter Queries"

    '------------------------------------------------------------
    '   Lookup a datarow
    '------------------------------------------------------------
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbqPayment.clsDtqPayment, ByVal ParamArray aspParams() As SqlParameter) As clsDbqPayment.clsDrqPayment
        ' Create a filter
        Dim colFilters As New List(Of String)
        ' Builds a DataTable.Select filter expression, not SQL. Select takes no parameters, so
        ' each value is written into the text as a literal, and the parameter name minus its first
        ' character serves as the column name.
        Try
            ' Build the WHERE clause as needed from the params
            For Each spParam As SqlParameter In aspParams
                ' Substring(1) below drops exactly one character, so "@PaymentID" filters column
                ' PaymentID and no brackets are added.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String is tested first, so a numeric-looking string such as "42" is compared as
                ' the text '42', not as a number.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled so the literal stays intact: "Bank's" becomes
                    ' 'Bank''s'.
                    colFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Joining a Boolean to a string writes True or False, so the filter reads, for
                    ' example, "PaymentIsActive = True".
                    colFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates go between # marks and use the invariant culture. The filter therefore
                    ' does not depend on the current culture's date order.
                    colFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator and no
                    ' grouping, so 7 gives "PaymentID = 7" on any machine.
                    colFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is written as a quoted string in its standard hyphenated form.
                    colFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other type ends here; DBNull.Value, for instance, reports System.DBNull.
                    ' A Nothing value makes GetType throw instead, and in both cases the general
                    ' Catch wraps the error.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next spParam

            ' Find the rows
            Dim drResults() As clsDbqPayment.clsDrqPayment = CType(dtTable.Select(String.Join(" AND ", colFilters.ToArray())), clsDbqPayment.clsDrqPayment())

            ' Return requested row
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                ' No match returns Nothing rather than throwing, so callers must test the result
                ' before using it.
                Return Nothing
            Else
                ' When several rows match, only the first entry of the Select result is returned.
                ' With no parameters the filter string is empty, Select matches every row, and
                ' this is just the first row.
                Return drResults(0)
            End If
        Catch ex As Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Errors in the built filter, such as a column name the table lacks, are raised by
            ' Select and wrapped here.
            Throw New ApplicationException("clsDbqPayment.LookupDataRowFromTable: Error filtering data in table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

#End Region
End Class
