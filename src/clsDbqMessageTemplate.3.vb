' Reads the four columns of the qMessageTemplate source from SQL Server and returns them as a
' typed data table, a typed data set, or one typed data row. Each method builds a SELECT text. It
' may add a WHERE clause, either from a MessageTemplateID value or from caller-supplied
' SqlParameters. It may also add an ORDER BY clause that SQLHelper.IsColumnList checks first. A
' SqlDataAdapter then fills a newly created typed container. The table and data set methods open
' and dispose their own connection from g_strConnectionString, while the data row methods run on a
' connection the caller passes in. Any failure except a thread abort is rethrown as an
' ApplicationException that carries a label, the original message and the original exception as
' InnerException.
Option Explicit On
Option Strict On

Partial Friend NotInheritable Class clsDbqMessageTemplate

#Region "unique 'get' queries"

#Region "row by primary key values"

#Region "datatable by primary key values"

    ''' <summary>
    ''' Returns the rows whose MessageTemplateID equals the argument in a new typed table. An ID
    ''' with no match gives an empty table, not Nothing. The connection is created, opened and
    ''' disposed inside this call, so the caller is left holding no connection.
    ''' </summary>
    Friend Shared Function GetDataTable(intMessageTemplateID As Integer) As clsDtqMessageTemplate

        ' The result is assigned to the function name only after Fill has finished inside the
        ' innermost Using. Any failure leaves through one of the catches below instead of
        ' returning a partly filled table.
        Try

            ' define query
            Const strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate] " &
                "WHERE [MessageTemplateID] = @MessageTemplateID"

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' define parameters
                    scCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define datatable
                        Dim dtResults As New clsDtqMessageTemplate

                        ' fill datatable
                        sdaAdapter.Fill(dtResults)

                        ' return datatable
                        GetDataTable = dtResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Throw with no argument rethrows the thread abort unchanged with its stack trace.
            ' Without this catch, the general handler below would wrap it in an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' This runs the same single-key query as GetDataTable with strOrderBy added after ORDER BY. A
    ''' sort expression cannot be sent as a SQL parameter, so it is joined into the SQL text once it
    ''' passes the check below.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, intMessageTemplateID As Integer) As clsDtqMessageTemplate

        ' The check accepts only a comma-separated list of column names, each optionally followed
        ' by ASC or DESC. For example, "[Name] DESC, MessageTypeID" passes, while "Name;" fails on
        ' the semicolon. Nothing and a blank string also pass, and ORDER BY is then left out.
        Try

            ' validate sort expression
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                ' This throw sits inside Try, so the general catch wraps it. The caller sees an
                ' ApplicationException whose message is the label text followed by "Invalid sort
                ' expression:" and the rejected text. No connection has been opened at this point.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate] " &
                "WHERE [MessageTemplateID] = @MessageTemplateID " &
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' define parameters
                    scCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define datatable
                        Dim dtResults As New clsDtqMessageTemplate

                        ' fill datatable
                        sdaAdapter.Fill(dtResults)

                        ' return datatable
                        GetDataTableSort = dtResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general catch so a thread abort is not wrapped, as in
            ' GetDataTable.
            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'datatable by primary key values

#Region "dataset by primary key values"

    ''' <summary>
    ''' Loads every row of qMessageTemplate with no filter and no ORDER BY, so the row order is
    ''' whatever the server returns. Passing the name qMessageTemplate to Fill puts the rows into
    ''' the data set table of that name, and callers read them from that table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsqMessageTemplate

        Try

            ' define query
            Const strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSet = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Whole-table load sorted by strOrderBy. The sort rules are the same as in GetDataTableSort,
    ''' and for Nothing or a blank string ORDER BY is left out.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsqMessageTemplate

        ' When strOrderBy is Nothing, AndAlso short-circuits and IsColumnList is never called. Any
        ' other string, blank ones included, must pass the helper before it can reach the SQL
        ' text.
        Try

            ' validate sort expression
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                ' Raised before a connection exists, then wrapped by the general catch like any
                ' other failure.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate] " &
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSetSort = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'dataset by primary key values

#End Region 'row by primary key values

#End Region 'unique 'get' queries

#Region "generic 'get' queries"

