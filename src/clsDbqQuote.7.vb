' Reads and updates rows of the SQL Server table qQuote through the typed row and table classes
' clsDrqQuote and clsDtqQuote. Both Update overloads run on a connection and transaction the
' caller supplies, so they commit or roll back together with the caller's other work. Every read
' method instead opens, uses and closes its own connection from g_strConnectionString and takes no
' transaction. The parameter-array overloads turn each SqlParameter name into a column name, join
' the resulting comparisons into a SET or WHERE clause, and then bind those same parameters to the
' command. Every method rethrows a ThreadAbortException unchanged and wraps any other error in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbqQuote

#Region " Field Names "
#End Region

#Region " Functions "

    ''' <summary>
    ''' Update existing record in table "qQuote" without field list or optional fields.
    ''' </summary>
    ''' <remarks>
    ''' This function assumes that any optional fields are present in the record and updates on those values.
    ''' </remarks>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="drRow">Data row with data changes for table</param>
    ''' <exception cref="ApplicationException">
    ''' </exception>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDrqQuote)

        ' Every column except QuoteID is written from the row, so the row must hold current values
        ' for all of them; whatever the row carries, DBNull included, replaces what the table had.
        Try

            ' QuoteID appears only in WHERE and is never assigned, so this statement cannot change
            ' a quote's key.
            Const strUpdate As String = _
                "UPDATE [qQuote] " & _
                "SET [QuoteNo] = @QuoteNo, " & _
                      "[QuoteDescription] = @QuoteDescription, " & _
                      "[QuoteDateTime] = @QuoteDateTime, " & _
                      "[QuoteColourLetterHead] = @QuoteColourLetterHead, " & _
                      "[QuotePrintTermsConditions] = @QuotePrintTermsConditions, " & _
                      "[QuoteIsVerbal] = @QuoteIsVerbal, " & _
                      "[QuoteGST] = @QuoteGST, " & _
                      "[QuoteFreight] = @QuoteFreight, " & _
                      "[QuoteProfIndemnity] = @QuoteProfIndemnity, " & _
                      "[QuoteCurrencyVariation] = @QuoteCurrencyVariation, " & _
                      "[QuoteLostTo] = @QuoteLostTo, " & _
                      "[qQuoteCustomerCompanyCompanyID] = @qQuoteCustomerCompanyCompanyID, " & _
                      "[qCustomerContactContactID] = @qCustomerContactContactID, " & _
                      "[qEmployeeContactContactID] = @qEmployeeContactContactID, " & _
                      "[QuoteIsActive] = @QuoteIsActive, " & _
                      "[StageID] = @StageID, " & _
                      "[ReferralID] = @ReferralID, " & _
                      "[PaymentID] = @PaymentID, " & _
                      "[TradingNameID] = @TradingNameID, " & _
                      "[QuoteEstConversionDate] = @QuoteEstConversionDate, " & _
                      "[QuoteEstSuccessRate] = @QuoteEstSuccessRate, " & _
                      "[QuoteActConversionDate] = @QuoteActConversionDate, " & _
                      "[QuoteHeader] = @QuoteHeader, " & _
                      "[ParentID] = @ParentID, " & _
                      "[RevisionNo] = @RevisionNo, " & _
                      "[RevisionIsActive] = @RevisionIsActive " & _
                "WHERE [QuoteID] = @QuoteID"
            ' Passing stTransaction enlists the command in the caller's transaction; SqlClient
            ' expects it to be the transaction pending on scConnection when one is open.
            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
                ' An update running longer than this raises a timeout SqlException, which the
                ' catch below wraps.
                scCommand.CommandTimeout = 30 ' seconds

                ' Each parameter gets an explicit SqlDbType instead of one inferred from the
                ' value, so a DBNull in the row is sent as a typed NULL; the VarChar parameters
                ' have no Size, so SqlClient sizes them from each value.
                scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
                scCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteNo)
                scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteDescription)
                scCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteDateTime)
                scCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteColourLetterHead)
                scCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow.Item(FieldNameQuotePrintTermsConditions)
                scCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteIsVerbal)
                scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteGST)
                scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteFreight)
                scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteProfIndemnity)
                scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteCurrencyVariation)
                scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteLostTo)
                scCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqQuoteCustomerCompanyCompanyID)
                scCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqCustomerContactContactID)
                scCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqEmployeeContactContactID)
                scCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteIsActive)
                scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow.Item(FieldNameStageID)
                scCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow.Item(FieldNameReferralID)
                scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePaymentID)
                scCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTradingNameID)
                scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteEstConversionDate)
                scCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow.Item(FieldNameQuoteEstSuccessRate)
                scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteActConversionDate)
                scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteHeader)
                scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameParentID)
                scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow.Item(FieldNameRevisionNo)
                scCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameRevisionIsActive)
                ' The affected-row count is discarded, so a QuoteID that matches no row completes
                ' without error and changes nothing.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As ThreadAbortException
            ' Rethrown as is so that a thread abort is not wrapped into ApplicationException like
            ' other failures.
            Throw

        Catch Ex As Exception
            ' The original exception stays as InnerException, so SqlException details such as the
            ' error number remain reachable by callers.
            Throw New ApplicationException("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Update existing record in table "qQuote" accepting a field list of values to update using abbreviated optional fields.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="lngQuoteID">Current Value: [QuoteID] bigint</param>
    ''' <param name="aspParams">List of fields in Field Name, Value pairs</param>
    ''' <exception cref="ApplicationException">
    ''' Missing leading "@" at the beginning of the field name
    ''' </exception>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngQuoteID As Long, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Collects one "column = @parameter" pair per SqlParameter, in the order given, to form
        ' the SET list.
        Dim lstFields As New List(Of String)

        Try

            ' Get field/value list

            For Each spParam As SqlParameter In aspParams
                ' Names are checked before any SQL is built, so one bad name stops the update
                ' before the database is touched; the ApplicationException thrown here is caught
                ' below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name doubles as the column name: with @StageID and @QuoteIsActive
                ' the statement becomes "UPDATE [qQuote] SET [StageID] = @StageID, [QuoteIsActive]
                ' = @QuoteIsActive WHERE [QuoteID] = @QuoteID". TrimStart removes only leading '@'
                ' characters.
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Assemble SQL

            Dim strUpdate As String = _
                "UPDATE [qQuote] " & _
                    "SET " & String.Join(", ", lstFields.ToArray) & " " & _
                    "WHERE [QuoteID] = @QuoteID"

            ' Update record

            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 ' seconds
                ' The key is bound as its own BigInt parameter before the caller's, so a caller
                ' parameter named @QuoteID would both add "[QuoteID] = @QuoteID" to SET and repeat
                ' this name. With an empty aspParams the SET list is empty, the server rejects the
                ' statement, and that error comes back wrapped.
                scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
                ' AddRange attaches the caller's SqlParameter objects to this command; their types
                ' and values are used exactly as the caller set them.
                scCommand.Parameters.AddRange(aspParams)
                ' As in the row overload, the number of rows changed is ignored.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As ThreadAbortException
            ' Same rule as the row overload: a thread abort passes through unwrapped.
            Throw

        Catch Ex As Exception
            ' The message text matches the row overload, so only the stack trace or inner
            ' exception tells the two overloads apart.
            Throw New ApplicationException("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Select a single DataRow from table "qQuote" assuming it exists.
    ''' </summary>
    ''' <returns>clsDrqQuote, if found; otherwise, Nothing</returns>
    ''' <exception cref="ApplicationException">
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataRow() As clsDrqQuote

        ' Stays Nothing when the query returns no rows, which is the "not found" result callers
        ' test for.
        Dim drRow As clsDrqQuote = Nothing
        Dim strSQL As String

        Try

            ' There is no WHERE or ORDER BY, so the whole table is read and the row kept is simply
            ' the first one the server sends; the query does not fix which row that is.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"
            ' A fresh connection per call, so this read is not part of any transaction a caller
            ' holds open for Update.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Filling the typed clsDtqQuote maps the selected columns onto its schema;
                        ' only its first row is kept.
                        Using dtData As New clsDtqQuote
                            sdaAdapter.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' The cast expects clsDtqQuote to hold clsDrqQuote rows; otherwise
                                ' the InvalidCastException would be wrapped by the catch below.
                                drRow = CType(dtData.Rows(0), clsDrqQuote)
                            End If
                        End Using
                    End Using
                End Using
                ' This Close runs only on the success path; when an exception is thrown, disposal
                ' at the end of the Using block closes the connection.
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

        ' Reached only when nothing was thrown: errors never produce Nothing and always propagate
        ' as ApplicationException.
        Return drRow

    End Function

    ''' <summary>
    ''' Select a single DataRow from table "qQuote" using the passed WHERE clause parameters assuming it exists.
    ''' </summary>
    ''' <returns>clsDrqQuote, if found; otherwise, Nothing</returns>
    ''' <exception cref="ApplicationException">
    ''' Missing leading "@" at the beginning of the field name
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuote

        ' Follows the parameterless overload, but the caller's parameters become a WHERE clause of
        ' equality tests joined by AND.
        Dim drRow As clsDrqQuote = Nothing
        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Get field/value list

            For Each spParam As SqlParameter In aspParams
                ' Names are checked before the connection is opened, so a bad name fails without
                ' any database round trip.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@StageID" becomes the column
                ' [StageID]; that column must exist in qQuote under exactly this name, or the
                ' server rejects the query.
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause

            If lstFields.Count > 0 Then
                ' Example: @StageID = 3 and @QuoteIsActive = True give " WHERE [StageID] =
                ' @StageID AND [QuoteIsActive] = @QuoteIsActive". With no parameters no WHERE is
                ' added, and the call behaves like the parameterless overload. A parameter whose
                ' value is DBNull yields "[col] = @col", which under SQL's NULL comparison rules
                ' matches no row.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Get DataRow

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects that named the placeholders are bound here, so
                    ' every placeholder in the WHERE clause has a value.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtData As New clsDtqQuote
                            sdaAdapter.Fill(dtData)
                            ' Several matching rows are not an error; only the first one returned
                            ' is kept.
                            If dtData.Rows.Count > 0 Then
                                drRow = CType(dtData.Rows(0), clsDrqQuote)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Select a single DataRow from table "qQuote" using the passed LIKE clause parameters assuming it exists.
    ''' </summary>
    ''' <returns>clsDrqQuote, if found; otherwise, Nothing</returns>
    ''' <exception cref="ApplicationException">
    ''' Missing leading "@" at the beginning of the field name
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuote

        ' Differs from GetDataRow(aspParams) only in how each comparison is written: string values
        ' use LIKE and all others use "=".
        Dim drRow As clsDrqQuote = Nothing
        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Get field/value list

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice follows the runtime type of Value, not the SqlDbType, so a VarChar
                ' parameter whose Value is Nothing or DBNull is not a String and gets "=".
                If TypeOf spParam.Value Is String Then
                    ' Wildcards come from the caller's value: @QuoteNo = "Q12%" matches Q120 and
                    ' Q12A, while a value without '%' or '_' acts much like an equality test.
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause

            If lstFields.Count > 0 Then
                ' Conditions are still joined with AND, so a row must satisfy every pattern and
                ' every equality to match.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Get DataRow

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtData As New clsDtqQuote
                            sdaAdapter.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' Patterns often match several rows; only the first one returned
                                ' is kept, and nothing in the query fixes which one that is.
                                drRow = CType(dtData.Rows(0), clsDrqQuote)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

        ' Nothing here means that no row met every condition.
        Return drRow

    End Function

    ''' <summary>
    ''' Select a single DataRow from table "qQuote" for the specified key assuming it exists.
    ''' </summary>
    ''' <param name="lngQuoteID">Value: [QuoteID] bigint</param>
    ''' <returns>clsDrqQuote, if found; otherwise, Nothing</returns>
    ''' <exception cref="ApplicationException">
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataRow(ByVal lngQuoteID As Long) As clsDrqQuote

        Dim drRow As clsDrqQuote = Nothing
        Dim strSQL As String

        Try

            ' Filters on the key, so at most one row comes back when QuoteID is unique in qQuote.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' bigint, the same type Update declares for @QuoteID.
                    scCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtData As New clsDtqQuote
                            sdaAdapter.Fill(dtData)
                            ' When no row has this key the table stays empty and drRow keeps its
                            ' initial Nothing.
                            If dtData.Rows.Count > 0 Then
                                drRow = CType(dtData.Rows(0), clsDrqQuote)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

        ' Nothing here means that no row has this QuoteID.
        Return drRow

    End Function

    ''' <summary>
    ''' Select DataTable from table "qQuote".
    ''' </summary>
    ''' <returns>clsDtqQuote</returns>
    ''' <exception cref="ApplicationException">
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataTable() As clsDtqQuote

        Dim strSQL As String

        Try

            ' Reads every row of qQuote into one typed table without filtering or sorting.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The function's own name holds the result; if Fill throws, the catch
                        ' rethrows, so no partly filled table reaches the caller.
                        GetDataTable = New clsDtqQuote
                        ' An empty qQuote gives an empty table, not Nothing, unlike the GetDataRow
                        ' overloads.
                        sdaAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Select DataTable from table "qQuote" sorted by the passed ORDER BY clause.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause</param>
    ''' <returns>clsDtqQuote</returns>
    ''' <exception cref="ApplicationException">
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqQuote

        Dim strSQL As String

        Try

            ' strOrderBy is appended as written, so it must be a complete ORDER BY list such as
            ' "[QuoteNo] DESC, [RevisionNo]". For Nothing or a blank string ORDER BY is left
            ' out.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Same filling steps as GetDataTable; the server applies the ORDER BY, and
                        ' Fill adds rows to the table in the order they arrive.
                        GetDataTableSort = New clsDtqQuote
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Select DataTable from table "qQuote" using the passed WHERE clause parameters assuming it exists.
    ''' </summary>
    ''' <returns>clsDtqQuote</returns>
    ''' <exception cref="ApplicationException">
    ''' Missing leading "@" at the beginning of the field name
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote

        ' Returns every row matching all the equalities in aspParams, or the whole table when none
        ' are passed; unlike GetDataRow it keeps every match.
        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Get field/value list

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Conditions are equality only; among these methods GetDataRowLike is the only one
                ' that builds LIKE comparisons.
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause

            If lstFields.Count > 0 Then
                ' The text is final before binding, so the placeholder names in this clause and
                ' the bound parameter names are the same strings.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Get DataTable

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Binding here also attaches the caller's SqlParameter objects to this
                    ' command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTable = New clsDtqQuote
                        ' No matching row gives an empty table rather than Nothing.
                        sdaAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Select DataTable from table "qQuote" using the passed WHERE clause parameters assuming it exists, sorted by the passed ORDER BY clause.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause</param>
    ''' <param name="aspParams">WHERE clause parameters</param>
    ''' <returns>clsDtqQuote</returns>
    ''' <exception cref="ApplicationException">
    ''' Missing leading "@" at the beginning of the field name
    ''' </exception>
    ''' <seealso cref="clsDtqQuote"></seealso>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote

        ' Combines the WHERE building of GetDataTable(aspParams) with the ORDER BY handling of
        ' GetDataTableSort(strOrderBy).
        Dim lstFields As New List(Of String)
        Dim strSQL As String

        Try

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Get field/value list

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause

            If lstFields.Count > 0 Then
                ' WHERE must come before ORDER BY in the statement, so the filter is appended
                ' first. Example: @ParentID with strOrderBy "[RevisionNo] DESC" gives "... FROM
                ' [qQuote] WHERE [ParentID] = @ParentID ORDER BY [RevisionNo] DESC".
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Add ORDER BY clause

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Get DataTable

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' strOrderBy is part of the statement text, not a parameter, so only aspParams
                    ' are bound.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsDtqQuote
                        ' Rows come in the server's ORDER BY order and are added to the typed
                        ' table in that order; no match yields an empty table.
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & Ex.Message, Ex)
        End Try

    End Function
#End Region

End Class
