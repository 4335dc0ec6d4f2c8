' Provides shared ADO.NET routines for the xCountries table: updating a row, and reading rows into
' a typed row, table or data set. Update runs on a connection and transaction the caller supplies,
' so it joins the caller's unit of work. Every read opens its own connection from
' g_strConnectionString and closes it before returning. Overloads taking a SqlParameter array
' build their SET or WHERE text from the parameter names, so each name must be "@" followed by a
' column name. Any failure other than a thread abort reaches the caller as an ApplicationException
' naming the method and table, with the original error as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCountries

#Region " Public Constants "

#End Region

#Region " Public Methods - Update "

    ''' <summary>
    ''' Writes CountryName and CountryCode from drRow to the table row whose CountryID equals
    ''' drRow's ID. The caller must have opened scConnection and must commit or roll back
    ''' stTransaction. The affected-row count from ExecuteNonQuery is discarded, so an ID that
    ''' matches no row passes silently.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrxCountries)

        Try
            Dim strSQL As String = "" & _
                "UPDATE [xCountries]" & _
                " SET" & _
                " [CountryName] = @CountryName," & _
                " [CountryCode] = @CountryCode" & _
                " WHERE [CountryID] = @CountryID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, as in every command here; a statement running longer raises a
                ' SqlException, which is wrapped below like any other error.
                cmd.CommandTimeout = 30
                ' Values are read from drRow through the field-name constants; a DBNull in the row
                ' is sent to the server as SQL NULL.
                cmd.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCountryID)
                cmd.Parameters.Add("@CountryName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCountryName)
                cmd.Parameters.Add("@CountryCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameCountryCode)
                cmd.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler must stay above this one, or a thread abort would
            ' be wrapped here instead of rethrown as it is.
            Throw New ApplicationException( _
                "clsDbxCountries.Update: Error updating record in table ""xCountries"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngCountryID As Long, _
            ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String, aList As New List(Of String)
        Try
            For Each sp As SqlParameter In aspParams
                ' This check runs inside the Try, so its ApplicationException is caught by the
                ' general handler below and wrapped a second time, with this message kept as the
                ' inner one.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' TrimStart strips the leading "@" to get the column name: "@CountryCode"
                    ' becomes "[CountryCode] = @CountryCode".
                    aList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            strSQL = "" & _
                "UPDATE [xCountries]" & _
                " SET" & _
                " " & String.Join(", ", aList.ToArray) & _
                " WHERE [CountryID] = @CountryID"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                ' @CountryID is added here, and the caller's parameters are appended after it. The
                ' caller's own SqlParameter objects go into this command's collection, which is
                ' how the names in the SET text get their values.
                cmd.Parameters.Add("@CountryID", SqlDbType.BigInt).Value = lngCountryID
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.Update: Error updating record in table ""xCountries"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Public Methods - Fill DataRow "

    ''' <summary>
    ''' Returns the first row of an unfiltered select, or Nothing when the table is empty. With no
    ''' ORDER BY, which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxCountries

        Dim drRow As clsDrxCountries = Nothing
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ' The typed table is disposed at End Using, but the row taken from it is
                        ' what the function returns.
                        Using dt As New clsDtxCountries()
                            da.Fill(dt)
                            ' Only the first row is kept; any further rows that were fetched are
                            ' dropped.
                            If dt.Rows.Count > 0 Then
                                drRow = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' If anything above throws, End Using still disposes the connection, which closes
                ' it.
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataRow: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return drRow

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxCountries

        Dim drRow As clsDrxCountries = Nothing
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                ' The WHERE clause is added only when there is at least one condition, since a
                ' bare " WHERE " would be invalid SQL.
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' The parameters are bound after the text is built; the names in the text and
                    ' in the collection are the same strings, so they always match.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtxCountries()
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drRow = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataRow: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return drRow

    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrxCountries

        Dim drRow As clsDrxCountries = Nothing
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' The test is done on the runtime type of Value, so a number stored as a
                    ' string, such as "5", still gets LIKE.
                    If TypeOf sp.Value Is String Then
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtxCountries()
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drRow = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataRow: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return drRow

    End Function

    ''' <summary>
    ''' Returns the row whose CountryID equals lngCountryID, or Nothing when none matches.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal lngCountryID As Long) As clsDrxCountries

        Dim drRow As clsDrxCountries = Nothing
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]" & _
                " WHERE" & _
                " [CountryID] = @CountryID"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long argument, which maps to
                    ' BigInt.
                    cmd.Parameters.AddWithValue("@CountryID", lngCountryID)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDtxCountries()
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drRow = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataRow: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return drRow

    End Function

