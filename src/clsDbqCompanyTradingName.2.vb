' Reads and updates rows of the qCompanyTradingName table through ADO.NET. Each read opens its own
' connection from g_strConnectionString. Each update runs on a connection the caller supplies, in
' some overloads inside the caller's transaction. Reads return either the first row, typed as
' clsDrqCompanyTradingName, or Nothing, or a filled clsDtqCompanyTradingName table, selected by
' key, by caller-built SqlParameters or unfiltered. A parameter's name also serves as a column
' name, so "@Col" becomes "[Col]" in the generated SET or WHERE text. Errors raised inside each
' method's Try block, except a thread abort, are rewrapped in an ApplicationException that names
' the method and table and keeps the original as the inner exception.
Partial Friend NotInheritable Class clsDbqCompanyTradingName


    ''' <summary>
    ''' Updates only the columns the caller passes, on an already open connection with no
    ''' transaction, because this method never calls Open. Each SqlParameter supplies both the
    ''' target column, from its name, and the new value.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                ByVal lngCompanyTradingNameID As Long,
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' {0} receives the comma-joined "[Col] = @Col" pairs, while the key is always bound
        ' separately as @CompanyTradingNameID, so callers pass only the columns to change.
        Const C_STR_SQL_COMMAND As String = "UPDATE [qCompanyTradingName] SET {0} WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

        Dim strSqlCommand As String
        Dim lstColumnParamPairs As New List(Of String)

        Try

            For Each prmParameter As SqlClient.SqlParameter In aspParams
                ' Names are checked before any SQL is built because each name is copied verbatim
                ' into the text as the placeholder; a name without "@" would not be a SQL
                ' variable.
                If prmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' TrimStart drops the leading '@' to form the column, so "@CompanyID" yields
                ' "[CompanyID] = @CompanyID"; the rest of the name must match a
                ' qCompanyTradingName column exactly.
                lstColumnParamPairs.Add("[" & prmParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
            Next

            ' With parameters @CompanyID and @TradingNameID the text becomes "UPDATE
            ' [qCompanyTradingName] SET [CompanyID] = @CompanyID, [TradingNameID] = @TradingNameID
            ' WHERE [CompanyTradingNameID] = @CompanyTradingNameID".
            strSqlCommand = String.Format(C_STR_SQL_COMMAND, String.Join(", ", lstColumnParamPairs.ToArray))

            Using cmdToExecute As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                ' Seconds the server may take before the call fails with a timeout, which the
                ' catch below then wraps.
                cmdToExecute.CommandTimeout = 30
                ' The key is bound as BigInt to match the Long argument and the key column.
                cmdToExecute.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = lngCompanyTradingNameID
                ' The caller's own parameter objects are attached here, and ADO.NET lets a
                ' parameter sit in only one command's collection at a time, so build fresh
                ' parameters for each call.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so a key that matches no row changes
                ' nothing and raises no error.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped in an
            ' ApplicationException like the other errors.
            Throw
        Catch ex As Exception
            ' This also catches the missing-'@' ApplicationException thrown above, which therefore
            ' reaches the caller nested as the inner exception of this one.
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Overwrites both foreign-key columns of one row inside the caller's transaction. scConnection
    ''' must be open and stTransaction must belong to it, so the change commits or rolls back
    ''' together with the caller's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                ByVal stTransaction As SqlClient.SqlTransaction,
                                ByVal lngCompanyTradingNameID As Long,
                                ByVal lngCompanyID As Long,
                                ByVal lngTradingNameID As Long)

        ' Both columns are always written, so callers must pass the current value of any column
        ' they do not mean to change.
        Const C_STR_SQL_COMMAND As String = "UPDATE [qCompanyTradingName] SET " &
                                            "[CompanyID] = @CompanyID, " &
                                            "[TradingNameID] = @TradingNameID " &
                                            "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

        Try

            ' The transaction goes to the command constructor because SqlClient refuses to run a
            ' command on a connection that has a pending local transaction unless the command is
            ' enlisted in it.
            Using cmdToExecute As New SqlClient.SqlCommand(C_STR_SQL_COMMAND, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = lngCompanyTradingNameID
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                cmdToExecute.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                ' As in the other updates, an unknown key updates zero rows silently.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Writes a typed row back to the database inside the caller's transaction, taking the key and
    ''' both column values from the row through the FieldName constants.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                ByVal stTransaction As SqlClient.SqlTransaction,
                                ByVal drRow As clsDrqCompanyTradingName)

        Const C_STR_SQL_COMMAND As String = "UPDATE [qCompanyTradingName] SET " &
                                            "[CompanyID] = @CompanyID, " &
                                            "[TradingNameID] = @TradingNameID " &
                                            "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

        Try

            Using cmdToExecute As New SqlClient.SqlCommand(C_STR_SQL_COMMAND, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The key comes from the row itself, so the row decides which record is
                ' overwritten, and CompanyID and TradingNameID are always both written.
                cmdToExecute.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTradingNameID)
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                cmdToExecute.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' This is the transactional form of the column-list update. The SQL is built the same way as
    ''' in the connection-only overload, but the command is enlisted in stTransaction, which must
    ''' belong to the open scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                ByVal stTransaction As SqlClient.SqlTransaction,
                                ByVal lngCompanyTradingNameID As Long,
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Const C_STR_SQL_COMMAND As String = "UPDATE [qCompanyTradingName] SET {0} WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

        Dim strSqlCommand As String
        Dim lstColumnParamPairs As New List(Of String)

        Try

            For Each prmParameter As SqlClient.SqlParameter In aspParams
                If prmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' The same name-to-column mapping as the non-transactional overload applies:
                ' "@TradingNameID" becomes "[TradingNameID] = @TradingNameID".
                lstColumnParamPairs.Add("[" & prmParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
            Next

            strSqlCommand = String.Format(C_STR_SQL_COMMAND, String.Join(", ", lstColumnParamPairs.ToArray))

            ' Passing stTransaction enlists the command, so the update becomes visible to other
            ' connections only once the caller commits.
            Using cmdToExecute As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = lngCompanyTradingNameID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fetches the unfiltered table and keeps its first row, or returns Nothing when the table is
    ''' empty. With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqCompanyTradingName

        Const C_STR_SQL_COMMAND As String = "SELECT [CompanyTradingNameID], " &
                                            "[CompanyID], " &
                                            "[TradingNameID] " &
                                            "FROM [qCompanyTradingName]"

        Dim drRow As clsDrqCompanyTradingName = Nothing

        Try

            ' Each read opens a private connection, separate from any connection or transaction
            ' the update methods were given.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(C_STR_SQL_COMMAND, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtbTable As New clsDtqCompanyTradingName
                            ' The fill loads every row of the table even though only one is kept.
                            adpToFill.Fill(dtbTable)
                            If dtbTable.Rows.Count > 0 Then
                                ' The cast relies on the typed table creating its rows as
                                ' clsDrqCompanyTradingName.
                                drRow = CType(dtbTable.Rows(0), clsDrqCompanyTradingName)
                            End If
                        End Using
                    End Using

                End Using
                ' Closing here returns the connection to the pool on success; the Using still
                ' closes it when an exception skips this line.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        ' Nothing means no row was found. Errors never reach this line because they are rethrown
        ' above.
        Return drRow

    End Function


    ''' <summary>
    ''' Returns the first row whose columns equal all the given parameter values, AND-ed together.
    ''' With no parameters no WHERE clause is added, so the method behaves like the parameterless
    ''' GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqCompanyTradingName

        Const C_STR_SELECT_FROM As String = "SELECT [CompanyTradingNameID], " &
        "[CompanyID], " &
        "[TradingNameID] " &
        "FROM [qCompanyTradingName]"

        Dim drRow As clsDrqCompanyTradingName = Nothing
        Dim strCommand As String
        Dim prmParam As SqlClient.SqlParameter
        Dim lstColumnParamPairs As New List(Of String)

        Try

            strCommand = C_STR_SELECT_FROM

            For Each prmParam In aspParams
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, whereas the updates strip only
                ' leading ones; "@CompanyID" still yields "[CompanyID] = @CompanyID".
                lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next

            If lstColumnParamPairs.Count > 0 Then
                ' With @CompanyID and @TradingNameID this appends " WHERE [CompanyID] = @CompanyID
                ' AND [TradingNameID] = @TradingNameID".
                strCommand += " WHERE " & Join(lstColumnParamPairs.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The same parameter objects whose names were copied into the text are
                    ' attached here, so every placeholder has a bound value.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtbTable As New clsDtqCompanyTradingName
                            adpToFill.Fill(dtbTable)
                            If dtbTable.Rows.Count > 0 Then
                                ' When several rows match, only the first is returned, in an order
                                ' the server chooses.
                                drRow = CType(dtbTable.Rows(0), clsDrqCompanyTradingName)
                            End If
                        End Using
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function


    ''' <summary>
    ''' Works like the filtered GetDataRow, except that string-valued parameters are compared with
    ''' LIKE, so a caller can match by pattern.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqCompanyTradingName

        Const C_STR_SELECT_FROM As String = "SELECT [CompanyTradingNameID], " &
        "[CompanyID], " &
        "[TradingNameID] " &
        "FROM [qCompanyTradingName]"

        Dim drRow As clsDrqCompanyTradingName = Nothing
        Dim strCommand As String
        Dim prmParam As SqlClient.SqlParameter
        Dim lstColumnParamPairs As New List(Of String)

        Try

            strCommand = C_STR_SELECT_FROM

            For Each prmParam In aspParams
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A String gives LIKE and
                ' anything else, including Nothing, gives "=". No wildcards are added, so the
                ' caller must put them in the value, for example "Acme%" for a prefix match.
                If TypeOf (prmParam.Value) Is String Then
                    lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstColumnParamPairs.Count > 0 Then
                ' Conditions are AND-ed, so a row must satisfy every pattern and equality at once.
                strCommand += " WHERE " & Join(lstColumnParamPairs.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtbTable As New clsDtqCompanyTradingName
                            adpToFill.Fill(dtbTable)
                            If dtbTable.Rows.Count > 0 Then
                                drRow = CType(dtbTable.Rows(0), clsDrqCompanyTradingName)
                            End If
                        End Using
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function


    ''' <summary>
    ''' Looks up a single row by its key, returning Nothing when no row has that key.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngCompanyTradingNameID As Long) As clsDrqCompanyTradingName

        Const C_STR_SQL_COMMAND As String = "SELECT [CompanyTradingNameID], " &
                                            "[CompanyID], " &
                                            "[TradingNameID] " &
                                            "FROM [qCompanyTradingName] " &
                                            "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

        Dim drRow As clsDrqCompanyTradingName = Nothing

        Try

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(C_STR_SQL_COMMAND, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' AddWithValue infers BigInt from the Long argument, matching the explicit
                    ' typing used in the updates.
                    cmdToExecute.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtbTable As New clsDtqCompanyTradingName
                            adpToFill.Fill(dtbTable)
                            If dtbTable.Rows.Count > 0 Then
                                ' If more than one row shares the key value, only the first
                                ' returned is kept.
                                drRow = CType(dtbTable.Rows(0), clsDrqCompanyTradingName)
                            End If
                        End Using
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function


    ''' <summary>
    ''' Returns every row of the table, unordered. On success the result is a table, empty when
    ''' there are no rows, and never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtqCompanyTradingName

        Const C_STR_SQL_COMMAND As String = "SELECT [CompanyTradingNameID], " &
                                            "[CompanyID], " &
                                            "[TradingNameID] " &
                                            "FROM [qCompanyTradingName]"

        Dim dtbTable As clsDtqCompanyTradingName

        Try

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(C_STR_SQL_COMMAND, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The table is created but not disposed here, because it is handed to the
                        ' caller, who then owns it.
                        dtbTable = New clsDtqCompanyTradingName
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ''' <summary>
    ''' Returns all rows sorted by a caller-supplied ORDER BY clause, which IsSafeOrderBy must
    ''' accept.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqCompanyTradingName

        ' The text is only assembled here; it is not sent to the server until the check below has
        ' passed.
        Dim strSqlCommand As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName] ORDER BY " & strOrderBy

        Dim dtbTable As clsDtqCompanyTradingName

        Try

            ' The check runs before any connection is opened, so a rejected clause costs no round
            ' trip. "CompanyID DESC" passes; "CompanyID DESC, 1" fails because 1 is not a column
            ' name.
            If IsSafeOrderBy(strOrderBy) = False Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtbTable = New clsDtqCompanyTradingName
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ''' <summary>
    ''' Returns all rows whose columns equal every given parameter value; with no parameters it
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqCompanyTradingName

        Const C_STR_SELECT_FROM As String = "SELECT [CompanyTradingNameID], " &
        "[CompanyID], " &
        "[TradingNameID] " &
        "FROM [qCompanyTradingName]"

        Dim dtbTable As clsDtqCompanyTradingName
        Dim strCommand As String
        Dim prmParam As SqlClient.SqlParameter
        Dim lstColumnParamPairs As New List(Of String)

        Try

            strCommand = C_STR_SELECT_FROM

            For Each prmParam In aspParams
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' Each name becomes both the column and the placeholder, as in GetDataRow, so
                ' "@CompanyID" filters on [CompanyID].
                lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next

            If lstColumnParamPairs.Count > 0 Then
                strCommand += " WHERE " & Join(lstColumnParamPairs.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtbTable = New clsDtqCompanyTradingName
                        ' The result may be empty but is not Nothing when the fill succeeds.
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ''' <summary>
    ''' Combines the equality filter with a validated sort. The WHERE clause is built first, then
    ''' the ORDER BY clause is checked and appended.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqCompanyTradingName

        Const C_STR_SELECT_FROM As String = "SELECT [CompanyTradingNameID], " &
                                            "[CompanyID], " &
                                            "[TradingNameID] " &
                                            "FROM [qCompanyTradingName]"

        Dim dtbTable As clsDtqCompanyTradingName
        Dim strCommand As String
        Dim prmParam As SqlClient.SqlParameter
        Dim lstColumnParamPairs As New List(Of String)

        Try

            strCommand = C_STR_SELECT_FROM

            For Each prmParam In aspParams
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next

            If lstColumnParamPairs.Count > 0 Then
                strCommand += " WHERE " & Join(lstColumnParamPairs.ToArray, " AND ")
            End If

            ' Validation comes after the filter is built but before the clause is concatenated, so
            ' an invalid clause never enters the command text.
            If IsSafeOrderBy(strOrderBy) = False Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' With @CompanyID and "TradingNameID DESC" the text ends "WHERE [CompanyID] =
            ' @CompanyID ORDER BY TradingNameID DESC".
            strCommand += " ORDER BY " & strOrderBy

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtbTable = New clsDtqCompanyTradingName
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ''' <summary>
    ''' The table counterpart of GetDataRowLike: string values match with LIKE and other values with
    ''' "=", and every condition must hold.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqCompanyTradingName

        Const C_STR_SELECT_FROM As String = "SELECT [CompanyTradingNameID], " &
        "[CompanyID], " &
        "[TradingNameID] " &
        "FROM [qCompanyTradingName]"

        Dim dtbTable As clsDtqCompanyTradingName
        Dim strCommand As String
        Dim prmParam As SqlClient.SqlParameter
        Dim lstColumnParamPairs As New List(Of String)

        Try

            strCommand = C_STR_SELECT_FROM

            For Each prmParam In aspParams
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' Only the runtime type of Value decides; a string holding digits still produces
                ' LIKE.
                If TypeOf (prmParam.Value) Is String Then
                    lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstColumnParamPairs.Count > 0 Then
                strCommand += " WHERE " & Join(lstColumnParamPairs.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtbTable = New clsDtqCompanyTradingName
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ''' <summary>
    ''' Pattern filter plus validated sort. The WHERE clause is built as in GetDataTableLike and
    ''' then the ORDER BY clause is checked and appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqCompanyTradingName

        Const C_STR_SELECT_FROM As String = "SELECT [CompanyTradingNameID], " &
                                        "[CompanyID], " &
                                        "[TradingNameID] " &
                                        "FROM [qCompanyTradingName]"

        Dim dtbTable As clsDtqCompanyTradingName
        Dim strCommand As String
        Dim prmParam As SqlClient.SqlParameter
        Dim lstColumnParamPairs As New List(Of String)

        Try

            strCommand = C_STR_SELECT_FROM

            For Each prmParam In aspParams
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                If TypeOf (prmParam.Value) Is String Then
                    ' No wildcards are added to the value, so "Acme" matches only rows whose
                    ' column LIKE "Acme" without a pattern, while "Acme%" also matches longer
                    ' names.
                    lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstColumnParamPairs.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstColumnParamPairs.Count > 0 Then
                strCommand += " WHERE " & Join(lstColumnParamPairs.ToArray, " AND ")
            End If

            If IsSafeOrderBy(strOrderBy) = False Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Example: @CompanyID = 5 (a Long) and "[CompanyID] ASC" give "... WHERE [CompanyID] =
            ' @CompanyID ORDER BY [CompanyID] ASC".
            strCommand += " ORDER BY " & strOrderBy

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtbTable = New clsDtqCompanyTradingName
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ''' <summary>
    ''' Returns the rows with the given key as a table rather than a single row; the table is empty,
    ''' not Nothing, when the key is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngCompanyTradingNameID As Long) As clsDtqCompanyTradingName

        Const C_STR_SQL_COMMAND As String = "SELECT [CompanyTradingNameID], " &
                                            "[CompanyID], " &
                                            "[TradingNameID] " &
                                            "FROM [qCompanyTradingName] " &
                                            "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

        Dim dtbTable As clsDtqCompanyTradingName

        Try

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(C_STR_SQL_COMMAND, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' BigInt is inferred from the Long, as in the single-row lookup by key.
                    cmdToExecute.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    Using adpToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtbTable = New clsDtqCompanyTradingName
                        adpToFill.Fill(dtbTable)
                    End Using

                End Using
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

        Return dtbTable

    End Function


    ' Accepts only a comma separated list of column names, each optionally followed by ASC or DESC.
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean

        ' One item is a bracketed name or an identifier starting with a letter or underscore,
        ' optionally followed by a dot and a second such name, then optionally ASC or DESC after
        ' whitespace. "[qCompanyTradingName].[CompanyID] DESC" matches one item.
        Const C_STR_COLUMN As String = "(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*))?(\s+(ASC|DESC))?"

        ' Regex.IsMatch throws on a Nothing input, so Nothing is rejected here and the callers
        ' report it as an invalid clause.
        If strOrderBy Is Nothing Then
            Return False
        End If

        ' The anchors force the whole string to be a comma-separated list of at least one item, so
        ' an empty or whitespace-only clause fails. IgnoreCase lets "desc" pass, and "CompanyID,
        ' TradingNameID desc" matches.
        Return Text.RegularExpressions.Regex.IsMatch(strOrderBy,
                                                     "^\s*" & C_STR_COLUMN & "(\s*,\s*" & C_STR_COLUMN & ")*\s*$",
                                                     Text.RegularExpressions.RegexOptions.IgnoreCase)

    End Function


End Class