#Region "dataset by variable parameters"

    Friend Shared Function GetDataSet(ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqMessageTemplate

        ' The same SqlParameter objects are later attached to the command with AddRange. A
        ' SqlParameter can belong to only one parameter collection, so callers should create fresh
        ' parameter objects for each call. Passing Nothing as the array fails in the loop below
        ' and surfaces as a wrapped ApplicationException.
        Try

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Checked before any SQL is sent, so a name such as "Name" stops the call here,
                ' before a connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim("@"c) strips @ from both ends of the name, so "@MessageTypeID" becomes the
                ' bracketed column [MessageTypeID]. The unchanged name on the right is the
                ' placeholder bound to the parameter's value.
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' With no conditions, the WHERE keyword is left out entirely. A bare " WHERE " with
            ' nothing after it would not parse.
            If lstConditions.Count > 0 Then

                ' Join places AND between the tests, so a row must satisfy every parameter. There
                ' is no way to request OR here.
                strQuery &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            End If

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddRange(aspParams)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSet = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqMessageTemplate

        ' Nothing bypasses IsColumnList through AndAlso and later adds no ORDER BY. A
        ' whitespace-only string still goes to the helper, and if the helper accepts it, the
        ' IsNullOrWhiteSpace test below adds nothing.
        Try

            ' validate sort expression
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                ' The sort text is checked before the conditions are built, so a bad sort fails
                ' even when the parameters are fine.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The bracketed name on the left is the column and the @ name on the right is the
                ' bound value. Only the value travels as a parameter.
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstConditions.Count > 0 Then

                ' This must be appended before the ORDER BY step below. Reversing the two steps
                ' would place WHERE after ORDER BY, and the server would reject the text.
                strQuery &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            End If

            ' add sorting to query
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strQuery &= " ORDER BY " & strOrderBy

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddRange(aspParams)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSetSort = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'dataset by pariable parameters

#Region "dataset by variable parameters like values"

    Friend Shared Function GetDataSetLike(ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqMessageTemplate

        Try

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not SqlDbType. A parameter
                ' declared as NVarChar but holding a non-String value still gets "=".
                If TypeOf spParam.Value Is String Then
                    ' The string is used as a T-SQL pattern, so %, _ and square brackets in it act
                    ' as wildcards. A string containing none of them matches its exact text.
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates, Nothing and DBNull fall here and are compared for equality.
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstConditions.Count > 0 Then

                ' Every condition, LIKE or "=", is joined with AND.
                strQuery &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            End If

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddRange(aspParams)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSetLike = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equals conditions of GetDataSetLike with a checked ORDER BY. The sort
    ''' is validated first, then the conditions are built, and the sort text is appended last.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqMessageTemplate

        Try

            ' validate sort expression
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                ' Raised before any parameter name is looked at, and wrapped by the general catch.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same rule as GetDataSetLike: String values become LIKE patterns and every
                ' other value uses "=".
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstConditions.Count > 0 Then

                ' The WHERE text is added before the ORDER BY below so the clause order stays
                ' valid.
                strQuery &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            End If

            ' add sorting to query
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strQuery &= " ORDER BY " & strOrderBy

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddRange(aspParams)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSetLikeSort = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'dataset by pariable parameters like values

#Region "dataset by primary key values"

    ''' <summary>
    ''' The data set counterpart of GetDataTable. It runs the same key query and puts the rows into
    ''' the data set's qMessageTemplate table. An unknown ID gives that table with no rows.
    ''' </summary>
    Friend Shared Function GetDataSet(intMessageTemplateID As Integer) As clsDsqMessageTemplate

        Try

            ' define query
            Const strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate] " &
                "WHERE [MessageTemplateID] = @MessageTemplateID"

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSet = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Single-key data set load with strOrderBy added to the SQL text after the sort check. For
    ''' Nothing or a blank string ORDER BY is left out.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, intMessageTemplateID As Integer) As clsDsqMessageTemplate

        ' Here the WHERE line ends with a space, so "ORDER BY" is appended without a leading one.
        ' For example, strOrderBy "[Name] DESC" with ID 5 gives "... WHERE [MessageTemplateID] =
        ' @MessageTemplateID ORDER BY [Name] DESC", with 5 bound to the parameter.
        Try

            ' validate sort expression
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
                ' Thrown before the query text is built, then wrapped by the general catch.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate] " &
                "WHERE [MessageTemplateID] = @MessageTemplateID " &
                If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetDataSetSort = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'dataset by primary key values

#Region "record by variable parameters"

    ''' <summary>
    ''' Runs the same key query and fill as GetDataSet(Integer). The two differ only in the label of
    ''' the error message. Every matching row is returned, and no match gives an empty table.
    ''' </summary>
    Friend Shared Function GetRecord(intMessageTemplateID As Integer) As clsDsqMessageTemplate

        Try

            ' define query
            Const strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate] " &
                "WHERE [MessageTemplateID] = @MessageTemplateID"

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetRecord = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Lets the abort pass through unwrapped.
            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same equality filter, parameter rules and fill as the parameter form of GetDataSet,
    ''' with the GetRecord label in error messages. With no parameters it returns the whole source.
    ''' </summary>
    Friend Shared Function GetRecord(ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqMessageTemplate

        Try

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same derivation as elsewhere: "@Name" becomes "[Name] = @Name".
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstConditions.Count > 0 Then

                strQuery &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            End If

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddRange(aspParams)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetRecord = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'record by variable parameters

#Region "record by variable parameters like values"

    ''' <summary>
    ''' Uses the same LIKE-for-strings filter as GetDataSetLike, with the GetRecord label in error
    ''' messages.
    ''' </summary>
    Friend Shared Function GetRecordLike(ParamArray aspParams As SqlClient.SqlParameter()) As clsDsqMessageTemplate

        Try

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become patterns; any other value is compared with "=".
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstConditions.Count > 0 Then

                strQuery &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            End If

            ' define connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' open connection
                scConnection.Open()

                ' define command
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' define command timeout
                    scCommand.CommandTimeout = 30

                    ' add parameters to command
                    scCommand.Parameters.AddRange(aspParams)

                    ' define data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' define dataset
                        Dim dsResults As New clsDsqMessageTemplate

                        ' fill dataset
                        sdaAdapter.Fill(dsResults, "qMessageTemplate")

                        ' return dataset
                        GetRecordLike = dsResults

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region 'record by variable parameters like values

#End Region 'generic 'get' queries

#Region "datarow 'get' queries"

    ''' <summary>
    ''' Runs on the caller's connection instead of g_strConnectionString and never closes or
    ''' disposes it. SqlDataAdapter.Fill opens a closed connection for the call and closes it again
    ''' afterwards, and leaves an already open connection open. With no filter, this returns the
    ''' first row the server sends from the whole source, or Nothing when the source is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrqMessageTemplate

        ' Starts as Nothing, so an empty result comes back as Nothing rather than as an error.
        ' Callers must test for it.
        Dim drqResult As clsDrqMessageTemplate = Nothing

        ' Only row 0 is kept, and any further rows read into the table are ignored. The cast
        ' expects the typed table to produce clsDrqMessageTemplate rows, and an
        ' InvalidCastException would be wrapped by the general catch.
        Try

            ' define query
            Const strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' define command
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                ' define command timeout
                scCommand.CommandTimeout = 30

                ' define data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' define datatable
                    Using dtResults As New clsDtqMessageTemplate

                        ' fill datatable
                        sdaAdapter.Fill(dtResults)

                        ' assign record to data row if exists
                        If dtResults.Rows.Count > 0 Then drqResult = CType(dtResults.Rows(0), clsDrqMessageTemplate)

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts bypass the wrapping below.
            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

        ' This point is reached only when nothing was thrown, so Nothing here means no row came
        ' back.
        Return drqResult

    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter form of GetDataSet with the first-row rule of
    ''' the other GetDataRow, still on the caller's connection. When several rows match, which one
    ''' comes first is left to the server because no ORDER BY is added.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDrqMessageTemplate

        Dim drqResult As clsDrqMessageTemplate = Nothing

        Try

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@MessageTemplateID" becomes "[MessageTemplateID] =
                ' @MessageTemplateID".
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstConditions.Count > 0 Then

                ' An empty parameter list adds no WHERE, and the result is then the first row of
                ' the whole source.
                strQuery &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            End If

            ' define command
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                ' define command timeout
                scCommand.CommandTimeout = 30

                ' add parameters to command
                scCommand.Parameters.AddRange(aspParams)

                ' define data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' define datatable
                    Using dtResults As New clsDtqMessageTemplate

                        ' fill datatable
                        sdaAdapter.Fill(dtResults)

                        ' assign record to data row if exists
                        If dtResults.Rows.Count > 0 Then drqResult = CType(dtResults.Rows(0), clsDrqMessageTemplate)

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

        ' Nothing when the filter matched no row.
        Return drqResult

    End Function

    ''' <summary>
    ''' Returns the first row that matches the LIKE-or-equals conditions of GetDataSetLike, on the
    ''' caller's connection. A String pattern such as "%welcome%" may match many rows, and only the
    ''' first one the server returns is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDrqMessageTemplate

        Dim drqResult As clsDrqMessageTemplate = Nothing

        Try

            ' define query
            Dim strQuery As String = "" &
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " &
                "FROM [qMessageTemplate]"

            ' add conditions to query
            Dim lstConditions As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values switch to LIKE; everything else stays an equality test.
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstConditions.Count > 0 Then

                strQuery &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            End If

            ' define command
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                ' define command timeout
                scCommand.CommandTimeout = 30

                ' add parameters to command
                scCommand.Parameters.AddRange(aspParams)

                ' define data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' define datatable
                    Using dtResults As New clsDtqMessageTemplate

                        ' fill datatable
                        sdaAdapter.Fill(dtResults)

                        ' assign record to data row if exists
                        If dtResults.Rows.Count > 0 Then drqResult = CType(dtResults.Rows(0), clsDrqMessageTemplate)

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' log error
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

        ' Nothing means no row matched; failures were already thrown as ApplicationException.
        Return drqResult

    End Function

#End Region 'datarow 'get' queries

End Class
