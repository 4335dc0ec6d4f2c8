Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxErrorLogging

#Region "Data Access Methods"

    ''' <summary>
    ''' Gets an instance of <see cref="clsDtxErrorLogging"/> with all of the records
    ''' selected from the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection) _
        As clsDtxErrorLogging
#Region "Code"
        Try

            Dim strSql As String = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Thirty seconds is the same as SqlCommand's default. A timeout raises
                ' SqlException, which leaves this method wrapped as ApplicationException.
                scCommand.CommandTimeout = 30

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards; an already open connection is left open. When no rows match, the
                    ' table is returned empty rather than as Nothing.
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    ' Returning inside the Using blocks still disposes the command and the
                    ' adapter. The filled table does not depend on either of them.
                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            ' Callers see only ApplicationException. The original exception, for example a
            ' SqlException, is kept as InnerException, and its message is appended after the
            ' method prefix.
            Throw New ApplicationException( _
                 "clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " _
                 & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDtxErrorLogging"/> with all of the records
    ''' selected from the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection) _
     As clsDtxErrorLogging
#Region "Code"
        Try

            ' The sort list is spliced into the statement as text, so it must pass CheckedOrderBy
            ' first. A rejected list throws ApplicationException inside this Try, and the Catch
            ' below wraps it again, so the final message carries two prefixes.
            Dim strSql As String = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            ' Wrapped the same way as GetDataTable, with the original exception kept as
            ' InnerException. This includes the ApplicationException from a rejected sort list.
            Throw New ApplicationException( _
                 "clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " _
                 & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDtxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            ' A ParamArray called with no arguments gives an empty array, so the loop is skipped
            ' and every row comes back. Passing Nothing explicitly makes For Each throw
            ' NullReferenceException instead, which surfaces wrapped as ApplicationException.
            For Each spParam In aspParams
                ' This check runs before any SQL is built, so a name such as "LogUser" fails at
                ' once. The ApplicationException raised here is then wrapped by the Catch below,
                ' so its text appears after the method prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' The column name is the parameter name without its '@': "@LogUser" gives
                ' "[LogUser] = @LogUser". The name is written into the SQL text, and only the
                ' value travels as a parameter. Each name must therefore match a column of
                ' xErrorLogging exactly, or the server rejects the statement.
                lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] = " & spParam.ParameterName)
            Next

            ' Without this test an empty filter list would leave a bare " WHERE " and the
            ' statement would not parse.
            If lstFilter.Count > 0 Then
                ' Filters combine with AND only, so each added parameter narrows the result. For
                ' example, "@LogUser" and "@LogDate" give " WHERE [LogUser] = @LogUser AND
                ' [LogDate] = @LogDate". A DBNull value still produces "= @X", which matches no
                ' rows, since "=" against NULL is never true under SQL Server's default ANSI_NULLS
                ' setting.
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' rejects a parameter that is still held in another command's collection, so
                ' callers should build fresh parameters for each call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            ' Wrapped the same way, with InnerException set. This includes the missing-'@'
            ' exception thrown inside this Try.
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " _
                       & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDtxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY to follow WHERE, so the sort list is appended only after the
            ' filters are joined.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " _
                       & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDtxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                ' A name without '@' throws before the filter list is built. The Catch below wraps
                ' that exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' Only String values are matched with LIKE, and the caller supplies any wildcards.
                ' For example, "adm%" for @LogUser finds both "admin" and "administrator".
                ' Characters such as '%', '_' and '[' in the value are read as pattern syntax, not
                ' literal text. A string with none of them behaves much like equality. Values of
                ' any other type, including DBNull and Nothing, fall through to "=".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, such as a Long or a Date, is compared for equality. A
                    ' DBNull value matches no rows.
                    lstFilter.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects join this command, so the same objects should
                ' not be passed to another call while still attached.
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " _
                       & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDtxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " _
                    & spParam.ParameterName)
                End If
                ' Same rule as GetDataTableLike: String values use LIKE with caller-supplied
                ' wildcards, and every other value, including DBNull, uses "=".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause, as SQL requires; the list is validated by
            ' CheckedOrderBy like every other Sort method.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
            "clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " _
            & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Overload to retrieve a record using the primary key <paramref name="lngLogId"/>
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="scConnection">Open sql connection</param>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal lngLogId As Long) As clsDtxErrorLogging
#Region "Code"
        Try
            Dim strSql As String

            ' A LogId with no matching row gives an empty table rather than an exception.
            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
                & " WHERE [LogId] = @LogId"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so @LogId is sent as bigint.
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataTable: Error retrieving " _
                        & "data from table ""xErrorLogging"": " _
                        & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Overload to retrieve a record using the primary key <paramref name="lngLogId"/>
    ''' </summary>
    ''' <returns><c>clsDtxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="scConnection">Open sql connection</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngLogId As Long) As clsDtxErrorLogging
