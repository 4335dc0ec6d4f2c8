' Reads rows of the xPrivileges table into a single row, a table or a set, always selecting the
' columns PrivilegeID, PrivilegeLevel and PrivilegeDescription. Each method builds one SELECT
' text, attaches its parameters and sets a 30-second timeout. A SqlDataAdapter then fills a new
' result object, so calls share no state. Filters are either absent, a fixed PrivilegeID, or
' caller-supplied SqlParameters whose names, minus the '@', become column names joined with AND.
' Sort text must match a pattern before it is appended as ORDER BY. Failures other than a thread
' abort are rethrown as ApplicationException, with the original as inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxPrivileges

    ''' <summary>
    ''' Returns a new set filled from xPrivileges, filtered by the given parameters. String values
    ''' are matched with LIKE and all other values with equality. The command is built on the
    ''' connection alone and is given no transaction, unlike the other methods here. With no
    ''' parameters, every row of the table is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxPrivileges
        Dim dst As clsDsxPrivileges

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' The same three columns are selected by every method here, so the returned objects
            ' receive the same columns whichever overload fills them.
            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                ' Each parameter name must start with '@' because it is used both as the SQL
                ' placeholder and, once stripped, as the column name. This exception is raised
                ' inside the Try, so the caller receives it wrapped again by the general Catch
                ' below.
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The runtime type of the value picks the operator. A String value such as "Adm%"
                ' for "@PrivilegeDescription" gives "[PrivilegeDescription] LIKE
                ' @PrivilegeDescription", so '%' and '_' in the value act as wildcards. A value
                ' with no wildcard characters matches only equal text.
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as an Int64 for "@PrivilegeLevel", give
                    ' "[PrivilegeLevel] = @PrivilegeLevel". Because '=' is used, a DBNull value
                    ' matches no row under standard NULL comparison.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With an empty parameter array no WHERE clause is added. For two parameters the
            ' clauses are joined, as in " WHERE [PrivilegeLevel] = @PrivilegeLevel AND
            ' [PrivilegeDescription] LIKE @PrivilegeDescription".
            If (lstWhere.Count > 0) Then
                strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            End If
            Using sccComm As New SqlCommand(strCommand, scConnection)
                ' Timeout in seconds for the query. It is set the same way in every method of this
                ' class.
                sccComm.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command, and their
                ' names must match the placeholders written into the WHERE text above.
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dst = New clsDsxPrivileges
                    ' The adapter opens the connection if it is closed and closes it again
                    ' afterwards; an already open connection is left open. The source name
                    ' "xPrivileges" decides which table in the set receives the rows.
                    sdaAdapter.Fill(dst, "xPrivileges")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged, so it is not hidden inside the
            ' ApplicationException built below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the '@' check above. For example, a missing '@'
            ' on "PrivilegeLevel" surfaces as "clsDbxPrivileges.GetRecord: Error retrieving data
            ' from table "xPrivileges": Parameter name missing leading '@'. Parameter:
            ' PrivilegeLevel".
            Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        ' This line is reached only when the fill succeeded, because every failure path throws, so
        ' the result is always assigned here.
        Return dst
    End Function

#Region "Get First Row"

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. No ORDER BY is
    ''' given, so which row comes first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrxPrivileges
        Dim drx As clsDrxPrivileges = Nothing

        Try
            Dim strCommand As String

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            ' The transaction is passed to the command so the read can run on a connection that
            ' has an open transaction.
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    Using dtx As New clsDtxPrivileges
                        ' The temporary table is disposed when the Using block ends. The returned
                        ' row is one of its rows and stays tied to that table object.
                        sdaAdapter.Fill(dtx)
                        ' Only row 0 is kept and any further rows are dropped. With zero rows, drx
                        ' keeps its initial value of Nothing.
                        If (dtx.Rows.Count > 0) Then _
                         drx = dtx.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        ' Nothing here means no row was found. A failure is thrown rather than returned.
        Return drx
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal all the given parameter values, or Nothing if none
    ''' match. With no parameters, it behaves like the unfiltered overload above.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxPrivileges
        Dim drx As clsDrxPrivileges = Nothing

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Always uses '=', whatever the value type. For example, "@PrivilegeID" with value
                ' 5 adds "[PrivilegeID] = @PrivilegeID".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (lstWhere.Count > 0) Then _
             strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    Using dtx As New clsDtxPrivileges
                        sdaAdapter.Fill(dtx)
                        If (dtx.Rows.Count > 0) Then _
                         drx = dtx.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return drx
    End Function

    ''' <summary>
    ''' Same as the parameter overload of GetDataRow, except that String values are matched with
    ''' LIKE. A value such as "Read%" therefore returns the first of possibly many matching rows.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxPrivileges
        Dim drx As clsDrxPrivileges = Nothing

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The chosen operator depends only on whether the value is a String; the
                ' parameter's declared SqlDbType plays no part.
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhere.Count > 0) Then _
             strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    Using dtx As New clsDtxPrivileges
                        sdaAdapter.Fill(dtx)
                        If (dtx.Rows.Count > 0) Then _
                         drx = dtx.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return drx
    End Function

    ''' <summary>
    ''' Looks up one privilege by its PrivilegeID and returns the row, or Nothing when no row has
    ''' that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Int64) As clsDrxPrivileges
        Dim drx As clsDrxPrivileges = Nothing

        Try
            Dim strCommand As String

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, which gives a bigint
                ' parameter.
                sccComm.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    Using dtx As New clsDtxPrivileges
                        sdaAdapter.Fill(dtx)
                        If (dtx.Rows.Count > 0) Then _
                         drx = dtx.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return drx
    End Function

#End Region

#Region "DataTable"

    ''' <summary>
    ''' Returns a new table holding every row of xPrivileges. The table is empty, not Nothing, when
    ''' xPrivileges has no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    ' Unlike the row methods, the filled table is returned, so it is not wrapped
                    ' in a Using block.
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>
    ''' Returns every row, ordered by the caller's sort text. Passing Nothing, "" or only whitespace
    ''' returns the rows without an ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String

            ' An order-by text of Nothing skips this check. Otherwise only comma-separated column
            ' names, each optionally followed by ASC or DESC, are accepted, as in "[PrivilegeLevel]
            ' DESC, PrivilegeID". Text with quotes, semicolons, hyphens, parentheses or further
            ' words throws before the command is built.
            If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then _
             Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The sort text is inserted into the SQL directly, because ORDER BY cannot take a
            ' parameter. The check above is what limits it.
            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            ' Whitespace-only text passes the pattern because its body is optional, so it is
            ' filtered out here. For "PrivilegeLevel DESC" the command ends in " ORDER BY
            ' PrivilegeLevel DESC".
            If (Not String.IsNullOrWhiteSpace(strOrderBy)) Then _
             strCommand &= " ORDER BY " & strOrderBy
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every given parameter value, combined with AND. This is
    ''' the table counterpart of the equality-only GetDataRow overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: "@PrivilegeLevel" becomes the clause "[PrivilegeLevel] =
                ' @PrivilegeLevel". Trim removes '@' from both ends of the name.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (lstWhere.Count > 0) Then _
             strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>
    ''' Combines the equality filter with caller sort text. Rows are filtered first, then ordered.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (lstWhere.Count > 0) Then _
             strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            ' The sort check runs after the WHERE text is built, so a bad sort order is reported
            ' only after every parameter name has passed its '@' check. It is also wrapped by the
            ' general Catch below.
            If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then _
             Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' ORDER BY is appended after WHERE, which is the order SQL requires. An empty or
            ' whitespace sort leaves the filtered query unsorted.
            If (Not String.IsNullOrWhiteSpace(strOrderBy)) Then _
             strCommand &= " ORDER BY " & strOrderBy
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters. String values are matched with LIKE and other
    ''' values with '='.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhere.Count > 0) Then
                strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            End If
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhere.Count > 0) Then
                strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            End If
            ' Uses the same pattern as the other sort methods. Sort text with quotes or semicolons
            ' throws here, before any command is created.
            If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then _
             Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            If (Not String.IsNullOrWhiteSpace(strOrderBy)) Then _
             strCommand &= " ORDER BY " & strOrderBy
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>
    ''' Returns a table that holds the row with this PrivilegeID. The table is empty when no row has
    ''' that ID.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Int64) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                ' Only the PrivilegeID parameter is attached here, because it is the only
                ' placeholder in the fixed WHERE text.
                sccComm.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

    ''' <summary>
    ''' The ID filter with sort text appended.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Int64) As clsDtxPrivileges
        Dim dtx As clsDtxPrivileges

        Try
            Dim strCommand As String

            If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then _
             Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"
            ' The ORDER BY follows the fixed WHERE, giving "... WHERE [PrivilegeID] = @PrivilegeID
            ' ORDER BY PrivilegeLevel" for the sort "PrivilegeLevel".
            If (Not String.IsNullOrWhiteSpace(strOrderBy)) Then _
             strCommand &= " ORDER BY " & strOrderBy
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dtx = New clsDtxPrivileges
                    sdaAdapter.Fill(dtx)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dtx
    End Function

#End Region

#Region "DataSet"

    ''' <summary>
    ''' Returns a new set holding every row of xPrivileges. It is the transaction-aware, unfiltered
    ''' counterpart of GetRecordLike.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxPrivileges
        Dim dst As clsDsxPrivileges

        Try
            Dim strCommand As String

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dst = New clsDsxPrivileges
                    ' The rows are placed in the set's table named "xPrivileges", so callers read
                    ' them under that name.
                    sdaAdapter.Fill(dst, "xPrivileges")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dst
    End Function

    ''' <summary>
    ''' Returns every row in a new set, ordered by the checked sort text. Nothing, "" or
    ''' whitespace-only text means no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxPrivileges
        Dim dst As clsDsxPrivileges

        Try
            Dim strCommand As String

            If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then _
             Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            If (Not String.IsNullOrWhiteSpace(strOrderBy)) Then _
             strCommand &= " ORDER BY " & strOrderBy
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dst = New clsDsxPrivileges
                    sdaAdapter.Fill(dst, "xPrivileges")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dst
    End Function

    ''' <summary>
    ''' Returns a set of the rows whose columns equal all the parameter values. Unlike
    ''' GetRecordLike, String values here are compared with '=' and not LIKE.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxPrivileges
        Dim dst As clsDsxPrivileges

        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strCommand = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (lstWhere.Count > 0) Then _
             strCommand &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            Using sccComm As New SqlCommand(strCommand, scConnection, stTransaction)
                sccComm.CommandTimeout = 30
                sccComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sccComm)
                    dst = New clsDsxPrivileges
                    ' As in the other set methods, the source name "xPrivileges" decides which
                    ' table in the set receives the filtered rows.
                    sdaAdapter.Fill(dst, "xPrivileges")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

        Return dst
    End Function

#End Region

End Class
