Partial Friend NotInheritable Class clsDbqQuoteFollowup

    ''' <summary>
    ''' Populates a strongly typed instance of <see cref="clsDsqQuoteFollowup">clsDsqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="lngQuoteFollowupID">Value for column [QuoteFollowupID]</param>
    Friend Shared Function GetDataSet(ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup

        Try
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"

            ' declare command object
            Using scConnection As New Data.SqlClient.SqlConnection(g_strConnectionString)
                ' This method opens and owns its connection. The Using block disposes it on every
                ' path, including when Fill throws.
                scConnection.Open()
                Using scCommand As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' The timeout is 30 seconds. A query that runs longer raises a SqlException,
                    ' which the handler below wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
                    ' bigint.
                    scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                    ' populate dataset
                    Using daDataAdapter As New Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsqQuoteFollowup
                        ' The source table name must match the typed table in clsDsqQuoteFollowup.
                        ' Fill then loads rows into that typed table instead of adding a new
                        ' untyped one.
                        daDataAdapter.Fill(GetDataSet, "qQuoteFollowup")
                    End Using
                End Using
                ' This Close runs only when Fill succeeds. On failure, the end of the Using block
                ' releases the connection instead.
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it keeps its own type. The general
            ' handler below would otherwise wrap it in an ApplicationException.
            Throw

        Catch Ex As Exception
            ' Every other failure is wrapped in an ApplicationException that names the table. The
            ' original exception is kept as InnerException, and its message is appended to the new
            ' one.
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Populates a strongly typed instance of <see cref="clsDsqQuoteFollowup">clsDsqQuoteFollowup</see> with data from table 'qQuoteFollowup', using a custom Order By clause.
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order By clause.</param>
    ''' <param name="lngQuoteFollowupID">Value for column [QuoteFollowupID]</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup

        Try
            ' BuildOrderByClause runs before the connection is opened. An invalid sort string
            ' therefore throws without touching the database, and the ArgumentException reaches
            ' the caller wrapped by the handler below.
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID ORDER BY " & BuildOrderByClause(strOrderBy)

            ' declare command object
            Using scConnection As New Data.SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                    ' populate dataset
                    Using daDataAdapter As New Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsqQuoteFollowup
                        daDataAdapter.Fill(GetDataSetSort, "qQuoteFollowup")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a strongly typed instance of <see cref="clsDsqQuoteFollowup">clsDsqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="lngQuoteFollowupID">Value for column [QuoteFollowupID]</param>
    Friend Shared Function GetRecord(ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup

        Try
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"

            ' declare command object
            Using scConnection As New Data.SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                    ' populate and return typed dataset
                    Using daDataAdapter As New Data.SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsDsqQuoteFollowup
                        daDataAdapter.Fill(GetRecord, "qQuoteFollowup")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a strongly typed instance of <see cref="clsDsqQuoteFollowup">clsDsqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/>s to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored.</param>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            ' Criteria are joined with AND, so a row must match every parameter. Two parameters
            ' give "WHERE [QuoteID] = @QuoteID AND [QuoteFollowupPerson] = @QuoteFollowupPerson".
            ' An empty ParamArray adds no WHERE clause and returns every row in the table.
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                ' This check runs before any SQL is built or sent. The thrown exception is caught
                ' by the general handler below, so callers receive it wrapped in a second
                ' ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with the '@' trimmed off. For
                ' example, "@QuoteID" produces "[QuoteID] = @QuoteID". The name is only bracketed,
                ' not checked against the column list, so a name that is not a column fails when
                ' the server runs the query, and that failure is wrapped below.
                If spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' append WHERE clause if any criteria exist
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' declare command object
            Using scConnection As New Data.SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Each caller-supplied SqlParameter object is attached to this command's
                    ' collection. An object that already belongs to another command's parameter
                    ' collection is rejected by ADO.NET, so callers must pass fresh parameter
                    ' objects on every call. One whose Value is Nothing is left off, as the server
                    ' would refuse it as not supplied.
                    scCommand.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                    ' populate and return typed dataset
                    Using daDataAdapter As New Data.SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsDsqQuoteFollowup
                        daDataAdapter.Fill(GetRecord, "qQuoteFollowup")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a strongly typed instance of <see cref="clsDsqQuoteFollowup">clsDsqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/>s to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored. String values use a LIKE comparison.</param>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become a LIKE test, so the caller supplies any wildcards in the
                ' value. For example, "Smith%" for QuoteFollowupPerson matches every name that
                ' begins with Smith. Nothing and DBNull are left out, and every other value type
                ' becomes an equality test.
                If TypeOf spParam.Value Is String Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                ElseIf spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' append WHERE clause if any criteria exist
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' declare command object
            Using scConnection As New Data.SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' As in GetRecord, the parameter objects become part of this command, so each
                    ' must be a fresh object on every call.
                    scCommand.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                    ' populate and return typed dataset
                    Using daDataAdapter As New Data.SqlClient.SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsqQuoteFollowup
                        daDataAdapter.Fill(GetRecordLike, "qQuoteFollowup")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a default instance of <see cref="clsDbqQuoteFollowup.clsDrqQuoteFollowup">clsDrqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection) As clsDbqQuoteFollowup.clsDrqQuoteFollowup

        ' The result stays Nothing unless the query returns at least one row.
        Dim drQuoteFollowup As clsDbqQuoteFollowup.clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate DataTable
                    Using dtQuoteFollowup As New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                        ' Only the first returned row is kept, and this query has no ORDER BY and
                        ' no WHERE. The whole table is read, and which row comes first is not
                        ' defined by SQL. When the table is empty, the method returns Nothing.
                        daQuoteFollowup.Fill(dtQuoteFollowup)
                        ' populate DataRow
                        If dtQuoteFollowup.Rows.Count > 0 Then drQuoteFollowup = dtQuoteFollowup.Rows(0)
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

        Return drQuoteFollowup
    End Function

    ''' <summary>
    ''' Loads a custom instance of <see cref="clsDbqQuoteFollowup.clsDrqQuoteFollowup">clsDrqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/> to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbqQuoteFollowup.clsDrqQuoteFollowup

        Dim drQuoteFollowup As clsDbqQuoteFollowup.clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' append WHERE clause if any criteria are supplied
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command and must not already
                ' belong to another command's collection.
                cmQuoteFollowup.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate DataTable
                    Using dtQuoteFollowup As New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                        ' Only the first matching row is returned, and there is no ORDER BY. When
                        ' several rows match the criteria, SQL does not define which one is
                        ' returned. When none match, the method returns Nothing.
                        daQuoteFollowup.Fill(dtQuoteFollowup)
                        ' populate DataRow
                        If dtQuoteFollowup.Rows.Count > 0 Then drQuoteFollowup = dtQuoteFollowup.Rows(0)
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

        Return drQuoteFollowup
    End Function

    ''' <summary>
    ''' Loads a custom instance of <see cref="clsDbqQuoteFollowup.clsDrqQuoteFollowup">clsDrqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/> to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored. String values use a LIKE comparison.</param>
    Friend Shared Function GetDataRowLike(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbqQuoteFollowup.clsDrqQuoteFollowup

        Dim drQuoteFollowup As clsDbqQuoteFollowup.clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                ElseIf spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' append WHERE clause if any criteria are supplied
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command and must not already
                ' belong to another command's collection.
                cmQuoteFollowup.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate DataTable
                    Using dtQuoteFollowup As New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                        ' When several rows match a LIKE pattern, only the first is returned, and
                        ' SQL does not define which one that is without an ORDER BY. When no row
                        ' matches, the method returns Nothing.
                        daQuoteFollowup.Fill(dtQuoteFollowup)
                        ' populate DataRow
                        If dtQuoteFollowup.Rows.Count > 0 Then drQuoteFollowup = dtQuoteFollowup.Rows(0)
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

        Return drQuoteFollowup
    End Function

    ''' <summary>
    ''' Retrieves an instance of <see cref="clsDbqQuoteFollowup.clsDrqQuoteFollowup">clsDrqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="lngQuoteFollowupID">Value for column [QuoteFollowupID]</param>
    Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal lngQuoteFollowupID As Long) As clsDbqQuoteFollowup.clsDrqQuoteFollowup

        Dim drQuoteFollowup As clsDbqQuoteFollowup.clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' The ID is sent as a parameter, so its value never becomes part of the SQL text.
                cmQuoteFollowup.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate DataTable
                    Using dtQuoteFollowup As New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                        ' The filter is on QuoteFollowupID, so at most the single matching record
                        ' is expected here. When no row has that ID, the method returns Nothing
                        ' rather than throwing.
                        daQuoteFollowup.Fill(dtQuoteFollowup)
                        ' populate DataRow
                        If dtQuoteFollowup.Rows.Count > 0 Then drQuoteFollowup = dtQuoteFollowup.Rows(0)
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

        Return drQuoteFollowup
    End Function

    ''' <summary>
    ''' Retrieves all the records in the table associated with the <see cref="clsDbqQuoteFollowup">clsDbqQuoteFollowup table</see>.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As Data.SqlClient.SqlConnection) As clsDbqQuoteFollowup.clsDtqQuoteFollowup

        Try
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate and return typed datatable
                    GetDataTable = New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                    ' The connection is owned by the caller and is neither opened nor closed here.
                    ' Fill leaves it in the state it found it.
                    daQuoteFollowup.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all the records in the table associated with the <see cref="clsDbqQuoteFollowup">clsDbqQuoteFollowup</see>, using a custom Order By clause.
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order By clause.</param>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection) As clsDbqQuoteFollowup.clsDtqQuoteFollowup

        Try
            ' The sort string is validated and rebuilt before the command is created, so a
            ' rejected sort never reaches the server.
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] ORDER BY " & BuildOrderByClause(strOrderBy)

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate and return typed datatable
                    GetDataTableSort = New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                    daQuoteFollowup.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Populates a custom instance of <see cref="clsDbqQuoteFollowup.clsDtqQuoteFollowup">clsDtqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/> to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbqQuoteFollowup.clsDtqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' append WHERE clause if any criteria exist
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' The caller's parameter objects that have a Value are attached to this command and
                ' must not already belong to another command's collection.
                cmQuoteFollowup.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate and return typed datatable
                    GetDataTable = New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                    ' The returned table is newly created on each call. Rows are never merged into
                    ' an earlier result.
                    daQuoteFollowup.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Populates a custom instance of <see cref="clsDbqQuoteFollowup.clsDtqQuoteFollowup">clsDtqQuoteFollowup</see> with data from table 'qQuoteFollowup', using a custom Order By clause.
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order By clause.</param>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/> to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbqQuoteFollowup.clsDtqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' append WHERE clause if any criteria exist
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' append custom Order By clause
            strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                cmQuoteFollowup.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate and return typed datatable
                    GetDataTableSort = New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                    ' The ORDER BY is appended after the WHERE clause, as SQL requires, so the
                    ' filtered rows are what get sorted.
                    daQuoteFollowup.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Populates a custom instance of <see cref="clsDbqQuoteFollowup.clsDtqQuoteFollowup">clsDtqQuoteFollowup</see> with data from table 'qQuoteFollowup'.
    ''' </summary>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/> to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored. String values use a LIKE comparison.</param>
    Friend Shared Function GetDataTableLike(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbqQuoteFollowup.clsDtqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                ElseIf spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' append WHERE clause if any criteria exist
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command and must not already
                ' belong to another command's collection.
                cmQuoteFollowup.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate and return typed datatable
                    GetDataTableLike = New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                    daQuoteFollowup.Fill(GetDataTableLike)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Populates a custom instance of <see cref="clsDbqQuoteFollowup.clsDtqQuoteFollowup">clsDtqQuoteFollowup</see> with data from table 'qQuoteFollowup', using a custom Order By clause.
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order By clause.</param>
    ''' <param name="scConnection"><see cref="Data.SqlClient.SqlConnection">SqlConnection</see> to use. The connection must be pre-openned.</param>
    ''' <param name="aspParams">Array of <see cref="Data.SqlClient.SqlParameter"/> to use for lookup SQL in 'qQuoteFollowup'. NULL values are ignored. String values use a LIKE comparison.</param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbqQuoteFollowup.clsDtqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As Data.SqlClient.SqlParameter
            Dim alParams As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' loop through array of SqlParameters and add matching criteria to WHERE clause
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                ElseIf spParam.Value IsNot Nothing AndAlso Not Convert.IsDBNull(spParam.Value) Then
                    alParams.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' append WHERE clause if any criteria exist
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray(), " AND ")

            ' append custom Order By clause
            strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            ' create SqlCommand object and assign parameters
            Using cmQuoteFollowup As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmQuoteFollowup.CommandTimeout = 30
                cmQuoteFollowup.Parameters.AddRange(Array.FindAll(aspParams, Function(p) p.Value IsNot Nothing))
                ' instantiate DataAdapter
                Using daQuoteFollowup As New Data.SqlClient.SqlDataAdapter(cmQuoteFollowup)
                    ' populate and return typed datatable
                    GetDataTableLikeSort = New clsDbqQuoteFollowup.clsDtqQuoteFollowup
                    daQuoteFollowup.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Builds an Order By clause from a list of 'qQuoteFollowup' column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order By clause.</param>
    Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String

        ' Only these six column names can appear in the generated ORDER BY. Any other name is
        ' rejected, so the caller's text is never placed into the SQL as written.
        Dim astrColumns As String() = {"QuoteFollowupID", "QuoteFollowupNote", "QuoteFollowupPerson", "QuoteID", "QuoteFollowupDate", "QuoteFollowupTime"}
        Dim alTerms As New System.Collections.Generic.List(Of String)

        ' Nothing, an empty string, or whitespace alone throws here. OrElse short-circuits, so
        ' Trim is never called on Nothing. Every caller invokes this method inside its Try, so the
        ' ArgumentException surfaces wrapped in an ApplicationException.
        If strOrderBy Is Nothing OrElse strOrderBy.Trim().Length = 0 Then
            Throw New System.ArgumentException("Order By clause is empty.", "strOrderBy")
        End If

        ' Terms are separated by commas. A doubled comma or a trailing comma leaves an empty term,
        ' which has zero parts and is rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Any run of spaces, tabs or line breaks separates the parts of a term. Each term must
            ' have exactly one part (the column) or two parts (the column and a direction). A
            ' third part, such as "QuoteID DESC X", throws.
            Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, System.StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New System.ArgumentException("Invalid Order By term: " & strTerm, "strOrderBy")
            End If

            Dim strName As String = astrParts(0)
            ' A name written in square brackets has the brackets removed before lookup, so
            ' "[QuoteID]" and "QuoteID" are treated the same. The brackets are removed only when
            ' both are present.
            If strName.Length > 1 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then strName = strName.Substring(1, strName.Length - 2)
            ' The lookup ignores case, but the returned value is the spelling from the list. The
            ' generated SQL therefore always uses the canonical column name, whatever casing the
            ' caller used.
            Dim strColumn As String = System.Array.Find(astrColumns, Function(s) String.Equals(s, strName, System.StringComparison.OrdinalIgnoreCase))
            If strColumn Is Nothing Then
                ' The error message reports the term as the caller wrote it, including any
                ' brackets, not the name after the brackets were removed.
                Throw New System.ArgumentException("Invalid Order By column: " & astrParts(0), "strOrderBy")
            End If

            Dim strClause As String = "[" & strColumn & "]"
            If astrParts.Length = 2 Then
                ' The direction is upper-cased before it is compared, so "desc" and "Desc" are
                ' accepted and both are emitted as DESC. A term with no direction is left to the
                ' server's default ascending order.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New System.ArgumentException("Invalid Order By direction: " & astrParts(1), "strOrderBy")
                End If
                strClause &= " " & strDirection
            End If
            alTerms.Add(strClause)
        Next

        ' For example, "quotefollowupdate desc, [QuoteID]" becomes "[QuoteFollowupDate] DESC,
        ' [QuoteID]". A column named twice is passed through unchanged, and SQL Server rejects a
        ' repeated ORDER BY column, so that error comes back wrapped by the caller.
        Return Join(alTerms.ToArray(), ", ")
    End Function

End Class
