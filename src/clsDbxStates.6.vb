Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxStates

#Region "Methods"

#Region "Fill"

    ''' <summary>
    ''' Fill a DataSet with all data from the table [xStates], ordered by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' strOrderBy is checked before a connection is opened, so an invalid sort throws
            ' without touching the database.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The timeout is in seconds. A query that runs longer fails, and the failure
                    ' reaches the caller through the wrapped exception below.
                    sqlCommand.CommandTimeout = 30

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        ' Rows go into the DataSet table named "xStates", which is created if it
                        ' is missing. Filling the same DataSet again adds the rows a second time,
                        ' unless that table has a primary key, in which case matching rows are
                        ' refreshed.
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                ' Using disposes the connection even when Fill throws; this Close runs only on the
                ' normal path.
                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, ahead of the general handler, so it is not
            ' reported as a data error.
            Throw
        Catch ex As Exception
            ' Every overload reports itself as clsDbxStates.Fill, whatever its real name, and
            ' keeps the original error as the inner exception.
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                ' This check runs before any connection is opened. The exception is caught by the
                ' handler below and rethrown wrapped, so callers receive an ApplicationException
                ' whose inner exception holds this message.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' The column name is the parameter name with its '@' removed. For example,
                ' "@StateName" gives "[StateName] = @StateName". Trim also strips any trailing
                ' '@'. The name must be a real column of [xStates], or the query fails when it
                ' runs.
                arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                ' All filters are joined with AND. For example, "@StateName" and "@StateID" give
                ' "WHERE [StateName] = @StateName AND [StateID] = @StateID". With no parameters
                ' there is no WHERE clause, and every row is returned.
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The same parameter objects that named the WHERE terms now supply their
                    ' values, so each placeholder has a matching parameter.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams and returned DataRows ordered
    ''' by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                               ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE in the SQL, so it is appended only after the filters.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams like (text values) or equal to.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' String values are compared with LIKE, so the caller supplies any % or _
                ' wildcards; without them the whole value must match. Every other value type is
                ' compared with =, as in Fill.
                If TypeOf sqlParam.Value Is String Then
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Parameter values keep whatever types the caller set. A string compared with
                    ' LIKE against a numeric column depends on the database's implicit conversion.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams like (text values) or equal to
    ''' and returned DataRows ordered by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                                   ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                If TypeOf sqlParam.Value Is String Then
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by lngStateID.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="lngStateID">Column filter(s) used to filter table data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngStateID As Long)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    ' AddWithValue types the parameter from the Long, which maps to bigint. An id
                    ' that matches no row adds no rows to the table.
                    sqlCommand.Parameters.AddWithValue("@StateID", lngStateID)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by lngStateID and returned DataRows ordered
    ''' by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="lngStateID">Column filter(s) used to filter table data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                               ByVal lngStateID As Long)
        Try
            ' @StateID is always bound below, so this overload needs no caller parameters. The
            ' sort is checked when the SQL text is built, before the connection opens.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConnection As New SqlConnection(g_strConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddWithValue("@StateID", lngStateID)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        sqlAdapter.Fill(dsDataSet, "xStates")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with all data from the table [xStates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            ' The caller owns scConnection: it is neither opened, closed nor disposed here. If it
            ' is closed, SqlDataAdapter.Fill opens it for this query and closes it afterwards; if
            ' it is open, it stays open. When the connection has a pending local transaction,
            ' SqlClient rejects a command that does not carry it, so use the overloads that take
            ' stTransaction.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with all data from the table [xStates], ordered by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection,
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Parameters are attached to a command on the caller's connection. If the SQL
                ' fails, the connection is left for the caller to close.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams and returned DataRows ordered
    ''' by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                               ByVal scConnection As SqlConnection,
                               ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams like (text values) or equal to.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection,
                               ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                If TypeOf sqlParam.Value Is String Then
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams like (text values) or equal to
    ''' and returned DataRows ordered by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                                   ByVal scConnection As SqlConnection,
                                   ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                If TypeOf sqlParam.Value Is String Then
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by lngStateID.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="lngStateID">Column filter(s) used to filter table data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection,
                           ByVal lngStateID As Long)
        Try
            ' An id with no matching row adds nothing. The connection is used in whatever state
            ' the caller left it.
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30

                sqlCommand.Parameters.AddWithValue("@StateID", lngStateID)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by lngStateID and returned DataRows ordered
    ''' by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="lngStateID">Column filter(s) used to filter table data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                               ByVal scConnection As SqlConnection,
                               ByVal lngStateID As Long)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30

                sqlCommand.Parameters.AddWithValue("@StateID", lngStateID)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with all data from the table [xStates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="stTransaction">SqlTransaction to use to talk to database.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"

            ' The command carries stTransaction, so the query runs inside the caller's transaction
            ' and sees that transaction's uncommitted changes. Committing or rolling back stays
            ' with the caller.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with all data from the table [xStates], ordered by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="stTransaction">SqlTransaction to use to talk to database.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                               ByVal scConnection As SqlConnection,
                               ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="stTransaction">SqlTransaction to use to talk to database.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            ' Filters follow the same '@'-prefix and column-name rules as the other overloads, and
            ' the whole query runs inside stTransaction on the caller's connection.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the table [xStates], filtered by aspParams and returned DataRows ordered
    ''' by strOrderBy.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill with data.</param>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    ''' <param name="scConnection">SqlConnection to use to talk to database.</param>
    ''' <param name="stTransaction">SqlTransaction to use to talk to database.</param>
    ''' <param name="aspParams">SqlParameters used to filter table data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                               ByVal scConnection As SqlConnection,
                               ByVal stTransaction As SqlTransaction,
                               ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim arlWhere As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [xStates]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                arlWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    sqlAdapter.Fill(dsDataSet, "xStates")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Return strOrderBy when it only lists columns of [xStates], each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Order returned data by these columns.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null, empty or whitespace-only input throws here, instead of leaving a bare ORDER BY at
        ' the end of the SQL.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        ' Each comma-separated term must be a known column, optionally followed by one direction
        ' word. For example, "StateName DESC, [StateID]" passes. "StateName DESC NULLS" has three
        ' parts and throws. "StateName," leaves an empty last term and also throws.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Tabs and line breaks count as separators as well as spaces, so a term split over
            ' lines still yields one column and one direction.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf},
                                                      StringSplitOptions.RemoveEmptyEntries)
            ' Brackets are stripped only for the comparison, so "[StateName]" and "stateName" both
            ' match. Column names and ASC/DESC are compared case-insensitively.
            Dim strColumn As String = If(astrParts.Length > 0, astrParts(0).TrimStart("["c).TrimEnd("]"c), String.Empty)

            ' Only StateID and StateName are accepted, and only ASC or DESC may follow them. A
            ' column added to the SELECT lists needs a matching check here, or sorting on it
            ' throws.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 OrElse
               Not (String.Equals(strColumn, "StateID", StringComparison.OrdinalIgnoreCase) OrElse
                    String.Equals(strColumn, "StateName", StringComparison.OrdinalIgnoreCase)) OrElse
               (astrParts.Length = 2 AndAlso
                Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse
                     String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                ' The message echoes the whole clause, not just the term that failed.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' The caller's string is returned unchanged, with its brackets, case and spacing. It
        ' reaches the concatenated SQL only after every term has passed the checks above, so any
        ' newly accepted word belongs in those checks, not here.
        Return strOrderBy
    End Function

#End Region

#End Region

End Class
