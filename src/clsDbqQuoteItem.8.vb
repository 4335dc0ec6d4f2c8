Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteItem

    ' ---------------------------------------------------------------------------------
    '   FillSort                   Returns records from table based on user criteria
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload opens its own connection from g_strConnectionString and disposes it on
        ' exit. The sort is validated while the SQL string is built, before the connection opens,
        ' so a bad sort costs no round trip. Rows are added to the dataset's qQuoteItem table,
        ' which Fill creates if absent. Existing rows are kept, so repeated calls into the same
        ' dataset add rows again unless the table has a primary key. An SqlParameter can belong to
        ' only one command's collection, so each call needs parameter objects not already added to
        ' another command.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' cannot serve as both placeholder and column, so it is refused
                ' before any SQL is sent. Because this throws inside Try, the catch below wraps it
                ' again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name doubles as the column name, so "@QuoteID" becomes "[QuoteID]
                ' = @QuoteID". Trim strips every leading and trailing '@'. The remaining name must
                ' match a column of qQuoteItem, or the server rejects the query.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                ' Conditions are combined with AND. For example, @QuoteID and @QuoteSectionID give
                ' "WHERE [QuoteID] = @QuoteID AND [QuoteSectionID] = @QuoteSectionID". An empty
                ' parameter list leaves out WHERE and loads every row of qQuoteItem. Two
                ' parameters with the same name produce duplicate declarations, which the server
                ' rejects.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)
            'get database connection
            Using scnSQLConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scnSQLConnection.Open()
                'create sql command
                Using scmSQLCommand As New SqlCommand(strSQL, scnSQLConnection)
                    'set command timeout
                    scmSQLCommand.CommandTimeout = 30
                    'add parameters
                    scmSQLCommand.Parameters.AddRange(aspParams)
                    'create data adapter
                    Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                        'perform query and fill dataset
                        daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                    End Using
                End Using
                'Close Connection
                scnSQLConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it keeps its own type instead of being
            ' reported as a data error.
            Throw
        Catch exError As Exception
            ' Every overload uses the "clsDbqQuoteItem.Fill" prefix whatever its own name, so only
            ' the InnerException and its stack trace identify the failing call. A query that runs
            ' past the 30-second timeout, which is also the SqlCommand default, arrives here as an
            ' SqlException.
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillLike                   Returns records from table based on user criteria
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies the pattern filter with no ORDER BY, so row order is whatever the
        ' server returns.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                ' This is the same '@' rule as in the exact-match overloads; the column name is
                ' taken from the parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so the caller must put any % or _
                ' wildcards into the value. A string with no wildcards acts like equality, except
                ' that _ and [ inside it are still read as pattern characters. Values of any other
                ' type, including DBNull.Value, use =, and = against NULL matches no rows under
                ' the default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    ' For example, @QuoteItemDescription with the value "%bolt%" gives
                    ' "[QuoteItemDescription] LIKE @QuoteItemDescription".
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numeric, date and other non-string values are matched exactly.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                ' An empty parameter list loads every row; a non-empty one combines the LIKE and =
                ' conditions with AND.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'get database connection
            Using scnSQLConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scnSQLConnection.Open()
                'create sql command
                Using scmSQLCommand As New SqlCommand(strSQL, scnSQLConnection)
                    'set command timeout
                    scmSQLCommand.CommandTimeout = 30
                    'add parameters
                    scmSQLCommand.Parameters.AddRange(aspParams)
                    'create data adapter
                    Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                        'perform query and fill dataset
                        daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                    End Using
                End Using
                'Close Connection
                scnSQLConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillLikeSort               Returns records from table based on user criteria and custom sort
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies the pattern filter and the validated sort on its own connection.
        ' The sort is checked after the WHERE clause is built and before the connection opens.
        Try
            'local variables
            Dim strSQL As String            'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This is the same split as in FillLike: strings use LIKE and everything else uses
                ' =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                ' This must come before the ORDER BY is appended, or the SQL would be malformed.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)
            'get database connection
            Using scnSQLConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scnSQLConnection.Open()
                'create sql command
                Using scmSQLCommand As New SqlCommand(strSQL, scnSQLConnection)
                    'set command timeout
                    scmSQLCommand.CommandTimeout = 30
                    'add parameters
                    scmSQLCommand.Parameters.AddRange(aspParams)
                    'create data adapter
                    Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                        'perform query and fill dataset
                        daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                    End Using
                End Using
                'Close Connection
                scnSQLConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   Fill                       Returns records from table based on key index
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngQuoteItemID As Int64)
        ' The key is sent as a bigint parameter through AddWithValue. A key with no matching row
        ' adds no rows to the table.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem] " & _
            "WHERE [QuoteItemID] = @QuoteItemID"

            'get database connection
            Using scnSQLConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scnSQLConnection.Open()
                'create sql command
                Using scmSQLCommand As New SqlCommand(strSQL, scnSQLConnection)
                    'set command timeout
                    scmSQLCommand.CommandTimeout = 30
                    'add parameters
                    scmSQLCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                    'create data adapter
                    Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                        'perform query and fill dataset
                        daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                    End Using
                End Using
                'Close Connection
                scnSQLConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillSort                   Returns records from table based on key index and custom sort
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngQuoteItemID As Int64)
        ' This overload filters by the same key and validates the sort while the string is built.
        ' An invalid sort throws before any connection is opened.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem] " & _
            "WHERE [QuoteItemID] = @QuoteItemID ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)

            'get database connection
            Using scnSQLConnection As New SqlConnection(g_strConnectionString)
                'open connection
                scnSQLConnection.Open()
                'create sql command
                Using scmSQLCommand As New SqlCommand(strSQL, scnSQLConnection)
                    'set command timeout
                    scmSQLCommand.CommandTimeout = 30
                    'add parameters
                    scmSQLCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                    'create data adapter
                    Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                        'perform query and fill dataset
                        daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                    End Using
                End Using
                'Close Connection
                scnSQLConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   Fill                       Returns all records from table using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' This overload uses the caller's connection and never disposes it; the caller owns it.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and leaves
        ' an open one open. If the connection has a pending SqlTransaction, this command has none
        ' set and SqlClient refuses to run it, so use the overloads that take the transaction.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillSort                   Returns all records from table with custom sort using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' With no filter, every row is loaded in the validated order. The same connection rules
        ' apply as in the overload without a sort: the caller owns the connection, and it must not
        ' have a pending transaction.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem] ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)

            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   Fill                       Returns records from table based on user criteria using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies equality-only criteria on the caller's connection. String values
        ' are compared with =, not LIKE.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddRange(aspParams)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillSort                   Returns records from table based on user criteria and custom sort using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies equality criteria plus the validated sort on the caller's
        ' connection. The ORDER BY goes after the WHERE clause, so the order of the
        ' string-building steps matters.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)
            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddRange(aspParams)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillLike                   Returns records from table based on user criteria using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies the pattern filter on the caller's connection. The connection must
        ' not carry a pending transaction, since this command sets none.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddRange(aspParams)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillLikeSort               Returns records from table based on user criteria and custom sort using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies the pattern filter and the validated sort on the caller's
        ' connection, with the same ownership rules as the other connection overloads.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)
            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddRange(aspParams)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   Fill                       Returns records from table based on key index using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Int64)
        ' This overload performs the key lookup on the caller's connection, which is left open or
        ' closed as it was found.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem] " & _
            "WHERE [QuoteItemID] = @QuoteItemID"

            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillSort                   Returns records from table based on key index and custom sort using given connection
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Int64)
        ' This overload performs the key lookup with the validated sort on the caller's
        ' connection.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem] " & _
            "WHERE [QuoteItemID] = @QuoteItemID ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)

            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   Fill                       Returns all records from table using given connection and transaction
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The transaction must belong to scConnection, and the connection must already be open for
        ' that transaction to exist. Rows read here include changes the transaction has made but
        ' not yet committed. With no WHERE, every row of qQuoteItem is loaded.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   FillSort                   Returns all records from table with custom sort using given connection and transaction
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' This overload loads every row in the validated order inside the caller's transaction.
        ' The transaction must belong to scConnection.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement

            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem] ORDER BY " & ValidateQuoteItemOrderBy(strOrderBy)

            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   Fill                       Returns records from table based on user criteria using given connection and transaction
    ' ---------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload applies equality criteria inside the caller's transaction. The same '@'
        ' naming rule applies, and an empty parameter list loads every row.
        Try
            'local variables
            Dim strSQL As String                'Holds SQL statement
            'holds each WHERE clause for joining
            Dim lstWhere As New List(Of String)
            'Build Select Statement
            strSQL = "SELECT [QuoteItemID], " & _
            "[QuoteItemDescription], " & _
            "[QuoteItemPrice], " & _
            "[QuoteItemQty], " & _
            "[ItemID], " & _
            "[QuoteID], " & _
            "[QuoteSectionID], " & _
            "[qLeadLeadTimeID], " & _
            "[Notes] " & _
            "FROM [qQuoteItem]"

            'build where clause from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'if where clause
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'create sql command
            Using scmSQLCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'set command timeout
                scmSQLCommand.CommandTimeout = 30
                'add parameters
                scmSQLCommand.Parameters.AddRange(aspParams)
                'create data adapter
                Using daDataAdapter As New SqlDataAdapter(scmSQLCommand)
                    'perform query and fill dataset
                    daDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " & exError.Message, exError)
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------
    '   ValidateQuoteItemOrderBy   Allows only column names with optional ASC/DESC in a sort
    ' ---------------------------------------------------------------------------------
    Private Shared Function ValidateQuoteItemOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is replaced by an empty string so Split is never called on Nothing. The empty
        ' string splits into one empty term, which fails the pattern, so a missing sort is
        ' rejected instead of producing a bare ORDER BY.
        For Each strTerm As String In If(strOrderBy, "").Split(","c)
            ' Each trimmed term must be one name, either bracketed or made of word characters,
            ' optionally split into dotted parts and optionally followed by ASC or DESC in any
            ' case. For example, "[qQuoteItem].[QuoteItemPrice] desc" and "QuoteItemQty" pass.
            ' "QuoteItemQty DESC, " fails on its empty last term, and "QuoteItemQty DESC NULLS"
            ' fails on the extra word. Digit-only terms such as "2" also match the word-character
            ' branch.
            If Not Regex.IsMatch(strTerm.Trim(), "^(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                ' One bad term rejects the whole sort, and the message carries the full string.
                ' Every caller runs this inside its Try, so the caller receives it wrapped in a
                ' second ApplicationException with this one as InnerException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The caller's string is returned exactly as given, untrimmed and with its own casing.
        ' Only the check uses the split terms.
        Return strOrderBy
    End Function

End Class
