' Reads rows of the xConfigurations table (ConfigurationKey, ConfigurationPC, ConfigurationValue)
' into typed data sets, typed tables or a single typed row. Each method builds one SELECT
' statement, either with a fixed exact filter on key and PC or with a WHERE clause assembled from
' the caller's SqlParameter names, optionally appends an ORDER BY, runs it with a 30-second
' timeout through a SqlDataAdapter and returns what was filled. The data set methods open and
' close their own connection from g_strConnectionString. The data row and data table methods run
' on the connection the caller passes in, so several reads can share one connection. Every method
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient

#Region "clsDbxConfigurations - Table Data Access Methods"

Partial Friend NotInheritable Class clsDbxConfigurations

#Region "xConfigurations - Data Access Methods"

    ''' <summary>
    ''' Returns a sorted data set. String parameters filter by LIKE pattern, other parameters by
    ''' equality, and all filters are joined with AND. strOrderBy goes in verbatim after ORDER BY,
    ''' so it must be a complete sort list such as "[ConfigurationKey], [ConfigurationPC] DESC". An
    ''' empty string leaves out ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxConfigurations
        ' Left unassigned here; every path that reaches the Return has filled it, because any
        ' failure leaves through one of the Catch blocks instead.
        Dim dsxConfigurations As clsDsxConfigurations
        Try
            Dim strSQL As String
            ' Collects one predicate per parameter; they are joined later so that WHERE and the
            ' AND separators appear only when there is at least one filter.
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                ' The parameter name doubles as the column name, so it must carry the leading @
                ' that SQL Server expects; a name without it fails here, before any connection is
                ' opened.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The choice follows the run-time type of Value: a String becomes a LIKE pattern,
                ' so % and _ act as wildcards, while numbers, dates, Nothing or DBNull fall to the
                ' equality branch.
                If TypeOf spParameter.Value Is String Then
                    ' Trim strips the @ to form the bracketed column name; for example
                    ' "@ConfigurationPC" with value "WS%" yields "[ConfigurationPC] LIKE
                    ' @ConfigurationPC".
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause and the query returns every row of the
            ' table.
            If astrParams.Count > 0 Then
                ' Two string parameters @ConfigurationKey = "Theme" and @ConfigurationPC = "WS%"
                ' give "WHERE [ConfigurationKey] LIKE @ConfigurationKey AND [ConfigurationPC] LIKE
                ' @ConfigurationPC".
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            ' The sort is added after the WHERE clause, as SQL requires; Nothing or a blank string
            ' adds nothing.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            ' The connection belongs to this call and is released by the Using block even when
            ' Open or Fill throws.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds per command; a slower query raises a SqlException that the
                    ' general handler below wraps.
                    scCommand.CommandTimeout = 30
                    ' The caller's own parameter objects go into the command, each matched by name
                    ' to a placeholder written above; a SqlParameter already held by another
                    ' command's collection cannot be added again, so callers pass fresh objects
                    ' for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsxConfigurations = New clsDsxConfigurations
                        ' Filling under the name "xConfigurations" puts the rows into the data
                        ' set's table of that name, creating it if the data set has none.
                        sdaAdapter.Fill(dsxConfigurations, "xConfigurations")
                    End Using
                End Using
                ' Closes explicitly before the Using ends; Dispose would also close it, and when
                ' an exception skips this line Dispose still runs.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort is not turned into a data error by the general
            ' handler below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the missing-@ exception raised above, so
            ' callers catch ApplicationException and find the cause in InnerException.
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dsxConfigurations
    End Function

    ''' <summary>
    ''' Returns the rows whose key and PC both equal the given strings, in server order, on a
    ''' connection it opens itself; with no match it still returns the data set, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal strConfigurationKey As String, _
            ByVal strConfigurationPC As String) _
            As clsDsxConfigurations
        Dim dsxConfigurations As clsDsxConfigurations
        Try
            Dim strSQL As String
            ' The filter is fixed to exact matches on both columns, so LIKE wildcards in the
            ' arguments are compared as plain characters.
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET String, so both values travel
                    ' as Unicode text parameters and are never spliced into the SQL text.
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    scCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsxConfigurations = New clsDsxConfigurations
                        sdaAdapter.Fill(dsxConfigurations, "xConfigurations")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dsxConfigurations
    End Function

    ''' <summary>
    ''' Same filter as GetDataSet with a sort added. strOrderBy is appended verbatim and must be a
    ''' complete sort list or empty.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal strConfigurationKey As String, _
            ByVal strConfigurationPC As String) _
            As clsDsxConfigurations
        Dim dsxConfigurations As clsDsxConfigurations
        Try
            Dim strSQL As String
            ' The If expression appends ORDER BY only for non-blank input; for example
            ' "[ConfigurationValue] DESC" yields "... AND [ConfigurationPC] = @ConfigurationPC
            ' ORDER BY [ConfigurationValue] DESC".
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    scCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsxConfigurations = New clsDsxConfigurations
                        sdaAdapter.Fill(dsxConfigurations, "xConfigurations")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dsxConfigurations
    End Function

    ''' <summary>
    ''' Runs the same exact-match query as GetDataSet and returns a whole data set, so any number of
    ''' matching rows, including none, comes back.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal strConfigurationKey As String, _
            ByVal strConfigurationPC As String) _
            As clsDsxConfigurations
        Dim dsxConfigurations As clsDsxConfigurations
        Try
            Dim strSQL As String
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                    scCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsxConfigurations = New clsDsxConfigurations
                        sdaAdapter.Fill(dsxConfigurations, "xConfigurations")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dsxConfigurations
    End Function

    ''' <summary>
    ''' Every parameter becomes an equality test whatever its value type, so a String such as "WS%"
    ''' matches only that literal text.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxConfigurations
        Dim dsxConfigurations As clsDsxConfigurations
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' For example @ConfigurationKey becomes "[ConfigurationKey] = @ConfigurationKey";
                ' names must match real columns of xConfigurations or the server rejects the query
                ' and the error is wrapped below.
                astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            ' No parameters means no WHERE clause, so the whole table is returned.
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsxConfigurations = New clsDsxConfigurations
                        sdaAdapter.Fill(dsxConfigurations, "xConfigurations")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dsxConfigurations
    End Function

    ''' <summary>
    ''' Same LIKE-or-equality rule as GetDataSetLikeSort but without ORDER BY, so row order is left
    ''' to the server.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsxConfigurations
        Dim dsxConfigurations As clsDsxConfigurations
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' A String value of "%" matches every non-null value in that column.
                If TypeOf spParameter.Value Is String Then
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsxConfigurations = New clsDsxConfigurations
                        sdaAdapter.Fill(dsxConfigurations, "xConfigurations")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetRecord: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dsxConfigurations
    End Function

