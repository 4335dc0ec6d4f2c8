' Reads rows of the qQuote table into typed ADO.NET objects: one row, a whole table or a dataset.
' Rows can be picked by QuoteID, by caller-supplied SqlParameters matched with = or LIKE, and
' optionally sorted. Each shared method builds the same 27-column SELECT and, where filters are
' given, appends a WHERE clause whose column names are the parameter names with the '@' removed.
' It then runs the SQL through a SqlDataAdapter with a 30-second timeout. No state is kept between
' calls, and every method uses the connection, and all but GetRecordLike the transaction, handed
' in by the caller. Any failure other than a thread abort reaches the caller as an
' ApplicationException with a class-and-method prefix and the original exception inside.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

#Region "Methods"

    ''' <summary>
    '''   Gets qQuote records like filter
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, if value is String field will be wrapped in a LIKE clause</param>
    ''' <returns>clsDsqQuote</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuote

        ' Everything, including the parameter-name check below, runs inside this Try. A badly
        ' named parameter therefore also reaches the caller wrapped in the ApplicationException of
        ' the last Catch, with the check's own message after the prefix.
        Try
            Dim strSQL As String

            ' Holds one condition per parameter. They are joined with AND further down, so a row
            ' must satisfy all of them to be returned.
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Each parameter's name minus its '@' becomes the column name, so callers must name
            ' parameters exactly after qQuote columns. For example, New SqlParameter("@QuoteNo",
            ' "Q10%") filters on [QuoteNo]. A name that is no column of qQuote fails on the server
            ' and comes back wrapped.
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the same name is used twice: as the
                ' placeholder in the SQL text, and, once stripped, as the column name.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The match kind is chosen from the runtime type of Value, not from the
                ' parameter's SqlDbType. A String value gives LIKE, so the caller supplies any
                ' wildcards: "Q10%" matches every QuoteNo starting with Q10, while a string
                ' without % or _ works much like equality. Any other value, including Nothing or
                ' DBNull, takes the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@QuoteNo" becomes
                    ' "[QuoteNo]" and the condition reads "[QuoteNo] LIKE @QuoteNo".
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the list is empty and no WHERE is added, so every row of qQuote
            ' is returned. With @StageID = 3 and @QuoteNo = "Q1%" the SQL gains " WHERE [StageID]
            ' = @StageID AND [QuoteNo] LIKE @QuoteNo".
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' This overload takes no transaction. If the connection has a pending local
            ' transaction, SqlClient refuses to run a command that is not enlisted in it, and that
            ' error is wrapped by the Catch below.
            Using scDbCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query running longer raises a SqlException, which
                ' is wrapped like any other failure.
                scDbCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached here, keeping their values,
                ' types and sizes. A SqlParameter can belong to only one parameter collection at a
                ' time, so objects already added to another command make AddRange throw; build new
                ' parameters for each call.
                scDbCommand.Parameters.AddRange(aspParams)

                ' Rows
                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand

                    Dim dstClass As New clsDsqQuote
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' leaving an already open connection open. The rows land in the dataset's
                    ' table named qQuote, which Fill creates if it is not there. A query matching
                    ' nothing still returns the dataset with an empty table.
                    sdaAdapter.Fill(dstClass, "qQuote")

                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command. The dataset itself is not disposed and passes to the caller.
                    Return dstClass
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped in
            ' ApplicationException together with ordinary errors.
            Throw
        Catch ex As Exception
            ' Every other failure, such as the missing-'@' check, a bad column name or a timeout,
            ' is rethrown with a fixed prefix plus the original message. The original exception is
            ' kept as InnerException so its type and stack stay available.
            Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

#Region "Get Data Row"

    ''' <summary>
    '''   GetDataRow
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <returns>clsDrqQuote</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrqQuote

        ' Stays Nothing unless the query returns at least one row, which is how callers tell "not
        ' found" apart from a result.
        Dim rowResult As clsDrqQuote = Nothing

        Try
            Dim strSQL As String
            ' There is no WHERE and no ORDER BY, so this overload takes whichever row the server
            ' returns first. SQL makes no promise about which row that is.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' stTransaction may be Nothing to run outside a transaction. When it is given, it must
            ' belong to scConnection, or SqlClient rejects the command when it runs.
            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    ' The typed table lives only for this call and is disposed once row 0 has been
                    ' picked out. The row object itself is what the method returns.
                    Using dtTable As New clsDtqQuote
                        sdaAdapter.Fill(dtTable)
                        ' Only row 0 is kept and any further rows are dropped. An empty table
                        ' leaves rowResult as Nothing.
                        If dtTable.Rows.Count > 0 Then rowResult = CType(dtTable.Rows(0), clsDrqQuote)
                    End Using
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unchanged, as in GetRecordLike.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        ' Reached both when a row was found and when none was; in the second case the result is
        ' Nothing.
        Return rowResult
    End Function

    ''' <summary>
    '''   Gets qQuote record by filter
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, matched by equality</param>
    ''' <returns>clsDrqQuote</returns>
    ''' <remarks>Fields will be in the where clause, matched by equality</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuote

        Dim rowResult As clsDrqQuote = Nothing

        Try
            Dim strSQL As String
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Unlike GetDataRowLike, every parameter is compared with =, even a String. A % or _
            ' in a string value is therefore matched as a literal character, not as a wildcard.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a parameter "@QuoteID" with value 42 gives "[QuoteID] = @QuoteID".
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE is added, and the first row of the whole table is
            ' returned, just as in the overload without filters.
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                ' The same one-collection rule for SqlParameter objects applies here as in
                ' GetRecordLike.
                scDbCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Using dtTable As New clsDtqQuote
                        sdaAdapter.Fill(dtTable)
                        ' If several rows match, only the first is returned. Filter on enough
                        ' columns for the match to identify one row, otherwise the row returned is
                        ' not predictable.
                        If dtTable.Rows.Count > 0 Then rowResult = CType(dtTable.Rows(0), clsDrqQuote)
                    End Using
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return rowResult
    End Function

    ''' <summary>
    '''   Gets qQuote record like filter
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, if value is String field will be wrapped in a LIKE clause</param>
    ''' <returns>clsDrqQuote</returns>
    ''' <remarks>Fields will be in the where clause, if value is String field will be wrapped in a LIKE clause</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuote

        Dim rowResult As clsDrqQuote = Nothing

        Try
            Dim strSQL As String
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same split as GetRecordLike: String values use LIKE and all others =. The
                ' difference is that only the first matching row comes back, and the command runs
                ' in the caller's transaction.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                scDbCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Using dtTable As New clsDtqQuote
                        sdaAdapter.Fill(dtTable)
                        ' A pattern such as "Q%" can match many quotes. Because no ORDER BY is
                        ' added, which of them ends up in row 0 is not fixed.
                        If dtTable.Rows.Count > 0 Then rowResult = CType(dtTable.Rows(0), clsDrqQuote)
                    End Using
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped with the fixed prefix text written here, followed by the
            ' original message.
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return rowResult
    End Function

    ''' <summary>
    '''   Gets a clsDrqQuote
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="lngQuoteID">QuoteID value</param>
    ''' <returns>clsDrqQuote</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Int64) As clsDrqQuote

        Dim rowResult As clsDrqQuote = Nothing

        Try
            Dim strSQL As String
            ' QuoteID is passed as a parameter; the number is not spliced into the SQL text.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Int64 argument, which maps to bigint.
                scDbCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Using dtTable As New clsDtqQuote
                        sdaAdapter.Fill(dtTable)
                        ' An ID with no row in qQuote leaves rowResult as Nothing. If more rows
                        ' came back, only the first would be kept.
                        If dtTable.Rows.Count > 0 Then rowResult = CType(dtTable.Rows(0), clsDrqQuote)
                    End Using
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataRow: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

        Return rowResult
    End Function
