' Provides shared data-access routines for the xCountries table. Fill and FillSort overloads load
' CountryID, CountryName and CountryCode into a DataSet table named "xCountries", and Delete
' overloads remove rows. The Lookup functions filter an already loaded clsDtxCountries in memory.
' Criteria travel as SqlParameter objects, usually built by the Param and LikeParam helpers, and
' each name, minus its '@', becomes the column in a generated WHERE clause or DataTable filter
' expression. Sort text must pass CheckOrderBy7 before it is appended, and each Fill, Delete and
' Lookup routine wraps unexpected errors in ApplicationException but lets ThreadAbortException
' pass unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCountries

    ''' <summary>
    ''' Loads the single row whose CountryID matches, optionally sorted, on the caller's connection
    ''' without a transaction; SqlDataAdapter.Fill opens a closed connection and closes it again,
    ''' but leaves an already open one open.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngCountryID As Long)
        Try
            ' Sort text is appended verbatim only after CheckOrderBy7 has accepted it, and blank
            ' or whitespace-only text adds no ORDER BY; "CountryName DESC" yields "... WHERE
            ' [CountryID] = @CountryID ORDER BY CountryName DESC".
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy7(strOrderBy))
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same as SqlCommand's default, set explicitly on every
                ' command in this class.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long, which matches the type ParamCountryID
                ' declares.
                scCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Rows go into the DataSet table named "xCountries"; if that table already
                    ' holds rows they are added to, or merged by primary key if one is defined,
                    ' rather than replaced.
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            ' Rethrown untouched so the general handler below does not wrap the abort in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The new message names the table and carries the original text, and the original
            ' exception stays reachable as InnerException.
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of xCountries with no filter or sort, as part of the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            ' Passing stTransaction enlists the command in the caller's transaction; SqlClient
            ' rejects a command on a connection with a pending transaction unless that transaction
            ' is set on it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table in the caller's transaction, sorted by validated column terms when
    ''' strOrderBy is not blank.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy7(strOrderBy))
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one equality condition per supplied parameter, ANDed together; with no parameters the
    ''' whole table is loaded.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            For Each spParam In aspParams
                ' The leading '@' is required because the same name serves both as the SQL
                ' placeholder and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column is the parameter name with '@' trimmed from both ends, wrapped in
                ' brackets; ParamCountryName("Chad") gives "[CountryName] = @CountryName".
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty list leaves the statement without WHERE, so no rows are filtered out.
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The very parameter objects named in the WHERE text are attached, so each
                ' placeholder gets exactly one value.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same filter as the parameter-based Fill, with the validated ORDER BY appended after the
    ''' WHERE clause, the order SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' A term list such as "CountryCode ASC, CountryName" is kept exactly as written once
            ' validated.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & CheckOrderBy7(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' String-valued parameters become LIKE comparisons and all others equality; pair it with
    ''' LikeParamCountryName or LikeParamCountryCode for substring searches.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime value type, so even a plain ParamCountryName
                ' value is compared with LIKE, and any % or _ inside it acts as a wildcard.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE/equality filter of FillLike with a validated ORDER BY placed after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & CheckOrderBy7(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the single row with the given CountryID within the caller's transaction; an unknown ID
    ''' adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCountryID As Long)
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xCountries")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Fill: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row with this CountryID on a connection opened and disposed here, so it runs
    ''' outside any caller transaction; an unknown ID deletes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngCountryID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [xCountries] WHERE [CountryID] = @CountryID"
            ' The connection string comes from the shared module setting, and Using disposes the
            ' connection even when the delete fails.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Delete: Error deleting data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching all supplied equality parameters on its own connection; with no
    ''' parameters the statement has no WHERE and removes every row in xCountries.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "DELETE FROM [xCountries]"
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()
                ' Names are checked after the connection is opened, so when a bad name throws,
                ' Using still closes the connection.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                If lstWhere.Count > 0 Then
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
                End If
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Delete: Error deleting data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it, and runs without a transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngCountryID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [xCountries] WHERE [CountryID] = @CountryID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Delete: Error deleting data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered delete on the caller's open connection; an empty parameter array removes
    ''' every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "DELETE FROM [xCountries]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Delete: Error deleting data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-row delete enlisted in the caller's transaction, so it is kept or undone together
    ''' with that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCountryID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [xCountries] WHERE [CountryID] = @CountryID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@CountryID", lngCountryID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Delete: Error deleting data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered delete within the caller's transaction; no parameters means no WHERE clause, as in
    ''' the other Delete overloads.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "DELETE FROM [xCountries]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.Delete: Error deleting data from table ""xCountries"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Searches an already loaded table in memory with DataTable.Select instead of querying the
    ''' server, returning the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxCountries, ByVal ParamArray aspParams() As SqlParameter) As clsDrxCountries
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrxCountries
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Strings are quoted for the filter syntax with embedded single quotes
                    ' doubled, so "Cote d'Ivoire" becomes CountryName = 'Cote d''Ivoire'; unlike
                    ' the SQL builders, only the first character of the name is removed.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean yields True or False, which the filter syntax accepts
                    ' unquoted.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' The invariant date format keeps the #...# literal independent of the current
                    ' culture.
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' Guids are compared as quoted text.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Any other value type stops the lookup, and the outer handler wraps this
                    ' message once more.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Conditions are ANDed; with no parameters the filter is empty, Select returns every
            ' row, and the table's first row comes back.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrxCountries())
            ' No match yields Nothing rather than an exception, so callers must test the result.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            ' When several rows match, only the first in Select's order is returned.
            Return adrRows(0)
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.LookupDataRowFromTable: Error filtering data in table ""xCountries"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same in-memory filter as LookupDataRowFromTable but copies every match into a new
    ''' clsDtxCountries, which is empty when nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxCountries, ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrxCountries
        Dim drRow As clsDrxCountries
        Dim dtResult As clsDtxCountries
        Try
            ' The parameterless constructor names the new table "xCountries"; it is separate from
            ' dtTable.
            dtResult = New clsDtxCountries()
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrxCountries())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies values and row state, leaving the source rows in dtTable
                    ' unchanged.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCountries.LookupDataTableFromTable: Error filtering data in table ""xCountries"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception escaped the Try block, so dtResult has been assigned
        ' here.
        Return dtResult
    End Function

    Friend Shared Function ParamCountryID(ByVal lngCountryID As Long) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CountryID", .SqlDbType = SqlDbType.BigInt, .Value = lngCountryID}
    End Function

    Friend Shared Function ParamCountryName(ByVal strCountryName As String) As SqlParameter
        ' Exact-value parameter, yet FillLike and FillLikeSort still compare it with LIKE because
        ' its value is a string.
        Return New SqlParameter() With {.ParameterName = "@CountryName", .SqlDbType = SqlDbType.VarChar, .Value = strCountryName}
    End Function

    Friend Shared Function LikeParamCountryName(ByVal strCountryName As String) As SqlParameter
        ' Wraps the text in % for a contains-match and brackets the LIKE metacharacters so they
        ' match literally; "[" is escaped first so the brackets added for % and _ are not escaped
        ' again, and "5%" becomes "%5[%]%". A Nothing argument fails at Replace.
        Return New SqlParameter() With {.ParameterName = "@CountryName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strCountryName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    Friend Shared Function ParamCountryCode(ByVal strCountryCode As String) As SqlParameter
        ' Exact-value parameter for CountryCode; as with CountryName, the LIKE-based fills still
        ' compare it with LIKE.
        Return New SqlParameter() With {.ParameterName = "@CountryCode", .SqlDbType = SqlDbType.VarChar, .Value = strCountryCode}
    End Function

    Friend Shared Function LikeParamCountryCode(ByVal strCountryCode As String) As SqlParameter
        ' Same escaping and % wrapping as LikeParamCountryName, applied to CountryCode.
        Return New SqlParameter() With {.ParameterName = "@CountryCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strCountryCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' Accepts a sort clause only if every comma-separated term is a known column, optionally
    ''' bracketed, followed by nothing or ASC or DESC, all matched case-insensitively; it either
    ''' returns the text or throws.
    ''' </summary>
    Private Shared Function CheckOrderBy7(ByVal strOrderBy As String) As String
        ' Null or empty text comes back as is; the callers already skip whitespace-only text
        ' before calling.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return strOrderBy
        End If
        Dim astrColumns() As String = {"CountryID", "CountryName", "CountryCode"}
        Dim astrDirections() As String = {"ASC", "DESC"}
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces and tabs both separate words and runs of them collapse, so "CountryName
            ' DESC" still counts as two words.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' "countryname desc, [CountryID]" passes as two valid terms, "CountryName DESC NULLS"
            ' fails with three words, and a trailing comma leaves an empty term with zero words,
            ' which also fails.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 _
                OrElse Not astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) _
                OrElse (astrWords.Length = 2 AndAlso Not astrDirections.Contains(astrWords(1), StringComparer.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The original text is returned, not a rebuilt one, so the accepted casing and brackets
        ' reach the SQL exactly as given.
        Return strOrderBy
    End Function

#Region "Dat"

    Partial Friend Class clsDtxCountries
        Inherits TypedTableBase(Of clsDrxCountries)

        ''' <summary>
        ''' Builds an empty table named "xCountries", the same name Fill writes to, with InitClass
        ''' run between BeginInit and EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "xCountries"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from an existing table; table.DataSet must not be Nothing
        ''' because each setting below is compared with it.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are set only where the source differs from its
            ' DataSet, so values merely inherited from that DataSet are not fixed on this table.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization constructor: the base restores the serialized table first, and InitVars
        ''' runs only afterwards.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

    End Class

#End Region

End Class
