Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

#Region "  Methods  "
    ''' <summary>
    ''' Gets the data from the fields in table "qQuote" where
    '''     "qQuote"."QuoteID" is equal to the given value into
    '''     an instance of a typed dataset.
    ''' </summary>
    ''' <param name="lngQuoteID">
    ''' The value for parameter QuoteID in the where clause.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed dataset</returns>
    ''' <remarks>
    ''' This procedure uses a SqlDataAdapter. If you are returning only 
    '''     one row, then use <see cref="M:GetDataRow"/> to save system resources.
    ''' </remarks>
    Friend Shared Function GetRecord(lngQuoteID As Long) As clsDsqQuote
        ' Opens its own connection from g_strConnectionString, so no open connection is needed.
        ' The Using block closes it even when Fill throws.
        Dim dstData As clsDsqQuote
        ' ThreadAbortException is rethrown unchanged. Every other exception is wrapped in an
        ' ApplicationException whose message names the table and whose InnerException holds the
        ' original.
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] " &
                "WHERE [QuoteID] = @QuoteID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' The query gets 30 seconds. A timeout surfaces as a SqlException, which the
                    ' Catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue takes the SQL type from the Long, so the value is sent as
                    ' bigint.
                    scCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        dstData = New clsDsqQuote
                        ' Rows go into the dataset table named "qQuote". That name must match the
                        ' typed dataset's table, or Fill adds a separate untyped table beside it.
                        sdaAdapter.Fill(dstData, "qQuote")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        ' When no quote has this ID, the dataset comes back with an empty table, not Nothing.
        Return dstData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled strongly typed dataset</returns>
    ''' <remarks>
    ''' This procedure uses a SqlDataAdapter. If you are returning only 
    '''     one row, then use <see cref="M:GetDataRow"/> to save system resources.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
        ' Each parameter name, minus its "@", is used as a column name, and all conditions are
        ' joined with AND. With no parameters the WHERE clause is left out and the whole table is
        ' read.
        Dim dstData As clsDsqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a bad name fails without
                ' touching the database. The ApplicationException is then wrapped again by the
                ' Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes every leading and trailing "@", so "@QuoteNo" gives "[QuoteNo] =
                ' @QuoteNo". The value stays in the parameter and never enters the SQL text.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Example: @StageID and @QuoteIsActive give " WHERE [StageID] = @StageID AND
            ' [QuoteIsActive] = @QuoteIsActive".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A SqlParameter can belong to only one command's collection at a time. The
                    ' same parameter objects cannot be added to another command while this one
                    ' holds them.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)

                        dstData = New clsDsqQuote
                        sdaAdapter.Fill(dstData, "qQuote")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return dstData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled strongly typed dataset</returns>
    ''' <remarks>
    ''' This procedure uses a SqlDataAdapter. If you are returning only 
    '''     one row, then use <see cref="M:GetDataRowLike"/> to save system resources.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
        ' This works like GetRecord with parameters, except that String values are matched with
        ' LIKE.
        Dim dstData As clsDsqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value switches to LIKE, and the caller supplies any wildcards.
                ' "Q12%" matches every quote number starting with Q12, while "Q12" with no
                ' wildcard matches only Q12.
                If TypeOf spParam.Value Is String Then
                    ' Values of any other type, including DBNull, take the equality branch below.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @QuoteNo = "Q12%" and @StageID = 3 give " WHERE [QuoteNo] LIKE @QuoteNo AND
            ' [StageID] = @StageID".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)

                        dstData = New clsDsqQuote
                        sdaAdapter.Fill(dstData, "qQuote")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return dstData
    End Function

    ''' <summary>
    ''' Gets the data from the fields in table "qQuote" into
    '''     an instance of a typed row.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The instance of SqlConnection to use.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed row</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDrqQuote
        ' Returns Nothing when the table is empty; otherwise only the first row read is returned.
        Dim drvData As clsDrqQuote = Nothing
        Try
            ' There is no WHERE or ORDER BY here, so the whole table is read and the server
            ' decides which row comes first.
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtqQuote
                        ' If the given connection is closed, Fill opens it and closes it again
                        ' afterwards; an open connection is left open. This is how the caller's
                        ' connection state is kept.
                        sdaAdapter.Fill(tblData)

                        If tblData.Rows.Count > 0 Then
                            ' Any further rows are dropped.
                            drvData = tblData.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        'Return empty row
        Return drvData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" into an
    '''     instance of a typed row using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' An instance of the SqlConnection to use.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled typed row</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrqQuote
        ' Returns Nothing when nothing matches; otherwise only the first matching row is returned.
        Dim drvData As clsDrqQuote = Nothing
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips every "@" at either end, so the name must otherwise be the exact
                ' column name.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty parameter array there is no WHERE clause, and the first row of the
            ' whole table is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameter objects stay attached to this command, so the same instances
                ' cannot be reused in another command's collection while it holds them.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtqQuote
                        sdaAdapter.Fill(tblData)

                        If tblData.Rows.Count > 0 Then
                            ' No ORDER BY is applied, so when several rows match, the server
                            ' decides which one comes first.
                            drvData = tblData.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        'Return empty row
        Return drvData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" into an
    '''     instance of a typed row using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' An instance of the SqlConnection to use.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled typed row</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrqQuote
        ' This works like GetDataRow with parameters, except that String values are matched with
        ' LIKE. Only the first matching row is returned, or Nothing when none match.
        Dim drvData As clsDrqQuote = Nothing
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The caller supplies the wildcards. A pattern such as "%" matches every non-null
                ' value of that column, so only one of many rows comes back.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @QuoteDescription = "%pump%" gives " WHERE [QuoteDescription] LIKE
            ' @QuoteDescription".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtqQuote
                        sdaAdapter.Fill(tblData)

                        If tblData.Rows.Count > 0 Then
                            drvData = tblData.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        'Return empty row
        Return drvData
    End Function
    ''' <summary>
    ''' Gets the data from the fields in table "qQuote" where
    '''     "qQuote"."QuoteID" is equal to the given value into
    '''     an instance of a typed row.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The instance of the SqlConnection to use.
    ''' </param>
    ''' <param name="lngQuoteID">
    ''' The value for parameter QuoteID in the where clause.
    ''' </param>
    ''' <returns>Returns a typed instance of the resulting row</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, lngQuoteID As Long) As clsDrqQuote
        ' Returns Nothing when no quote has this ID.
        Dim drvData As clsDrqQuote = Nothing
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] " &
                "WHERE [QuoteID] = @QuoteID"

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Long goes as a bigint parameter, never as text in the SQL.
                scCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtqQuote
                        sdaAdapter.Fill(tblData)

                        If tblData.Rows.Count > 0 Then
                            drvData = tblData.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        'Return empty row
        Return drvData
    End Function

    ''' <summary>
    ''' Gets the data from the fields in table "qQuote" into
    '''     an instance of a typed table.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The instance of SqlConnection to use.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed table</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataTable(scConnection As SqlConnection) As clsDtqQuote
        ' Reads every row of the table, unfiltered and unordered.
        Dim tblData As clsDtqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    tblData = New clsDtqQuote
                    ' An empty table, not Nothing, comes back when there are no rows.
                    sdaAdapter.Fill(tblData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return tblData
    End Function
    ''' <summary>
    ''' Gets the data from the fields in table "qQuote" into
    '''     an instance of a typed table.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the Sql order by condition.
    ''' </param>
    ''' <param name="scConnection">
    ''' The instance of SqlConnection to use.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed table in the given sort order</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection) As clsDtqQuote
        ' strOrderBy is never put into the SQL as given. GetOrderByClause rebuilds it from the
        ' known column list and throws on anything else, including an empty or Nothing value.
        Dim tblData As clsDtqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] " &
                "ORDER BY " & GetOrderByClause(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    tblData = New clsDtqQuote
                    sdaAdapter.Fill(tblData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return tblData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" into an
    '''     instance of a typed table using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' An instance of the SqlConnection to use.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed table</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtqQuote
        ' Filters with "=" only; string values are not treated as patterns here. With no
        ' parameters, the whole table is returned.
        Dim tblData As clsDtqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@TradingNameID" gives "[TradingNameID] = @TradingNameID".
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    tblData = New clsDtqQuote
                    ' An empty table, not Nothing, comes back when nothing matches.
                    sdaAdapter.Fill(tblData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return tblData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" into an
    '''     instance of a typed table using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the Sql order by condition.
    ''' </param>
    ''' <param name="scConnection">
    ''' An instance of the SqlConnection to use.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed table</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtqQuote
        ' The filter is built as in GetDataTable with parameters, then sorted by the validated
        ' order by clause.
        Dim tblData As clsDtqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' ORDER BY must follow WHERE, so it is appended only after the filter is complete. An
            ' invalid sort condition throws here, before the command runs.
            strSQL &= $" ORDER BY {GetOrderByClause(strOrderBy)}"

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    tblData = New clsDtqQuote
                    sdaAdapter.Fill(tblData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return tblData
    End Function
    ''' <summary>
    '''  Gets data from table "qQuote" into an
    '''     instance of a typed table using the
    '''     given Sql Parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' An instance of the SqlConnection to use.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of Sql parameters passed in the order specified.
    ''' NOTE: In order for the dynamic where statement to work,
    '''     each parameter name must begin with an at symbol (@)
    '''     and match the field name.
    ''' </param>
    ''' <returns>Returns a filled instance of a typed table</returns>
    ''' <remarks>
    ''' This procedure will "not" open or close the given SqlConnection.
    ''' </remarks>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtqQuote
        ' String values use LIKE with the caller's wildcards; every other value uses "=". All
        ' conditions are joined with AND.
        Dim tblData As clsDtqQuote
        Try
            Dim strSQL As String =
                "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            'If there are parameters, then add the where clause for each parameter
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the value's runtime type decides the operator. A number passed as a String
                ' still goes through LIKE.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @QuoteLostTo = "%" and @QuoteIsActive = True give " WHERE [QuoteLostTo]
            ' LIKE @QuoteLostTo AND [QuoteIsActive] = @QuoteIsActive".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    tblData = New clsDtqQuote
                    sdaAdapter.Fill(tblData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Pass this error silently back to the framework

            Throw

        Catch ex As Exception
            'Create a new error with additional information
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return tblData
    End Function

    ''' <summary>
    ''' Builds an order by clause from the given sort condition, allowing
    '''     only columns of table "qQuote" with an optional ASC or DESC.
    ''' </summary>
    Private Shared Function GetOrderByClause(strOrderBy As String) As String
        ' This list must match the SELECT column lists above, or a selected column cannot be
        ' sorted on. The entry found here, not the caller's text, is written into the SQL, so its
        ' spelling is the one used.
        Dim astrColumns As String() = {"QuoteID", "QuoteNo", "QuoteDescription", "QuoteDateTime", "QuoteColourLetterHead", "QuotePrintTermsConditions", "QuoteIsVerbal", "QuoteGST", "QuoteFreight", "QuoteProfIndemnity", "QuoteCurrencyVariation", "QuoteLostTo", "qQuoteCustomerCompanyCompanyID", "qCustomerContactContactID", "qEmployeeContactContactID", "QuoteIsActive", "StageID", "ReferralID", "PaymentID", "TradingNameID", "QuoteEstConversionDate", "QuoteEstSuccessRate", "QuoteActConversionDate", "QuoteHeader", "ParentID", "RevisionNo", "RevisionIsActive"}
        Dim astrTerms As New List(Of String)
        ' Nothing is treated as an empty string, which gives one empty term and then an exception.
        ' An empty sort condition is never accepted, and a trailing or doubled comma also throws.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' A term is a column alone, or a column and a direction, separated by any spaces, tabs
            ' or line breaks. Three or more parts are rejected.
            Dim astrParts As String() = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort condition: " & strTerm)
            End If
            Dim strColumn As String = astrParts(0)
            ' The last dot splits off a table prefix. Only a prefix of exactly qQuote passes, with
            ' or without brackets. "dbo.qQuote.QuoteNo" leaves "dbo.qQuote" and is rejected.
            Dim intDot As Integer = strColumn.LastIndexOf("."c)
            If intDot >= 0 Then
                Dim strTable As String = strColumn.Substring(0, intDot).Trim("["c, "]"c)
                If Not String.Equals(strTable, "qQuote", StringComparison.OrdinalIgnoreCase) Then
                    Throw New ApplicationException("Invalid sort condition: " & strTerm)
                End If
                strColumn = strColumn.Substring(intDot + 1)
            End If
            ' Brackets are stripped, so "[QuoteNo]" and "QuoteNo" compare the same.
            strColumn = strColumn.Trim("["c, "]"c)
            ' The comparison ignores case, so "quoteno" finds "QuoteNo".
            Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort condition: " & strTerm)
            End If
            ' Example: "qQuote.quoteno desc, [StageID]" gives "[QuoteNo] DESC, [StageID]".
            Dim strTermSql As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' Upper-cased so "desc" and "Desc" are accepted and written as DESC. With no
                ' direction, SQL Server sorts ascending.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid sort condition: " & strTerm)
                End If
                strTermSql &= " " & strDirection
            End If
            astrTerms.Add(strTermSql)
        Next
        ' Terms keep the caller's order, which sets sort priority. The result always has at least
        ' one term, because an empty term throws above.
        Return Join(astrTerms.ToArray, ", ")
    End Function

#End Region

End Class
