' Reads, deletes and filters rows of the xLicenseServer table, whose columns are LicenseServerKey,
' LicenseServerValue and LicenseServerDate. The Param and LikeParam functions build typed
' SqlParameter objects named after a column with a leading "@". The ParamArray Fill, FillLike and
' Delete overloads turn each such parameter into a WHERE condition joined by AND, and the Lookup
' functions turn them into a DataTable.Select filter over rows already in memory. Select overloads
' load into the "xLicenseServer" table of the caller's DataSet, and sort text must pass
' ValidateOrderBy before it is appended. Failures come back as an ApplicationException holding the
' original as inner exception, except ThreadAbortException, which is rethrown unchanged.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxLicenseServer

#Region "   Select Methods"

    ''' <summary>
    ''' Loads the rows for one key, optionally sorted, on the caller's connection with no
    ''' transaction. The sort text is validated while the SQL string is built, so a rejected
    ''' expression throws before any command is created. SqlDataAdapter.Fill opens a closed
    ''' connection and closes it again, so the connection may be passed open or closed.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String)
        Try
            Const strSELECT As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"
            Dim strSQL As String = Nothing
            ' For example, "[LicenseServerDate] DESC" yields "... WHERE [LicenseServerKey] =
            ' @LicenseServerKey ORDER BY [LicenseServerDate] DESC"; null, empty or all-blank sort
            ' text adds nothing.
            strSQL = strSELECT & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy(strOrderBy))

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' Seconds; a command that runs longer raises a timeout error, which the catch
                ' below wraps like any other failure.
                cmdSelect.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET String, so this key is sent as
                ' nvarchar, unlike ParamLicenseServerKey, which sets VarChar explicitly.
                cmdSelect.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

                Using adData As New SqlDataAdapter(cmdSelect)
                    ' Rows are added to the DataSet table named "xLicenseServer", which is created
                    ' on the first fill; rows already there stay, and if that table has a primary
                    ' key, rows with a matching key are refreshed instead of added twice.
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort keeps its own type instead of being wrapped as an
            ' ApplicationException by the general catch below.
            Throw
        Catch ex As Exception
            ' All select overloads share this message prefix; the inner exception carries the
            ' provider's own error and stack.
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of the table, unfiltered and unsorted, inside the caller's transaction. The
    ''' transaction must belong to scConnection; Nothing works only when that connection has no
    ''' pending local transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Const strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row, optionally sorted, within the caller's transaction; the sort text is
    ''' checked by ValidateOrderBy before the command exists.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Const strSELECT As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            Dim strSQL As String = Nothing
            ' Empty sort text leaves the bare SELECT, making this the same as the Fill overload
            ' above.
            strSQL = strSELECT & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderBy(strOrderBy))

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an equality filter from the given parameters and loads the matching rows within the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strSELECT_SQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            strSQL = strSELECT_SQL

            For Each param As SqlParameter In aspParams
                ' The text after "@" is used as the column name, so a name without it is refused
                ' before any SQL is built. Trim("@"c) strips "@" from both ends of the name.
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' For example, ParamLicenseServerKey("A1") contributes "[LicenseServerKey] =
                ' @LicenseServerKey", and adding ParamLicenseServerValue gives "... AND
                ' [LicenseServerValue] = @LicenseServerValue".
                aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            ' With no parameters no WHERE clause is added and every row of the table is loaded.
            If aParamStrings.Count > 0 Then
                strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The caller's parameter objects are attached themselves; a SqlParameter can sit
                ' in only one command's collection, so passing the same object to a second call
                ' raises an error that is wrapped below.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the ParamArray Fill with an optional validated sort, within
    ''' the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strSELECT_SQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            strSQL = strSELECT_SQL

            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            If aParamStrings.Count > 0 Then
                strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
            End If

            ' Appended only after WHERE, since SQL requires ORDER BY to follow the filter; this
            ' order of appends must be kept.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads rows within the caller's transaction, comparing string values with LIKE and all other
    ''' values with equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strSELECT_SQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            strSQL = strSELECT_SQL

            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType. For example,
                ' LikeParamLicenseServerValue("abc") gives "[LicenseServerValue] LIKE
                ' @LicenseServerValue" with the value "%abc%", matching any value containing abc.
                ' A string without wildcard characters makes LIKE act as a plain comparison for
                ' that text.
                If TypeOf param.Value Is String Then
                    aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    ' Dates, DBNull and other non-string values land here; ParamLicenseServerDate
                    ' yields "[LicenseServerDate] = @LicenseServerDate".
                    aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            If aParamStrings.Count > 0 Then
                strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same LIKE-or-equality filter as FillLike, followed by an optional sort that passes
    ''' ValidateOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strSELECT_SQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"
            strSQL = strSELECT_SQL

            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                If TypeOf param.Value Is String Then
                    aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            If aParamStrings.Count > 0 Then
                strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
            End If

            ' Sort text is validated only when present, and the clause is placed after WHERE.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows for one key within the caller's transaction, with the key sent through
    ''' AddWithValue.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strLicenseServerKey As String)
        Try
            Const strSELECT As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

            Using cmdSelect As New SqlCommand(strSELECT, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

                Using adData As New SqlDataAdapter(cmdSelect)
                    adData.Fill(dsDataSet, "xLicenseServer")
                End Using
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' ORDER BY cannot take a parameter, so this text is pasted into the SQL. Only a
        ' comma-separated list of column names, each optionally followed by ASC or DESC, passes.
        ' For example, "[LicenseServerDate] DESC, [LicenseServerKey]" is accepted, while text with
        ' a quote, semicolon, dash, parenthesis or further word is rejected. Null and empty skip
        ' the check and come back as given; the callers then leave out ORDER BY.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#End Region

#Region "   Delete Methods"

    ''' <summary>
    ''' Deletes the rows with this key on a connection of its own, built from g_strConnectionString,
    ''' opened and closed here. The delete therefore runs outside any transaction the caller holds,
    ''' and it commits on its own.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strLicenseServerKey As String)
        Try
            Const strDELETE_SQL As String = "DELETE FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdDelete As New SqlCommand(strDELETE_SQL, scConnection)
                    cmdDelete.CommandTimeout = 30

                    cmdDelete.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

                    ' The affected-row count is discarded, so a key with no rows completes
                    ' silently just as a key that matched.
                    cmdDelete.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Delete: Error deleting data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows matching every given parameter, using its own connection outside any caller
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strDELETE_SQL As String = "DELETE FROM [xLicenseServer]"
            strSQL = strDELETE_SQL

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' The connection is opened before the parameter names are checked, so a bad name
                ' throws with it open; the Using block still closes it.
                scConnection.Open()

                For Each param As SqlParameter In aspParams
                    If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                Next

                ' With no parameters no WHERE is added and the statement removes every row of the
                ' table.
                If aParamStrings.Count > 0 Then
                    strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
                End If

                Using cmdDelete As New SqlCommand(strSQL, scConnection)
                    cmdDelete.CommandTimeout = 30
                    cmdDelete.Parameters.AddRange(aspParams)
                    cmdDelete.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Delete: Error deleting data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key on the caller's connection, which must already be open, because
    ''' ExecuteNonQuery does not open it the way the adapter's Fill does. If that connection has a
    ''' pending local transaction, SqlCommand refuses to run without it; use the transaction
    ''' overload then.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String)
        Try
            Const strDELETE_SQL As String = "DELETE FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

            Using cmdDelete As New SqlCommand(strDELETE_SQL, scConnection)
                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

                cmdDelete.ExecuteNonQuery()
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Delete: Error deleting data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows matching all given parameters on the caller's open connection, without a
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strDELETE_SQL As String = "DELETE FROM [xLicenseServer]"
            strSQL = strDELETE_SQL


            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            ' An empty parameter list leaves the bare DELETE, so the whole table is cleared.
            If aParamStrings.Count > 0 Then
                strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
            End If

            Using cmdDelete As New SqlCommand(strSQL, scConnection)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Delete: Error deleting data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key within the caller's transaction, so the rows disappear for good only when the
    ''' caller commits, and come back on rollback.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strLicenseServerKey As String)
        Try
            Const strDELETE_SQL As String = "DELETE FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

            Using cmdDelete As New SqlCommand(strDELETE_SQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

                cmdDelete.ExecuteNonQuery()
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Delete: Error deleting data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows matching all given parameters within the caller's transaction; with none,
    ''' every row goes on commit.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aParamStrings As New List(Of String)
            Dim strSQL As String
            Const strDELETE_SQL As String = "DELETE FROM [xLicenseServer]"
            strSQL = strDELETE_SQL


            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                aParamStrings.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            If aParamStrings.Count > 0 Then
                strSQL += " WHERE " & Join(aParamStrings.ToArray, " AND ")
            End If

            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.Delete: Error deleting data from table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "   Table Filtering"

    ''' <summary>
    ''' Searches rows already held in dtTable, with no database access, and returns the first row
    ''' matching every parameter or Nothing. The parameters are turned into a DataTable expression,
    ''' so the same Param functions serve both SQL and in-memory lookups.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxLicenseServer, ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer
        Dim aFilterStrings As New List(Of String)

        Try
            ' With no parameters the filter is empty; DataTable.Select with an empty filter
            ' returns every row, so the table's first row comes back.
            For Each sqlCurrentParam As SqlParameter In aspParams

                If Not sqlCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlCurrentParam.ParameterName)
                End If

                ' The order of the type tests matters: a String is always quoted even when it
                ' looks numeric, so "42" becomes LicenseServerKey = '42', and Boolean is tested
                ' before the numeric branch.
                If TypeOf sqlCurrentParam.Value Is String Then
                    ' Single quotes are doubled for the expression syntax: it's becomes 'it''s'.
                    ' Substring(1) drops only the leading "@", and the column name is written
                    ' unbracketed.
                    aFilterStrings.Add(sqlCurrentParam.ParameterName.Substring(1) & " = '" & CStr(sqlCurrentParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sqlCurrentParam.Value Is Boolean Then
                    ' CStr gives True or False, which DataTable expressions accept as Boolean
                    ' literals.
                    aFilterStrings.Add(sqlCurrentParam.ParameterName.Substring(1) & " = " & CStr(CBool(sqlCurrentParam.Value)))
                ElseIf TypeOf sqlCurrentParam.Value Is Date Then
                    ' The invariant format writes the date inside # in month/day/year form, which
                    ' the expression parser reads the same way regardless of the thread's culture.
                    aFilterStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            sqlCurrentParam.ParameterName.Substring(1) & " = #{0}#", sqlCurrentParam.Value))
                ElseIf IsNumeric(sqlCurrentParam.Value) Then
                    ' Formatting with invariant number rules keeps the decimal point, so 3.5 stays
                    ' "3.5" rather than "3,5" under cultures that use a comma.
                    aFilterStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            sqlCurrentParam.ParameterName.Substring(1) & " = {0}", sqlCurrentParam.Value))
                ElseIf TypeOf sqlCurrentParam.Value Is Guid Then
                    ' A Guid is compared as quoted text in its standard hyphenated form.
                    aFilterStrings.Add(sqlCurrentParam.ParameterName.Substring(1) & " = '" & sqlCurrentParam.Value.ToString & "'")
                Else
                    ' DBNull reaches this branch and is reported as System.DBNull; a Nothing value
                    ' also lands here, where GetType raises a NullReferenceException that the
                    ' catch below wraps.
                    Throw New ApplicationException("Cannot select by data type '" & sqlCurrentParam.Value.GetType.ToString & "' on field [" & sqlCurrentParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Conditions are joined with AND, so two parameters give "LicenseServerKey = 'A1' AND
            ' LicenseServerValue = 'x'"; the returned DataRow array is cast to the typed row
            ' array.
            Dim drFilteredRows() As clsDrxLicenseServer = CType(dtTable.Select(String.Join(" AND ", aFilterStrings.ToArray)), clsDrxLicenseServer())

            ' No matching row gives Nothing rather than an exception.
            If drFilteredRows Is Nothing OrElse drFilteredRows.Length = 0 Then
                Return Nothing
            End If

            ' When several rows match, only the first is returned.
            Return drFilteredRows(0)
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.LookupDataRowFromTable: Error filtering data in table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same in-memory filter as LookupDataRowFromTable, but copies every matching row
    ''' into a new table of the same class and returns that.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxLicenseServer, ByVal ParamArray aspParams() As SqlParameter) As clsDtxLicenseServer
        Dim aFilterStrings As New List(Of String)

        Try
            ' Built before the filter so that a run with no matches still returns a table.
            Dim dtSub_Table As New clsDtxLicenseServer

            For Each sqlCurrentParam As SqlParameter In aspParams

                If Not sqlCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlCurrentParam.ParameterName)
                End If

                If TypeOf sqlCurrentParam.Value Is String Then
                    aFilterStrings.Add(sqlCurrentParam.ParameterName.Substring(1) & " = '" & CStr(sqlCurrentParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sqlCurrentParam.Value Is Boolean Then
                    aFilterStrings.Add(sqlCurrentParam.ParameterName.Substring(1) & " = " & CStr(CBool(sqlCurrentParam.Value)))
                ElseIf TypeOf sqlCurrentParam.Value Is Date Then
                    aFilterStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            sqlCurrentParam.ParameterName.Substring(1) & " = #{0}#", sqlCurrentParam.Value))
                ElseIf IsNumeric(sqlCurrentParam.Value) Then
                    aFilterStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            sqlCurrentParam.ParameterName.Substring(1) & " = {0}", sqlCurrentParam.Value))
                ElseIf TypeOf sqlCurrentParam.Value Is Guid Then
                    aFilterStrings.Add(sqlCurrentParam.ParameterName.Substring(1) & " = '" & sqlCurrentParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & sqlCurrentParam.Value.GetType.ToString & "' on field [" & sqlCurrentParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drFilteredRows() As clsDrxLicenseServer = CType(dtTable.Select(String.Join(" AND ", aFilterStrings.ToArray)), clsDrxLicenseServer())

            If drFilteredRows IsNot Nothing Then
                For Each drFilteredRow As clsDrxLicenseServer In drFilteredRows
                    ' ImportRow copies the row's values and state into dtSub_Table; dtTable is
                    ' left unchanged, and edits to the returned rows do not reach it.
                    dtSub_Table.ImportRow(drFilteredRow)
                Next
            End If

            ' The result is never Nothing; with no match it is an empty table.
            Return dtSub_Table
        Catch objExcept As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenseServer.LookupDataTableFromTable: Error filtering data in table ""xLicenseServer"": " _
                    & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "   Parameters"

    Friend Shared Function ParamLicenseServerKey(ByVal strLicenseServerKey As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@LicenseServerKey"
        sqlParam.SqlDbType = SqlDbType.VarChar
        sqlParam.Value = strLicenseServerKey
        Return sqlParam
    End Function

    ''' <summary>
    ''' Wraps the text in % for a contains search and escapes any literal % as [%]; for example
    ''' "50%" becomes "%50[%]%", matching keys that contain "50%". It is meant for FillLike and
    ''' FillLikeSort, where string values use LIKE; under an equality filter the % characters would
    ''' be compared literally. A Nothing argument fails at Replace, and with no Try here the
    ''' exception is not wrapped.
    ''' </summary>
    Friend Shared Function LikeParamLicenseServerKey(ByVal strLicenseServerKey As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@LicenseServerKey"
        sqlParam.SqlDbType = SqlDbType.VarChar
        sqlParam.Value = "%" & strLicenseServerKey.Replace("%", "[%]") & "%"
        Return sqlParam
    End Function

    ''' <summary>
    ''' Equality parameter for the value column, sent as VarChar under the column's name.
    ''' </summary>
    Friend Shared Function ParamLicenseServerValue(ByVal strLicenseServerValue As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@LicenseServerValue"
        sqlParam.SqlDbType = SqlDbType.VarChar
        sqlParam.Value = strLicenseServerValue
        Return sqlParam
    End Function

    ''' <summary>
    ''' Contains-search version of the value parameter, built the same way as
    ''' LikeParamLicenseServerKey; "abc" becomes "%abc%".
    ''' </summary>
    Friend Shared Function LikeParamLicenseServerValue(ByVal strLicenseServerValue As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@LicenseServerValue"
        sqlParam.SqlDbType = SqlDbType.VarChar
        sqlParam.Value = "%" & strLicenseServerValue.Replace("%", "[%]") & "%"
        Return sqlParam
    End Function

    ''' <summary>
    ''' Sent as SqlDbType.DateTime, whose range starts at 1753, so an earlier Date such as
    ''' Date.MinValue fails when the command runs. In the Lookup functions the same parameter takes
    ''' the Date branch and becomes a # literal.
    ''' </summary>
    Friend Shared Function ParamLicenseServerDate(ByVal dtLicenseServerDate As Date) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@LicenseServerDate"
        sqlParam.SqlDbType = SqlDbType.DateTime
        sqlParam.Value = dtLicenseServerDate
        Return sqlParam
    End Function

#End Region

End Class