#End Region

#Region " Public Methods - Fill DataTable "

    ''' <summary>
    ''' Returns every row in a new typed table. A table with no rows gives an empty table, not
    ''' Nothing. The caller owns the returned table, so it is not disposed here.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Same as GetDataTable, plus an optional sort. strOrderBy is inserted as SQL text, not as a
    ''' parameter, so it must be a valid ORDER BY list such as "[CountryName] DESC". Null, empty or
    ''' whitespace-only input adds no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality, joined with AND. An empty array
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Combines the equality filter with an optional ORDER BY. strOrderBy is again inserted as raw
    ''' SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
            ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            ' Appended only after the WHERE clause is complete, because SQL requires ORDER BY to
            ' follow WHERE.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters. String values are tested with LIKE and any other
    ''' value with "=", as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    If TypeOf sp.Value Is String Then
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            If aList.Count > 0 Then
                ' With two parameters, "@CountryName" = "A%" and "@CountryCode" = "AU", this gives
                ' "WHERE [CountryName] LIKE @CountryName AND [CountryCode] LIKE @CountryCode".
                ' Both are strings, so both use LIKE.
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' LIKE filtering as in GetDataTableLike, followed by the optional raw ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    If TypeOf sp.Value Is String Then
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            ' A whitespace-only strOrderBy counts as absent, so no ORDER BY is added.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Returns a table holding the rows whose CountryID equals lngCountryID. The table is empty,
    ''' not Nothing, when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngCountryID As Long) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]" & _
                " WHERE" & _
                " [CountryID] = @CountryID"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@CountryID", lngCountryID)
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' The ID filter is fixed in the text, so the ORDER BY from strOrderBy can go straight after
    ''' it. This orders only the rows sharing that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal lngCountryID As Long) As clsDtxCountries

        Dim dt As clsDtxCountries
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]" & _
                " WHERE" & _
                " [CountryID] = @CountryID" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@CountryID", lngCountryID)
                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDtxCountries()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataTable: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return dt

    End Function

#End Region

#Region " Public Methods - Fill DataSet "

    ''' <summary>
    ''' Fills a new typed data set with every row of the table. The rows go into the data set table
    ''' named "xCountries".
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxCountries

        Dim ds As clsDsxCountries
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsxCountries()
                        ' The name passed to Fill picks the target table. If the data set already
                        ' defines a table with that name, it receives the rows; otherwise Fill
                        ' creates one.
                        da.Fill(ds, "xCountries")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Data set version of GetDataTableSort. strOrderBy is again inserted as SQL text, and null or
    ''' whitespace input means no sort.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String) As clsDsxCountries

        Dim ds As clsDsxCountries
        Try
            Dim strSQL As String = "" & _
                "SELECT" & _
                " [CountryID]," & _
                " [CountryName]," & _
                " [CountryCode]" & _
                " FROM [xCountries]" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsxCountries()
                        da.Fill(ds, "xCountries")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Data set version of the equality-filter overload. Parameters are combined with AND, and an
    ''' empty array returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsxCountries

        Dim ds As clsDsxCountries
        Try
            Dim strSQL As String = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"
            Dim aList As New List(Of String)
            For Each sp As System.Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join, which has the same effect as
                ' String.Join in Update: the conditions are separated by " AND ".
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsxCountries()
                        ' As in GetDataSet, filtered rows land in the data set's "xCountries"
                        ' table. The caller owns the returned data set.
                        da.Fill(ds, "xCountries")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxCountries.GetDataSet: Error retrieving data from table ""xCountries"": " & ex.Message, ex)
        End Try
        Return ds

    End Function

#End Region

End Class