#Region "Code"
        Try
            Dim strSql As String

            ' A lookup by LogId still needs a valid sort list. CheckedOrderBy throws on an empty
            ' or unknown list even though the WHERE clause is fixed.
            strSql = _
             "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
             & " WHERE [LogId] = @LogId" _
             & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dtxErrorLogging As New clsDtxErrorLogging
                    sdrDataAdapter.Fill(dtxErrorLogging)

                    Return dtxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataTable: Error retrieving " _
                        & "data from table ""xErrorLogging"": " _
                        & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDsxErrorLogging"/> with all of the records
    ''' selected from the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection) _
        As clsDsxErrorLogging
#Region "Code"
        Try

            Dim strSql As String = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    ' Rows go into the data set table named "xErrorLogging". If clsDsxErrorLogging
                    ' already defines a table of that name, the rows land there; otherwise Fill
                    ' creates it. Callers read results through that name.
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            ' The data set methods use the GetDataSet prefix. The original exception, for example
            ' a SqlException, is kept as InnerException.
            Throw New ApplicationException( _
                 "clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " _
                 & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDsxErrorLogging"/> with all of the records
    ''' selected from the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) _
        As clsDsxErrorLogging
#Region "Code"
        Try

            Dim strSql As String = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    ' Same target table name as GetDataSet, so sorted and unsorted results are
                    ' read through "xErrorLogging" alike.
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                 "clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " _
                 & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDsxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Checked before any SQL text is built. The exception raised here is wrapped
                    ' by the Catch below.
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' "@LogDate" becomes "[LogDate] = @LogDate"; the name must equal a column of
                ' xErrorLogging.
                lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    ' Filtered rows go into the "xErrorLogging" table of the data set. With no
                    ' parameters, every row is loaded.
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " _
                       & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDsxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause; an empty or unknown list throws before the command
            ' is created.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " _
                       & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDsxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' Same rule as GetDataTableLike: String values use LIKE, and everything else uses
                ' "=".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " _
                       & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Gets an instance of <see cref="clsDsxErrorLogging"/> with a <paramref name="aspParams"/> filtered
    ''' version of the records selected the Error Logging table &lt;xErrorLogging&gt;
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="aspParams">
    ''' 	Optional paramets to filter the data returned from the Error Logging table &lt;xErrorLogging&gt;
    ''' </param>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <exception cref="ApplicationException">
    ''' 	<para>ex: If an error occures.</para>
    ''' 	<para>ApplicationException.message: Error message</para>
    ''' </exception>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstFilter As New Generic.List(Of String)

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " _
                    & spParam.ParameterName)
                End If
                ' Same rule as GetDataTableLike: String values use LIKE, and everything else uses
                ' "=".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"}) _
                    & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause; an empty or unknown list throws before the command
            ' is created.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
            "clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " _
            & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Overload to retrieve a record using the primary key <paramref name="lngLogId"/>
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="scConnection">Open sql connection</param>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal lngLogId As Long) As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String

            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
                & " WHERE [LogId] = @LogId"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The Long is sent as bigint. A LogId with no match leaves the "xErrorLogging"
                ' table without rows.
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataSet: Error retrieving " _
                        & "data from table ""xErrorLogging"": " _
                        & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Overload to retrieve a record using the primary key <paramref name="lngLogId"/>
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <param name="scConnection">Open sql connection</param>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngLogId As Long) As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String

            ' As in GetDataTableSort, the sort list must pass CheckedOrderBy even for a single-key
            ' lookup.
            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
                & " WHERE [LogId] = @LogId" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetDataSet: Error retrieving " _
                        & "data from table ""xErrorLogging"": " _
                        & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Overload to retrieve a record using the primary key <paramref name="lngLogId"/>
    ''' </summary>
    ''' <returns><c>clsDsxErrorLogging</c></returns>
    ''' <param name="scConnection">Open sql connection</param>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal lngLogId As Long) As clsDsxErrorLogging
#Region "Code"
        Try
            Dim strSql As String

            ' This builds the same query as GetDataSet(scConnection, lngLogId) and also returns a
            ' whole data set. A LogId with no match gives no rows rather than an exception.
            strSql = _
                "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" _
                & " WHERE [LogId] = @LogId"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue sends the Long as bigint, matching the other LogId lookups.
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)

                Using sdrDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dsxErrorLogging As New clsDsxErrorLogging
                    sdrDataAdapter.Fill(dsxErrorLogging, "xErrorLogging")

                    Return dsxErrorLogging

                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Fix for "spurious" ThreadAbortException due to Response.Redirect
            Throw

        Catch ex As Exception
            ' The prefix names GetRecord, so failures here can be told apart from GetDataSet in
            ' the wrapped message. The original exception is kept as InnerException.
            Throw New ApplicationException( _
                       "clsDbxErrorLogging.GetRecord: Error retrieving " _
                        & "data from table ""xErrorLogging"": " _
                        & ex.Message, ex)

        End Try
#End Region
    End Function


    ''' <summary>
    ''' Checks that an SQL "ORDER BY" list only names columns of the Error Logging table
    ''' &lt;xErrorLogging&gt;, each with an optional sort direction.
    ''' </summary>
    ''' <returns>The unchanged <paramref name="strOrderBy"/></returns>
    ''' <param name="strOrderBy">An SQL "ORDER BY" list of columns and direction to sort the returned rows.</param>
    ''' <exception cref="ApplicationException">If the list holds anything else.</exception>
    Private Shared Function CheckedOrderBy( _
        ByVal strOrderBy As String) As String
        ' Nothing or "" throws here, because " ORDER BY " followed by nothing would not parse.
        ' Every Sort method therefore needs a non-empty list.
        If String.IsNullOrEmpty(strOrderBy) Then
            Throw New ApplicationException("Invalid ORDER BY list: (empty)")
        End If
        ' The list is split on commas before checking, so an empty item, as in "LogId," or
        ' "LogId,,LogDate", fails the pattern below and rejects the whole list.
        For Each strColumn As String In strOrderBy.Split(","c)
            ' Each comma-separated item must match, in whole, one of the four column names. The
            ' name may sit in square brackets and may be followed by whitespace and ASC or DESC,
            ' in any letter case. The anchors cover the whole trimmed item, so no other text can
            ' pass. For example, "LogDate DESC, [LogId]" passes, while "LogDate DESC, 2" or
            ' "LogDate COLLATE x" fails.
            If Not Regex.IsMatch(strColumn.Trim(), _
                "^\[?(LogId|LogDescription|LogDate|LogUser)\]?(\s+(ASC|DESC))?$", _
                RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
            End If
        Next
        ' The list goes into the SQL exactly as given, with the caller's spacing, brackets and
        ' case. Only its shape has been checked.
        Return strOrderBy
    End Function

#End Region

End Class
