' Reads and updates rows of the qPayment table, whose columns are PaymentID, PaymentDescription
' and PaymentIsActive. Each read method opens its own connection from g_strConnectionString and
' builds a SELECT. It may add a WHERE clause from caller-supplied SqlParameter objects and an
' ORDER BY that CheckOrderBy has checked, then fills a clsDtqPayment, a clsDsqPayment or a single
' clsDrqPayment. The Update overloads instead run on a connection and transaction that the caller
' opens, owns and commits. Column names reach the SQL text only after IsPaymentColumn has matched
' them against the three field-name constants, while filter and update values are bound as
' parameters. Every public method rethrows failures other than a thread abort as an
' ApplicationException that carries a clsDbqPayment method name and keeps the original exception
' as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqPayment

#Region "Constants"

#End Region 'Constants

#Region "Private Methods"

    ''' <summary>Returns True if the name is a column of the qPayment table.</summary>
    Private Shared Function IsPaymentColumn(strName As String) As Boolean
        ' The match is ordinal and case-insensitive, so "paymentid" passes as well as "PaymentID".
        ' It compares the bare name only, so callers must strip any "@" prefix or square brackets
        ' before asking.
        Return String.Equals(strName, FieldNamePaymentID, StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(strName, FieldNamePaymentDescription, StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(strName, FieldNamePaymentIsActive, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Returns the sort expression if it only names columns of the qPayment table with an optional direction.</summary>
    Private Shared Function CheckOrderBy(strOrderBy As String) As String
        ' Null or empty gives "(SELECT NULL)" without validation, and callers append the result
        ' directly after "ORDER BY ", which then stays valid without choosing a column.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If
        ' Each comma-separated term is checked on its own. An empty term, as in
        ' "PaymentID,,PaymentDescription" or a trailing comma, splits into zero words and is
        ' rejected by the length test below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Only spaces and tabs separate words, and empty entries are dropped. For example, "
            ' [PaymentID]  desc " yields exactly two words, "[PaymentID]" and "desc".
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A term passes only as one column name, brackets allowed, optionally followed by ASC
            ' or DESC in any case. "PaymentDescription DESC, [PaymentID]" passes both terms, while
            ' "Amount" (not a column), "PaymentID DESC X" (three words) or "PaymentID," (empty
            ' second term) fail.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 OrElse Not IsPaymentColumn(astrWords(0).Trim("["c, "]"c)) OrElse
               (astrWords.Length = 2 AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                ' The message quotes the whole expression, not just the failing term. Every caller
                ' calls this inside its Try, so the exception is wrapped once more before it
                ' leaves the class.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next 'strTerm
        ' On success the caller's text is returned unchanged, including brackets, casing and
        ' spacing, because checking never rewrites it.
        Return strOrderBy
    End Function

#End Region 'Private Methods

#Region "Public Methods"

    ''' <summary>Updates specified record in qPayment table</summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngPaymentID As Int64, strPaymentDescription As String, blnPaymentIsActive As Boolean)
        ' The caller must supply an open connection, and the transaction when given must belong to
        ' it. This method neither opens, closes, commits nor rolls back.
        Try
            ' Both non-key columns are always overwritten, and PaymentID only locates the row. If
            ' no row has that ID, zero rows are affected, and nothing reports it because the count
            ' from ExecuteNonQuery is discarded.
            Dim strSQL As String = "UPDATE [qPayment] SET [PaymentDescription] = @PaymentDescription, [PaymentIsActive] = @PaymentIsActive WHERE [PaymentID] = @PaymentID"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same limit used by every command in this class.
                scmCommand.CommandTimeout = 30
                ' Explicit SqlDbType values fix the server types instead of letting SqlClient
                ' infer them from the .NET values.
                scmCommand.Parameters.Add("@PaymentID", System.Data.SqlDbType.BigInt).Value = lngPaymentID
                scmCommand.Parameters.Add("@PaymentDescription", System.Data.SqlDbType.VarChar).Value = strPaymentDescription
                scmCommand.Parameters.Add("@PaymentIsActive", System.Data.SqlDbType.Bit).Value = blnPaymentIsActive
                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As System.Threading.ThreadAbortException
            ' An abort is rethrown untouched so it is not disguised as a database error by the
            ' wrapping below.
            Throw
        Catch ex As Exception
            ' The wrapped message prefixes the method name to the original message, and the
            ' original exception stays reachable as InnerException.
            Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates specified record in qPayment table</summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal drRow As clsDrqPayment)
        ' Same statement as the overload above, but the values come from a row object rather than
        ' separate arguments.
        Try
            Dim strSQL As String = "UPDATE [qPayment] SET [PaymentDescription] = @PaymentDescription, [PaymentIsActive] = @PaymentIsActive WHERE [PaymentID] = @PaymentID"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Values are read from the row by the field-name constants. A DBNull in the row is
                ' sent as SQL NULL. The row's own PaymentID decides which record is updated, so
                ' changing that value in the row changes the target record.
                scmCommand.Parameters.Add("@PaymentID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
                scmCommand.Parameters.Add("@PaymentDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamePaymentDescription)
                scmCommand.Parameters.Add("@PaymentIsActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNamePaymentIsActive)
                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates specified record in qPayment table, only the parameters passed are updated.</summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngPaymentID As Int64, ParamArray aspParams() As SqlParameter)
        ' Only the columns named by the caller's parameters appear in the SET list, so columns
        ' that are left out keep their stored values.
        Dim strSQL As String
        Dim strFieldsToUpdate As New List(Of String)
        Try
            For Each spCurrent As SqlParameter In aspParams
                ' The parameter name serves as both the placeholder in the SQL text and the
                ' binding name, so it must carry the "@" that SQL Server expects.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' This check is what limits the column text spliced into the SET clause to the
                ' three known column names.
                If Not IsPaymentColumn(spCurrent.ParameterName.TrimStart("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spCurrent.ParameterName)
                End If
                ' For example, "@PaymentDescription" becomes "[PaymentDescription] =
                ' @PaymentDescription".
                strFieldsToUpdate.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next 'spCurrent

            ' With @PaymentDescription and @PaymentIsActive supplied, the statement is "UPDATE
            ' [qPayment] SET [PaymentDescription] = @PaymentDescription, [PaymentIsActive] =
            ' @PaymentIsActive WHERE [PaymentID] = @PaymentID". With an empty array the SET list
            ' is empty, the server rejects the statement, and the error is returned wrapped.
            strSQL = "UPDATE [qPayment] SET " & String.Join(", ", strFieldsToUpdate.ToArray) & " WHERE [PaymentID] = @PaymentID"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The key is bound from the separate lngPaymentID argument, not from the caller's
                ' array.
                scmCommand.Parameters.Add("@PaymentID", System.Data.SqlDbType.BigInt).Value = lngPaymentID
                ' The caller's own SqlParameter objects are added, so the types, sizes and values
                ' they set are what the server receives.
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Update: Error updating record in table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Returns a clsDrqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataRow() As clsDrqPayment
        ' The result stays Nothing unless a row is found, so callers must test for Nothing.
        Dim drqPayment As clsDrqPayment = Nothing
        Try
            Dim strSQL As String
            ' There is no WHERE or ORDER BY, so when the table holds several rows, which one comes
            ' back first is up to the server.
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            ' Each call uses a fresh connection of its own, independent of any connection or
            ' transaction passed to the Update methods.
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqPayment As New clsDtqPayment
                            ' Fill loads the result columns into the table by name.
                            sdaAdapter.Fill(dtqPayment)
                            If dtqPayment.Rows.Count > 0 Then
                                ' Only the first row is kept. The cast relies on the rows of
                                ' clsDtqPayment being clsDrqPayment instances.
                                drqPayment = CType(dtqPayment.Rows(0), clsDrqPayment)
                            End If
                        End Using 'dtqPayment
                    End Using 'sdaAdapter
                End Using 'scmCommand
                ' This explicit Close comes before End Using, which would also release the
                ' connection.
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        ' An empty table gives Nothing rather than an exception.
        Return drqPayment
    End Function

    ''' <summary>Returns a clsDrqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqPayment
        Dim drqPayment As clsDrqPayment = Nothing
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            ' Each parameter adds one equality condition, and the conditions are joined with AND.
            ' An empty array adds no WHERE, so the query then behaves like the parameterless
            ' GetDataRow.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Trim removes "@" from both ends before the column check, while the SQL below
                ' still uses the full parameter name as the placeholder.
                If Not IsPaymentColumn(spParameter.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next 'spParameter
            If lstWhere.Count > 0 Then
                ' For example, @PaymentIsActive = True and @PaymentDescription = "Card" add "
                ' WHERE [PaymentIsActive] = @PaymentIsActive AND [PaymentDescription] =
                ' @PaymentDescription".
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' The placeholders built above are the parameter names themselves, so each
                    ' caller object binds to its own condition.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqPayment As New clsDtqPayment
                            sdaAdapter.Fill(dtqPayment)
                            If dtqPayment.Rows.Count > 0 Then
                                ' When several rows match, only the first returned is kept, and no
                                ' ORDER BY fixes which one that is.
                                drqPayment = CType(dtqPayment.Rows(0), clsDrqPayment)
                            End If
                        End Using 'dtqPayment
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return drqPayment
    End Function

    ''' <summary>Returns a clsDrqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqPayment
        ' Works like GetDataRow with parameters, except that string values are matched by pattern
        ' rather than by equality.
        Dim drqPayment As clsDrqPayment = Nothing
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If Not IsPaymentColumn(spParameter.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spParameter.ParameterName)
                End If
                ' The choice follows the runtime type of Value. A String uses LIKE, so "Card%" for
                ' @PaymentDescription matches any description starting with "Card". A Boolean or
                ' Int64 value, or a Nothing or DBNull value, uses "=".
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next 'spParameter
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqPayment As New clsDtqPayment
                            sdaAdapter.Fill(dtqPayment)
                            If dtqPayment.Rows.Count > 0 Then
                                ' Only the first matching row is returned, in whatever order the
                                ' server produces.
                                drqPayment = CType(dtqPayment.Rows(0), clsDrqPayment)
                            End If
                        End Using 'dtqPayment
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return drqPayment
    End Function

    ''' <summary>Returns a clsDrqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataRow(lngPaymentID As Int64) As clsDrqPayment
        ' This is the direct lookup by key, with no caller-built WHERE clause.
        Dim drqPayment As clsDrqPayment = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Int64 argument, which matches the
                    ' explicit type used by the Update methods.
                    scmCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqPayment As New clsDtqPayment
                            sdaAdapter.Fill(dtqPayment)
                            If dtqPayment.Rows.Count > 0 Then
                                ' If any row matches, the first one is returned. Otherwise the
                                ' method returns Nothing.
                                drqPayment = CType(dtqPayment.Rows(0), clsDrqPayment)
                            End If
                        End Using 'dtqPayment
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return drqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTable() As clsDtqPayment
        ' The variable is assigned only inside the Try. Every failure path throws, so Return is
        ' reached only after Fill has run.
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The table is created here and not disposed. Ownership passes to the
                        ' caller, who gets an empty table when qPayment has no rows.
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtqPayment
        Dim dtqPayment As clsDtqPayment
        Try
            ' CheckOrderBy runs while the SQL is built inside the Try, so a rejected sort throws
            ' before any connection is opened and is wrapped like other errors.
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqPayment
        ' Uses the same equality filter as GetDataRow with parameters, but returns every matching
        ' row instead of the first.
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If Not IsPaymentColumn(spParameter.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spParameter.ParameterName)
                End If
                ' Each parameter contributes "[Column] = @Column". Repeating a column adds a
                ' second condition on it.
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next 'spParameter
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        ' All matching rows are loaded. No matches gives an empty table, not
                        ' Nothing.
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqPayment
        ' Combines the equality filter with a checked sort order.
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If Not IsPaymentColumn(spParameter.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next 'spParameter
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in the statement, so it is appended only after the
            ' filter. A null or empty sort leaves the server's order.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtqPayment
        ' Combines the pattern filter of GetDataRowLike with returning all matching rows.
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If Not IsPaymentColumn(spParameter.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spParameter.ParameterName)
                End If
                ' As in GetDataRowLike, string values become LIKE patterns and all other values
                ' are compared with "=".
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next 'spParameter
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqPayment
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If Not IsPaymentColumn(spParameter.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of qPayment. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next 'spParameter
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The checked sort is appended after the LIKE and equality conditions. For example,
            ' "PaymentDescription" with @PaymentDescription = "C%" returns the matching rows
            ' ordered by description.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTable(lngPaymentID As Int64) As clsDtqPayment
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            ' This returns a table even when the lookup is by key, so callers get zero or more
            ' rows rather than Nothing.
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' Bound as BigInt through AddWithValue, as in GetDataRow by ID.
                    scmCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDtqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngPaymentID As Int64) As clsDtqPayment
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            ' The sort applies only among the rows matching the ID, and CheckOrderBy still rejects
            ' anything other than known columns with an optional ASC or DESC.
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqPayment = New clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dtqPayment
    End Function

    ''' <summary>Returns a clsDsqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataSet() As clsDsqPayment
        ' Same query as GetDataTable, but the rows are loaded into a dataset instead of a lone
        ' table.
        Dim dsqPayment As clsDsqPayment
        Try
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsqPayment = New clsDsqPayment
                        ' Passing "qPayment" makes Fill load the rows into the dataset's table of
                        ' that name, creating that table if the dataset lacks one.
                        sdaAdapter.Fill(dsqPayment, "qPayment")
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dsqPayment
    End Function

    ''' <summary>Returns a clsDsqPayment object filled with the data retrieved from the qPayment table.</summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsqPayment
        Dim dsqPayment As clsDsqPayment
        Try
            ' The sort is checked before the connection opens. A null or empty value gives
            ' "(SELECT NULL)", so rows come back in the server's own order.
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsqPayment = New clsDsqPayment
                        ' Rows go into the dataset's table named qPayment, the same one used by
                        ' GetDataSet.
                        sdaAdapter.Fill(dsqPayment, "qPayment")
                    End Using 'sdaAdapter
                End Using 'scmCommand
                scnConnection.Close()
            End Using 'scnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
        Return dsqPayment
    End Function

#End Region 'Public Methods

End Class 'clsDbqPayment