#End Region

#Region "xConfigurations - Data Table Access Methods"

    ''' <summary>
    ''' Returns only the first row of the whole unsorted table, or Nothing when the table is empty;
    ''' with no ORDER BY, which row counts as first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) _
            As clsDrxConfigurations
        ' Starts as Nothing so an empty result returns Nothing, which the caller must test for.
        Dim drxConfigurations As clsDrxConfigurations = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            ' Runs on the caller's connection and neither opens nor closes it here;
            ' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again,
            ' while an already open one stays open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is a scratch container disposed at the end of the block; only the
                    ' selected row leaves the method.
                    Using dtxConfigurations As New clsDtxConfigurations
                        ' Fill without a table name loads straight into this typed table, so its
                        ' rows are created by the typed table.
                        sdaAdapter.Fill(dtxConfigurations)
                        If dtxConfigurations.Rows.Count > 0 Then
                            ' DirectCast depends on the typed table producing rows of this class;
                            ' Rows(0) is read only after the count check, so an empty table is
                            ' never indexed.
                            drxConfigurations = DirectCast(dtxConfigurations.Rows(0), clsDbxConfigurations.clsDrxConfigurations)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Also wraps an InvalidCastException from the cast above if the row type does not
            ' match.
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return drxConfigurations
    End Function

    ''' <summary>
    ''' Equality filter built from the parameter names as in the ParamArray GetRecord, keeping only
    ''' the first matching row; Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrxConfigurations
        Dim drxConfigurations As clsDrxConfigurations = Nothing
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtxConfigurations As New clsDtxConfigurations
                        sdaAdapter.Fill(dtxConfigurations)
                        ' A partial filter can match several rows; all but the first are
                        ' discarded.
                        If dtxConfigurations.Rows.Count > 0 Then
                            drxConfigurations = DirectCast(dtxConfigurations.Rows(0), clsDbxConfigurations.clsDrxConfigurations)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return drxConfigurations
    End Function

    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrxConfigurations
        Dim drxConfigurations As clsDrxConfigurations = Nothing
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' String values become patterns, so a value containing % or _ can match more than
                ' its literal text.
                If TypeOf spParameter.Value Is String Then
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtxConfigurations As New clsDtxConfigurations
                        sdaAdapter.Fill(dtxConfigurations)
                        If dtxConfigurations.Rows.Count > 0 Then
                            drxConfigurations = DirectCast(dtxConfigurations.Rows(0), clsDbxConfigurations.clsDrxConfigurations)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return drxConfigurations
    End Function

    ''' <summary>
    ''' Exact lookup on both key and PC over the caller's connection; returns the first match or
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal strConfigurationKey As String, _
            ByVal strConfigurationPC As String) _
            As clsDrxConfigurations
        Dim drxConfigurations As clsDrxConfigurations = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
                scCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtxConfigurations As New clsDtxConfigurations
                        sdaAdapter.Fill(dtxConfigurations)
                        If dtxConfigurations.Rows.Count > 0 Then
                            drxConfigurations = DirectCast(dtxConfigurations.Rows(0), clsDbxConfigurations.clsDrxConfigurations)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return drxConfigurations
    End Function

    ''' <summary>
    ''' Returns the entire table in server order on the caller's connection; with no rows it returns
    ''' an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) _
            As clsDtxConfigurations
        Dim dtxConfigurations As clsDtxConfigurations
        Try
            Dim strSQL As String
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Created inside the Try so each call returns a fresh instance; unlike the
                    ' GetDataRow methods the table is not disposed, since the caller receives it.
                    dtxConfigurations = New clsDtxConfigurations
                    sdaAdapter.Fill(dtxConfigurations)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dtxConfigurations
    End Function

    ''' <summary>
    ''' Whole table with an optional ORDER BY; strOrderBy is appended verbatim, so it must be a
    ''' complete sort list such as "[ConfigurationKey]" or blank.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDtxConfigurations
        Dim dtxConfigurations As clsDtxConfigurations
        Try
            Dim strSQL As String
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtxConfigurations = New clsDtxConfigurations
                    sdaAdapter.Fill(dtxConfigurations)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dtxConfigurations
    End Function

    ''' <summary>
    ''' Every row whose named columns equal the parameter values; with no parameters it returns the
    ''' same rows as the single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxConfigurations
        Dim dtxConfigurations As clsDtxConfigurations
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtxConfigurations = New clsDtxConfigurations
                    sdaAdapter.Fill(dtxConfigurations)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dtxConfigurations
    End Function

    ''' <summary>
    ''' strOrderBy comes before the connection because a ParamArray must be the last parameter; the
    ''' filter is equality-only and the sort follows it.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxConfigurations
        Dim dtxConfigurations As clsDtxConfigurations
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            ' For example "[ConfigurationPC]" with one parameter @ConfigurationKey gives "...
            ' WHERE [ConfigurationKey] = @ConfigurationKey ORDER BY [ConfigurationPC]".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtxConfigurations = New clsDtxConfigurations
                    sdaAdapter.Fill(dtxConfigurations)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dtxConfigurations
    End Function

    ''' <summary>
    ''' All rows matching the LIKE-or-equality filter on the caller's connection, unsorted; an empty
    ''' ParamArray returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtxConfigurations
        Dim dtxConfigurations As clsDtxConfigurations
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)
            strSQL = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' A String stored in an Object-typed Value still takes the LIKE branch, since the
                ' test looks at the stored value, not the parameter's declared SQL type.
                If TypeOf spParameter.Value Is String Then
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrParams.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtxConfigurations = New clsDtxConfigurations
                    sdaAdapter.Fill(dtxConfigurations)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dtxConfigurations
    End Function

#End Region

End Class

#End Region
