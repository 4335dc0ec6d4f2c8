' Reads rows of MessageTypeID and Name from qMessageType through ADO.NET and returns them as a
' typed table or data set, or loads them into a data set the caller supplies. Each method builds
' its SELECT text, runs it through a SqlDataAdapter, and wraps any failure in an
' ApplicationException. The Get methods use the caller's connection and transaction. The Fill
' methods open their own connection from g_strConnectionString. The ParamArray overloads turn each
' parameter's name into a column filter and AND the filters together. The Like variants use LIKE
' for string values, and the Sort variants append caller text after ORDER BY.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqMessageType

    #Region "  Public Interface  "

    ''' <summary>
    ''' Returns a typed clsDtqMessageType holding the rows that match every parameter in aspParams.
    ''' A parameter whose Value is a String is compared with LIKE, so the caller supplies any
    ''' wildcards, such as "Warn%". Any other value is compared with =. An empty aspParams gives no
    ''' WHERE clause, so every row comes back.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter  _
                ) As clsDtqMessageType
        ' Everything below, including the '@' check, runs inside this Try. A bad parameter name
        ' therefore reaches the caller wrapped in the ApplicationException below, not as the bare
        ' exception thrown in the loop.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Holds one condition per parameter, in the order the parameters were passed. The
            ' conditions are joined with AND afterwards.
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                ' The parameter name does two jobs: it names the column and it is the placeholder
                ' in the SQL. Without the '@', the placeholder would not refer to a parameter, so
                ' such names are rejected before any SQL is run.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. DBNull, Integer and Nothing
                ' all take the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name to get the column. For example,
                    ' "@Name" with value "Warn%" becomes "[Name] LIKE @Name", and together with
                    ' "@MessageTypeID" = 3 the query ends "WHERE [Name] LIKE @Name AND
                    ' [MessageTypeID] = @MessageTypeID".
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' The test keeps " WHERE " off the SQL when no parameters were passed, since a bare
            ' WHERE with nothing after it would be invalid SQL.
            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection and inside stTransaction when one is
            ' given. If the connection is closed, Fill opens it and closes it again; a connection
            ' that is already open is left open.
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds, so a query still running after 30 seconds fails
                ' with an exception and ends up in the Catch below.
                cmdRetrieve.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command as they are. A
                ' SqlParameter can belong to only one parameter collection, so the same instances
                ' cannot be passed to a second call without first being removed from this one.
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dtTable As New clsDtqMessageType
                    ' Fill loads the result rows into the typed table. No matches gives an empty
                    ' table, not Nothing.
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so an aborted thread is not reported as
            ' a data error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, with the original exception kept as InnerException
            ' and its message appended to this text.
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataTable: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataTableLike, plus an optional ORDER BY. The order text is added after the WHERE
    ''' clause, which keeps the clause order valid SQL.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter  _
                ) As clsDtqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            ' strOrderBy goes into the SQL text as written, so it must be a valid ORDER BY list
            ' such as "[Name] ASC". For Nothing or a blank string ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' From here on the steps match GetDataTableLike: a 30-second timeout, the caller's
            ' parameters attached, and the results filled into a new typed table.
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dtTable As New clsDtqMessageType
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataTable: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose MessageTypeID equals intMessageTypeID. An ID with no match gives an
    ''' empty table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intMessageTypeID As Integer  _
                ) As clsDtqMessageType
        Try
            Dim strSQL As String
            ' The filter is fixed here, so unlike the ParamArray overloads this query needs no
            ' name checks and no building of criteria.
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, so the value goes to
                ' the server as an int parameter and is not pasted into the SQL text.
                cmdRetrieve.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dtTable As New clsDtqMessageType
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataTable: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same query as GetDataTable by ID, with strOrderBy appended only when it holds non-blank
    ''' text.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intMessageTypeID As Integer  _
                ) As clsDtqMessageType
        Try
            Dim strSQL As String
            ' The If operator yields an empty string for Nothing, "" or whitespace-only
            ' strOrderBy, so in those cases the SQL ends at the WHERE clause.
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dtTable As New clsDtqMessageType
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataTable: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of qMessageType in a new typed clsDsqMessageType, with no filter and no
    ''' ordering.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    ' Rows go into the data set's table named "qMessageType". If the data set has
                    ' no table by that name, Fill creates one.
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows like GetDataSet, sorted by strOrderBy when it is non-blank.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter  _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@Name" with value "Error" gives "[Name] = @Name", so a "%" in the
                ' value is matched literally rather than as a wildcard.
                alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                ' The same SqlParameter instances that supplied the column names supply the
                ' values, which is why each placeholder in the SQL has a matching parameter.
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter as in the ParamArray GetDataSet, with the same optional ORDER BY handling
    ''' as the Sort variants.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter  _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            ' The ORDER BY is added only after the WHERE clause has been built, so the two clauses
            ' stay in valid SQL order.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed data set using the same LIKE-for-strings, equals-for-others filtering as
    ''' GetDataTableLike.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter  _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a string parameter "@Name" = "%Warn%" matches any Name containing
                ' "Warn", while an Integer "@MessageTypeID" = 3 gives an exact comparison.
                If TypeOf spParam.Value Is String Then
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set version of GetDataTableLikeSort: LIKE filtering for strings plus an optional
    ''' caller-supplied ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter  _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            ' A blank or Nothing strOrderBy leaves the rows in whatever order the server returns
            ' them.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose MessageTypeID equals intMessageTypeID, placed in a typed data set
    ''' under the table name "qMessageType".
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intMessageTypeID As Integer  _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetDataSet: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same query and result as GetDataSet by ID. The only difference is that errors are labelled
    ''' GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intMessageTypeID As Integer  _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"
            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetRecord: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter over the ParamArray, as in the ParamArray GetDataSet. The result is a
    ''' data set, not a single row, and can hold zero or many rows.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter is compared with =, even a String, so no wildcard matching takes
                ' place here.
                alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetRecord: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-for-strings filtering as in GetDataSetLike, with errors labelled GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
                ) As clsDsqMessageType
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings are compared with LIKE and everything else with =. The same rule is used
                ' by the other Like methods, so a single search call behaves alike across them.
                If TypeOf spParam.Value Is String Then
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                    Dim dsDataSet As New clsDsqMessageType
                    daAdapter.Fill(dsDataSet, "qMessageType")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.GetRecord: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads all rows into a data set the caller owns, rather than returning a new one. No
    ''' connection or transaction is passed in, so this query runs outside any transaction the
    ''' caller holds.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet _
                )
        Try
            Dim strSQL As String
            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"


            ' The connection is opened and disposed within this call, using the string in
            ' g_strConnectionString, which must be set before Fill is called.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdRetrieve As New SqlCommand(strSQL, scConnection)
                    cmdRetrieve.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                        ' Rows are added to the "qMessageType" table of dsDataSet, which is
                        ' created if it does not exist. Rows already there remain, so calling Fill
                        ' twice can leave duplicates unless the table has a primary key to merge
                        ' on.
                        daAdapter.Fill(dsDataSet, "qMessageType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.Fill: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Fill, with an optional ORDER BY. The parameter order here is data set first and
    ''' order text second, the reverse of the Get Sort methods, which take strOrderBy first.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String _
                )
        Try
            Dim strSQL As String
            ' The ORDER BY is joined into the statement as it is built. Blank or Nothing
            ' strOrderBy leaves only the plain SELECT.
            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]" & _
                    If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' A new connection is opened for each call, so this sort query runs outside any caller
            ' transaction.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdRetrieve As New SqlCommand(strSQL, scConnection)
                    cmdRetrieve.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                        daAdapter.Fill(dsDataSet, "qMessageType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.Fill: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams() As SqlParameter  _
                )
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstrCriteria As New List(Of String)

            strSQL = _
                    "SELECT " & _
                        "[MessageTypeID], " & _
                        "[Name] " & _
                    "FROM [qMessageType]"

            ' Add any parameters used for search criteria.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If alstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")
            End If

            ' Names are checked and the SQL is built before the connection opens, so a bad
            ' parameter name fails without any database round trip.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdRetrieve As New SqlCommand(strSQL, scConnection)
                    cmdRetrieve.CommandTimeout = 30
                    ' As in the Get overloads, these SqlParameter instances become owned by this
                    ' command's collection and cannot be passed again to another command
                    ' unchanged.
                    cmdRetrieve.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdRetrieve)
                        ' If no parameters were passed, the SQL has no WHERE clause and every row
                        ' is loaded.
                        daAdapter.Fill(dsDataSet, "qMessageType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqMessageType.Fill: Error retrieving data from table " & _
                """qMessageType"": " & ex.Message, ex)
        End Try
    End Sub

    #End Region

End Class
