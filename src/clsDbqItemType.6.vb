' Reads rows of the qItemType query (columns ItemTypeID and ItemTypeName) through SqlClient,
' either into a new clsDsqItemType or into a caller's DataSet, and always under the table name
' "qItemType". The overloads vary along three axes. The first is where the connection comes from:
' the global g_strConnectionString, or a connection the caller passes (with a transaction for
' GetRecord). The second is how rows are filtered: not at all, by a single ItemTypeID, or by a
' WHERE clause built from parameter names using = or LIKE. The third is whether an ORDER BY phrase
' is appended. Every method follows one pattern: build the SQL text, create a command with a
' 30-second timeout, bind parameters and let a SqlDataAdapter run the query. Any failure other
' than a thread abort comes back as an ApplicationException prefixed with the class name.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqItemType

    ''' <summary>
    ''' Returns a filled database query.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal lngItemTypeID As Long _
                                     ) As clsDsqItemType

        ' When stTransaction is given, the command joins it, so scConnection must be the
        ' connection that began it. With Nothing, the query runs outside any transaction, and a
        ' closed connection is opened and closed again by the adapter for the duration of Fill.
        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so @ItemTypeID is sent as
                ' bigint. For example, 7 makes the server evaluate WHERE [ItemTypeID] = 7 and
                ' return every matching row; nothing here checks that at most one row comes back.
                cmdCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A fresh clsDsqItemType per call means earlier results never mix into this
                    ' one. The Return inside the Using blocks still disposes the adapter and
                    ' command first, while the returned dataset stays alive for the caller.
                    Dim clsDSQ As New clsDsqItemType
                    adpAdapter.Fill(clsDSQ, "qItemType")
                    Return clsDSQ
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged rather than wrapped, so handlers further up
            ' still see a ThreadAbortException.
            Throw
        Catch ex As Exception
            ' Every other exception, such as a SqlException or a timeout after 30 seconds, is
            ' wrapped in an ApplicationException that names the class and table. The original is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled database query.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                     ) As clsDsqItemType

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            ' The query starts unfiltered. With an empty aspParams array no WHERE is added, and
            ' every row of qItemType is returned.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                ' Each parameter name doubles as the column name, so it must begin with '@'. Trim
                ' then strips '@' from both ends to form the bracketed column; for example,
                ' @ItemTypeName becomes [ItemTypeName].
                If Not par.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the generic Catch below wraps it again.
                    ' Callers receive an ApplicationException whose InnerException carries this
                    ' message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next
            ' Conditions are joined with AND, so all must hold. Parameters @ItemTypeID = 3 and
            ' @ItemTypeName = "Tools" give "WHERE [ItemTypeID] = @ItemTypeID AND [ItemTypeName] =
            ' @ItemTypeName".
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' AddRange puts the caller's own SqlParameter objects into this command's
                ' collection. ADO.NET rejects a parameter that already belongs to another
                ' collection, so each call needs fresh parameter objects.
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim clsDSQ As New clsDsqItemType
                    adpAdapter.Fill(clsDSQ, "qItemType")
                    Return clsDSQ
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled database query.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal stTransaction As SqlClient.SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                         ) As clsDsqItemType

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            ' Builds the same unfiltered base query as GetRecord. Only the choice of comparison
            ' per parameter differs below.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' The comparison is chosen from the runtime type of each value. A String value
                ' becomes a LIKE test; any other value, including Nothing or DBNull, uses
                ' equality. For example, @ItemTypeName = "To%" gives "[ItemTypeName] LIKE
                ' @ItemTypeName" and matches names starting with To, while @ItemTypeID = 4L gives
                ' "[ItemTypeID] = @ItemTypeID".
                If TypeOf par.Value Is String Then
                    ' No wildcards are added here; the caller places % or _ in the value. A plain
                    ' value such as "Tools" therefore matches only that name.
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            ' With no parameters, the method returns every row, exactly like the parameter
            ' overload of GetRecord does.
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' As in the other GetRecord overloads, a new typed dataset is created and
                    ' returned, so the caller owns it.
                    Dim clsDSQ As New clsDsqItemType
                    adpAdapter.Fill(clsDSQ, "qItemType")
                    Return clsDSQ
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            ' Opens its own connection from g_strConnectionString on each call, so it cannot join
            ' a caller's transaction. The Using block disposes the connection even when Open or
            ' Fill throws.
            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' Rows are added to the caller's dataset under table "qItemType", which is
                        ' created if absent. Filling the same dataset twice adds the rows again,
                        ' unless that table has a primary key, in which case matching rows are
                        ' refreshed instead.
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                ' This Close runs only on the success path; when an exception occurs, the end of
                ' the Using block closes the connection instead.
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String _
                                )

        ' The If operator appends ORDER BY only for a non-blank phrase; "[ItemTypeID]" yields
        ' "SELECT ... FROM [qItemType] ORDER BY [ItemTypeID]". The phrase is concatenated into the
        ' text, since a SQL parameter could not express a column name or direction.
        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' The server sorts the rows, so they arrive in that order, appended after
                        ' any rows the dataset table already holds.
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                           )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            ' Uses the same name-to-column rule as the parameter overload of GetRecord, but
            ' appends to the caller's dataset instead of returning a new one.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next
            ' An empty aspParams leaves the query unfiltered, so this overload then behaves like
            ' Fill(dsDataSet).
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")

            ' The connection is opened only after the WHERE text is built, so a bad parameter name
            ' fails before any round trip to the server.
            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' Every parameter is compared with =, even a String value; FillSort has no LIKE
                ' variant here, and FillLikeSort is the one to use for patterns.
                listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            ' The ORDER BY phrase is appended verbatim after the WHERE clause, which SQL requires
            ' to come first. It must be a valid column list such as "[ItemTypeName] DESC"; for
            ' Nothing or a blank phrase ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    ' With @ItemTypeID = 2 and strOrderBy "[ItemTypeName]", the command text
                    ' becomes "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE
                    ' [ItemTypeID] = @ItemTypeID ORDER BY [ItemTypeName]". The value 2 travels
                    ' separately as the bound parameter.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                               )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' Unlike Fill, which always compares with =, a String value here becomes a LIKE
                ' test. Parameters @ItemTypeName = "%box" and @ItemTypeID = 9L give
                ' "[ItemTypeName] LIKE @ItemTypeName AND [ItemTypeID] = @ItemTypeID".
                If TypeOf par.Value Is String Then
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")

            ' Opens a private connection for this one query, as the other overloads without a
            ' connection argument do.
            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                If TypeOf par.Value Is String Then
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            ' For example, @ItemTypeName = "A%" with "[ItemTypeID] DESC" gives "WHERE
            ' [ItemTypeName] LIKE @ItemTypeName ORDER BY [ItemTypeID] DESC". A blank phrase leaves
            ' just the filtered query.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal lngItemTypeID As Long _
                           )

        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"
            ' Uses the same fixed single-ID filter as the first GetRecord overload, but fills the
            ' caller's dataset through a connection of its own instead of returning a new typed
            ' dataset.
            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The Long is bound as bigint, so the ID is never part of the SQL text and the
                    ' command text stays the same for every ID.
                    cmdCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                ByVal lngItemTypeID As Long _
                                )

        ' The filter keeps only rows with the one given ID, so the ORDER BY phrase affects the
        ' result only when several rows share that ItemTypeID.
        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cntConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cntConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cntConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "qItemType")
                    End Using
                End Using
                cntConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection _
                           )

        ' The caller owns scConnection, and it is neither opened nor closed here. The adapter
        ' opens a closed connection for the duration of Fill and closes it again, while an open
        ' one is left open.
        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            ' No transaction is attached to this command. SqlClient refuses to run a command
            ' without one on a connection that has a pending local transaction, so callers inside
            ' a transaction need GetRecord instead.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                ByVal scConnection As SqlClient.SqlConnection _
                                )

        ' Combines the blank-check ORDER BY logic of FillSort(dsDataSet, strOrderBy) with the
        ' caller-supplied connection, which is left in whatever open state it was in.
        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                           )

        ' Builds the same AND-joined equality filter from parameter names as the other parameter
        ' overloads, then runs it on the caller's connection.
        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next
            ' An empty aspParams means no WHERE, so every row of qItemType is added to the
            ' dataset.
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            ' The WHERE text is appended before ORDER BY. An empty aspParams with a phrase such as
            ' "[ItemTypeName]" gives the whole query sorted by name.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The parameters remain attached to this command's collection after it is
                ' disposed, so the same SqlParameter instances should not be passed to another
                ' call.
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                               )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' String values become LIKE tests and all others equality, the same rule as
                ' FillLike without a connection argument, but run on the caller's connection.
                If TypeOf par.Value Is String Then
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">ORDER BY phrase.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                )

        Try

            'Fill the Dataset.
            Dim listWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each par In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                If TypeOf par.Value Is String Then
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    listWhereClause.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If listWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            ' With a LIKE filter, such as @ItemTypeName = "B%", and a phrase "[ItemTypeName]",
            ' matching names arrive sorted alphabetically; a blank phrase leaves the order to the
            ' server.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills a dataset with data from a database query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal lngItemTypeID As Long _
                           )

        Try

            'Fill the Dataset.
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"
            ' Runs the fixed ItemTypeID filter on the caller's connection, with no transaction
            ' attached, so the pending-transaction rule noted for Fill(dsDataSet, scConnection)
            ' applies here too.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The ID is bound as a bigint parameter. An ID with no matching row simply adds
                ' nothing to the dataset and raises no error.
                cmdCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "qItemType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

End Class