#End Region

#Region "Get Data Table"

    ''' <summary>
    '''   Gets a clsDtqQuote
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <returns>clsDtqQuote</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqQuote

        Try
            Dim strSQL As String
            ' The whole table is read with no filter and no sort, so the row order is whatever the
            ' server returns.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    ' Declared with Dim rather than Using because the table is handed to the
                    ' caller and must not be disposed here.
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    ' An empty qQuote gives an empty table, not Nothing.
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets a clsDtqQuote
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause</param>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <returns>clsDtqQuote</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqQuote

        Try
            Dim strSQL As String
            ' strOrderBy is added as SQL text, not as a parameter, so it must be a valid ORDER BY
            ' list such as "[QuoteDateTime] DESC, [QuoteNo]". For Nothing or a blank string ORDER BY
            ' is left out.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' The command joins stTransaction, so rows written but not yet committed in that
            ' transaction are visible to this read.
            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    ' Fill adds rows in the order the reader delivers them, so the table keeps the
                    ' ORDER BY sequence.
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets all qQuote records by filter
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, matched by equality</param>
    ''' <returns>clsDtqQuote</returns>
    ''' <remarks>Fields will be in the where clause, matched by equality</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote

        Try
            Dim strSQL As String
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Equality only, as in GetDataRow with parameters, but every matching row is returned
            ' rather than just the first.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the result is the whole table. With several parameters, all of
            ' them must match for a row to be included.
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                ' These are the caller's SqlParameter objects, which must not already be attached
                ' to another command.
                scDbCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets all qQuote records by filter
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause</param>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, matched by equality</param>
    ''' <returns>clsDtqQuote</returns>
    ''' <remarks>Fields will be in the where clause, matched by equality</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote

        Try
            Dim strSQL As String
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality only: a String value with % is matched literally here, unlike in
                ' GetDataTableLikeSort.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause because SQL requires that order. For
            ' example, "[QuoteNo] DESC" with @StageID gives "... WHERE [StageID] = @StageID ORDER
            ' BY [QuoteNo] DESC". A Nothing or blank strOrderBy adds no ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                scDbCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets all qQuote records like filter
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, if value is String field will be wrapped in a LIKE clause</param>
    ''' <returns>clsDtqQuote</returns>
    ''' <remarks>Fields will be in the where clause, if value is String field will be wrapped in a LIKE clause</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote

        Try
            Dim strSQL As String
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values become LIKE patterns and all others use =, as in GetRecordLike.
                ' Here the result is a typed table, and the command joins the caller's
                ' transaction.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' No parameters means no WHERE, so all of qQuote is returned.
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                scDbCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets all qQuote records like filter
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause</param>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="aspParams">SqlParameter array - field will be in the where clause, if value is String field will be wrapped in a LIKE clause</param>
    ''' <returns>clsDtqQuote</returns>
    ''' <remarks>Fields will be in the where clause, if value is String field will be wrapped in a LIKE clause</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote

        Try
            Dim strSQL As String
            Dim lstWhereClauses As New List(Of String)
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same LIKE-or-= choice by the runtime type of Value as in GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Sorting is added only after the whole WHERE clause has been appended. strOrderBy is
            ' inserted as raw SQL text here, just as in the other Sort overloads.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                scDbCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets a clsDtqQuote
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance</param>
    ''' <param name="stTransaction">SqlTransaction instance</param>
    ''' <param name="lngQuoteID">QuoteID value</param>
    ''' <returns>clsDtqQuote</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Int64) As clsDtqQuote

        Try
            Dim strSQL As String
            ' Returns a table holding the matching rows, or none. GetDataRow(lngQuoteID) runs the
            ' same query but returns a single row or Nothing.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

            Using scDbCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scDbCommand.CommandTimeout = 30

                ' The parameter name matches the @QuoteID placeholder in the SQL text above.
                scDbCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                Using sdaAdapter As New SqlDataAdapter
                    sdaAdapter.SelectCommand = scDbCommand
                    Dim dtTable As New clsDtqQuote
                    sdaAdapter.Fill(dtTable)
                    ' An unknown QuoteID gives an empty table, never Nothing.
                    Return dtTable
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class
